''' <summary>
''' Project files for the tests, written with the program's own ProjectData, GroupData and NodeData.
''' </summary>
Friend Module Projects

    ''' <summary>
    ''' Section1 holds Item1 (the blank project's), Item2 and Item2's child Item2a; Section2 holds
    ''' Item3. Each item's text is "Text of " and its caption. The file is a new .wxp in a new folder.
    ''' </summary>
    Friend Function Sample(Optional ByVal lastSelected As String = "") As String
        Dim data As New ProjectData
        data.Title = "Sample"
        data.Author = "Ann"
        Dim item1 As New NodeData(data, 1)
        item1.Content = "Text of Item1"
        item1.Save()
        Dim item2 As NodeData = Item(data, 1, -1, 1, "Item2")
        Dim item2a As NodeData = Item(data, 1, item2.NodeId, 0, "Item2a")
        Dim section2 As New GroupData(data, 0)
        section2.ProjectId = data.ProjectId
        section2.Index = 1
        section2.Text = "Section2"
        section2.Save()
        Dim item3 As NodeData = Item(data, section2.GroupId, -1, 0, "Item3")
        For Each node As NodeData In {item1, item2, item2a, item3}
            If node.Caption = lastSelected Then data.LastSelectedNodeId = node.NodeId
        Next
        Dim file As String = NewPath("sample.wxp")
        data.SaveFile(file)
        Return file
    End Function

    Private Function Item(ByVal data As ProjectData, ByVal groupId As Integer, ByVal parentId As Integer, ByVal index As Integer, ByVal caption As String) As NodeData
        Dim node As New NodeData(data, 0)
        node.GroupId = groupId
        node.ParentId = parentId
        node.Level = If(parentId = -1, 0, 1)
        node.Index = index
        node.Key = caption
        node.Caption = caption
        node.Content = "Text of " & caption
        node.Save()
        Return node
    End Function

    ''' <summary>
    ''' A path named name in a new empty folder.
    ''' </summary>
    Friend Function NewPath(ByVal name As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "writerpad-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return Path.Combine(folder, name)
    End Function

    ''' <summary>
    ''' Captions of the sections and their items as the navigator shows them, e.g.
    ''' "Section1: Item1, Item2 (Item2a) | Section2: Item3".
    ''' </summary>
    Friend Function Outline(ByVal main As RibbonForm) As String
        Return String.Join(" | ", main.Navigator1.Groups.Cast(Of PureComponents.Navigator.Group)().Select(Function(g) g.Text & ": " & Outline(g.Nodes)))
    End Function

    Private Function Outline(ByVal nodes As PureComponents.Navigator.NodeCollection) As String
        Return String.Join(", ", nodes.Cast(Of PureComponents.Navigator.Node)().Select(Function(n) n.Text & If(n.Nodes.Count > 0, " (" & Outline(n.Nodes) & ")", "")))
    End Function

    ''' <summary>
    ''' The same outline read back from a saved project file, through ProjectData.
    ''' </summary>
    Friend Function Outline(ByVal file As String) As String
        Dim data As New ProjectData(file)
        Return String.Join(" | ", data.Groups.Select(Function(g) g.Text & ": " & Outline(g.Nodes.Where(Function(n) n.ParentId = -1))))
    End Function

    Private Function Outline(ByVal nodes As IEnumerable(Of NodeData)) As String
        Return String.Join(", ", nodes.Select(Function(n) n.Caption & If(n.Nodes.Count > 0, " (" & Outline(n.Nodes) & ")", "")))
    End Function

End Module
