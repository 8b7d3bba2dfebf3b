''' <summary>
''' Runs the main form through Ui.Run and checks three parts of its help tab: the options dialog,
''' the help buttons and the about box. Each dialog's handler is queued with Ui.Expect before the
''' click that opens it. The help test replaces the viewer with a shell script, named through the
''' MONO_HELP_VIEWER environment variable, that logs each path it is given. It then polls that log
''' and checks that every logged file looks like a compiled help file.
''' </summary>
Public Class HelpTabTests

    <Fact>
    Public Sub OptionsSetTheNavigatorThemeSpacingAndHeadersFromEitherButton()
        Ui.Run(Sub(main)
                   Ui.Expect("Options", Sub(f)
                                            Dim dialog As OptionsDialog = CType(f, OptionsDialog)
                                            ' The first round changes all three settings at once:
                                            ' the OfficeXP theme, a spacing of 35 and headers
                                            ' turned off.
                                            dialog.NavTheme = PureComponents.Navigator.NavigatorTheme.OfficeXP
                                            dialog.SpacingSize = 35
                                            dialog.chkIncludeHeaders.Checked = False
                                            Ui.Click(f, "OK")
                                        End Sub)
                   main.OptionsRibbonButton.PerformClick()
                   Assert.Equal(PureComponents.Navigator.NavigatorTheme.OfficeXP, main.Navigator1.Theme)
                   ' The left padding depends on more than the spacing setting. With the same
                   ' spacing of 35 and headers still off, it is 0 under OfficeXP here and 36 under
                   ' Classic below.
                   Assert.Equal(0, main.NavRibbonToolbar.Padding.Left)
                   ' Reopening the dialog checks that it is filled from the settings just applied.
                   ' Only the theme is then changed.
                   Ui.Expect("Options", Sub(f)
                                            Dim dialog As OptionsDialog = CType(f, OptionsDialog)
                                            Assert.Equal(PureComponents.Navigator.NavigatorTheme.OfficeXP, dialog.NavTheme)
                                            Assert.Equal(35, dialog.SpacingSize)
                                            Assert.False(dialog.IncludeHeaders)
                                            dialog.NavTheme = PureComponents.Navigator.NavigatorTheme.Classic
                                            Ui.Click(f, "OK")
                                        End Sub)
                   ' The menu entry opens the same dialog as the ribbon button, so both ways in
                   ' are covered.
                   Ui.MenuClick(main, "Options")
                   Assert.Equal(PureComponents.Navigator.NavigatorTheme.Classic, main.Navigator1.Theme)
                   Assert.Equal(36, main.NavRibbonToolbar.Padding.Left)
               End Sub)
    End Sub

    <Fact>
    Public Sub HelpButtonsHandTheCompiledHelpFileToTheViewer()
        Dim log As String = Projects.NewPath("viewer.log")
        Dim viewer As String = Projects.NewPath("viewer.sh")
        ' The script appends $PWD joined to its first argument, one line per call. This only makes
        ' a full path when the application passes a relative one.
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$PWD/$1"" >> " & log & vbLf)
        ' WaitForExit makes sure the script is executable before any help button can launch it.
        Process.Start("chmod", "+x " & viewer).WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        ' The script prefixes $PWD, so the working directory is set to the test output folder,
        ' where the help file is expected to sit.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Ui.Run(Sub(main)
                   main.HelpContentsRibbonButton.PerformClick()
                   main.HelpIndexRibbonButton.PerformClick()
                   main.HelpSearchRibbonButton.PerformClick()
                   CType(main.Ribbon1.Controls("HelpButton"), PureComponents.ActionSet.RibbonUI.RibbonButton).PerformClick()
               End Sub)
        ' The viewer runs as a separate process, so the log is polled up to 50 times at 100 ms,
        ' about five seconds, until all four buttons have logged a line.
        Dim opened() As String = {}
        For wait As Integer = 1 To 50
            If File.Exists(log) Then opened = File.ReadAllLines(log)
            If opened.Length = 4 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(4, opened.Length)
        For Each chm As String In opened
            ' Decoding the binary file as ASCII is enough to search it for its ASCII markers.
            Dim content As String = Text.Encoding.ASCII.GetString(File.ReadAllBytes(chm))
            ' Each file must start with "ITSF" and name the .hhc contents and .hhk index files.
            ' The path is passed as the failure message.
            Assert.True(content.StartsWith("ITSF") AndAlso content.Contains("WriterPad.hhc") AndAlso content.Contains("WriterPad.hhk"), chm)
        Next
    End Sub

    <Fact>
    Public Sub AboutShowsTheAssemblysTitleVersionCopyrightCompanyAndDescription()
        Ui.Run(Sub(main)
                   Ui.Expect("About WriterPad", Sub(f)
                                                    ' Assert.StartsWith is used for the description
                                                    ' because only its opening words are fixed.
                                                    Dim about As AboutBox1 = CType(f, AboutBox1)
                                                    Assert.Equal("WriterPad", about.LabelProductName.Text)
                                                    Assert.Equal("Version 1.0.0.0", about.LabelVersion.Text)
                                                    Assert.Equal("Copyright © WriterPad", about.LabelCopyright.Text)
                                                    Assert.Equal("WriterPad", about.LabelCompanyName.Text)
                                                    Assert.StartsWith("A writing pad", about.TextBoxDescription.Text)
                                                    Ui.Click(f, "OK")
                                                End Sub)
                   main.AboutRibbonButton.PerformClick()
               End Sub)
    End Sub

End Class
