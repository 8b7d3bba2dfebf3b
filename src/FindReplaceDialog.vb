''' <summary>
''' Searches text across every node of the main form's navigator and can replace the matches. The
''' search visits every group in order, and every node in each group depth-first. It selects each
''' node in turn and runs RichTextBox.Find on ContentBox from a character offset. Three cursor
''' fields (group, node, text offset) hold the position between clicks: -1 means "take it from the
''' current navigator selection and content box selection", and Find writes back where it stopped.
''' Replace and ReplaceAll both work through Find. The Match Case and Whole Word boxes set or clear
''' bits in one shared options value that every search uses.
''' </summary>
Public Class FindReplaceDialog

    Dim _main As RibbonForm
    Dim _startLocation As Point
    ''' <summary>
    ''' The group, node and text start fields form the search cursor: a group index, a position in
    ''' the NodesInOrder list for that group, and a character offset in ContentBox.
    ''' </summary>
    Dim _groupStart As Integer = -1
    Dim _nodeStart As Integer = -1
    Dim _textStart As Integer = -1
    ''' <summary>
    ''' Holds the character index of the last match, or -1 when the last search found none; the
    ''' button state and the ReplaceAll loop both test it.
    ''' </summary>
    Dim _findPosition As Integer = -1
    Dim _searchText As String
    Dim _findOptions As RichTextBoxFinds

    Public Sub New(ByVal main As RibbonForm)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _main = main
        ' Load and Shown put the dialog here: 10 pixels past the main window's right edge, level
        ' with its top, where CheckLocation also moves it.
        _startLocation = New Point(_main.Location.X + _main.Width + 10, _main.Location.Y)
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FindReplaceDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Location = _startLocation
        txtFind.Focus()
    End Sub

    Private Sub FindReplaceDialog_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Location = _startLocation
        txtFind.Focus()
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        _searchText = txtFind.Text
        _main.SearchText = _searchText

        ' The caption reads "Find" only until the first hit, so "from beginning" restarts at group
        ' 0, node 0, offset 0 only on that first search. Later clicks keep the stored group and
        ' node and resume after the current selection: a selection starting at 40 with length 5
        ' resumes at 45.
        If chkBeginning.Checked And btnFind.Text = "Find" Then
            _groupStart = 0
            _nodeStart = 0
            _textStart = 0
            Me.Find()
        Else
            _textStart = _main.ContentBox.SelectionStart + _main.ContentBox.SelectionLength
            Me.Find()
        End If

        ' Changing the caption makes the next click continue from the match instead of restarting.
        If _findPosition > -1 Then
            btnFind.Text = "Find Next"
            btnReplace.Enabled = True
        End If

    End Sub

    Private Sub btnReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplace.Click
        _searchText = txtFind.Text
        _main.SearchText = _searchText
        ' When no match is left, Replace's Find has shown the end message and closed the dialog.
        If Me.Replace() = -1 Then Return
        ' After replacing, Find moves on from the stored group and node, past the replaced text.
        _textStart = -1
        Me.Find()
    End Sub

    Private Sub btnReplaceAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplaceAll.Click
        _searchText = txtFind.Text
        _main.SearchText = _searchText
        ' Replace All always starts at the first node of the first group, whatever is selected.
        _groupStart = 0
        _nodeStart = 0
        _textStart = 0
        Me.ReplaceAll()
    End Sub

    Private Sub chkMatchCase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMatchCase.CheckedChanged
        ' Or sets and And Not clears only the MatchCase bit, so a WholeWord bit set by the other
        ' box is kept.
        If chkMatchCase.Checked Then
            _findOptions = _findOptions Or RichTextBoxFinds.MatchCase
        Else
            _findOptions = _findOptions And Not RichTextBoxFinds.MatchCase
        End If
    End Sub

    Private Sub chkMatchWord_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMatchWord.CheckedChanged
        If chkMatchWord.Checked Then
            _findOptions = _findOptions Or RichTextBoxFinds.WholeWord
        Else
            _findOptions = _findOptions And Not RichTextBoxFinds.WholeWord
        End If
    End Sub

    Private Sub CheckLocation()
        ' The dialog is moved only when its left edge lies strictly inside the main window's
        ' horizontal span. With the main window at X 100 and width 800, a dialog at X 500 moves to
        ' 910, while one at X 950 stays put; Y never changes.
        If Me.Location.X > _main.Location.X And Me.Location.X < _main.Location.X + _main.Width Then
            Me.Location = New Point(_main.Location.X + _main.Width + 10, Me.Location.Y)
        End If
    End Sub

    Private Function Find() As Integer
        ' Any cursor field left at -1 is filled from the navigator's selected node and the end of
        ' the content box selection.
        If _groupStart = -1 Then
            _groupStart = _main.Navigator1.SelectedNode.Group.Index
        End If
        If _nodeStart = -1 Then
            _nodeStart = NodesInOrder(_main.Navigator1.SelectedNode.Group.Nodes).IndexOf(_main.Navigator1.SelectedNode)
        End If
        If _textStart = -1 Then
            _textStart = _main.ContentBox.SelectionStart + _main.ContentBox.SelectionLength
        End If

        Dim i, j As Integer
        For i = _groupStart To _main.Navigator1.Groups.Count - 1
            Dim nodes As List(Of PureComponents.Navigator.Node) = NodesInOrder(_main.Navigator1.Groups(i).Nodes)
            ' After a node with no match, the offset drops to 0, so every later node is searched
            ' from its first character to TextLength.
            For j = _nodeStart To nodes.Count - 1
                nodes(j).Select()
                _findPosition = _main.ContentBox.Find(_searchText, _textStart, _main.ContentBox.TextLength, _findOptions)
                If _findPosition > -1 Then
                    Exit For
                Else
                    _textStart = 0
                End If
            Next j
            ' After the loops, j and i show where the search stopped: the matching node and group,
            ' or one past the last index when nothing was found. For example, a match in group 1
            ' at node 2 stores 1 and 2, and the next Find resumes there. _nodeStart resets to 0
            ' before each following group.
            _nodeStart = j
            If _findPosition > -1 Then Exit For
            _nodeStart = 0
        Next i
        _groupStart = i

        Me.CheckLocation()

        If _findPosition > -1 Then
            ' The selection length is that of txtFind.Text, which every click handler has just
            ' copied into the search text.
            _main.ContentBox.Select(_findPosition, txtFind.Text.Length)
            _main.ContentBox.ScrollToCaret()
            _main.ContentBox.Focus()
        Else
            ' A miss across all remaining nodes ends the session: the dialog closes and -1 is
            ' returned.
            If MessageBox.Show("Reached end of document. No more matches.", "End of Document", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
                Me.Close()
            End If
        End If

        Return _findPosition
    End Function

    ''' <summary>
    ''' The nodes with all their descendants in the navigator's order, each parent before its children.
    ''' </summary>
    Private Function NodesInOrder(ByVal oNodes As PureComponents.Navigator.NodeCollection) As List(Of PureComponents.Navigator.Node)
        ' Each node is added before a recursive call lists its children, which gives the
        ' pre-order.
        Dim list As New List(Of PureComponents.Navigator.Node)
        For Each oNode As PureComponents.Navigator.Node In oNodes
            list.Add(oNode)
            list.AddRange(NodesInOrder(oNode.Nodes))
        Next
        Return list
    End Function

    ''' <summary>
    ''' An empty search text does nothing, and an empty replacement deletes the match. The current
    ''' selection is replaced when it equals the search text; otherwise the next match is found and
    ''' replaced. Returns 0 after replacing the selection, -1 when no match remains, and otherwise
    ''' the Integer default of 0.
    ''' </summary>
    Private Function Replace() As Integer
        If _searchText.Length > 0 Then
            ' This comparison ignores case through ToLower, even when Match Case is checked.
            If _main.ContentBox.SelectedText.Length > 0 And _main.ContentBox.SelectedText.ToLower = _searchText.ToLower Then
                _main.ContentBox.SelectedText = txtReplace.Text
                Return 0
            Else
                If Me.Find() = -1 Then
                    Return -1
                End If
                ' The replacement happens only if Find left a non-empty selection equal to the
                ' search text.
                If _main.ContentBox.SelectionLength > 0 And _main.ContentBox.SelectedText.ToLower = _searchText.ToLower Then
                    _main.ContentBox.SelectedText = txtReplace.Text
                End If
            End If
        End If
    End Function

    Private Sub ReplaceAll()
        If txtFind.Text.Length > 0 Then
            Dim count As Integer = 0
            _textStart = 0
            Me.Find()
            ' In each pass, Replace replaces the match Find has just selected. Setting _textStart
            ' to -1 makes the next Find resume at the end of the content box selection. The count
            ' goes up once for each replaced match.
            While _findPosition > -1
                Me.Replace()
                _textStart = -1
                Me.Find()
                count += 1
            End While
            MessageBox.Show(count & " occurances of '" & _searchText & "' replaced.", "Replace All", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

End Class
