#Region " Imports "

Imports System.IO
Imports System.Windows.Forms.RichTextBox
Imports NetSpell.SpellChecker
Imports PureComponents.Navigator
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing
Imports PureComponents.ActionSet.RibbonUI
Imports System.Linq

#End Region

#Region " RibbonForm "

Partial Public Class RibbonForm
    Inherits Form

    ' collections of controls, images and constant strings
#Region " Private Properties "
    Private _applicationTitle As String = "WriterPad"
    Private _fileFilter As String = "WriterPad Project Files (*.wxp;*.xml)|*.wxp;*.xml|WriterPad Template Files (*.wxt;*.xml)|*.wxt;*.xml"
    Private _exportFilter As String = "RichText Files (*.rtf)|*.rtf|Text Files (*.txt)|*.txt"
    Private _navTheme As NavigatorTheme = NavigatorTheme.Classic
    Private _navStyle As NavStyle = NavStyle.Default
    Friend WithEvents Navigator1 As New Navigator
    Friend WithEvents ContentBox As New RichTextBoxAdvanced
    Private NodeMenu As New ContextMenu
    Private GroupMenu As New ContextMenu
    Private NavigatorMenu As New ContextMenu
    Private ContentBoxMenu As New ContextMenu

#End Region

#Region " Find and Replace "
    ''' <summary>
    ''' Holds the last search string. When it is non-empty, Replace starts by selecting its next
    ''' match.
    ''' </summary>
    Friend SearchText As String = ""
#End Region

    ' initialize the licensing key and initialize control
    ' configure any other components used by form
#Region " New "

#Region " Main "

    <STAThread()> _
    Public Shared Sub Main()
        If Date.Now < Date.Parse("5/1/2009") Then
            Application.Run(New RibbonForm)
        End If
    End Sub

#End Region

    Public Sub New()
        ' The run-time license keys are set before InitializeComponent creates the ribbon and
        ' navigator controls.
        ConfigureLicensing()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' config form properties
        ConfigureForm()
        AddHandler Application.ApplicationExit, AddressOf OnApplicationExit
        _mruManager = New MRUManager
        _mruManager.Initialize("WriterPad")
        SetDefaultUnitFont()
        ' config the other page components
        ConfigureSpelling()
        ConfigureContentBoxMenu()
        ConfigureContentBox()
        ' config the node context menu
        ConfigureNodeMenu()
        ' config the group context menu
        ConfigureGroupMenu()
        ' config the navigator context menu
        ConfigureNavigatorMenu()
        ConfigureNavigator()
        ' Runs last, after the menus, content box and navigator are configured, and starts an
        ' empty project through LoadProjectData with FileAction.None.
        ConfigureProject()
    End Sub

    Private Sub OnApplicationExit(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ReloadMru()
        Ribbon1.ApplicationButton.RecentFiles.Clear()
        For Each file As String In _mruManager.MruList
            ' 50 is passed as the display length. The menu keeps the order of MruList, which the
            ' recent file click handler relies on.
            Ribbon1.ApplicationButton.RecentFiles.Add(MRUManager.GetDisplayName(file, 50))
        Next
    End Sub

    Private Sub ConfigureLicensing()
        PureComponents.ActionSet.Licensing.RunTimeLicenseKey = "YOUR-ACTIONSET-LICENSE-KEY"
        PureComponents.Navigator.Licensing.RunTimeLicenseKey = "YOUR-NAVIGATOR-LICENSE-KEY"
    End Sub

    Private Sub ConfigureForm()
        Try
            ' read the windows screen location and size
            Dim screenLocation As String = My.Settings("MainFormLocation").ToString
            ' Both settings are read through ToString, so a missing value raises an exception that
            ' is rethrown out of the constructor; only the location is applied to the form.
            Dim screenSize As String = My.Settings("MainFormSize").ToString
            ' set the main form location
            Me.Location = My.Settings("MainFormLocation")
            ' disable the page tree view
            SplitContainer1.Enabled = False
            ' config the page layout buttons
            RibbonButtonGroup2.LayoutType = RibbonLayoutType.Vertical
            RibbonButtonGroup5.LayoutType = RibbonLayoutType.Vertical
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ' set the spelling control properties
    Private Sub ConfigureSpelling()
        Dictionary = New NetSpell.SpellChecker.Dictionary.WordDictionary
        Dictionary.DictionaryFolder = "Dictionaries"
        ' Words the user adds are kept in user.dic; dictionary files are looked up in the
        ' Dictionaries folder.
        Dictionary.EnableUserFile = True
        Dictionary.UserFile = "user.dic"
        SpellChecker = New Spelling
        SpellChecker.Dictionary = Dictionary
        ' With ShowDialog on, the spell checker shows its own dialog; the ReplacedWord and
        ' DeletedWord handlers apply the user's choices to ContentBox.
        SpellChecker.ShowDialog = True
    End Sub

    ' start with a new project
    Private Sub ConfigureProject()
        Try
            LoadProjectData(FileAction.None, "")
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

    ' functions related to the node context menu
#Region " Node Context Menu "

    Private Sub Navigator1_NodeDragEnter(ByVal e As System.Windows.Forms.DragEventArgs, ByVal oNode As PureComponents.Navigator.Node) Handles Navigator1.NodeDragEnter
        ' Accepts plain text, RTF, or a dragged navigator node identified by its type name; any
        ' other data shows the no-drop cursor.
        If (e.Data.GetDataPresent(DataFormats.Text) Or e.Data.GetDataPresent(DataFormats.Rtf) Or e.Data.GetDataPresent("PureComponents.Navigator.Node")) Then
            ' KeyState bit 32 is the Alt key. Holding Alt while the source allows copying makes
            ' this a copy; every other drop of an accepted format is treated as a move.
            If ((e.KeyState And 32) = 32) And ((e.AllowedEffect And DragDropEffects.Copy) = DragDropEffects.Copy) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.Move
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub Navigator1_NodeDragDrop(ByVal e As System.Windows.Forms.DragEventArgs, ByVal oNode As PureComponents.Navigator.Node) Handles Navigator1.NodeDragDrop
        Try
            ' Text or RTF dropped on a node becomes a new child page of that node. The current
            ' page is saved before the target is selected, so the previous page keeps its edits
            ' and AddNode builds the child under the drop target.
            If (e.Data.GetDataPresent(DataFormats.Text) Or e.Data.GetDataPresent(DataFormats.Rtf)) Then
                ' get the text to pass to the grandchild node
                Dim droppedText As String = CType(e.Data.GetData(DataFormats.Rtf), String)
                ' plain text (no rtf format) becomes rtf
                If droppedText Is Nothing Then droppedText = PlainTextAsRtf(CType(e.Data.GetData(DataFormats.Text), String))
                ' if the text is the selected rtf and the drop is a move, remove it
                If e.Effect = DragDropEffects.Move And droppedText = ContentBox.SelectedRtf Then
                    ' A dropped RTF equal to the current selection means the drag started in
                    ' ContentBox, so on a move the selection is removed (the clipboard is left
                    ' alone) instead of duplicated, and both change flags record the edit.
                    ContentBox.SelectedText = ""
                    _contentChanged = True
                    _nodeChanged = True
                End If
                ' save current node info
                SaveNode(Navigator1.SelectedNode)
                ' select the node we dropped the content on
                oNode.Select()
                ' add a grandchild node with the dropped content
                AddNode("New Child Node", droppedText, True)
                ' set flag to indicate drag drop was handled by the code
                _dragDropHandled = True
            ElseIf (e.Data.GetDataPresent("PureComponents.Navigator.Node")) Then
                ' sibling or child node
                If e.Effect = DragDropEffects.Move Then
                    ' The move is refused when the target is the dragged node or one of its
                    ' descendants: the walk up from the target meets the dragged node.
                    Dim draggedNode As Node = e.Data.GetData("PureComponents.Navigator.Node")
                    ' dont drop the  node on a descendant node
                    Dim ancestor As Node = oNode
                    Do Until ancestor Is Nothing OrElse ancestor Is draggedNode
                        ancestor = ancestor.Parent
                    Loop
                    If ancestor Is Nothing Then
                        ' handled sibling or child move
                        MoveNode(draggedNode, Nothing, oNode)
                    End If
                ElseIf e.Effect = DragDropEffects.Copy Then
                    ' save current node info before NodeAdded stores the copy and clears the editor
                    SaveNode(Navigator1.SelectedNode)
                    _nodeChanged = True
                    ' create a new node in at the copy location
                    Dim copyNode As Node = New Node(oNode)
                    ' get the dragged node (source)
                    Dim draggedNode As Node = e.Data.GetData("PureComponents.Navigator.Node")
                    ' copy the dragged node's text and child nodes
                    With copyNode
                        ' The copy takes the source's label, its child nodes and the same node
                        ' context menu used by other pages.
                        .Text = draggedNode.Text
                        .Nodes.AddRange(draggedNode.Nodes)
                        .ContextMenu = NodeMenu
                        .ContextMenuSource = ContextMenuSource.Control
                    End With
                    ' set content to source node value
                    Dim nodeContent As String = GetNodeContent(draggedNode)
                    ' select the new node
                    copyNode.Select()
                    ' The source content is read before copyNode is selected, then put into the
                    ' content box, which now shows the new page.
                    ContentBox.Rtf = nodeContent
                End If
                ' Set for both Move and Copy, including when the descendant check skipped the
                ' move.
                _dragDropHandled = True
            Else
                _dragDropHandled = False
            End If
            ' Clearing the press flag stops ContentBox_MouseMove from starting another drag for
            ' the same press.
            If _mouseDown Then
                _mouseDown = False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub MoveNodeTopMenuItem_Click(ByVal sender As Object, _
                                          ByVal e As System.EventArgs)
        ' move selected node to the top postion
        Navigator1.SelectedNode.MoveTop()
    End Sub

    Private Sub MoveNodeUpMenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        ' move selected node up one position
        Navigator1.SelectedNode.MoveUp()
    End Sub

    Private Sub MoveNodeDownMenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        ' move selected node down one position
        Navigator1.SelectedNode.MoveDown()
    End Sub

    Private Sub MoveNodeBottomMenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        ' move selected node to the bottom
        Navigator1.SelectedNode.MoveBottom()
    End Sub

    Private Sub MoveNodeLeftMenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        ' move selected node left one position
        Navigator1.SelectedNode.MoveLeft()
    End Sub

    Private Sub MoveNodeRightMenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        ' move selected node right one position
        Navigator1.SelectedNode.MoveRight()
    End Sub

    Private Sub AddNodeMenuItem_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs)
        ' save the current node info
        SaveNode(Navigator1.SelectedNode)
        ' add a node at the end of the right-clicked group (the selected one when the
        ' navigator's empty area was right-clicked)
        AddNode(_clickedGroup, "New Node", String.Empty)
    End Sub

    Private Sub AddChildNodeMenuItem_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs)
        ' save the current node info
        SaveNode(Navigator1.SelectedNode)
        ' add a node to the selected node
        AddNode("New Child Node", String.Empty, True)
    End Sub

    Private Sub EditNodeMenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        ' edit the selected node's text
        UpdateNode(Navigator1.SelectedNode, True)
    End Sub

    Private Sub DeleteNodeMenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        ' delete the selected node
        RemoveNode(Navigator1.SelectedNode)
    End Sub

    Private Sub ExportNodeContent_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        ExportNodeContent(Navigator1.SelectedNode)
    End Sub

    Private Sub PrintNodeContent_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs)
        If PrintDialog1.ShowDialog = DialogResult.OK Then
            PrintNode1.Print()
        End If
    End Sub

#End Region

    ' functions related to the group context menu
#Region " Group Context menu "

    Private Sub MoveGroupTopMenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        ' move the clicked group node to 
        ' the top of the navigator control
        _clickedGroup.MoveTop()
    End Sub

    Private Sub MoveGroupUpMenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        ' move the clicked group node up
        ' one position in the navigator control
        _clickedGroup.MoveUp()
    End Sub

    Private Sub MoveGroupDownMenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        ' move the clicked group node down
        ' one position in the navigator control
        _clickedGroup.MoveDown()
    End Sub

    Private Sub MoveGroupBottomMenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        ' move the clicked group node to the bottom
        ' the navigator control
        _clickedGroup.MoveBottom()
    End Sub

    Private Sub AddGroupMenuItem_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs)
        ' save current node info
        SaveNode(Navigator1.SelectedNode)
        ' add new group
        AddGroup("New Section")
    End Sub

    Private Sub EditGroupMenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        ' update the group label
        UpdateGroup(_clickedGroup)
    End Sub

    Private Sub DeleteGroupMenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        ' delete the clicked group
        RemoveGroup(_clickedGroup)
    End Sub

    Private Sub DeleteAllGroupsMenuItem_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs)
        ' delete all groups
        RemoveAllGroups()
    End Sub

    Private Sub ExportGroupContent_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        SaveGroupContentAsRtf(_clickedGroup)
    End Sub

    Private Sub PrintGroupContent_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        If PrintDialog1.ShowDialog = DialogResult.OK Then
            PrintGroup1.Print()
        End If
    End Sub

#End Region

    ' functions related to the content box context menu
#Region " ContentBox Context menu "

    Private Sub ContentBox_Enter(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) Handles ContentBox.Enter
        Try
            ' reset the paste button
            ResetPaste()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ContentBox_MouseMove(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.MouseEventArgs) Handles ContentBox.MouseMove
        If _mouseDown Then
            ' A drag starts only while a press is recorded and content is selected. The payload is
            ' the selection as RTF, which the node drop handler compares against SelectedRtf.
            If ContentBox.SelectedRtf.Length > 0 Then
                Dim data As New DataObject
                data.SetData(DataFormats.Rtf, ContentBox.SelectedRtf)
                ' DoDragDrop returns once the drop ends; only a move takes the selection out of
                ' this box, and the clipboard is left alone.
                If ContentBox.DoDragDrop(data, DragDropEffects.All) = DragDropEffects.Move Then
                    ContentBox.SelectedText = ""
                End If
            End If
            ' Reset after every recorded press so each press starts at most one drag.
            _mouseDown = False
        End If
    End Sub

    Private Sub ContentBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If _mouseDown Then
                If ContentBox.SelectedRtf.Length > 0 Then
                    ContentBox.Cut()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ContentBox_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles ContentBox.DragEnter
        If (e.Data.GetDataPresent(DataFormats.Text) Or e.Data.GetDataPresent(DataFormats.Rtf)) Then
            ' Same rule as the node drop target: Alt (KeyState bit 32) plus an allowed Copy gives
            ' Copy, and any other accepted drop gives Move.
            If ((e.KeyState And 32) = 32) And ((e.AllowedEffect And DragDropEffects.Copy) = DragDropEffects.Copy) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.Move
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub ContentBox_CursorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles ContentBox.CursorChanged
    End Sub

    Private Sub ContentBox_MouseDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) Handles ContentBox.MouseDown
    End Sub

    Private Sub ContentBox_SelectionChanged(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles ContentBox.SelectionChanged
        ' set the button state
        SetButtonStateFromSelection()
    End Sub

    Private Sub ContentBox_TextChanged(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles ContentBox.TextChanged
        ' has data changed?
        _contentChanged = True
        ' TextChanged fires for changes made from code, such as Clear and Rtf assignment, as well
        ' as for typing, so each of them marks the content and the node as changed.
        _nodeChanged = True
        ' update the title bar indicating change
        SetChanged(True)
        ' reset the undoredo buttons
        ResetUndoRedo()
        ' set the paste button state
        ResetPaste()
        ' The word count is recomputed on every change to the text.
        WordCountRibbonTextBox.Text = GetWordCount.ToString & " words"
    End Sub

    Private Sub AddNodeContentMenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        ' save the current node info
        SaveNode(Navigator1.SelectedNode)
        ' With a selection only the selected RTF becomes the new page; with none, the whole box
        ' content is copied into it.
        If ContentBox.SelectionLength > 0 Then
            AddNode("New Node", ContentBox.SelectedRtf, False)
        Else
            AddNode("New Node", ContentBox.Rtf, False)
        End If
    End Sub

    Private Sub ExportContentMenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        If _selectedNode IsNot Nothing Then
            ExportNodeContent(_selectedNode)
        End If
    End Sub

    Private Sub ImportContentMenuItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        If _selectedNode IsNot Nothing Then
            ImportContent(_selectedNode)
        End If
    End Sub

#End Region

    ' functions related to the ribbon control
#Region " Ribbon Control "

    Private Sub Ribbon1_RibbonApplicationMenuItemClick(ByVal sender As System.Object, _
    ByVal e As PureComponents.ActionSet.RibbonUI.RibbonMenuItemEventArgs) _
    Handles Ribbon1.RibbonApplicationMenuItemClick
        ' handle application button menu commands
        If e.MenuItem Is NewFileMenuItem Then
            LoadProjectData(FileAction.New, "")
            UpdateProjectInfo(FileAction.Update)
            UpdateGroup(Navigator1.SelectedGroup)
            ' Nodes(0) requires the new project's selected group to hold at least one page;
            ' editing opens on the section label and then on that first page.
            UpdateNode(Navigator1.SelectedGroup.Nodes(0), True)
        ElseIf e.MenuItem Is NewFileFromTemplateMenuItem Then
            LoadProjectData(FileAction.Template, "")
            UpdateProjectInfo(FileAction.Update)
        ElseIf e.MenuItem Is OpenFileParentMenuItem Then
        ElseIf e.MenuItem Is OpenFileMenuItem Then
            LoadProjectData(FileAction.Open, "")
        ElseIf e.MenuItem Is OpenRichTextFileMenuItem Then
            ImportContent()
        ElseIf e.MenuItem Is OpenTextFileMenuItem Then
            ImportContent()
        ElseIf e.MenuItem Is SaveFileMenuItem Then
            SaveProjectData(FileAction.Save)
        ElseIf e.MenuItem Is SaveFileAsMenuItem Then
            SaveProjectData(FileAction.SaveAs)
        ElseIf e.MenuItem Is SaveAsWriterPadTemplateMenuItem Then
            SaveTemplateData(FileAction.SaveAs)
        ElseIf e.MenuItem Is SaveAsRichTextFileMenuItem Then
            SaveProjectAsRtf()
        ElseIf e.MenuItem Is SaveAsTextFileMenuItem Then
            SaveProjectAsText()
        ElseIf e.MenuItem Is PrintParentMenuItem Then
        ElseIf e.MenuItem Is PageSetupMenuItem Then
            PageSetupDialog1.ShowDialog()
        ElseIf e.MenuItem Is PrintPreviewMenuItem Then
            PrintPreviewDialog1.ShowDialog()
        ElseIf e.MenuItem Is PrintMenuItem Then
            If PrintDialog1.ShowDialog = DialogResult.OK Then
                PrintDocument1.Print()
            End If
        ElseIf e.MenuItem Is CloseFileMenuItem Then
            CloseProjectData()
        End If
    End Sub

    Private Sub Ribbon1_RibbonApplicationMenuOptionsButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ribbon1.RibbonApplicationMenuOptionsButtonClick
        ' Show the options dialog
        ShowOptionsDialog()
    End Sub

    Private Sub Ribbon1_RibbonApplicationMenuExitButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ribbon1.RibbonApplicationMenuExitButtonClick
        ' Exit the application
        Application.Exit()
    End Sub

    Private Sub Ribbon1_RibbonApplicationMenuRecentFileClick(ByVal sender As System.Object, ByVal e As PureComponents.ActionSet.RibbonUI.RibbonRecentFileClickEventArgs) Handles Ribbon1.RibbonApplicationMenuRecentFileClick
        Dim fileName As String = String.Empty
        Try
            ' The recent files menu shows shortened names, so the full path is looked up by the
            ' clicked index in MruList, not by the shown text.
            If _mruManager.MruList.Count <= e.Index Then
                Return
            End If
            fileName = TryCast(_mruManager.MruList(e.Index), String)
            LoadProjectData(FileAction.None, fileName)
        Catch ex As Exception
            ' Any failure while opening drops that entry from the list and saves the list. A
            ' missing file has been reported already; any other failure is reported here.
            If Not TypeOf ex Is IO.FileNotFoundException Then
                MessageBox.Show(Me, "The file you were trying to open is either corrupt or incompatible with this version of WriterPad.", "Could Not Open File", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            _mruManager.Remove(fileName)
            _mruManager.Save()
        End Try
        ' Runs on success and failure alike so the menu matches the saved list.
        ReloadMru()
    End Sub

    Private Sub Ribbon1_RibbonQuickAccessBarItemClick(ByVal sender As System.Object, ByVal e As PureComponents.ActionSet.RibbonUI.RibbonQuickAccessBarButtonEventArgs) Handles Ribbon1.RibbonQuickAccessBarItemClick
    End Sub

    Private Sub Ribbon1_HelpButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ribbon1.HelpButtonClick
        Help.ShowHelp(Me, "WriterPad.chm")
    End Sub

#Region " Home Tab "

#Region " Clipboard Group "

    Private Sub CutRibbonButtonGroupItem_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles CutRibbonButtonGroupItem.Click
        Try
            ContentBox.Cut()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub CopyRibbonButtonGroupItem_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles CopyRibbonButtonGroupItem.Click
        Try
            ContentBox.Copy()
            ResetPaste()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' With a selection the selected text is replaced by an empty string. Without one, the
    ''' character after the caret is selected and removed, and at the end of the text nothing
    ''' happens.
    ''' </summary>
    Private Sub DeleteRibbonButtonGroupItem_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles DeleteRibbonButtonGroupItem.Click
        ' has any text been selected
        If ContentBox.SelectedText.Length > 0 Then
            ' delete the text
            ContentBox.SelectedText = ContentBox.SelectedText.Remove(0, ContentBox.SelectedText.Length)
        ElseIf ContentBox.SelectionStart < ContentBox.Text.Length Then
            ' remove the next character
            ContentBox.Select(ContentBox.SelectionStart, 1)
            ContentBox.SelectedText = ""
        End If
    End Sub

    Private Sub PasteRibbonButton_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles PasteRibbonButton.Click
        Try
            ' anything to paste?
            If (Clipboard.GetDataObject().GetDataPresent(DataFormats.Rtf)) Or _
                    Clipboard.GetDataObject().GetDataPresent(DataFormats.Text) Then
                ' do you want to replace the selected text?
                If ContentBox.SelectionLength > 0 Then
                    ' Answering No puts the caret at the end of the selection before
                    ' pasting; answering Yes pastes over the selection.
                    If MessageBox.Show("Do you want to paste over the current selection?", _
                        "Paste Over?", MessageBoxButtons.YesNo) = DialogResult.No Then
                        ' cursor after selected text
                        ContentBox.Select(ContentBox.SelectionStart + ContentBox.SelectionLength, 0)
                    End If
                End If
                ' paste the data
                ContentBox.Paste()
                _contentChanged = True
                _nodeChanged = True
                SetChanged(True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " Font Group "

    Private Sub FontRibbonButton_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles FontRibbonButton.Click
        ' SelectionFont is Nothing when the selection mixes fonts, and the dialog then opens on
        ' its default font.
        FontDialog1.Font = ContentBox.SelectionFont
        If FontDialog1.ShowDialog = DialogResult.OK Then
            ContentBox.SelectionFont = FontDialog1.Font
        End If
    End Sub

    Private Sub BoldRibbonButtonGroupItem_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles BoldRibbonButtonGroupItem.Click
        ContentBox.ChangeStyle(FontStyle.Bold)
    End Sub

    Private Sub ItalicRibbonButtonGroupItem_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles ItalicRibbonButtonGroupItem.Click
        ContentBox.ChangeStyle(FontStyle.Italic)
    End Sub

    Private Sub UnderlineRibbonButtonGroupItem_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles UnderlineRibbonButtonGroupItem.Click
        ContentBox.ChangeStyle(FontStyle.Underline)
    End Sub

    Private Sub CaseRibbonDropDownButton_MenuItemClick(ByVal sender As Object, ByVal e As PureComponents.ActionSet.RibbonUI.RibbonMenuItemEventArgs) Handles CaseRibbonDropDownButton.MenuItemClick
        If e.MenuItem Is UppercaseRibbonMenuTopLevelItem Then
            ContentBox.SelectedText = ContentBox.SelectedText.ToUpper
        ElseIf e.MenuItem Is LowercaseRibbonMenuTopLevelItem Then
            ContentBox.SelectedText = ContentBox.SelectedText.ToLower
        ElseIf e.MenuItem Is SentenceCaseRibbonMenuTopLevelItem Then
            Dim lower As String = ContentBox.SelectedText.ToLower
            ' Only the first character of the whole selection is capitalized. Example: "hELLO.
            ' wORLD" becomes "Hello. world"; an empty selection is left as is.
            If lower.Length > 0 Then
                ContentBox.SelectedText = lower.Substring(0, 1).ToUpper & _
                    lower.Substring(1)
            End If
        ElseIf e.MenuItem Is TitleCaseRibbonMenuTopLevelItem Then
            Dim omissions As String = ""
            Dim word As String = ContentBox.SelectedText.ToLower
            ' Splitting on single spaces keeps empty entries for runs of spaces, so Join restores
            ' the original spacing. Words after a tab or line break stay lowercase, e.g.
            ' "one\ntwo" becomes "One\ntwo".
            Dim words() As String = word.Split(New Char() {" "c})
            For i As Integer = 0 To words.GetUpperBound(0)
                ' omissions is empty, so Contains is False for every non-empty word and every word
                ' is capitalized; the first and last words are capitalized regardless. Example: "a
                ' TALE of two" becomes "A Tale Of Two".
                If words(i).Length > 0 AndAlso (i = 0 Or omissions.Contains(words(i)) = False Or i = words.GetUpperBound(0)) Then
                    words(i) = words(i).Substring(0, 1).ToUpper & words(i).Substring(1)
                End If
            Next
            ContentBox.SelectedText = Join(words, " ")
        End If
    End Sub

#End Region

#Region " Paragraph Group "

    Private Sub IndentRibbonButtonGroupItem_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles IndentRibbonButtonGroupItem.Click
        ' SelectionIndent is in pixels; each click adds _textIndent to the left indent of the
        ' selected paragraphs.
        ContentBox.SelectionIndent += _textIndent
    End Sub

    Private Sub OutdentRibbonButtonGroupItem_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles OutdentRibbonButtonGroupItem.Click
        ContentBox.SelectionIndent -= _textIndent
    End Sub

    Private Sub IndentsRibbonDropDownButton_MenuItemClick(ByVal sender As System.Object, ByVal e As PureComponents.ActionSet.RibbonUI.RibbonMenuItemEventArgs) Handles IndentsRibbonDropDownButton.MenuItemClick
        ' indent text to left
        If e.MenuItem Is IndentLeftRibbonMenuTopLevelItem Then
            ContentBox.SelectionIndent += _textIndent
            ' indent text to right
        ElseIf e.MenuItem Is IndentRightRibbonMenuTopLevelItem Then
            ContentBox.SelectionRightIndent += _textIndent
            ' indent text both right and left
        ElseIf e.MenuItem Is IndentBothRibbonMenuTopLevelItem Then
            ContentBox.SelectionIndent += _textIndent
            ContentBox.SelectionRightIndent += _textIndent
            ' hanging indent
        ElseIf e.MenuItem Is HangingIndentRibbonMenuTopLevelItem Then
            ' Sets rather than adds the hanging indent: lines after the first start _textIndent
            ' pixels right of the first line. Example: indent 0 and _textIndent 20 put the first
            ' line at 0 and the rest at 20.
            ContentBox.SelectionHangingIndent = _textIndent
            ' indent the first line
        ElseIf e.MenuItem Is IndentFirstLineRibbonMenuTopLevelItem Then
            ' The first line sits at _textIndent and the negative hanging indent brings later
            ' lines back to 0. Example: _textIndent 20 gives 20 for the first line and 20 + -20 =
            ' 0 for the rest.
            ContentBox.SelectionIndent = _textIndent
            ContentBox.SelectionHangingIndent = -(_textIndent)
            ' clear all indents
        ElseIf e.MenuItem Is ClearIndentsRibbonMenuTopLevelItem Then
            ContentBox.SelectionHangingIndent = 0
            ContentBox.SelectionIndent = 0
            ContentBox.SelectionRightIndent = 0
        End If
    End Sub

    Private Sub BulletsRibbonButtonGroupItem_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles BulletsRibbonButtonGroupItem.Click
        ToggleBullets()
    End Sub

    Private Sub LeftRibbonButtonGroupItem_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles LeftRibbonButtonGroupItem.Click
        ContentBox.SelectionAlignment = HorizontalAlignment.Left
    End Sub

    Private Sub CenterRibbonButtonGroupItem_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles CenterRibbonButtonGroupItem.Click
        ContentBox.SelectionAlignment = HorizontalAlignment.Center
    End Sub

    Private Sub RightRibbonButtonGroupItem_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles RightRibbonButtonGroupItem.Click
        ContentBox.SelectionAlignment = HorizontalAlignment.Right
    End Sub

#End Region

#Region " Tools Group "

    Private Sub FixSpacesRibbonButtonGroupItem_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles FixSpacesRibbonButtonGroupItem.Click
        ' Replace works left to right on non-overlapping pairs in one pass, so a run of spaces
        ' shrinks by about half per click. Example: four spaces become two, and three spaces also
        ' become two. Only the selected text is changed.
        ContentBox.SelectedText = ContentBox.SelectedText.Replace("  ", " ")
    End Sub

    Private Sub SpellCheckRibbonButton_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles SpellCheckRibbonButton.Click
        SpellCheck()
    End Sub

#End Region

#Region " UnDo Group "

    Private Sub UndoRibbonButton_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles UndoRibbonButton.Click
        Try
            If ContentBox.CanUndo Then
                ContentBox.Undo()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub RedoRibbonButton_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles RedoRibbonButton.Click
        Try
            ContentBox.Redo()
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " Edit Group "

    Private Sub FindRibbonButtonGroupItem_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles FindRibbonButtonGroupItem.Click
        Dim fdr As New FindReplaceDialog(Me)
        fdr.txtFind.Focus()
        ' The dialog is modeless and placed 10 pixels right of the form's right edge, level with
        ' its top; each click opens a new instance.
        fdr.Location = New Point(Me.Location.X + Me.Width + 10, Me.Location.Y)
        fdr.Show()
    End Sub

    Private Sub ReplaceRibbonButtonGroupItem_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles ReplaceRibbonButtonGroupItem.Click
        Dim fdr As New FindReplaceDialog(Me)
        If SearchText.Length > 0 Then
            ' Searching from the end of the current selection selects the next match of the
            ' previous search before the dialog opens; Find leaves the selection unchanged when
            ' nothing matches.
            ContentBox.Find(SearchText, ContentBox.SelectionStart + ContentBox.SelectionLength, _
                            RichTextBoxFinds.None)
            fdr.txtFind.Text = SearchText
            ContentBox.Focus()
        Else
            fdr.txtFind.Focus()
        End If
        fdr.Location = New Point(Me.Location.X + Me.Width + 10, Me.Location.Y)
        fdr.Show()
    End Sub

    Private Sub SelectAllRibbonButtonGroupItem_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles SelectAllRibbonButtonGroupItem.Click
        ContentBox.SelectAll()
    End Sub

#End Region

#Region " Page Layout Tab "

#Region " Sections Group "

    Private Sub AddGroupRibbonButton_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles AddGroupRibbonButton.Click
        ' save current node info
        SaveNode(Navigator1.SelectedNode)
        ' add new group
        AddGroup("New Section")
    End Sub

    Private Sub RemoveGroupRibbonButton_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles RemoveGroupRibbonButton.Click
        RemoveGroup(Navigator1.SelectedGroup)
    End Sub

#End Region

#Region " Pages Group "

    Private Sub AddNodeRibbonButton_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles AddNodeRibbonButton.Click
        ' save the current node info
        SaveNode(Navigator1.SelectedNode)
        ' add node after the selected node
        AddNode("New Node", String.Empty, False)
    End Sub

    Private Sub RemoveNodeRibbonButton_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles RemoveNodeRibbonButton.Click
        RemoveNode(Navigator1.SelectedNode)

    End Sub

#End Region

#Region " Properties Group "

    Private Sub ProjectInfoRibbonButton_Click(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles ProjectInfoRibbonButton.Click
        UpdateProjectInfo(FileAction.Update)
    End Sub

#End Region

#Region " Spell Checker definition "

    Private Sub SpellChecker_DeletedWord(ByVal sender As System.Object, ByVal e As NetSpell.SpellChecker.SpellingEventArgs) Handles SpellChecker.DeletedWord
        Dim saveStart, saveLen As Integer

        'The SelectedText property replaces the current selection with the supplied
        'text if the current selection length is greater than zero.  Since we don't want
        'to destroy the current selection we grab the current settings and put them back
        'after we replace the word
        saveStart = ContentBox.SelectionStart
        saveLen = ContentBox.SelectionLength

        ContentBox.Select(e.TextIndex, e.Word.Length)
        ContentBox.SelectedText = ""

        'Probably won't occur but just in case, make sure we can put back the selection
        If saveStart > ContentBox.Text.Length Then
            ' Example: with 100 characters and a saved selection at 98 with length 5, deleting a
            ' four-character word leaves 96 characters, so the selection is restored at 96 with
            ' length 0.
            saveStart = ContentBox.Text.Length
        End If

        If saveStart + saveLen > ContentBox.Text.Length Then
            saveLen = 0
        End If

        ContentBox.Select(saveStart, saveLen)
    End Sub

    Private Sub SpellChecker_DoubledWord(ByVal sender As System.Object, ByVal e As NetSpell.SpellChecker.SpellingEventArgs) Handles SpellChecker.DoubledWord

    End Sub

    Private Sub SpellChecker_EndOfText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpellChecker.EndOfText
    End Sub

    Private Sub SpellChecker_MisspelledWord(ByVal sender As System.Object, ByVal e As NetSpell.SpellChecker.SpellingEventArgs) Handles SpellChecker.MisspelledWord

    End Sub

    Private Sub SpellChecker_ReplacedWord(ByVal sender As System.Object, ByVal e As NetSpell.SpellChecker.ReplaceWordEventArgs) Handles SpellChecker.ReplacedWord
        Dim saveStart, saveLen As Integer

        'The SelectedText property replaces the current selection with the supplied
        'text if the current selection length is greater than zero.  Since we don't want
        'to destroy the current selection we grab the current settings and put them back
        'after we replace the word
        saveStart = ContentBox.SelectionStart
        saveLen = ContentBox.SelectionLength

        ContentBox.Select(e.TextIndex, e.Word.Length)
        ' The replacement may differ in length from e.Word, so the text length changes by the
        ' difference before the saved selection is clamped.
        ContentBox.SelectedText = e.ReplacementWord

        'Probably won't occur but just in case, make sure we can put back the selection
        If saveStart > ContentBox.Text.Length Then
            saveStart = ContentBox.Text.Length
        End If

        If saveStart + saveLen > ContentBox.Text.Length Then
            saveLen = 0
        End If

        ContentBox.Select(saveStart, saveLen)
    End Sub

#End Region

#Region " Options Panel "

    Private Sub OptionsRibbonButton_Click(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles OptionsRibbonButton.Click
        ' Show the options dialog
        ShowOptionsDialog()
    End Sub


#End Region

#End Region

#Region " Help Tab "

    Private Sub HelpContentsRibbonButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpContentsRibbonButton.Click
        Help.ShowHelp(Me, "WriterPad.chm")
    End Sub

    Private Sub HelpIndexRibbonButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpIndexRibbonButton.Click
        Help.ShowHelpIndex(Me, "WriterPad.chm")
    End Sub

    Private Sub HelpSearchRibbonButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpSearchRibbonButton.Click
        Help.ShowHelp(Me, "WriterPad.chm", HelpNavigator.Find)
    End Sub

    Private Sub AboutRibbonButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutRibbonButton.Click
        Dim aboutBox As New AboutBox1
        aboutBox.ShowDialog()
    End Sub

#End Region

#End Region

#End Region

End Class

#End Region
