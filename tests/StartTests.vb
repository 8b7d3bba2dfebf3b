''' <summary>
''' Starts the main window through Ui.Run three times. With no arguments it shows no sections, a
''' disabled navigator toolbar and the bare caption. The second run titles a project and saves it to
''' a temporary file. The third run names that file as its only argument, and its window must load
''' the project, enable the toolbar and show the title.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub WindowOpensWithNoProjectAndOpensTheOneNamedOnTheCommandLine()
        Ui.Run(Sub(main)
                   Assert.True(main.Ribbon1.Visible AndAlso main.Navigator1.Visible AndAlso main.ContentBox.Visible)
                   Assert.Equal(0, main.Navigator1.Groups.Count)
                   Assert.False(main.NavRibbonToolbar.Enabled)
                   Assert.Equal("WriterPad", main.Ribbon1.Text)
               End Sub)
        Dim file As String = Path.GetTempFileName()
        Ui.Run(Sub(main)
                   Dim projectData As New ProjectData
                   projectData.Title = "Command line"
                   projectData.SaveFile(file)
               End Sub)
        Ui.Run(Sub(main)
                   Assert.Equal("Section1", main.Navigator1.Groups(0).Text)
                   Assert.Equal("Item1", main.Navigator1.Groups(0).Nodes(0).Text)
                   Assert.True(main.NavRibbonToolbar.Enabled)
                   Assert.Contains("Command line", main.Ribbon1.Text)
               End Sub, file)
    End Sub

End Class
