' Connects the form's keyboard shortcuts, startup and shutdown, and the Navigator control's group
' and node events to the stored project data. Each group and node keeps its stored record id in
' Tag, and handlers cast it back with CInt to load, save or delete GroupData and NodeData records.
' Changing selection always saves first and loads second: the old node is saved and the editor
' cleared before the selection moves, and the new node's content is loaded after it. The flags
' _nodeChanged, _nodeDeleted, _groupDeleted, _dragDropHandled and _mouseDown decide what the add,
' remove, drop and mouse handlers do, so they must be set before the Navigator raises the matching
' event. Window and view settings read at load are written back at close.
Partial Public Class RibbonForm
    Inherits System.Windows.Forms.Form

    Protected WithEvents SpellChecker As NetSpell.SpellChecker.Spelling
    Protected WithEvents Dictionary As NetSpell.SpellChecker.Dictionary.WordDictionary

    Private Sub RibbonForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Matching works through Boolean-to-integer conversion: with Ctrl held, e.Control
            ' becomes -1 (all bits set), so e.Control And Keys.F is Keys.F and matches a KeyCode
            ' of F. Without Ctrl it becomes 0, Keys.None, so none of these cases matches a real
            ' key.
            Select Case e.KeyCode
                Case e.Control And Keys.F
                    Me.FindRibbonButtonGroupItem_Click(sender, e)
                    Return
                ' Ctrl+F3 opens the same Find command as Ctrl+F.
                Case e.Control And Keys.F3
                    Me.FindRibbonButtonGroupItem_Click(sender, e)
                    Return
                Case e.Control And Keys.H
                    Me.ReplaceRibbonButtonGroupItem_Click(sender, e)
                    ' Ctrl+H would also reach the editor as a backspace.
                    e.SuppressKeyPress = True
                    Return
                Case e.Control And Keys.V
                    Me.PasteRibbonButton_Click(sender, e)
                    ' After the paste button's handler has run, the key is marked handled so it is
                    ' not processed further as a keystroke.
                    e.Handled = True
                    Return
                Case e.Control And Keys.N
                    ' After the new project loads, its info, selected group and first node are
                    ' refreshed in that order.
                    Me.LoadProjectData(FileAction.New, "")
                    Me.UpdateProjectInfo(FileAction.Update)
                    Me.UpdateGroup(Me.Navigator1.SelectedGroup)
                    ' Nodes(0) requires the selected group of the freshly created project to hold
                    ' at least one node; an empty group would throw here.
                    Me.UpdateNode(Me.Navigator1.SelectedGroup.Nodes(0), True)
                    Return
                Case e.Control And Keys.O
                    Me.LoadProjectData(FileAction.Open, "")
                    Return
                Case e.Control And Keys.S
                    Me.SaveProjectData(FileAction.Save)
                    Return
                Case e.Control And Keys.P
                    ' Printing runs only when the print dialog is confirmed with OK.
                    If Me.PrintDialog1.ShowDialog = DialogResult.OK Then
                        Me.PrintDocument1.Print()
                    End If
                    Return
                Case e.Control And Keys.W
                    Me.CloseProjectData()
                    Return
                Case e.Control And Keys.Q
                    Application.Exit()
                    Return
            End Select
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Only the first command-line argument naming an existing file is opened; Exit For skips the
    ''' rest, and the project starts out marked unchanged.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Command lines
        For Each arg As String In My.Application.CommandLineArgs
            If IO.File.Exists(arg) Then
                _projectData = New ProjectData(arg)
                If _projectData IsNot Nothing Then
                    NavRibbonToolbar.Enabled = True

                    Me.PopulateNavigator()
                    Me.SetStatusBarProjectInfo()
                    _contentChanged = False
                    Me.SetChanged(False)
                    Exit For
                End If
            End If
        Next

        ' Set MainForm properties saved to disk
        Me.Size = My.Settings.MainFormSize
        Me.Location = My.Settings.MainFormLocation
        _navStyle = CType(My.Settings.MainFormNavStyle, NavStyle)
        _navTheme = My.Settings.MainFormNavTheme
        Navigator1.Theme = _navTheme
        _includeHeaders = My.Settings.IncludeHeaders
        _textIndent = My.Settings.TextSpacing
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A prompt appears only when _appChanged says there is unsaved work; otherwise closing
            ' goes straight on to persisting settings.
            If _appChanged = True Then
                Select Case MessageBox.Show("Do you want to save your project? Unsaved changes will be lost when WriterPad exits.", "Save Project", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Case DialogResult.Yes
                        Me.SaveProjectData(FileAction.Save)
                        ' A save that was cancelled keeps the form open, as Cancel does.
                        If _appChanged Then
                            e.Cancel = True
                            Return
                        End If
                    Case DialogResult.No
                        'Do Nothing
                    Case Else
                        ' Cancel, or any result other than Yes or No, keeps the form open.
                        e.Cancel = True
                        Return
                End Select
            End If
            ' The flag is cleared before shutdown so that Application.Exit does not prompt a
            ' second time.
            _appChanged = False

            ' Save changes to MRU Manager o disk and quit
            Me._mruManager.Save()

            'Write any changes to main form properites to isk
            My.Settings.MainFormSize = Me.Size
            My.Settings.MainFormLocation = Me.Location
            My.Settings.MainFormNavStyle = CInt(_navStyle)
            My.Settings.MainFormNavTheme = _navTheme
            My.Settings.IncludeHeaders = _includeHeaders
            My.Settings.TextSpacing = _textIndent
            My.Settings.Save()

            ' This is reached only once the user has saved, declined to save, or had nothing to
            ' save.
            Application.Exit()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub Navigator1_AfterGroupCollapse(ByVal oGroup As PureComponents.Navigator.Group) Handles Navigator1.AfterGroupCollapse
        ' When the group holding the current node collapses, forgetting that node lets
        ' AfterGroupExpand select node 0 the next time a group is expanded.
        If _selectedNode IsNot Nothing AndAlso _selectedNode.Group.Equals(oGroup) Then
            _selectedNode = Nothing
        End If
    End Sub

    Private Sub Navigator1_GroupAdded(ByVal oGroup As PureComponents.Navigator.Group) Handles Navigator1.GroupAdded
        Me.SaveGroup(oGroup)
    End Sub

    Private Sub Navigator1_BeforeGroupCollapse(ByVal oGroup As PureComponents.Navigator.Group, ByVal e As System.ComponentModel.CancelEventArgs) Handles Navigator1.BeforeGroupCollapse
        Try
            ' The group is saved before it collapses, while its state is still current.
            Me.SaveGroup(oGroup)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub Navigator1_BeforeGroupExpand(ByVal oGroup As PureComponents.Navigator.Group, ByVal e As System.ComponentModel.CancelEventArgs) Handles Navigator1.BeforeGroupExpand
    End Sub

    Private Sub Navigator1_AfterGroupExpand(ByVal oGroup As PureComponents.Navigator.Group) Handles Navigator1.AfterGroupExpand
        Try
            ' A node is picked automatically only when none is remembered and the group has nodes;
            ' an empty group leaves the editor blank.
            If Me.Navigator1.SelectedGroup.Nodes.Count > 0 AndAlso _selectedNode Is Nothing Then
                Me.Navigator1.SelectedGroup.Nodes(0).Select()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub Navigator1_GroupRemoved(ByVal oGroup As PureComponents.Navigator.Group) Handles Navigator1.GroupRemoved
        ' The stored group is deleted, using the id in its Tag, only when _groupDeleted is set;
        ' otherwise removal from the control leaves storage untouched. Both flags are cleared
        ' afterwards.
        If _groupDeleted Then
            Dim groupInfo As New GroupData(_projectData, CInt(oGroup.Tag))
            groupInfo.Delete()
            _groupChanged = False
            _groupDeleted = False
        End If
    End Sub

    Private Sub Navigator1_NodeAdded(ByVal oNode As PureComponents.Navigator.Node) Handles Navigator1.NodeAdded
        ' A record is created only when _nodeChanged is set. Its parent id is -1 for a top-level
        ' node, its content is the RTF of the just-cleared editor (an empty document), and the id
        ' it gets is placed in Tag for later handlers to read.
        If _nodeChanged Then
            Dim nodeInfo As New NodeData(_projectData)
            nodeInfo.GroupId = CInt(oNode.Group.Tag)
            nodeInfo.Index = oNode.Index
            nodeInfo.Level = oNode.IndentLevel
            If oNode.Parent Is Nothing Then
                nodeInfo.ParentId = -1
            Else
                nodeInfo.ParentId = CInt(oNode.Parent.Tag)
            End If
            nodeInfo.Key = oNode.Key
            nodeInfo.Caption = oNode.Text
            Me.ContentBox.Clear()
            nodeInfo.Content = Me.ContentBox.Rtf
            nodeInfo.Save()
            ' Tag is assigned after Save, and every other node handler reads the stored id from
            ' it.
            oNode.Tag = nodeInfo.NodeId
            _nodeChanged = False
            _contentChanged = False
        End If
    End Sub

    Private Sub Navigator1_BeforeNodeSelect(ByVal oNode As PureComponents.Navigator.Node, ByVal e As System.ComponentModel.CancelEventArgs) Handles Navigator1.BeforeNodeSelect
        Try
            ' The outgoing node is saved before the selection changes, because the editor still
            ' holds its text at this point.
            Me.SaveNode(Me.Navigator1.SelectedNode)
            Me.ContentBox.Clear()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub Navigator1_AfterNodeSelect(ByVal oNode As PureComponents.Navigator.Node) Handles Navigator1.AfterNodeSelect
        Try
            Dim nodeInfo As New NodeData(_projectData, CInt(Me.Navigator1.SelectedNode.Tag))
            If nodeInfo.Content IsNot Nothing Then
                ' Content containing the \rtf1\ marker is loaded as RTF, anything else as plain
                ' text. Null content leaves the editor as BeforeNodeSelect cleared it.
                If nodeInfo.Content.Contains("\rtf1\") Then
                    Me.ContentBox.Rtf = nodeInfo.Content
                Else
                    Me.ContentBox.Text = nodeInfo.Content
                End If
            End If
            _selectedNode = Me.Navigator1.SelectedNode
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub Navigator1_AfterGroupPositionChange(ByVal oGroup As PureComponents.Navigator.Group) Handles Navigator1.AfterGroupPositionChange
        Try
            ' The group's new position is stored and the project is flagged as changed.
            Dim groupInfo As New GroupData(_projectData, CInt(oGroup.Tag))
            groupInfo.Index = oGroup.Index
            groupInfo.Save()
            _groupChanged = False
            SetChanged(True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub Navigator1_AfterNodePositionChange(ByVal oNode As PureComponents.Navigator.Node) Handles Navigator1.AfterNodePositionChange
        Try
            ' Index, indent level and parent id (-1 at top level) are all stored again, since one
            ' move can change any of them.
            Dim nodeInfo As New NodeData(_projectData, CInt(oNode.Tag))
            nodeInfo.Index = oNode.Index
            nodeInfo.Level = oNode.IndentLevel
            If oNode.Parent IsNot Nothing Then
                nodeInfo.ParentId = CInt(oNode.Parent.Tag)
            Else
                nodeInfo.ParentId = -1
            End If
            nodeInfo.Save()
            SetChanged(True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub Navigator1_NodeRemoved(ByVal oNode As PureComponents.Navigator.Node) Handles Navigator1.NodeRemoved
        ' This follows the same _nodeDeleted gating as GroupRemoved, and the editor is cleared
        ' because the removed node's text was on display.
        If _nodeDeleted Then
            Dim nodeInfo As New NodeData(_projectData, CInt(oNode.Tag))
            nodeInfo.Delete()
            _nodeChanged = False
            _nodeDeleted = False
            Me.ContentBox.Clear()
        End If
    End Sub

    Private Sub Navigator1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Navigator1.DragEnter
        If e.Data.GetDataPresent(DataFormats.Text) Or e.Data.GetDataPresent(DataFormats.Rtf) Or e.Data.GetDataPresent("PureComponents.Navigator.Node") Then
            ' In DragEventArgs.KeyState, bit 32 is the Alt key. Alt plus a source that allows Copy
            ' yields Copy; every other case yields Move.
            If (e.KeyState And 32) = 32 And (e.AllowedEffect And DragDropEffects.Copy) = DragDropEffects.Copy Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.Move
            End If
        End If
    End Sub

    Private Sub Navigator1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Navigator1.DragDrop
        ' When the drop has already landed on a group header, Navigator1_GroupDragDrop has set
        ' _dragDropHandled; this handler then only clears the flag, so the node is not added
        ' twice.
        If Not _dragDropHandled Then
            If e.Data.GetDataPresent(DataFormats.Text) Or e.Data.GetDataPresent(DataFormats.Rtf) Then
                ' RTF is preferred. When only plain text is present, it is wrapped as RTF in the
                ' editor's font so the stored content is always RTF.
                Dim droppedText As String = CStr(e.Data.GetData(DataFormats.Rtf))
                If droppedText Is Nothing Then droppedText = Me.PlainTextAsRtf(CStr(e.Data.GetData(DataFormats.Text)))
                ' Dropped RTF equal to the editor's current selection means the text was dragged
                ' out of this editor. On a move it is removed there (the clipboard is left alone),
                ' and the flags make the source node get saved without that text.
                If e.Effect = DragDropEffects.Move And droppedText = Me.ContentBox.SelectedRtf Then
                    Me.ContentBox.SelectedText = ""
                    _contentChanged = True
                    _nodeChanged = True
                End If
                Me.SaveNode(Me.Navigator1.SelectedNode)
                ' KeyState 2 means only the right mouse button is down, so a right-button text
                ' drop first creates a "New Section" group to hold the new node.
                If e.KeyState = 2 Then
                    Me.AddGroup("New Section")
                End If
                Me.AddNode("New Node", droppedText, False)
            ElseIf e.Data.GetDataPresent("PureComponents.Navigator.Node") Then
                Dim draggedNode As PureComponents.Navigator.Node = CType(e.Data.GetData("PureComponents.Navigator.Node"), PureComponents.Navigator.Node)
                ' A dragged node is moved into the currently selected group.
                Me.MoveNode(draggedNode, Me.Navigator1.SelectedGroup, Nothing)
            End If
        Else
            _dragDropHandled = False
        End If
    End Sub

    Private Sub Navigator1_GroupMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal oGroup As PureComponents.Navigator.Group) Handles Navigator1.GroupMouseDown
        ' A single right click records the group under the pointer and falls back to the selected
        ' group when none was hit.
        If e.Button = MouseButtons.Right And e.Clicks = 1 Then
            _clickedGroup = oGroup
            If _clickedGroup Is Nothing Then
                _clickedGroup = Me.Navigator1.SelectedGroup
            End If
        End If
    End Sub

    Private Sub Navigator1_GroupMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal oGroup As PureComponents.Navigator.Group) Handles Navigator1.GroupMouseUp
    End Sub

    Private Sub Navigator1_GroupMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal oGroup As PureComponents.Navigator.Group) Handles Navigator1.GroupMouseMove
    End Sub

    ''' <summary>
    ''' Dropped plain text, which has no RTF format, as RTF in the editor's font.
    ''' </summary>
    Private Function PlainTextAsRtf(ByVal text As String) As String
        ' A hidden RichTextBox with the editor's font performs the conversion and is disposed once
        ' its Rtf has been read.
        Dim plain As New RichTextBox With {.Font = Me.ContentBox.Font, .Text = text}
        PlainTextAsRtf = plain.Rtf
        plain.Dispose()
    End Function

    Private Sub Navigator1_GroupDragEnter(ByVal e As System.Windows.Forms.DragEventArgs, ByVal oGroup As PureComponents.Navigator.Group) Handles Navigator1.GroupDragEnter
        If e.Data.GetDataPresent(DataFormats.Text) Or e.Data.GetDataPresent(DataFormats.Rtf) Or e.Data.GetDataPresent("PureComponents.Navigator.Node") Then
            ' The effect rules are the same as in Navigator1_DragEnter, applied over group
            ' headers.
            If (e.KeyState And 32) = 32 And (e.AllowedEffect And DragDropEffects.Copy) = DragDropEffects.Copy Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.Move
            End If
        End If
    End Sub

    Private Sub Navigator1_GroupDragDrop(ByVal e As System.Windows.Forms.DragEventArgs, ByVal oGroup As PureComponents.Navigator.Group) Handles Navigator1.GroupDragDrop
        If e.Data.GetDataPresent(DataFormats.Text) Or e.Data.GetDataPresent(DataFormats.Rtf) Then
            Dim droppedText As String = CStr(e.Data.GetData(DataFormats.Rtf))
            If droppedText Is Nothing Then droppedText = Me.PlainTextAsRtf(CStr(e.Data.GetData(DataFormats.Text)))
            If e.Effect = DragDropEffects.Move And droppedText = Me.ContentBox.SelectedRtf Then
                Me.ContentBox.SelectedText = ""
                _contentChanged = True
                _nodeChanged = True
            End If
            Me.SaveNode(Me.Navigator1.SelectedNode)
            ' oGroup is selected before AddNode, so the node is added while the drop target is the
            ' current group.
            Me.Navigator1.SelectedGroup = oGroup
            Me.AddNode("New Node", droppedText, False)
            ' Setting the flag tells Navigator1_DragDrop to skip this drop; any unrecognised data
            ' clears it instead.
            _dragDropHandled = True
        ElseIf e.Data.GetDataPresent("PureComponents.Navigator.Node") Then
            Dim draggedNode As PureComponents.Navigator.Node = CType(e.Data.GetData("PureComponents.Navigator.Node"), PureComponents.Navigator.Node)
            Me.MoveNode(draggedNode, oGroup, Nothing)
            _dragDropHandled = True
        Else
            _dragDropHandled = False
        End If
    End Sub

    Private Sub Navigator1_NodeMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal oNode As PureComponents.Navigator.Node) Handles Navigator1.NodeMouseDown
        ' _mouseDown records that a node was pressed so that the next mouse move over a node
        ' starts a drag.
        _mouseDown = True
    End Sub

    Private Sub Navigator1_NodeMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal oNode As PureComponents.Navigator.Node) Handles Navigator1.NodeMouseUp
        _mouseDown = False
    End Sub

    Private Sub Navigator1_NodeMouseDblClick(ByVal e As System.EventArgs, ByVal oNode As PureComponents.Navigator.Node) Handles Navigator1.NodeMouseDblClick
        ' A double click calls UpdateNode on the clicked node with True, the same call made after
        ' Ctrl+N.
        Me.UpdateNode(oNode, True)
    End Sub

    Private Sub Navigator1_NodeMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal oNode As PureComponents.Navigator.Node) Handles Navigator1.NodeMouseMove
        ' The node travels under the format name that the drag-enter and drop handlers check for.
        ' DoDragDrop returns only after the drop ends, and _mouseDown is then cleared so one press
        ' starts at most one drag.
        If _mouseDown Then
            Dim dragData As New DataObject()
            dragData.SetData("PureComponents.Navigator.Node", oNode)
            Me.Navigator1.DoDragDrop(dragData, DragDropEffects.All)
            _mouseDown = False
        End If
    End Sub
End Class
