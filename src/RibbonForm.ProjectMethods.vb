' Loads, closes, saves and exports the project and edits its sections (navigator groups) and items
' (nodes) for the ribbon editor form. The open project is the ProjectData held in _projectData.
' Each group and node keeps its stored id in Tag, and a GroupData or NodeData built from
' _projectData and that id reads or writes one section or item. ContentBox shows the rich text of
' the selected node. The flags _nodeChanged, _contentChanged, _groupChanged and _appChanged record
' pending edits, and SaveNode and SaveGroup write only while their flag is set, then clear it.
' Saving falls back to SaveAs when no file path is known, and editing operations end by calling
' SetChanged.
Imports PureComponents.Navigator
Imports PureComponents.ActionSet.RibbonUI
Imports NetSpell.SpellChecker

Partial Public Class RibbonForm
    Inherits System.Windows.Forms.Form

#Region "Private Functions"

    ''' <summary>
    ''' Copies ContentBox's undo and redo availability onto the two ribbon buttons; it reads the
    ''' state only when called, so the buttons keep their setting until it runs again.
    ''' </summary>
    Private Sub ResetUndoRedo()
        Try
            UndoRibbonButton.Enabled = ContentBox.CanUndo
            RedoRibbonButton.Enabled = ContentBox.CanRedo
        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its stack trace intact;
            ' the Try block adds no handling of its own, and the same pattern recurs through this
            ' file.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Syncs the bold, italic, underline and bullet toggles with the current selection in
    ''' ContentBox.
    ''' </summary>
    Private Sub SetButtonStateFromSelection()
        ' RichTextBox returns Nothing for SelectionFont when the selection mixes fonts; then the
        ' three style toggles keep their previous state, while the bullet toggle below is still
        ' updated.
        If Not ContentBox.SelectionFont Is Nothing Then
            BoldRibbonButtonGroupItem.Selected = ContentBox.SelectionFont.Bold
            ItalicRibbonButtonGroupItem.Selected = ContentBox.SelectionFont.Italic
            UnderlineRibbonButtonGroupItem.Selected = ContentBox.SelectionFont.Underline
        End If
        BulletsRibbonButtonGroupItem.Selected = ContentBox.SelectionBullet
    End Sub

    Private Sub SetDefaultUnitFont()
        ' GraphicsUnit.Point makes the 12 a point size rather than a pixel size.
        ContentBox.Font = New Font(New FontFamily("Times New Roman"), 12, FontStyle.Regular, GraphicsUnit.Point)
    End Sub

    Private Sub SetStatusBarProjectInfo()
        ' Needs a non-null _projectData; LoadProjectData calls it only after checking that. The
        ' date uses the current culture's short date format.
        Ribbon1.StatusBar.Text = "Author: " & _projectData.Author & " | Updated: " & _projectData.Updated.ToShortDateString()
    End Sub

    ''' <summary>
    ''' Counts the words in ContentBox's plain text as runs of word characters (letters, digits,
    ''' underscore) between word boundaries.
    ''' </summary>
    Private Function GetWordCount() As Integer
        'Count the number of words
        ' IgnoreCase has no effect on \w. Each call builds the regex again.
        Dim rex As New System.Text.RegularExpressions.Regex("\b(\w+?)\b", System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Compiled)
        ' Apostrophes are removed first so contractions count once: "don't stop" becomes "dont
        ' stop", 2 matches, where the raw text would give 3 ("don", "t", "stop"). A hyphen is not
        ' a word character, so "well-known" still counts as 2, and an empty box gives 0.
        Return rex.Matches(ContentBox.Text.Replace("'", "")).Count
    End Function

    ''' <summary>
    ''' Returns the current user's name, without the domain part when the principal is a Windows
    ''' principal.
    ''' </summary>
    Private Shared Function GetUserName() As String
        If TypeOf My.User.CurrentPrincipal Is System.Security.Principal.WindowsPrincipal Then
            Dim parts() As String = Split(My.User.Name, "\")
            Return parts(1)
        Else
            ' The name of any other principal is returned unchanged.
            Return My.User.Name
        End If
    End Function

#End Region


#Region "Options and Go To methods"

    ''' <summary>
    ''' Shows the options dialog seeded with the current navigator theme, text indent and header
    ''' setting, and on OK copies the chosen values back to the form fields.
    ''' </summary>
    Private Sub ShowOptionsDialog()
        Try
            Dim dialog As New OptionsDialog
            dialog.NavTheme = _navTheme
            dialog.SpacingSize = _textIndent
            dialog.chkIncludeHeaders.Checked = _includeHeaders

            ' Cancelling leaves all three fields as they were; only OK applies anything.
            If dialog.ShowDialog = DialogResult.OK Then
                'Apply navigator theme
                If Not _navTheme = dialog.NavTheme Then
                    _navTheme = dialog.NavTheme
                    Navigator1.Theme = _navTheme

                    Navigator1.Refresh()
                    ' The toolbar's left padding depends on the theme: 0 pixels for OfficeXP and
                    ' 36 for every other theme, with 1 pixel on the right in both cases.
                    If _navTheme = PureComponents.Navigator.NavigatorTheme.OfficeXP Then
                        NavRibbonToolbar.Padding = New Padding(0, 0, 1, 0)
                    Else
                        NavRibbonToolbar.Padding = New Padding(36, 0, 1, 0)
                    End If
                End If

                ' _textIndent is only stored here; this method does not apply it to any text.
                If Not _textIndent = dialog.SpacingSize Then
                    _textIndent = dialog.SpacingSize
                End If

                ' Taken from the dialog on every OK, whether changed or not; the export methods
                ' pass _includeHeaders to the builders of the combined content.
                _includeHeaders = dialog.IncludeHeaders

            End If
            ' Disposed after both OK and cancel, since the dialog is created in this method.
            dialog.Dispose()

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region


#Region "Project Data methods"

    ''' <summary>
    ''' Replaces the current project according to action, or loads openFile directly when a path is
    ''' given. In that case the file dialogs are skipped, and action matters only for the error
    ''' handling at the end.
    ''' </summary>
    Private Sub LoadProjectData(ByVal action As FileAction, Optional ByVal openFile As String = "")
        Try
            ' Set when a different project is loaded or the user discards changes, so that
            ' ContentBox is emptied further down.
            Dim clearContent As Boolean = False

            'If there is a current project open, prompt the user to save it if it has changed
            If _appChanged Then
                ' Yes saves and then continues, unless the save was cancelled. No discards the
                ' changes and makes ContentBox be cleared below. Cancel, or closing the box, returns
                ' with the current project left as it is.
                Select Case MessageBox.Show("Do you want to save the current project first? If you continue without saving, all unsaved changes will be lost", "Save Current Project?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    Case DialogResult.Yes
                        SaveProjectData(FileAction.Save)
                        If _appChanged Then Return
                    Case DialogResult.No
                        'Do not save
                        clearContent = True
                    Case Else
                        Return
                End Select
            End If

            ' An empty or missing openFile means the action decides what is loaded.
            If String.IsNullOrEmpty(openFile) Then

                Select Case action
                    ' None unloads the project without creating another; _projectData stays
                    ' Nothing, so the navigator and status bar are not refreshed below.
                    Case FileAction.None
                        _projectData = Nothing
                        NavRibbonToolbar.Enabled = False

                    Case FileAction.New
                        ' New starts an empty project, and NavRibbonToolbar is enabled again for
                        ' it.
                        _projectData = New ProjectData
                        NavRibbonToolbar.Enabled = True

                    Case FileAction.Template
                        'Export all data from the open project
                        With OpenFileDialog1
                            .FileName = ""
                            .DefaultExt = "wxt"
                            .Filter = _fileFilter
                            ' Uses filter index 2 with the default extension wxt, the same pair
                            ' SaveTemplateData uses when writing a template.
                            .FilterIndex = 2

                            ' Only OK or Yes yields a file. Every other result returns before
                            ' anything changes, leaving the current project loaded.
                            Select Case .ShowDialog
                                Case DialogResult.OK, DialogResult.Yes
                                    openFile = OpenFileDialog1.FileName
                                Case DialogResult.Cancel, DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore
                                    Return
                                Case Else
                                    Return
                            End Select

                            clearContent = True

                        End With

                        'Add the opened file to the recent files, and load it
                        _mruManager.Add(openFile)
                        _mruManager.Save()
                        ' The template file is read like a project file and becomes the new
                        ' project's content.
                        _projectData = New ProjectData(openFile)
                        ' A project made from a template has no file yet, so its first Save asks
                        ' for a name.
                        _projectData.FilePath = Nothing
                        _projectData.FileName = Nothing

                        NavRibbonToolbar.Enabled = True

                    Case FileAction.Open
                        'Import all data into a new project
                        With OpenFileDialog1
                            .FileName = ""
                            .DefaultExt = "wxp"
                            .Filter = _fileFilter
                            ' Project files use default extension wxp here; SaveProjectData uses
                            ' the same extension with filter index 1.
                            .FilterIndex = 0

                            Select Case .ShowDialog
                                Case DialogResult.OK, DialogResult.Yes
                                    openFile = OpenFileDialog1.FileName
                                Case DialogResult.Cancel, DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore
                                    Return
                                Case Else
                                    Return
                            End Select

                            clearContent = True

                        End With

                        'Add the opened file to the recent files, and load it
                        _mruManager.Add(openFile)
                        _mruManager.Save()
                        ' The project is read from the chosen file; a failure here is caught below
                        ' and reported as a corrupt or incompatible file.
                        _projectData = New ProjectData(openFile)

                        NavRibbonToolbar.Enabled = True
                End Select

            Else

                'Add the opened file to the recent files, and load it
                clearContent = True

                ' A path passed in is added to the recent list and loaded with no file dialog.
                _mruManager.Add(openFile)
                _mruManager.Save()
                _projectData = New ProjectData(openFile)

                NavRibbonToolbar.Enabled = True

            End If

            ' The recent-files menu is rebuilt for every action that gets this far, including None
            ' and New, which add no entry.
            ReloadMru()

            ' For None, ContentBox is cleared only when the user answered No above; a new project
            ' always starts with an empty ContentBox.
            If clearContent OrElse action = FileAction.New Then
                ContentBox.Clear()
            End If

            ' _projectData is Nothing here only after None; every other path that reaches this
            ' line has loaded or created a project.
            If Not _projectData Is Nothing Then
                'Populate the navigator with the doc's data
                PopulateNavigator()
                SetStatusBarProjectInfo()
                ' Both change flags are reset after the navigator is filled, because a freshly
                ' loaded project has no pending edits.
                _contentChanged = False
                SetChanged(False)
            End If

        Catch ex As Exception
            ' The message is shown only when action is Open or Template. A failure while loading
            ' through openFile under any other action, or during None or New, propagates to the
            ' caller.
            If action = FileAction.Open Or action = FileAction.Template Then
                MessageBox.Show(Me, "The file you were trying to open is either corrupt or incompatible with this version of WriterPad.", "Could Not Open File", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Else
                Throw
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Closes the loaded project after an optional save prompt and returns the form to its
    ''' no-project state; with no project loaded it does nothing.
    ''' </summary>
    Private Sub CloseProjectData()
        If Not _projectData Is Nothing Then
            If _appChanged Then
                ' Yes saves and No closes without saving. Cancel, or closing the box, leaves the
                ' project open as it is, and so does a save that was cancelled.
                Dim result As DialogResult = MessageBox.Show("Do you want to save the current project first? If you continue without saving, all unsaved changes will be lost", "Save Current Project?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If result = DialogResult.Yes Then SaveProjectData(FileAction.Save)
                If result = DialogResult.Cancel OrElse (result = DialogResult.Yes AndAlso _appChanged) Then Return
            End If

            ' The project is cleared before the reference is dropped; then the navigator, editor
            ' and change flags are reset to match.
            _projectData.Clear()
            _projectData = Nothing

            NavRibbonToolbar.Enabled = False
            Navigator1.Groups.Clear()
            ContentBox.Clear()
            _contentChanged = False
            _nodeChanged = False
            SetChanged(False)

            ' Under Mono a closing dialog hands the focus back to the form's active control even
            ' when it is disabled, and then no key reaches the form: the form takes the focus, and
            ' the ribbon becomes the active control.
            Focus()
            ActiveControl = Ribbon1
            SplitContainer1.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Writes the project to disk. Save uses the known file path and turns into SaveAs when there
    ''' is none; SaveAs asks for a path first. The path is added to the recent list, and the changed
    ''' state is cleared only after the write.
    ''' </summary>
    Private Sub SaveProjectData(Optional ByVal action As FileAction = FileAction.Save)
        Try
            If _projectData Is Nothing Then Return
            ' Updated is set to Now and the selected node is recorded before the action is
            ' checked, so both happen even when the dialog below is cancelled. A selected node
            ' whose Tag is Nothing is recorded as id 0.
            Dim path As String = ""

            'Make sure the project info is set silently
            _projectData.Updated = Now

            'Make sure the last selected node is set
            If Not Navigator1.SelectedNode Is Nothing Then _projectData.LastSelectedNodeId = CInt(Navigator1.SelectedNode.Tag)

            'Make sure we save any last minute changes to the last selected node
            If _nodeChanged And Not Navigator1.SelectedNode Is Nothing Then SaveNode(Navigator1.SelectedNode)

            ' Pending edits of the selected node have been stored through SaveNode above, so
            ' SaveFile writes what ContentBox shows.
            Select Case action
                Case FileAction.Save

                    ' A FilePath of Nothing and an empty FilePath are treated alike: path stays
                    ' empty and the save turns into SaveAs.
                    If Not _projectData.FilePath Is Nothing Then path = _projectData.FilePath

                    If path.Length = 0 Then
                        'Force a save as if the file isn't saved already
                        SaveProjectData(FileAction.SaveAs)
                        ' Returns right after the nested SaveAs, which does the write, the
                        ' recent-list update and SetChanged itself.
                        Return
                    End If

                Case FileAction.SaveAs
                    If Not _projectData.FileName Is Nothing Then
                        SaveFileDialog1.FileName = _projectData.FileName
                    Else
                        ' A project with no file name is offered its Title as the file name;
                        ' LoadProjectData sets FileName to Nothing for a project made from a
                        ' template.
                        SaveFileDialog1.FileName = _projectData.Title
                    End If
                    SaveFileDialog1.DefaultExt = "wxp"
                    SaveFileDialog1.Filter = _fileFilter
                    SaveFileDialog1.FilterIndex = 1
                    If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                        path = SaveFileDialog1.FileName
                    Else
                        ' Cancelling returns before SetChanged(False), so the changed state stays
                        ' set; LoadProjectData and CloseProjectData check _appChanged after
                        ' calling Save to detect this.
                        Return
                    End If

                Case Else
                    ' Any other action returns without writing, although Updated and the selected
                    ' node have already been set above.
                    Return

            End Select

            'Save the project data, and also add it as the most recent opened file
            _mruManager.Add(path)
            _mruManager.Save()

            ' The path enters the recent list before the file is written.
            _projectData.SaveFile(path)
            ReloadMru()
            ' Reached only after SaveFile returns without throwing, so a failed write leaves
            ' SetChanged(False) uncalled.
            SetChanged(False)

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Exports the open project as a template: a copy with its title, author, description, dates
    ''' and last selected node reset. It is written either to the project's own path (Save) or to a
    ''' path the user picks (SaveAs).
    ''' </summary>
    Private Sub SaveTemplateData(ByVal action As FileAction)
        Try
            If _projectData Is Nothing Then Return
            Dim path As String = ""

            'Force a save as if the file isn't saved already; the template is read from the file
            If _projectData.FilePath Is Nothing Then SaveProjectData(FileAction.SaveAs)
            ' Still Nothing here means the user cancelled that SaveAs, so no template is written.
            If _projectData.FilePath Is Nothing Then Return

            'Export all data of the open project, except meta data
            Dim templateData As New ProjectData(_projectData.FilePath)
            ' The copy is built from FilePath, and the fields set here replace the project's
            ' metadata, so none of it reaches the template.
            templateData.Title = "Untitled"
            templateData.Author = "Unknown"
            templateData.Description = ""
            templateData.Created = Date.MinValue
            templateData.Updated = Date.MinValue
            templateData.LastSelectedNodeId = -1

            Select Case action
                Case FileAction.Save
                    ' With Save, the template is written to the project's own FilePath, replacing
                    ' that file with the template copy.
                    path = _projectData.FilePath

                    ' FilePath is not Nothing at this point but may still be empty; then a normal
                    ' project SaveAs runs, and no template is written in this call.
                    If path.Length = 0 Then
                        'Force a save as if the file isn't saved already
                        SaveProjectData(FileAction.SaveAs)
                        Return
                    End If

                Case FileAction.SaveAs
                    ' The dialog suggests the project's file name. Filter index 2 with wxt matches
                    ' what LoadProjectData uses when it opens a template.
                    SaveFileDialog1.FileName = _projectData.FileName
                    SaveFileDialog1.DefaultExt = "wxt"
                    SaveFileDialog1.Filter = _fileFilter
                    SaveFileDialog1.FilterIndex = 2
                    If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                        path = SaveFileDialog1.FileName
                    Else
                        Return
                    End If

                Case Else
                    Return
            End Select

            ' The template copy is written and then cleared; the open project itself is not
            ' modified by this method.
            templateData.SaveFile(path)
            templateData.Clear()

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Exports all sections as one document, in RTF or plain text depending on the extension of the
    ''' chosen file name.
    ''' </summary>
    Private Sub SaveProjectAsRtf()
        Try
            If _projectData Is Nothing Then Return

            Dim file As String = ""
            Dim content As RichTextBoxAdvanced
            ' The combined document is built before the dialog opens, so it is built even when the
            ' user cancels, and it is disposed at the end either way.
            content = GetAllContentBoxed(_includeHeaders)

            SaveFileDialog1.FileName = ""
            SaveFileDialog1.DefaultExt = "rtf"
            SaveFileDialog1.Filter = _exportFilter
            SaveFileDialog1.FilterIndex = 0

            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                file = SaveFileDialog1.FileName

                ' EndsWith here ignores case. A name ending in any other extension writes nothing.
                If file.EndsWith(".rtf", StringComparison.OrdinalIgnoreCase) Then
                    content.SaveFile(file, RichTextBoxStreamType.RichText)
                ElseIf file.EndsWith(".txt", StringComparison.OrdinalIgnoreCase) Then
                    content.SaveFile(file, RichTextBoxStreamType.PlainText)
                End If
            End If
            content.Dispose()


        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Exports the whole project as plain text; the file is written with PlainText whatever
    ''' extension the chosen name has.
    ''' </summary>
    Private Sub SaveProjectAsText()
        Try
            If _projectData Is Nothing Then Return

            Dim file As String = ""
            Dim content As RichTextBoxAdvanced
            content = GetAllContentBoxed(_includeHeaders)

            SaveFileDialog1.FileName = ""
            SaveFileDialog1.DefaultExt = "txt"
            SaveFileDialog1.Filter = _exportFilter
            SaveFileDialog1.FilterIndex = 0

            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                file = SaveFileDialog1.FileName
                content.SaveFile(file, RichTextBoxStreamType.PlainText)
            End If
            content.Dispose()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Updates project metadata and saves the project. Update edits title and author through a
    ''' dialog; UpdateSilent, or any other action, skips the dialog and goes straight to saving.
    ''' </summary>
    Private Sub UpdateProjectInfo(Optional ByVal action As FileAction = FileAction.Update)
        Try
            If _projectData Is Nothing Then Return

            Select Case action
                Case FileAction.Update
                    Dim dialog As New ProjectDialog

                    dialog.txtTitle.Text = _projectData.Title
                    dialog.txtAuthor.Text = _projectData.Author
                    ' Created and Updated are shown for reference only; the dialog's date values
                    ' are not read back.
                    dialog.dtpCreated.Text = CStr(_projectData.Created)
                    dialog.dtpUpdated.Text = CStr(_projectData.Updated)

                    If dialog.ShowDialog = DialogResult.OK Then
                        _projectData.Title = dialog.txtTitle.Text
                        _projectData.Author = dialog.txtAuthor.Text
                    Else
                        'Cancel update
                        Return
                    End If

                Case FileAction.UpdateSilent
            End Select

            ' After the metadata is saved the project is marked as changed, in the silent case
            ' too.
            _projectData.Save()
            SetStatusBarProjectInfo()
            SetChanged(True)

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region


#Region "Group methods"

    ''' <summary>
    ''' Exports one section's content, built by GetGroupContentBoxed, with the same extension rule
    ''' as SaveProjectAsRtf: .rtf writes rich text, .txt plain text, and any other extension writes
    ''' nothing.
    ''' </summary>
    Private Sub SaveGroupContentAsRtf(ByVal oGroup As Group)
        Try
            If _projectData Is Nothing Then Return

            Dim file As String = ""
            Dim content As RichTextBoxAdvanced
            content = GetGroupContentBoxed(oGroup, _includeHeaders)

            SaveFileDialog1.FileName = ""
            SaveFileDialog1.DefaultExt = "rtf"
            SaveFileDialog1.Filter = _exportFilter
            SaveFileDialog1.FilterIndex = 0

            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                file = SaveFileDialog1.FileName

                If file.EndsWith(".rtf", StringComparison.OrdinalIgnoreCase) Then
                    content.SaveFile(file, RichTextBoxStreamType.RichText)
                ElseIf file.EndsWith(".txt", StringComparison.OrdinalIgnoreCase) Then
                    content.SaveFile(file, RichTextBoxStreamType.PlainText)
                End If
            End If
            content.Dispose()


        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a new section's title and tooltip and, on OK, appends the section to the navigator
    ''' as the selected section with no item selected.
    ''' </summary>
    Private Sub AddGroup(Optional ByVal newText As String = "New Section")
        Try
            Dim dialog As New NavigatorDialog
            dialog.Text = "Edit Section"
            dialog.txtText.Text = newText

            If dialog.ShowDialog = DialogResult.OK Then
                ' ContentBox is cleared because the new section has no items to show yet.
                ContentBox.Clear()
                Dim newGroup As New Group
                newGroup.Text = dialog.txtText.Text
                newGroup.Tooltip = dialog.txtTooltip.Text
                newGroup.ContextMenu = GroupMenu
                newGroup.ContextMenuSource = ContextMenuSource.Control

                'Add a new group
                _groupChanged = True
                ' _groupChanged lets SaveGroup store the section later. The new group has no Tag
                ' yet, so SaveGroup reads its id as CInt(Nothing) = 0 and then fills the Tag from
                ' the stored GroupId.
                _contentChanged = False
                Navigator1.Groups.Add(newGroup)
                ' Selecting the section and then clearing SelectedNode leaves the new section
                ' active with no current node, so no node is tied to the empty ContentBox.
                Navigator1.Groups(newGroup.Index).Select()
                Navigator1.SelectedNode = Nothing
                SetChanged(True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes one section's title, tooltip and position to the project while _groupChanged is set,
    ''' then clears the flag; with the flag unset or a Nothing group it does nothing.
    ''' </summary>
    Private Sub SaveGroup(ByVal oGroup As Group)
        Try
            If _groupChanged AndAlso Not oGroup Is Nothing Then
                ' The section's stored id comes from its Tag; a Tag of Nothing converts to 0.
                Dim gData As New GroupData(_projectData, CInt(oGroup.Tag))
                gData.ProjectId = _projectData.ProjectId
                gData.Index = oGroup.Index
                gData.Text = oGroup.Text
                gData.Description = oGroup.Tooltip
                gData.Save()
                _groupChanged = False

                ' A section that had no Tag receives the id produced by the save, so later saves
                ' address the same record.
                If oGroup.Tag Is Nothing Then oGroup.Tag = gData.GroupId
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Edits a section's title and tooltip through a dialog and stores the change at once; cancel
    ''' changes nothing.
    ''' </summary>
    Private Sub UpdateGroup(ByVal oGroup As Group)
        Try
            If Not oGroup Is Nothing Then
                Dim dialog As New NavigatorDialog
                dialog.Text = "Edit Section"
                dialog.txtText.Text = oGroup.Text
                dialog.txtTooltip.Text = oGroup.Tooltip

                If dialog.ShowDialog = DialogResult.OK Then
                    oGroup.Text = dialog.txtText.Text
                    oGroup.Tooltip = dialog.txtTooltip.Text
                    ' _groupChanged must be set before SaveGroup, which writes nothing without it.
                    _groupChanged = True
                    _contentChanged = True
                    SetChanged(True)

                    'Save immediately
                    SaveGroup(oGroup)
                End If
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Removes a section with all of its items after a confirmation; the project is marked changed
    ''' only on Yes.
    ''' </summary>
    Private Sub RemoveGroup(ByVal oGroup As Group)
        Try
            If Not oGroup Is Nothing Then
                If MessageBox.Show("Are you sure you want to remove the selected section and all of its items?", "Remove Section", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    _groupDeleted = True
                    oGroup.Nodes.Clear()
                    oGroup.Remove()
                    SetChanged(True)
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Deletes every section and its items after one confirmation; with no sections it shows no
    ''' prompt.
    ''' </summary>
    Private Sub RemoveAllGroups()
        Try
            If Navigator1.Groups.Count > 0 Then
                If MessageBox.Show("Are you sure you want to remove all sections and their items?", "Remove Sections", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    ' Clear raises no GroupRemoved, so each section is deleted from the project here;
                    ' its items go with it through the group-node relation.
                    For Each oGroup As Group In Navigator1.Groups
                        ' Each section's Tag gives its stored id; the deletes run before Clear,
                        ' while the groups are still in the collection.
                        Dim groupInfo As New GroupData(_projectData, CInt(oGroup.Tag))
                        groupInfo.Delete()
                    Next
                    Navigator1.Groups.Clear()
                    SetChanged(True)
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region


#Region "Node methods"

    ''' <summary>
    ''' Returns the node's content as stored in the project, not what ContentBox shows. A Nothing
    ''' node gives an empty string, and a node with no Tag is looked up with id 0.
    ''' </summary>
    Private Function GetNodeContent(ByVal oNode As Node) As String
        Try
            Dim content As String = String.Empty
            If Not oNode Is Nothing Then
                Dim nData As New NodeData(_projectData, CInt(oNode.Tag))
                content = nData.Content
            End If

            Return content
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Exports one item's content, built by GetNodeContentBoxed, with the same .rtf and .txt
    ''' extension rule as the other exports.
    ''' </summary>
    Private Sub ExportNodeContent(ByVal oNode As Node)
        Try
            If _projectData Is Nothing Then Return

            Dim file As String = ""
            Dim content As RichTextBoxAdvanced
            content = GetNodeContentBoxed(oNode, _includeHeaders)

            SaveFileDialog1.FileName = ""
            SaveFileDialog1.DefaultExt = "rtf"
            SaveFileDialog1.Filter = _exportFilter
            SaveFileDialog1.FilterIndex = 0

            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                file = SaveFileDialog1.FileName

                If file.EndsWith(".rtf", StringComparison.OrdinalIgnoreCase) Then
                    content.SaveFile(file, RichTextBoxStreamType.RichText)
                ElseIf file.EndsWith(".txt", StringComparison.OrdinalIgnoreCase) Then
                    content.SaveFile(file, RichTextBoxStreamType.PlainText)
                End If
            End If
            content.Dispose()


        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes a node's section, position, parent, key, caption and content to the project while
    ''' _nodeChanged is set, then clears both node flags.
    ''' </summary>
    Private Sub SaveNode(ByVal oNode As Node)
        Try
            If _nodeChanged AndAlso Not oNode Is Nothing Then
                Dim nData As New NodeData(_projectData, CInt(oNode.Tag))
                nData.GroupId = CInt(oNode.Group.Tag)
                nData.Index = oNode.Index
                nData.Level = oNode.IndentLevel
                If oNode.Parent Is Nothing Then
                    ' -1 stands for a top-level node that has no parent node.
                    nData.ParentId = -1
                Else
                    nData.ParentId = CInt(oNode.Parent.Tag)
                End If
                nData.Key = oNode.Key
                nData.Caption = oNode.Text
                ' The content is taken from ContentBox, so this must run while ContentBox still
                ' shows oNode; every caller in this file passes the selected node.
                nData.Content = ContentBox.Rtf
                nData.Save()
                _nodeChanged = False
                _contentChanged = False

                ' A node that had no Tag receives the id produced by its first save.
                If oNode.Tag Is Nothing Then oNode.Tag = nData.NodeId
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Moves a node, with its children, under targetNode when one is given, otherwise to the end of
    ''' targetGroup. It then selects the node and marks it changed, so its new position is stored.
    ''' </summary>
    Private Sub MoveNode(ByVal oNode As Node, Optional ByVal targetGroup As Group = Nothing, Optional ByVal targetNode As Node = Nothing)
        Try
            If Not oNode Is Nothing Then
                ' save current node info, so NodeAdded does not store the moved node a second time
                SaveNode(Navigator1.SelectedNode)
                ' The content is read from the store before the move, after SaveNode above has
                ' stored any pending edits.
                Dim content As String = GetNodeContent(oNode)

                oNode.Remove()

                If Not targetNode Is Nothing Then
                    targetNode.Nodes.Add(oNode)
                ElseIf Not targetGroup Is Nothing Then
                    targetGroup.Nodes.Add(oNode)
                    targetGroup.Select()
                End If
                ' Called after the node is re-added, when the descendants' Group already reflects
                ' the new section.
                SaveChildGroups(oNode)

                _nodeChanged = True
                oNode.Select()

                If content.Length > 0 Then
                    ' The stored content is put back into ContentBox after the selection. Both
                    ' flags are set so that the next SaveNode writes the node with its new group,
                    ' index and parent, along with that content.
                    ContentBox.Rtf = content
                    _contentChanged = True
                    _nodeChanged = True
                End If

                SetChanged(True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores the section of each of oNode's descendants, which follow it into another section.
    ''' </summary>
    Private Sub SaveChildGroups(ByVal oNode As Node)
        Try
            For Each child As Node In oNode.Nodes
                Dim nData As New NodeData(_projectData, CInt(child.Tag))
                nData.GroupId = CInt(child.Group.Tag)
                nData.Save()
                SaveChildGroups(child)
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Asks for an item title and, on OK, adds a node under the selected section, or under the
    ''' selected node when isChild is True. It then selects the node and loads content into
    ''' ContentBox when content is not empty.
    ''' </summary>
    Private Sub AddNode(ByVal newTitle As String, ByVal content As String, Optional ByVal isChild As Boolean = False)
        Try
            If Navigator1.Groups.Count > 0 Then
                Dim dialog As New NavigatorDialog
                dialog.Text = "Edit Item"
                dialog.txtText.Text = newTitle
                dialog.lblTooltip.Visible = False
                dialog.txtTooltip.Visible = False

                If dialog.ShowDialog = DialogResult.OK Then
                    Dim newNode As New Node
                    ' The key joins the section text and the title, then drops all spaces: section
                    ' "Part One" with title "Chapter 1" gives "PartOne_Chapter1".
                    newNode.Key = String.Format("{0}_{1}", Navigator1.SelectedGroup.Text, dialog.txtText.Text).Replace(" ", "")
                    newNode.Text = dialog.txtText.Text
                    newNode.ContextMenu = NodeMenu
                    newNode.ContextMenuSource = ContextMenuSource.Control

                    'Add a new node; NodeAdded stores it
                    _nodeChanged = True
                    If isChild Then
                        ' isChild needs a selected node; that parent is expanded so the new child
                        ' is visible when it is selected.
                        Navigator1.SelectedNode.Nodes.Add(newNode)
                        Navigator1.SelectedNode.Expand()
                        Navigator1.SelectedNode.Nodes(newNode.Index).Select()
                    Else
                        Navigator1.SelectedGroup.Nodes.Add(newNode)
                        Navigator1.SelectedGroup.Nodes(newNode.Index).Select()
                    End If

                    ' ContentBox receives the content only after the new node has been selected.
                    If content.Length > 0 Then
                        ContentBox.Rtf = content
                        _contentChanged = True
                    End If

                    ' _nodeChanged is set again after the selection and the content load, so the
                    ' next SaveNode writes the new node with this content.
                    _nodeChanged = True
                    SetChanged(True)
                ElseIf Clipboard.GetDataObject.GetDataPresent(DataFormats.Rtf) Then
                    'WINFORMS BUG: Needed to wrap the clipboard pasting process inside the node dialog click no
                    'see http://support.microsoft.com/kb/321772, and also
                    'http://www.codeproject.com/KB/cpp/RichTextGotcha.aspx
                    'Paste the rich text item from the clipboard to the content if the node is cancelled
                    'the reason we accept the copy only if the content is equal is that there are instances
                    'when the richtextbox ctrl+v paste handler is raised twice. If this happens, the
                    'code checks the content to be pasted and the content from the clipboard
                    'if they are equal then we only accept one paste
                    If content = Clipboard.GetDataObject.GetData(DataFormats.Rtf) Then
                        ContentBox.Paste()
                    End If
                End If
                ' Disposed after either branch; the clipboard branch above runs only when the
                ' dialog was not confirmed.
                dialog.Dispose()
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Works like the other AddNode overload, but adds a top-level node to oGroup instead of the
    ''' selected section and builds the key from oGroup's text.
    ''' </summary>
    Private Sub AddNode(ByVal oGroup As Group, ByVal newTitle As String, ByVal content As String)
        Try
            If Navigator1.Groups.Count > 0 Then
                Dim dialog As New NavigatorDialog
                dialog.Text = "Edit Item"
                dialog.txtText.Text = newTitle
                dialog.lblTooltip.Visible = False
                dialog.txtTooltip.Visible = False

                If dialog.ShowDialog = DialogResult.OK Then
                    Dim newNode As New Node
                    newNode.Key = String.Format("{0}_{1}", oGroup.Text, dialog.txtText.Text).Replace(" ", "")
                    newNode.Text = dialog.txtText.Text
                    newNode.ContextMenu = NodeMenu
                    newNode.ContextMenuSource = ContextMenuSource.Control

                    'Add a new node
                    _nodeChanged = True
                    oGroup.Nodes.Add(newNode)
                    oGroup.Nodes(newNode.Index).Select()

                    If content.Length > 0 Then
                        ContentBox.Rtf = content
                        _contentChanged = True
                        _nodeChanged = True
                    End If

                    SetChanged(True)
                ElseIf Clipboard.GetDataObject.GetDataPresent(DataFormats.Rtf) Then
                    'WINFORMS BUG: Needed to wrap the clipboard pasting process inside the node dialog click no
                    'see http://support.microsoft.com/kb/321772, and also
                    'http://www.codeproject.com/KB/cpp/RichTextGotcha.aspx
                    'Paste the rich text item from the clipboard to the content if the node is canceled
                    'the reason we accept the copy only if the content is equal is that there are instances
                    'when the richtextbox ctrl+v paste handler is raised twice. If this happens, the
                    'code checks the content to be pasted and the content from the clipboard
                    'if they are equal then we only accept one paste
                    If content = Clipboard.GetDataObject.GetData(DataFormats.Rtf) Then
                        ContentBox.Paste()
                    End If
                End If
                dialog.Dispose()
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Marks a node and its content as changed. With showDialog True it first lets the user rename
    ''' the node, and cancel returns without marking anything. Nothing is written to the project
    ''' here; SaveNode does that later.
    ''' </summary>
    Private Sub UpdateNode(ByVal oNode As Node, Optional ByVal showDialog As Boolean = True)
        Try
            If Not oNode Is Nothing Then
                If showDialog Then
                    Dim dialog As New NavigatorDialog
                    dialog.Text = "Edit Item"
                    dialog.txtText.Text = oNode.Text
                    dialog.lblTooltip.Visible = False
                    dialog.txtTooltip.Visible = False

                    If dialog.ShowDialog = DialogResult.OK Then
                        oNode.Text = dialog.txtText.Text
                        _nodeChanged = True
                        _contentChanged = True
                        SetChanged(True)
                    Else
                        Return
                    End If

                Else
                    ' Without the dialog the flags are set unconditionally, so the next SaveNode
                    ' stores the node as it stands.
                    _nodeChanged = True
                    _contentChanged = True
                    SetChanged(True)
                End If

            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Removes oNode and its children after a confirmation, then selects the first item of the
    ''' selected section.
    ''' </summary>
    Private Sub RemoveNode(ByVal oNode As Node)
        Try
            ' This guard checks that some node is selected, while the node removed is oNode.
            If Not Navigator1.SelectedNode Is Nothing Then
                If System.Windows.Forms.MessageBox.Show("Are you sure you want to remove the selected item and all of its children?", "Remove Item", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                    'Mark the node as deleted
                    _nodeDeleted = True
                    oNode.Nodes.Clear()
                    oNode.Remove()
                    SetChanged(True)
                End If

                'Select a new node
                If Navigator1.Groups.Count > 0 AndAlso Navigator1.SelectedGroup.Nodes.Count > 0 Then
                    ' Runs after either answer: when there is at least one section and the
                    ' selected section has items, its first item becomes selected.
                    Navigator1.SelectedGroup.Nodes.Item(0).Select()
                End If

            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region


#Region "Combined Content methods"

    ''' <summary>
    ''' Builds one RTF string from all sections in navigator order. With includeCaptions, each
    ''' section is preceded by two line breaks and its title in upper case, so "Part One" becomes
    ''' "PART ONE".
    ''' </summary>
    Private Function GetAllContent(ByVal includeCaptions As Boolean) As String
        Try
            'Save the changes of the current node to the content
            SaveNode(Navigator1.SelectedNode)

            'Setup a rich text box to print all of the data into
            Dim rtbContent As New RichTextBoxAdvanced
            ' SaveNode above stores the selected node's pending edits first, so the stored content
            ' is current before it is read. The helper box takes ContentBox's selection font and
            ' starts out empty.
            rtbContent.Font = ContentBox.SelectionFont
            rtbContent.Rtf = ""

            'Loop through each group
            Dim oGroup As Group
            Dim oNode As Node

            For Each oGroup In Navigator1.Groups
                If includeCaptions Then rtbContent.AppendRtf(vbCrLf & vbCrLf & oGroup.Text.ToUpper, True)

                For Each oNode In oGroup.Nodes
                    ' Each top-level node of the section goes to AppendNodeContent, and the RTF it
                    ' returns is appended.
                    rtbContent.AppendRtf(AppendNodeContent(includeCaptions, oNode))
                Next
            Next

            ' The result is assigned to the function name before the helper box is disposed, so
            ' the returned string outlives the box.
            GetAllContent = rtbContent.Rtf
            rtbContent.Dispose()

        Catch ex As Exception
            Throw
        End Try
    End Function


#End Region


End Class
