''' <summary>
''' Checks the program's rules through its recent-file list and project data objects. One test
''' fills, reorders and trims the recent list, saves it and reads it back under the same application
''' name. Another checks how long paths are shortened for display. Two tests work on the sample
''' project: a reorder and a delete must survive a save and reopen, and a copy must stay independent
''' of the original.
''' </summary>
Public Class RulesTests

    <Fact>
    Public Sub RecentListPutsAFileOnTopOnceKeepsTenAndLastsForItsApplicationName()
        ' A fresh name on each run keeps lists stored by earlier runs out of this test, so the
        ' list starts empty.
        Dim name As String = "WriterPadTest" & Guid.NewGuid().ToString("N")
        Dim recent As New MRUManager
        recent.Initialize(name)
        Assert.Empty(recent.MruList)
        For i As Integer = 1 To 12
            recent.Add("/p/" & i & ".wxp")
        Next
        recent.Add("/p/5.wxp")
        recent.Remove("/p/12.wxp")
        recent.Save()
        Dim again As New MRUManager
        again.Initialize(name)
        ' Adding 1 to 12 keeps the newest ten, 12 down to 3. Re-adding 5 lifts it to the top, and
        ' removing 12 then leaves nine entries, with 11 and 10 next.
        Assert.Equal({"/p/5.wxp", "/p/11.wxp", "/p/10.wxp"}, again.MruList.Take(3))
        Assert.Equal(9, again.MruList.Count)
    End Sub

    <Fact>
    Public Sub RecentDisplayNameKeepsTheFileNameWithinTheLength()
        Assert.Equal("/short/a.wxp", MRUManager.GetDisplayName("/short/a.wxp", 50))
        Dim shown As String = MRUManager.GetDisplayName("/home/ann/writing/novels/drafts/second/chapter-one.wxp", 30)
        Assert.Equal(30, shown.Length)
        Assert.EndsWith("...chapter-one.wxp", shown)
        Assert.StartsWith("/home/ann", shown)
    End Sub

    <Fact>
    Public Sub DeletingASectionDeletesItsItemsAndItemsComeInIndexOrder()
        Dim data As New ProjectData(Projects.Sample())
        Dim section1 As GroupData = data.Groups(0)
        Assert.Equal({"Item1", "Item2"}, section1.Nodes.Where(Function(n) n.ParentId = -1).Select(Function(n) n.Caption))
        Dim item1 As New NodeData(data, 1)
        item1.Index = 5
        item1.Save()
        Assert.Equal({"Item2", "Item1"}, data.Groups(0).Nodes.Where(Function(n) n.ParentId = -1).Select(Function(n) n.Caption))
        section1.Delete()
        Dim file As String = Projects.NewPath("deleted.wxp")
        data.SaveFile(file)
        Dim reopened As New ProjectData(file)
        Assert.Equal("Section2", reopened.Groups.Single().Text)
        Assert.Equal({"Item3"}, reopened.NodeDataTable.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Caption"))))
    End Sub

    <Fact>
    Public Sub ACopyOfAProjectChangesAndIsDisposedApartFromIt()
        Dim data As New ProjectData(Projects.Sample())
        Dim other As ProjectData = data.Copy()
        other.Title = "Copy"
        other.Dispose()
        Assert.Equal("Sample", data.Title)
        Assert.Equal("Section2", data.Groups(1).Text)
        data.Dispose()
        data.Dispose()
    End Sub

End Class
