' Flattens the navigator's groups and nodes into one rich-text box for printing, imports text or
' RTF files into the editor, and runs the spell checker. GetAllContentBoxed, GetGroupContentBoxed
' and GetNodeContentBoxed each call SaveNode on the selected node, then fill a fresh
' RichTextBoxAdvanced from AppendNodeContent, which recurses depth-first through child nodes. The
' three print documents share the _printFrom offset: BeginPrint zeroes it, and each PrintPage
' rebuilds the merged box, prints from that offset and keeps the returned value as the next page's
' start. Callers own the returned boxes, and the print handlers dispose them after each page.
#Region "Imports"

Imports PureComponents.Navigator

#End Region

Partial Public Class RibbonForm

    Inherits Form

    ''' <summary>
    ''' The explicit values are not in declaration order (NewSilent is 20, Insert is 10), so a range
    ''' test over the members would not group them as listed; None is -1.
    ''' </summary>
    Protected Enum FileAction As Integer
        None = -1
        [New] = 0
        NewSilent = 20
        Template = 1
        Open = 2
        Save = 3
        SaveAs = 4
        Publish = 5
        Insert = 10
        Update = 11
        UpdateSilent = 12
    End Enum

    ''' <summary>
    ''' Integer-backed styles, numbered 0 to 10 in declaration order, with Default as 0.
    ''' </summary>
    Enum NavStyle As Integer
        [Default] = 0
        Ocean = 1
        ForestLight = 2
        ForestDark = 3
        WoodLight = 4
        WoodDark = 5
        SunsetLight = 6
        SunsetDark = 7
        SkyDark = 8
        SilverLight = 9
        SilverDark = 10
    End Enum

    ''' <summary>
    ''' Returns a new box holding every group in Navigator1 order, each followed by its top-level
    ''' nodes and their descendants. With includeCaptions, each group's text is uppercased and
    ''' preceded by two line breaks. Example: groups A and B with nodes a1 and b1 give A, a1's
    ''' caption and content, B, then b1's caption and content.
    ''' </summary>
    Private Function GetAllContentBoxed(ByVal includeCaptions As Boolean) As RichTextBoxAdvanced
        Dim oContent As RichTextBoxAdvanced
        Dim oGroup As Group
        Dim oNode As Node
        Try
            ' Called before any node content is read, so SaveNode has already run for the selected
            ' node when the merge starts.
            Me.SaveNode(Me.Navigator1.SelectedNode)
            oContent = New RichTextBoxAdvanced
            oContent.Font = ContentBox.SelectionFont()
            ' Clears the box so the first append starts an empty document in the font copied from
            ' ContentBox's selection.
            oContent.Rtf = ""
            For Each oGroup In Me.Navigator1.Groups
                If includeCaptions Then
                    oContent.AppendRtf(vbCrLf + vbCrLf + oGroup.Text.ToUpper(), True)
                End If
                For Each oNode In oGroup.Nodes
                    oContent.AppendRtf(Me.AppendNodeContent(includeCaptions, oNode))
                Next
            Next
            GetAllContentBoxed = oContent
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same build as GetAllContentBoxed, limited to one group: its optional uppercased caption,
    ''' then each of its nodes with their descendants.
    ''' </summary>
    Private Function GetGroupContentBoxed(ByVal oGroup As Group, ByVal includeCaptions As Boolean) As RichTextBoxAdvanced
        Dim oContent As RichTextBoxAdvanced
        Dim oNode As Node
        Try
            Me.SaveNode(Me.Navigator1.SelectedNode)
            oContent = New RichTextBoxAdvanced
            oContent.Font = ContentBox.SelectionFont()
            oContent.Rtf = ""
            If includeCaptions Then
                oContent.AppendRtf(vbCrLf + vbCrLf + oGroup.Text.ToUpper(), True)
            End If
            For Each oNode In oGroup.Nodes
                oContent.AppendRtf(Me.AppendNodeContent(includeCaptions, oNode))
            Next
            GetGroupContentBoxed = oContent
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds a box for one node and its subtree only; no group caption is added, even when
    ''' includeCaptions is set.
    ''' </summary>
    Private Function GetNodeContentBoxed(ByVal oNode As Node, ByVal includeCaptions As Boolean) As RichTextBoxAdvanced
        Dim oContent As RichTextBoxAdvanced
        Try
            Me.SaveNode(Me.Navigator1.SelectedNode)
            oContent = New RichTextBoxAdvanced
            oContent.Font = ContentBox.SelectionFont()
            oContent.Rtf = ""
            oContent.AppendRtf(Me.AppendNodeContent(includeCaptions, oNode))
            GetNodeContentBoxed = oContent
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Renders one Navigator node as an RTF string: its caption when includeCaptions is set, then
    ''' its content from GetNodeContent plus a line break, then each child through a recursive call,
    ''' so the order is depth-first pre-order. A node A with child B yields A's caption, A's
    ''' content, B's caption, B's content.
    ''' </summary>
    Private Function AppendNodeContent(ByVal includeCaptions As Boolean, ByVal oNode As Node) As String

        Dim oContent As RichTextBoxAdvanced
        Dim oChildNode As Node

        Try
            oContent = New RichTextBoxAdvanced
            oContent.Font = ContentBox.SelectionFont()
            oContent.Rtf = ""
            If includeCaptions Then
                oContent.AppendRtf(oNode.Text, True)
            End If
            oContent.AppendRtf(Me.GetNodeContent(oNode) & vbCrLf)
            For Each oChildNode In oNode.Nodes
                oContent.AppendRtf(Me.AppendNodeContent(includeCaptions, oChildNode))
            Next

            ' Rtf is read before Dispose so the string outlives the temporary box; the caller
            ' appends it into its own box.
            AppendNodeContent = oContent.Rtf
            oContent.Dispose()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same depth-first rendering for NodeData, taking Caption and Content from the data object
    ''' instead of the Navigator node and GetNodeContent, and recursing through NodeData.Nodes.
    ''' </summary>
    Private Function AppendNodeContent(ByVal includeCaptions As Boolean, ByVal node As NodeData) As String
        Dim oContent As RichTextBoxAdvanced
        Dim oChildNode As NodeData
        Try
            oContent = New RichTextBoxAdvanced
            oContent.Font = ContentBox.SelectionFont()
            oContent.Rtf = ""
            If includeCaptions Then
                oContent.AppendRtf(node.Caption, True)
            End If
            oContent.AppendRtf(node.Content + vbCrLf)
            For Each oChildNode In node.Nodes
                oContent.AppendRtf(Me.AppendNodeContent(includeCaptions, oChildNode))
            Next
            AppendNodeContent = oContent.Rtf
            oContent.Dispose()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Imports a file as a new item. With no project loaded it starts a new project; otherwise it
    ''' adds an "Imported File" node. In both cases the file is then loaded into ContentBox.
    ''' </summary>
    Private Sub ImportContent()
        Dim filename As String = ""
        ' Saves the selected node before the dialog, and before any new node can change the
        ' selection.
        Me.SaveNode(_selectedNode)
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.DefaultExt = "rtf"
        OpenFileDialog1.Filter = _exportFilter
        OpenFileDialog1.FilterIndex = 0
        ' Only OK or Yes continue; every other result leaves before any node is added or any
        ' content is loaded.
        Select Case OpenFileDialog1.ShowDialog()
            Case Windows.Forms.DialogResult.Abort, Windows.Forms.DialogResult.Cancel, Windows.Forms.DialogResult.Retry, Windows.Forms.DialogResult.Ignore
                Exit Sub
            Case Windows.Forms.DialogResult.OK, Windows.Forms.DialogResult.Yes
                filename = OpenFileDialog1.FileName
            Case Else
                Exit Sub
        End Select
        If _projectData Is Nothing Then
            ' With no project, a new project is created and _nodeChanged is set, and the file
            ' fills ContentBox without adding a node.
            Me.LoadProjectData(FileAction.New, "")
            _nodeChanged = True
        Else
            Dim selectedNode As Node = Me.Navigator1.SelectedNode
            Me.AddNode("Imported File", "", False)
            ' Cancel in the item dialog adds no item, and the selected one keeps its text.
            If Me.Navigator1.SelectedNode Is selectedNode Then Exit Sub
        End If
        ' Extension matching ignores case. A name ending in neither ".txt" nor ".rtf" loads
        ' nothing, yet the content is still marked as changed.
        If filename.EndsWith(".txt", StringComparison.OrdinalIgnoreCase) Then
            ContentBox.LoadFile(filename, RichTextBoxStreamType.PlainText)
        ElseIf filename.EndsWith(".rtf", StringComparison.OrdinalIgnoreCase) Then
            Me.ContentBox.LoadFile(filename)
        End If
        _contentChanged = True
    End Sub

    ''' <summary>
    ''' Appends a file's whole text to the end of ContentBox. It creates no node and keeps the
    ''' existing content.
    ''' </summary>
    Private Sub ImportContent(ByVal oNode As PureComponents.Navigator.Node)

        Dim oContent As String
        Dim filename As String = ""
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.DefaultExt = "rtf"
        OpenFileDialog1.Filter = _exportFilter
        OpenFileDialog1.FilterIndex = 0
        Select Case OpenFileDialog1.ShowDialog()
            Case Windows.Forms.DialogResult.Abort, Windows.Forms.DialogResult.Cancel, Windows.Forms.DialogResult.Retry, Windows.Forms.DialogResult.Ignore
                Exit Sub
            Case Windows.Forms.DialogResult.OK, Windows.Forms.DialogResult.Yes
                filename = OpenFileDialog1.FileName
            Case Else
                Exit Sub
        End Select
        ' Text files go in through AppendText, and RTF files are passed as markup to AppendRtf;
        ' any other extension adds nothing but still marks the content as changed.
        If filename.EndsWith(".txt", StringComparison.OrdinalIgnoreCase) Then
            oContent = My.Computer.FileSystem.ReadAllText(filename)
            ContentBox.AppendText(oContent)
        ElseIf filename.EndsWith(".rtf", StringComparison.OrdinalIgnoreCase) Then
            oContent = My.Computer.FileSystem.ReadAllText(filename)
            ContentBox.AppendRtf(oContent)
        End If
        _contentChanged = True
    End Sub

    Private Sub SpellCheck()
        ' Only the plain Text of ContentBox is passed on, so formatting is not part of what the
        ' spell checker sees.
        SpellChecker.Text = ContentBox.Text
        SpellChecker.SpellCheck()
    End Sub


#Region "Print Events"

    ''' <summary>
    ''' _printFrom is shared by all three print documents, so two jobs running at once would mix
    ''' their offsets.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        'This is necessary to ensure that multi-page documents print
        Me._printFrom = 0
    End Sub

    ''' <summary>
    ''' Prints one page of the whole project, and the offset returned by Print becomes the next
    ''' page's start. With TextLength 5000, a first page returning 2100 sets HasMorePages, and a
    ''' later page returning 5000 ends the job.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim rtb As RichTextBoxAdvanced
        rtb = Me.GetAllContentBoxed(_includeHeaders)
        ' The merged box is rebuilt for every page, so _printFrom only lands on the right
        ' character if the merged text comes out the same each time.
        Me._printFrom = rtb.Print(Me._printFrom, rtb.TextLength, e)
        ' Check for more pages
        If Me._printFrom < rtb.TextLength Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        ' Disposes the per-page box, since a new one is built for the next page.
        rtb.Dispose()
    End Sub

    Private Sub PrintGroup1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintGroup1.BeginPrint
        'This is necessary to ensure that multi-page documents print
        Me._printFrom = 0
    End Sub

    Private Sub PrintGroup1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintGroup1.PrintPage
        Dim rtb As RichTextBoxAdvanced
        ' _clickedGroup is read again on each page, so it must stay the same group for the whole
        ' job.
        rtb = Me.GetGroupContentBoxed(_clickedGroup, _includeHeaders)
        Me._printFrom = rtb.Print(Me._printFrom, rtb.TextLength, e)
        ' Check for more pages
        If Me._printFrom < rtb.TextLength Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        rtb.Dispose()
    End Sub

    Private Sub PrintNode1_BeginPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintNode1.BeginPrint
        'This is necessary to ensure that multi-page documents print
        Me._printFrom = 0
    End Sub

    Private Sub PrintNode1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintNode1.PrintPage
        Dim rtb As RichTextBoxAdvanced
        ' The node selected when each page prints is used, so changing the selection mid-job would
        ' switch the source text while _printFrom keeps counting.
        rtb = Me.GetNodeContentBoxed(Me.Navigator1.SelectedNode, _includeHeaders)
        Me._printFrom = rtb.Print(Me._printFrom, rtb.TextLength, e)
        ' Check for more pages
        If Me._printFrom < rtb.TextLength Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        rtb.Dispose()
    End Sub

#End Region

End Class
