Imports System.Drawing
Imports System.Drawing.Printing

''' <summary>
''' Each test drives the main window through its menus, keys and dialogs, then checks the window and
''' the project files read back through ProjectData. The dialog answers are given before the click
''' or key that shows those dialogs.
''' </summary>
Public Class ProjectFileTests

    <Fact>
    Public Sub NewMakesABlankProjectThenAsksForItsInfoSectionAndItem()
        ' The window starts on a sample with Item1 selected. New replaces it with a blank project,
        ' so the title, section and item checked below come from the dialog answers, not from the
        ' sample.
        Ui.Run(Sub(main)
                   Ui.Expect("Project", Sub(f)
                                            CType(f, ProjectDialog).txtTitle.Text = "Novel"
                                            Ui.Click(f, "OK")
                                        End Sub)
                   Ui.ExpectCaption("Edit Section", "Part One")
                   Ui.ExpectCaption("Edit Item", "Chapter 1")
                   ' New shows the Project, Edit Section and Edit Item dialogs, and their answers
                   ' are listed in that order before the click.
                   Ui.MenuClick(main, "New")
                   Assert.Equal("Part One", main.Navigator1.Groups(0).Text)
                   Assert.Equal("Chapter 1", main.Navigator1.SelectedNode.Text)
                   ' The blank item starts with no text.
                   Assert.Equal("", main.ContentBox.Text)
                   ' StartsWith is used because the window text can carry more after the title,
                   ' such as the file in brackets or the change mark.
                   Assert.StartsWith("WriterPad - Novel", main.Ribbon1.Text)
               End Sub, Projects.Sample("Item1"))
    End Sub

    <Fact>
    Public Sub OpenFillsTheNavigatorSelectsTheLastItemAndShowsAuthorAndDate()
        ' The sample is saved with Item2a as its last selected item, and Open is expected to
        ' select that item again.
        Dim file As String = Projects.Sample("Item2a")
        Ui.Run(Sub(main)
                   Ui.ExpectFile("Open", file)
                   Ui.MenuClick(main, "Open", "Open WriterPad Project")
                   ' Item2a is Item2's child, so the outline shows it in brackets after Item2.
                   Assert.Equal("Section1: Item1, Item2 (Item2a) | Section2: Item3", Projects.Outline(main))
                   Assert.Equal("Item2a", main.Navigator1.SelectedNode.Text)
                   Assert.Equal("Text of Item2a", main.ContentBox.Text)
                   ' Projects.Sample sets the author to Ann. The test expects Updated to be today,
                   ' the day Sample wrote the file.
                   Assert.Equal("Author: Ann | Updated: " & Date.Today.ToShortDateString(), main.Ribbon1.StatusBar.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub OpeningABadFileSaysSoAndKeepsTheProject()
        ' No caption matches the empty name, so the sample gets no last selected item, and the
        ' editor shows Item1 as asserted below.
        Dim project As String = Projects.Sample()
        Dim bad As String = Projects.NewPath("bad.wxp")
        File.WriteAllText(bad, "not a project")
        ' XML of another kind.
        Dim other As String = Projects.NewPath("other.wxp")
        ' Well-formed XML that is not a project, next to the plain text file above that is not XML
        ' at all.
        File.WriteAllText(other, "<foo><bar>1</bar></foo>")
        Ui.Run(Sub(main)
                   ' Both bad files are tried in turn, and each must show the error and leave the
                   ' sample's outline and text unchanged.
                   For Each opened As String In {bad, other}
                       Ui.ExpectFile("Open", opened)
                       Ui.Expect("Could Not Open File", "OK")
                       Ui.MenuClick(main, "Open", "Open WriterPad Project")
                       Assert.Equal("Section1: Item1, Item2 (Item2a) | Section2: Item3", Projects.Outline(main))
                       Assert.Equal("Text of Item1", main.ContentBox.Text.TrimEnd())
                   Next
                   ' The program works on: a key types into the shown item, Ctrl+S saves it, and
                   ' the navigator shows another item.
                   Ui.Press(main, "q ctrl+s")
                   ' Nodes(1) is Item2. Selecting it after Ctrl+S shows that switching items still
                   ' works after the failed opens.
                   main.Navigator1.Groups(0).Nodes(1).Select()
                   Assert.Equal("Text of Item2", main.ContentBox.Text.TrimEnd())
               End Sub, project)
        ' This is read back after the run: the q typed into Item1 reached the file. Contains is
        ' used because the caret decides where the letter went.
        Assert.Contains("q", TextOf(New ProjectData(project).Groups(0).Nodes(0)))
    End Sub

    <Fact>
    Public Sub RecentFilesAreKeptBetweenRunsOpenOnClickAndDropOutWhenTheyFail()
        ' Three separate samples, opened as missing, bad and then good, so good is the newest
        ' entry and bad comes second.
        Dim good As String = Projects.Sample()
        Dim bad As String = Projects.Sample()
        Dim missing As String = Projects.Sample()
        Ui.Run(Sub(main)
                   Ui.ExpectFile("Open", missing)
                   Ui.MenuClick(main, "Open", "Open WriterPad Project")
                   Ui.ExpectFile("Open", bad)
                   Ui.MenuClick(main, "Open", "Open WriterPad Project")
                   Ui.ExpectFile("Open", good)
                   Ui.MenuClick(main, "Open", "Open WriterPad Project")
               End Sub)
        ' Between runs, bad is made unreadable and missing is deleted. The next run's list still
        ' shows both, as the asserts below expect.
        File.WriteAllText(bad, "broken")
        File.Delete(missing)
        Ui.Run(Sub(main)
                   ' Only the first two entries are compared, newest first. GetDisplayName with 50
                   ' gives the menu captions, which the clicks below also use.
                   Assert.Equal({MRUManager.GetDisplayName(good, 50), MRUManager.GetDisplayName(bad, 50)}, main.Ribbon1.ApplicationButton.RecentFiles.Take(2))
                   ' A new project whose save is cancelled stays open.
                   Ui.Expect("Project", "OK")
                   Ui.Expect("Edit Section", "OK")
                   Ui.Expect("Edit Item", "OK")
                   Ui.MenuClick(main, "New")
                   ' Clicking a recent file while the new project is open asks to save it. Yes
                   ' leads to Save As, and Cancel there keeps the new project, as the one-item
                   ' outline shows.
                   Ui.Expect("Save Current Project?", "Yes")
                   Ui.Expect("Save As", "Cancel")
                   Ui.MenuClick(main, MRUManager.GetDisplayName(good, 50))
                   Assert.Equal("Section1: Item1", Projects.Outline(main))
                   ' No discards the new project, and the recent file opens.
                   Ui.Expect("Save Current Project?", "No")
                   Ui.MenuClick(main, MRUManager.GetDisplayName(good, 50))
                   Assert.Equal("Section1: Item1, Item2 (Item2a) | Section2: Item3", Projects.Outline(main))
                   ' A file that no longer reads as a project shows the error, and its entry
                   ' leaves the recent list.
                   Ui.Expect("Could Not Open File", "OK")
                   Ui.MenuClick(main, MRUManager.GetDisplayName(bad, 50))
                   Assert.DoesNotContain(MRUManager.GetDisplayName(bad, 50), main.Ribbon1.ApplicationButton.RecentFiles)
                   ' A file that is gone is said so, and the open project stays.
                   Ui.Expect("File Not Found", "OK")
                   Ui.MenuClick(main, MRUManager.GetDisplayName(missing, 50))
                   Assert.DoesNotContain(MRUManager.GetDisplayName(missing, 50), main.Ribbon1.ApplicationButton.RecentFiles)
                   Assert.Equal("Section1: Item1, Item2 (Item2a) | Section2: Item3", Projects.Outline(main))
                   ' The good project is still open and is saved, and the last run finds it first
                   ' in the recent list.
                   Ui.Press(main, "ctrl+s")
               End Sub)
        Ui.Run(Sub(main) Assert.Equal(MRUManager.GetDisplayName(good, 50), main.Ribbon1.ApplicationButton.RecentFiles(0)))
    End Sub

    <Fact>
    Public Sub NewFromTemplateOpensTheChosenTemplateThenAsksForItsInfo()
        ' A copy of a sample under the .wxt extension serves as the template.
        Dim template As String = Projects.NewPath("novel.wxt")
        File.Copy(Projects.Sample(), template)
        Ui.Run(Sub(main)
                   ' The template is chosen in the Open dialog, and then the Project dialog gives
                   ' the new project its title.
                   Ui.ExpectFile("Open", template)
                   Ui.Expect("Project", Sub(f)
                                            CType(f, ProjectDialog).txtTitle.Text = "My Novel"
                                            Ui.Click(f, "OK")
                                        End Sub)
                   Ui.MenuClick(main, "New from Template")
                   Assert.Equal("Section1: Item1, Item2 (Item2a) | Section2: Item3", Projects.Outline(main))
                   Assert.StartsWith("WriterPad - My Novel", main.Ribbon1.Text)
                   ' The new project has no file yet: Save asks for one and the template stays.
                   Ui.ExpectFile("Save As", Projects.NewPath("novel.wxp"))
                   Ui.Press(main, "ctrl+s")
               End Sub)
        ' The template keeps its own title, Sample, so neither the new title nor the save reached
        ' it.
        Assert.Equal("Sample", New ProjectData(template).Title)
    End Sub

    <Fact>
    Public Sub SaveWritesTheEditsWithTheSchemaAndTheTitleLosesItsChangeMark()
        ' Item3 is selected on open, so the edit goes to Item3, the first item of the second
        ' section.
        Dim project As String = Projects.Sample("Item3")
        Dim copy As String = Projects.NewPath("copy.wxp")
        Ui.Run(Sub(main)
                   ' Appending text marks the project as changed, which shows as a trailing
                   ' asterisk on the title.
                   main.ContentBox.AppendText(" edited")
                   Assert.EndsWith("*", main.Ribbon1.Text)
                   Ui.Press(main, "ctrl+s")
                   Assert.DoesNotContain("*", main.Ribbon1.Text)
                   ' Groups(1).Nodes(0) is Item3. Item content is stored as RTF, so TextOf turns
                   ' it into plain text.
                   Assert.Equal("Text of Item3 edited", TextOf(New ProjectData(project).Groups(1).Nodes(0)))
                   Ui.ExpectFile("Save As", copy)
                   Ui.MenuClick(main, "Save As", "Save as WriterPad Project")
                   ' The Save As copy holds an xs:schema element along with the data.
                   Assert.Contains("<xs:schema", File.ReadAllText(copy))
                   Assert.Equal("Section1: Item1, Item2 (Item2a) | Section2: Item3", Projects.Outline(copy))
                   ' After Save As the title names the copy's path and ends in a space, with no
                   ' asterisk.
                   Assert.Equal("WriterPad - Sample (" & copy & ") ", main.Ribbon1.Text)
               End Sub, project)
        ' A project never saved asks for a file name.
        Dim blank As String = Projects.NewPath("blank.wxp")
        Ui.Run(Sub(main)
                   Ui.Expect("Project", "OK")
                   Ui.Expect("Edit Section", "OK")
                   Ui.Expect("Edit Item", "OK")
                   Ui.MenuClick(main, "New")
                   Ui.ExpectFile("Save As", blank)
                   ' Save on a project with no file goes through Save As.
                   Ui.MenuClick(main, "Save")
                   Assert.Equal("Section1: Item1", Projects.Outline(blank))
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveAsTemplateWritesACopyWithInfoDatesAndSelectionReset()
        ' The source is saved with Item2 selected, so the template's -1 shows that the selection
        ' was reset, not copied.
        Dim project As String = Projects.Sample("Item2")
        Dim template As String = Projects.NewPath("sample.wxt")
        Ui.Run(Sub(main)
                   Ui.ExpectFile("Save As", template)
                   Ui.MenuClick(main, "Save As", "Save as Template")
                   Assert.StartsWith("WriterPad - Sample", main.Ribbon1.Text)
               End Sub, project)
        Dim data As New ProjectData(template)
        ' In the template the info fields become Untitled, Unknown and an empty description, with
        ' no selected item (-1).
        Assert.Equal({"Untitled", "Unknown", "", "-1"}, {data.Title, data.Author, data.Description, data.LastSelectedNodeId.ToString()})
        Assert.Equal({Date.MinValue, Date.MinValue}, {data.Created, data.Updated})
        ' Sections and items are copied unchanged.
        Assert.Equal(Projects.Outline(project), Projects.Outline(template))
        ' The source keeps its own title, so only the copy was reset.
        Assert.Equal("Sample", New ProjectData(project).Title)
        ' A project never saved is saved first; Cancel there writes nothing.
        Dim saved As String = Projects.NewPath("new.wxp")
        template = Projects.NewPath("new.wxt")
        Ui.Run(Sub(main)
                   Ui.Expect("Project", "OK")
                   Ui.Expect("Edit Section", "OK")
                   Ui.Expect("Edit Item", "OK")
                   Ui.MenuClick(main, "New")
                   ' The first try on the unsaved project opens Save As for the project itself,
                   ' and Cancel there writes neither file.
                   Ui.Expect("Save As", "Cancel")
                   Ui.MenuClick(main, "Save As", "Save as Template")
                   ' On the second try the first Save As saves the project and the second one
                   ' names the template.
                   Ui.ExpectFile("Save As", saved)
                   Ui.ExpectFile("Save As", template)
                   Ui.MenuClick(main, "Save As", "Save as Template")
               End Sub)
        Assert.Equal("Section1: Item1", Projects.Outline(saved))
        Assert.Equal("Section1: Item1", Projects.Outline(template))
    End Sub

    <Fact>
    Public Sub ExportWritesTheWholeProjectAsRtfOrTextWithCaptionsWhenOptionsSaySo()
        ' There are two text exports, without and with captions, and one RTF export that runs with
        ' the last setting, which includes captions.
        Dim plain As String = Projects.NewPath("plain.txt")
        Dim headed As String = Projects.NewPath("headed.txt")
        Dim rtf As String = Projects.NewPath("headed.rtf")
        Ui.Run(Sub(main)
                   ' Each pass sets Include Headers in Options and then exports to the file for
                   ' that setting.
                   For Each headers As Boolean In {False, True}
                       Ui.Expect("Options", Sub(f)
                                                CType(f, OptionsDialog).chkIncludeHeaders.Checked = headers
                                                Ui.Click(f, "OK")
                                            End Sub)
                       Ui.MenuClick(main, "Options")
                       Ui.ExpectFile("Save As", If(headers, headed, plain))
                       Ui.MenuClick(main, "Save As", "Save as Text File")
                   Next
                   ' The RTF export comes after the loop, so captions are on for it.
                   Ui.ExpectFile("Save As", rtf)
                   Ui.MenuClick(main, "Save As", "Save as RTF File")
               End Sub, Projects.Sample("Item1"))
        ' Joins the non-blank lines with "|", so blank spacer lines between parts do not affect
        ' the compare.
        Dim lines = Function(path As String) String.Join("|", File.ReadAllLines(path).Where(Function(l) l.Trim().Length > 0))
        Assert.Equal("Text of Item1|Text of Item2|Text of Item2a|Text of Item3", lines(plain))
        ' With captions, each section caption appears in capitals and each item caption comes
        ' before its text, in navigator order, with Item2a after its parent Item2.
        Assert.Equal("SECTION1|Item1|Text of Item1|Item2|Text of Item2|Item2a|Text of Item2a|SECTION2|Item3|Text of Item3", lines(headed))
        Dim box As New RichTextBox With {.Rtf = File.ReadAllText(rtf)}
        ' The RTF's plain text must equal the captioned text file. The rich text box uses LF line
        ' ends, so the file's CRLF becomes LF before the compare.
        Assert.Equal(File.ReadAllText(headed).Replace(vbCrLf, vbLf).Trim(), box.Text.Trim())
        ' The captions are bold, and the text after them is not.
        Dim bold = Function(w As String)
                       ' This selects the first match of the word. SelectionFont is Nothing when
                       ' the selection mixes fonts, and that counts as not bold.
                       box.Select(box.Text.IndexOf(w), w.Length)
                       Return box.SelectionFont IsNot Nothing AndAlso box.SelectionFont.Bold
                   End Function
        ' Each word's first match is the one meant: the caption Item3 comes before "Text of
        ' Item3".
        Assert.Equal({True, True, False}, {"SECTION2", "Item3", "Text of Item3"}.Select(bold))
    End Sub

    <Fact>
    Public Sub ImportMakesAnImportedFileItemOrANewProjectWhenNoneIsOpen()
        Dim txt As String = Projects.NewPath("notes.txt")
        File.WriteAllText(txt, "Plain notes")
        Dim rtf As String = Projects.NewPath("notes.rtf")
        ' A small RTF with one bold word. In "Rich bold notes", "bold" starts at index 5 and is 4
        ' long, which is the range selected below.
        File.WriteAllText(rtf, "{\rtf1\ansi Rich {\b bold} notes\par}")
        Dim saved As String = Projects.NewPath("notes.wxp")
        Ui.Run(Sub(main)
                   ' Closing first leaves no project, so the import has to make a new one.
                   Ui.MenuClick(main, "Close")
                   Ui.ExpectFile("Open", rtf)
                   Ui.MenuClick(main, "Open", "Open RTF File")
                   ' The new project has a single section and a single item, as the blank project
                   ' does.
                   Assert.Equal("Section1: Item1", Projects.Outline(main))
                   Assert.Equal("Rich bold notes", main.ContentBox.Text.Trim())
                   main.ContentBox.Select(5, 4)
                   Assert.True(main.ContentBox.SelectionFont.Bold)
                   ' The imported project counts as changed, so Close will ask to save it.
                   Assert.EndsWith("*", main.Ribbon1.Text)
                   ' Cancel in the Save As dialog keeps it open.
                   Ui.Expect("Save Current Project?", "Yes")
                   Ui.Expect("Save As", "Cancel")
                   Ui.MenuClick(main, "Close")
                   Assert.Equal("Rich bold notes", main.ContentBox.Text.Trim())
                   Ui.Expect("Save Current Project?", "Yes")
                   Ui.ExpectFile("Save As", saved)
                   Ui.MenuClick(main, "Close")
               End Sub, Projects.Sample("Item1"))
        ' The saved project holds the RTF's text in its first item.
        Assert.Equal("Rich bold notes", TextOf(New ProjectData(saved).Groups(0).Nodes(0)).Trim())
        Ui.Run(Sub(main)
                   ' Cancel in the item dialog imports nothing.
                   Ui.ExpectFile("Open", txt)
                   ' Importing into an open project asks for the item in Edit Item. Cancel imports
                   ' nothing, and the shown text stays Item1's.
                   Ui.Expect("Edit Item", "Cancel")
                   Ui.MenuClick(main, "Open", "Open Text File")
                   Assert.Equal("Text of Item1", main.ContentBox.Text.TrimEnd())
                   Ui.ExpectFile("Open", txt)
                   Ui.Expect("Edit Item", "OK")
                   Ui.MenuClick(main, "Open", "Open Text File")
                   ' The import ends up as Imported File, last among Section1's top-level items.
                   Assert.Equal("Section1: Item1, Item2 (Item2a), Imported File | Section2: Item3", Projects.Outline(main))
                   main.Navigator1.Groups(0).Nodes(0).Select()
                   Assert.Equal("Text of Item1", main.ContentBox.Text.TrimEnd())
                   ' Nodes(2) is the imported item.
                   main.Navigator1.Groups(0).Nodes(2).Select()
                   Assert.Equal("Plain notes", main.ContentBox.Text.Trim())
               End Sub, Projects.Sample("Item1"))
    End Sub

    <Fact>
    Public Sub CloseAsksToSaveThenEmptiesTheNavigatorAndEditor()
        Dim project As String = Projects.Sample("Item1")
        ' The Yes run saves and the No run discards. The file is read only after both runs.
        For Each answer As String In {"Yes", "No"}
            Ui.Run(Sub(main)
                       ' Appending the answer lets each run's edit be told apart.
                       main.ContentBox.AppendText(" " & answer)
                       ' Cancel keeps the project open with its changes.
                       Ui.Expect("Save Current Project?", "Cancel")
                       Ui.MenuClick(main, "Close")
                       Assert.EndsWith(answer, main.ContentBox.Text.TrimEnd())
                       Assert.EndsWith("*", main.Ribbon1.Text)
                       Ui.Expect("Save Current Project?", answer)
                       ' Yes closes by the menu and No by Ctrl+W, so both ways of closing are
                       ' covered.
                       If answer = "Yes" Then Ui.MenuClick(main, "Close") Else Ui.Press(main, "ctrl+w")
                       ' The keys still reach the window.
                       Ui.Expect("Open", "Cancel")
                       Ui.Press(main, "ctrl+o")
                       ' With no project the navigator is empty, its toolbar is disabled and the
                       ' title is the bare program name.
                       Assert.Equal(0, main.Navigator1.Groups.Count)
                       Assert.Equal("", main.ContentBox.Text)
                       Assert.False(main.NavRibbonToolbar.Enabled)
                       Assert.Equal("WriterPad", main.Ribbon1.Text)
                   End Sub, project)
        Next
        ' Only the Yes run's edit is in the file, because the No run's edit was discarded.
        Assert.Equal("Text of Item1 Yes", TextOf(New ProjectData(project).Groups(0).Nodes(0)))
        ' After Close the keys reach the window after a dialog too, and a project opened then takes
        ' typing in its editor.
        Ui.Run(Sub(main)
                   ' No save prompt is set up here, because the project is unchanged.
                   Ui.Press(main, "ctrl+w")
                   Ui.Expect("Open", "Cancel")
                   Ui.Press(main, "ctrl+o")
                   Ui.ExpectFile("Open", project)
                   Ui.Press(main, "ctrl+o")
                   ' The z typed after the open must reach the new project's editor.
                   Ui.Press(main, "z")
                   Assert.Contains("z", main.ContentBox.Text)
               End Sub, project)
    End Sub

    <Fact>
    Public Sub ExitAsksToSaveAndTheWindowAndOptionsComeBackOnTheNextStart()
        Dim project As String = Projects.Sample("Item1")
        ' Filled in by the first Options dialog with the values it had before the change, so the
        ' second run can put them back.
        Dim options As Object() = Nothing
        Dim bounds As Drawing.Rectangle
        Ui.Run(Sub(main)
                   bounds = main.Bounds
                   Ui.Expect("Options", Sub(f)
                                            Dim dialog As OptionsDialog = CType(f, OptionsDialog)
                                            ' The original values are kept first, and then each
                                            ' one is changed: the theme, spacing 33 and the
                                            ' flipped headers option.
                                            options = {dialog.NavTheme, dialog.SpacingSize, dialog.IncludeHeaders}
                                            dialog.NavTheme = PureComponents.Navigator.NavigatorTheme.OfficeXP
                                            dialog.SpacingSize = 33
                                            dialog.chkIncludeHeaders.Checked = Not dialog.IncludeHeaders
                                            Ui.Click(f, "OK")
                                        End Sub)
                   Ui.MenuClick(main, "Options")
                   ' The window is moved after Options, and Exit must store these bounds.
                   main.Bounds = New Drawing.Rectangle(30, 40, 700, 500)
                   main.ContentBox.AppendText(" kept")
                   ' Exit after a change asks Save Project, and Yes saves the kept text.
                   Ui.Expect("Save Project", "Yes")
                   Ui.MenuClick(main, "Exit")
                   Assert.True(main.IsDisposed)
               End Sub, project)
        Assert.Equal("Text of Item1 kept", TextOf(New ProjectData(project).Groups(0).Nodes(0)))
        ' The next start puts them back; Ctrl+Q then exits with the options as they were.
        Ui.Run(Sub(main)
                   Assert.Equal(New Drawing.Rectangle(30, 40, 700, 500), main.Bounds)
                   Assert.Equal(PureComponents.Navigator.NavigatorTheme.OfficeXP, main.Navigator1.Theme)
                   Dim restored As Object() = Nothing
                   Ui.Expect("Options", Sub(f)
                                            Dim dialog As OptionsDialog = CType(f, OptionsDialog)
                                            restored = {dialog.NavTheme, dialog.SpacingSize, dialog.IncludeHeaders}
                                            ' The first run's options are restored, so the
                                            ' settings end as they began.
                                            dialog.NavTheme = options(0)
                                            dialog.SpacingSize = options(1)
                                            dialog.chkIncludeHeaders.Checked = options(2)
                                            Ui.Click(f, "OK")
                                        End Sub)
                   Ui.MenuClick(main, "Options")
                   ' The values the dialog held on opening show that the second start read back
                   ' all three changed options.
                   Assert.Equal({PureComponents.Navigator.NavigatorTheme.OfficeXP, 33, Not options(2)}, restored)
                   ' The old bounds go back before Ctrl+Q, so the third start opens with them.
                   main.Bounds = bounds
                   Ui.Press(main, "ctrl+q")
                   Assert.True(main.IsDisposed)
               End Sub)
        ' Closing the window by its close button asks too: Cancel keeps it open, No closes it without
        ' saving.
        Ui.Run(Sub(main)
                   ' The third start checks that the restored theme and bounds came back.
                   Assert.Equal({options(0), bounds}, {main.Navigator1.Theme, main.Bounds})
                   ' The ribbon's close button is looked up by its control name and clicked in
                   ' place of the window's own close.
                   Dim close As PureComponents.ActionSet.RibbonUI.RibbonButton = main.Ribbon1.Controls("CloseButton")
                   Ui.Expect("Project", "OK")
                   Ui.Expect("Edit Section", "OK")
                   Ui.Expect("Edit Item", "OK")
                   Ui.MenuClick(main, "New")
                   ' A change to the new project, so closing asks to save it.
                   main.ContentBox.AppendText(" lost")
                   Ui.Expect("Save Project", "Cancel")
                   close.PerformClick()
                   Assert.False(main.IsDisposed)
                   ' So does Yes with the new project's Save As cancelled.
                   Ui.Expect("Save Project", "Yes")
                   Ui.Expect("Save As", "Cancel")
                   close.PerformClick()
                   Assert.False(main.IsDisposed)
                   Ui.Expect("Save Project", "No")
                   close.PerformClick()
                   Assert.True(main.IsDisposed)
               End Sub, project)
        ' No closed without saving, so the file still holds the first run's text.
        Assert.Equal("Text of Item1 kept", TextOf(New ProjectData(project).Groups(0).Nodes(0)))
    End Sub

    <Fact>
    Public Sub DraggingTheCornerGripResizesTheWindowAndExitKeepsTheSize()
        Dim size As Size
        Ui.Run(Sub(main)
                   ' The starting size, which the drag must grow by exactly its offset.
                   size = main.Size
                   ' The left button pressed on the grip at the status bar's right end, moved and let go.
                   Dim grip As New Point(main.Ribbon1.Width - 5, main.Ribbon1.Height - 5)
                   For Each [step] As String In {"OnMouseDown", "OnMouseMove", "OnMouseUp"}
                       ' Down at the grip, then move and up 60 right and 40 down, so the size
                       ' grows by 60 by 40.
                       Dim p As Point = If([step] = "OnMouseDown", grip, grip + New Size(60, 40))
                       ' The protected mouse handlers are called by reflection on the ribbon, so
                       ' the drag goes through the ribbon's own handling without real input.
                       GetType(Control).GetMethod([step], Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main.Ribbon1, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
                   Next
                   Assert.Equal(size + New Size(60, 40), main.Size)
                   Ui.MenuClick(main, "Exit")
               End Sub)
        ' Exit stores the new size in the program's settings, where it is read here after the run.
        Assert.Equal(size + New Size(60, 40), Global.WriterPad.My.Settings.MainFormSize)
    End Sub

    <Fact>
    Public Sub PrintingOpensItsDialogsAndEachPageHandlerPrintsItsMergedContent()
        ' This host has no printer: Mono's page setup, preview and Print() stop at "No printers are
        ' installed", so a page is raised on each document directly. Its USER32 SendMessage formats
        ' nothing here and returns 0, so a page holding any merged text asks for more pages.
        Dim raisePage As Reflection.MethodInfo = GetType(PrintDocument).GetMethod("OnPrintPage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Ui.Run(Sub(main)
                   ' Page Setup and Print Preview each show the error. The preview form, which has
                   ' an empty caption, is then closed.
                   Ui.Expect("Error", "OK")
                   Ui.MenuClick(main, "Print", "Page Setup")
                   Ui.Expect("Error", "OK")
                   Ui.Expect("", Sub(f) f.Close())
                   Ui.MenuClick(main, "Print", "Print Preview")
                   Ui.Expect("Print", "Cancel")
                   ' Ctrl+P shows the Print dialog, and Cancel prints nothing.
                   Ui.Press(main, "ctrl+p")
                   ' A right press on Section1's header chooses the section its menu acts on.
                   GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main.Navigator1, {New MouseEventArgs(MouseButtons.Right, 1, 10, 10, 0)})
                   ' Each print document is paired with the action that starts it: the whole
                   ' project from the menu, Section1 from its header menu, and the selected Item2
                   ' from its node menu.
                   Dim prints As New Dictionary(Of PrintDocument, Action) From {
                       {main.PrintDocument1, Sub() Ui.MenuClick(main, "Print", "Print")},
                       {main.PrintGroup1, Sub() main.Navigator1.Groups(0).ContextMenu.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "Print Group Content").PerformClick()},
                       {main.PrintNode1, Sub() main.Navigator1.SelectedNode.ContextMenu.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "Print Node Content").PerformClick()}}
                   For Each job In prints
                       Ui.Expect("Print", "OK")
                       ' OK in the Print dialog starts printing, which throws
                       ' InvalidPrinterException, so a page is then raised on that document by
                       ' hand.
                       Assert.Throws(Of InvalidPrinterException)(job.Value)
                       ' A page of 850 by 1100 in hundredths of an inch, with margins of 100 on
                       ' each side.
                       Dim page As New PrintPageEventArgs(Graphics.FromImage(New Bitmap(850, 1100)), New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), New PageSettings)
                       raisePage.Invoke(job.Key, {page})
                       Assert.True(page.HasMorePages)
                   Next
               End Sub, Projects.Sample("Item2"))
    End Sub

    ''' <summary>
    ''' The text of an item saved as RTF.
    ''' </summary>
    Private Shared Function TextOf(ByVal item As NodeData) As String
        ' The RTF is loaded into a rich text box and its plain text is read. TrimEnd drops
        ' trailing line ends, so the asserts can compare exact strings.
        Return New RichTextBox With {.Rtf = item.Content}.Text.TrimEnd()
    End Function

End Class
