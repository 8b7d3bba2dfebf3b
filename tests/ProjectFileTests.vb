Public Class ProjectFileTests

    <Fact>
    Public Sub NewMakesABlankProjectThenAsksForItsInfoSectionAndItem()
        Ui.Run(Sub(main)
                   Ui.Expect("Project", Sub(f)
                                            CType(f, ProjectDialog).txtTitle.Text = "Novel"
                                            Ui.Click(f, "OK")
                                        End Sub)
                   Ui.ExpectCaption("Edit Section", "Part One")
                   Ui.ExpectCaption("Edit Item", "Chapter 1")
                   Ui.MenuClick(main, "New")
                   Assert.Equal("Part One", main.Navigator1.Groups(0).Text)
                   Assert.Equal("Chapter 1", main.Navigator1.Groups(0).Nodes(0).Text)
                   Assert.StartsWith("WriterPad - Novel", main.Ribbon1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub OpenFillsTheNavigatorSelectsTheLastItemAndShowsAuthorAndDate()
        Dim file As String = Projects.Sample("Item2a")
        Ui.Run(Sub(main)
                   Ui.ExpectFile("Open", file)
                   Ui.MenuClick(main, "Open", "Open WriterPad Project")
                   Assert.Equal("Section1: Item1, Item2 (Item2a) | Section2: Item3", Projects.Outline(main))
                   Assert.Equal("Item2a", main.Navigator1.SelectedNode.Text)
                   Assert.Equal("Text of Item2a", main.ContentBox.Text)
                   Assert.Equal("Author: Ann | Updated: " & Date.Today.ToShortDateString(), main.Ribbon1.StatusBar.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub OpeningABadFileSaysSoAndKeepsTheProject()
        Dim bad As String = Projects.NewPath("bad.wxp")
        File.WriteAllText(bad, "not a project")
        Ui.Run(Sub(main)
                   Ui.ExpectFile("Open", bad)
                   Ui.Expect("Could Not Open File", "OK")
                   Ui.MenuClick(main, "Open", "Open WriterPad Project")
                   Assert.Equal("Section1: Item1, Item2 (Item2a) | Section2: Item3", Projects.Outline(main))
               End Sub, Projects.Sample())
    End Sub

    <Fact>
    Public Sub RecentFilesAreKeptBetweenRunsOpenOnClickAndDropOutWhenTheyFail()
        Dim good As String = Projects.Sample()
        Dim bad As String = Projects.Sample()
        Ui.Run(Sub(main)
                   Ui.ExpectFile("Open", bad)
                   Ui.MenuClick(main, "Open", "Open WriterPad Project")
                   Ui.ExpectFile("Open", good)
                   Ui.MenuClick(main, "Open", "Open WriterPad Project")
               End Sub)
        File.WriteAllText(bad, "broken")
        Ui.Run(Sub(main)
                   Assert.Equal({MRUManager.GetDisplayName(good, 50), MRUManager.GetDisplayName(bad, 50)}, main.Ribbon1.ApplicationButton.RecentFiles.Take(2))
                   Ui.MenuClick(main, MRUManager.GetDisplayName(good, 50))
                   Assert.Equal("Section1: Item1, Item2 (Item2a) | Section2: Item3", Projects.Outline(main))
                   Ui.MenuClick(main, MRUManager.GetDisplayName(bad, 50))
                   Assert.DoesNotContain(MRUManager.GetDisplayName(bad, 50), main.Ribbon1.ApplicationButton.RecentFiles)
               End Sub)
        Ui.Run(Sub(main) Assert.Equal(MRUManager.GetDisplayName(good, 50), main.Ribbon1.ApplicationButton.RecentFiles(0)))
    End Sub

End Class
