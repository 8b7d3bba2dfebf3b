Imports System.Drawing
Imports PureComponents.Navigator

''' <summary>
''' The navigator's jobs (13-20), with xdotool's mouse and keys where a user's click matters, on
''' the sample project "Section1: Item1, Item2 (Item2a) | Section2: Item3".
''' </summary>
Public Class NavigatorTests

    <Fact>
    Public Sub SectionsAreAddedEditedMovedAndDeletedAndSaved()
        Dim file As String = Projects.NewPath("saved.wxp")
        Ui.Run(Sub(main)
                   ' Section3 answers the ribbon add. Section4 answers the add from the
                   ' right-click below.
                   Ui.ExpectCaption("Edit Section", "Section3")
                   main.AddGroupRibbonButton.PerformClick()
                   Ui.ExpectCaption("Edit Section", "Section4")
                   ' Row 99 is past the last row, so Row clamps the point into the empty space at
                   ' the bottom of the navigator. Key s in that menu adds the fourth section.
                   Mouse(Row(main, 3, 99), "click 3 sleep 0.2 key s")
                   Ui.Expect("Edit Section", Sub(f)
                                                 CType(f, NavigatorDialog).txtTooltip.Text = "Loose ends"
                                                 CType(f, NavigatorDialog).txtText.Text = "Draft"
                                                 Ui.Click(f, "OK")
                                             End Sub)
                   ' A caption-only edit keeps the tooltip.
                   Ui.ExpectCaption("Edit Section", "Notes")
                   ' The two "3 s" presses answer the two queued Edit Section dialogs on Section4:
                   ' first "Draft" with its tooltip, then "Notes". The moves t, u, d and b then
                   ' turn [Section1, Section2, Section3, Notes] into [Notes, Section1, Section2,
                   ' Section3], [Notes, Section1, Section3, Section2], [Section1, Notes, Section3,
                   ' Section2] and finally the asserted order.
                   For Each move As String In {"3 s", "3 s", "3 t", "3 u", "0 d", "0 b"}
                       SectionMenu(main, CInt(move.Split(" "c)(0)), move.Split(" "c)(1))
                   Next
                   Assert.Equal("Notes:  | Section3:  | Section2: Item3 | Section1: Item1, Item2 (Item2a)", Projects.Outline(main))
                   ' Removing index 2 (Section2) leaves [Notes, Section3, Section1]. The ribbon
                   ' removal of index 1 then takes Section3, so "Fresh" is added after Section1.
                   Ui.Expect("Remove Section", "Yes")
                   SectionMenu(main, 2, "e")
                   Ui.Expect("Remove Section", "Yes")
                   main.Navigator1.Groups(1).Select()
                   main.RemoveGroupRibbonButton.PerformClick()
                   Ui.ExpectCaption("Edit Section", "Fresh")
                   main.AddGroupRibbonButton.PerformClick()
                   Save(main, file)
               End Sub, Projects.Sample())
        Assert.Equal("Notes:  | Section1: Item1, Item2 (Item2a) | Fresh: ", Projects.Outline(file))
        ' Notes is section 0 after the moves, so its description must be the tooltip set before
        ' the rename.
        Assert.Equal("Loose ends", New ProjectData(file).Groups(0).Description)
    End Sub

    <Fact>
    Public Sub DeletingAsksFirstAndDeleteAllEmptiesTheSavedProject()
        Dim file As String = Projects.NewPath("saved.wxp")
        Ui.Run(Sub(main)
                   ' Answering No must leave the project unchanged, for the section menu's removal
                   ' and the ribbon's item removal alike.
                   Ui.Expect("Remove Section", "No")
                   SectionMenu(main, 1, "e")
                   main.Navigator1.Groups(0).Nodes(1).Select()
                   Ui.Expect("Remove Item", "No")
                   main.RemoveNodeRibbonButton.PerformClick()
                   Assert.Equal("Section1: Item1, Item2 (Item2a) | Section2: Item3", Projects.Outline(main))
                   ' In the empty-space menu, key e asks "Remove Sections" in the plural. Yes
                   ' removes every section, so the saved file has no group or node rows.
                   Ui.Expect("Remove Sections", "Yes")
                   Mouse(Row(main, 1, 99), "click 3 sleep 0.2 key e")
                   Save(main, file)
               End Sub, Projects.Sample())
        Dim data As New ProjectData(file)
        Assert.Equal(0, data.GroupDataTable.Rows.Count + data.NodeDataTable.Rows.Count)
    End Sub

    <Fact>
    Public Sub ItemsAreAddedRenamedDeletedAndMovedAndSaved()
        Dim file As String = Projects.NewPath("saved.wxp")
        Ui.Run(Sub(main)
                   ' Nodes is the live collection, so indexes used later refer to Section1's order
                   ' at the time of each call.
                   Dim section1 As NodeCollection = main.Navigator1.Groups(0).Nodes
                   section1(0).Select()
                   ' Six captions are queued up front, one for each of the six dialog-opening
                   ' actions below, in order: ribbon add, two menu adds, Add Child, Edit Item and
                   ' the double click.
                   For Each caption As String In {"A", "B", "C", "C1", "Three", "Four"}
                       Ui.ExpectCaption("Edit Item", caption)
                   Next
                   main.AddNodeRibbonButton.PerformClick()
                   Mouse(Row(main, 1, 99), "click 3 sleep 0.2 key i")
                   ' The closed Section2's menu adds to Section2.
                   Mouse(Row(main, 0, 4), "click 3 sleep 0.2 key i")
                   ItemMenu(main.Navigator1.SelectedNode, "Add Child...")
                   ItemMenu(main.Navigator1.Groups(1).Nodes(0), "Edit Item")
                   ' Two clicks 80 ms apart form a double click on Section2's second row. It opens
                   ' the sixth Edit Item dialog, answered with "Four".
                   Mouse(Row(main, 1, 1), "click --repeat 2 --delay 80 1")
                   Ui.Expect("Remove Item", "Yes")
                   ItemMenu(main.Navigator1.SelectedNode, "Delete Item")
                   section1(3).Select()
                   Ui.Expect("Remove Item", "Yes")
                   main.RemoveNodeRibbonButton.PerformClick()
                   ItemMenu(section1(2), "Move to Top")
                   ItemMenu(section1(1), "Move Down")
                   ItemMenu(section1(0), "Move to Bottom")
                   ItemMenu(section1(1), "Move Up")
                   ItemMenu(section1(2), "Move to Right")
                   ' Saved before, a child moved out to its section is saved there by the move itself.
                   section1(1).Nodes(0).Select()
                   ' Ctrl+S saves before the move, so the move to the left must store the child's
                   ' new place by itself.
                   Ui.Press(main, "ctrl+s")
                   ItemMenu(section1(1).Nodes(0), "Move to Left")
                   Save(main, file)
               End Sub, Projects.Sample())
        ' The final save shows the result of all the adds, removals and moves above, with Item3
        ' renamed to Three.
        Assert.Equal("Section1: Item1, Item2 (A), Item2a | Section2: Three", Projects.Outline(file))
        ' Each added item is stored once, with no empty record beside it.
        Assert.Empty(New ProjectData(file).NodeDataTable.Select("Caption IS NULL"))
    End Sub

    <Fact>
    Public Sub AMovedItemOrSectionMarksTheProjectChanged()
        Ui.Run(Sub(main)
                   ' The title gains a trailing "*" once the project has unsaved changes.
                   Assert.DoesNotContain("*", main.Ribbon1.Text)
                   ItemMenu(main.Navigator1.SelectedNode, "Move Down")
                   Assert.EndsWith("*", main.Ribbon1.Text)
                   ' Saving clears the mark, so the section move afterwards has to set it again by
                   ' itself.
                   Ui.Press(main, "ctrl+s")
                   SectionMenu(main, 0, "d")
                   Assert.EndsWith("*", main.Ribbon1.Text)
               End Sub, Projects.Sample("Item1"))
    End Sub

    <Fact>
    Public Sub SelectingAnItemKeepsTheEditedTextAndShowsTheSelectedOne()
        Dim file As String = Projects.NewPath("saved.wxp")
        Ui.Run(Sub(main)
                   ' The pauses keep two clicks apart from a double click.
                   Mouse(Row(main, 0, 0), "sleep 0.6 click 1")
                   ' The text is appended to Item1 while it is shown, then Item2 is selected.
                   ' Returning to Item1 shows whether the edit was stored on leaving.
                   main.ContentBox.AppendText(" and more")
                   Mouse(Row(main, 0, 1), "sleep 0.6 click 1")
                   Assert.Equal("Text of Item2", main.ContentBox.Text.TrimEnd())
                   Mouse(Row(main, 0, 0), "sleep 0.6 click 1")
                   Assert.Equal("Text of Item1 and more", main.ContentBox.Text.TrimEnd())
                   ' A move in between keeps the edit as well.
                   main.ContentBox.Select(0, 0)
                   main.ContentBox.SelectedText = "Moved: "
                   ItemMenu(main.Navigator1.SelectedNode, "Move Down")
                   Mouse(Row(main, 0, 0), "sleep 0.6 click 1")
                   Save(main, file)
               End Sub, Projects.Sample())
        ' The saved file is reopened. After the Move Down, Item1 sits at index 1 of Section1.
        Ui.Run(Sub(main)
                   main.Navigator1.Groups(0).Nodes(1).Select()
                   Assert.Equal("Moved: Text of Item1 and more", main.ContentBox.Text.TrimEnd())
               End Sub, file)
    End Sub

    ''' <summary>
    ''' The mouse drags through Mono's drag and drop, the editor's selection included (the drop on
    ''' Item3 is on the selected item), and with Alt held copies the shown item, just typed in.
    ''' </summary>
    <Fact>
    Public Sub DraggedTextMakesItemsAndDraggedItemsMoveOrCopy()
        Dim file As String = Projects.NewPath("saved.wxp")
        Ui.Run(Sub(main)
                   ' Dropping Item1 on Item2 makes it Item2's last child, after Item2a.
                   Drag(Row(main, 0, 0), Row(main, 0, 1))
                   Assert.Equal("Section1: Item2 (Item2a, Item1) | Section2: Item3", Projects.Outline(main))
                   ' Section2's header is the row after Section1's three.
                   Drag(Row(main, 0, 0), Row(main, 0, 3))
                   Assert.Equal("Section1:  | Section2: Item3, Item2 (Item2a, Item1)", Projects.Outline(main))
                   ' This is Item1 under Item2, which is now Section2's second item. It is kept
                   ' for the alt copy below.
                   Dim item1 As Node = main.Navigator1.Groups(1).Nodes(1).Nodes(1)
                   main.Navigator1.Groups(1).Nodes(0).Select()
                   ' Child, Top and Loose answer, in order, the Edit Item dialogs opened by the
                   ' three text drags. These drop onto Item3, Section1's header and the empty
                   ' space below.
                   For Each caption As String In {"Child", "Top", "Loose"}
                       Ui.ExpectCaption("Edit Item", caption)
                   Next
                   ' Characters 8 to 12 of the shown text are dragged onto Item3, the selected
                   ' item. The saved texts asserted at the end show what each slice left behind.
                   DragText(main, 8, 5, Row(main, 1, 0))
                   DragText(main, 0, 4, Row(main, 0, -1))
                   DragText(main, 0, 2, Row(main, 0, 99))
                   item1.Select()
                   main.ContentBox.Select(0, 0)
                   main.ContentBox.SelectedText = "Typed: "
                   ' Section2's rows: Item3, Child, Item2, Item2a, Item1.
                   Drag(Row(main, 1, 4), Row(main, 1, 0), "alt")
                   ' The alt copy leaves the editor on the dragged item, with the text typed just
                   ' before the drag.
                   Assert.Equal("Typed: Text of Item1", main.ContentBox.Text.TrimEnd())
                   ' Alt+drag onto itself copies Item3 under Item3, which keeps its children when
                   ' it then moves to Section1.
                   Drag(Row(main, 1, 0), Row(main, 1, 0), "alt")
                   Drag(Row(main, 1, 0), Row(main, 0, -1))
                   Assert.Equal("Section1: Top, Loose, Item3 (Child, Item1, Item3) | Section2: Item2 (Item2a, Item1)", Projects.Outline(main))
                   Save(main, file)
               End Sub, Projects.Sample())
        Assert.Equal("Section1: Top, Loose, Item3 (Child, Item1, Item3) | Section2: Item2 (Item2a, Item1)", Projects.Outline(file))
        ' Values follow the order of the captions. Both Item3 and Item1 exist twice, so their two
        ' texts are joined by "|".
        Assert.Equal({"Text of|Text of", "3", "em", "It", "Typed: Text of Item1|Typed: Text of Item1"}, PlainTexts(file, "Item3", "Child", "Top", "Loose", "Item1"))
        ' A drop must not also leave behind a record without a caption.
        Assert.Empty(New ProjectData(file).NodeDataTable.Select("Caption IS NULL"))
    End Sub

    <Fact>
    Public Sub AnItemDroppedBelowTheItemsOrOnItsSectionMovesToTheEndOfTheSectionAndIsSavedThere()
        Dim file As String = Projects.NewPath("saved.wxp")
        Ui.Run(Sub(main)
                   Ui.ExpectCaption("Edit Item", "Third")
                   main.AddNodeRibbonButton.PerformClick()
                   ' Row 99 is the empty space below Section1's items, and row -1 is Section1's
                   ' header. Both drops move the first row's item to the end of the section.
                   Drag(Row(main, 0, 0), Row(main, 0, 99))
                   ' The dragged item's own text is still shown after the drop.
                   Assert.Equal("Text of Item1", main.ContentBox.Text.TrimEnd())
                   Drag(Row(main, 0, 0), Row(main, 0, -1))
                   Save(main, file)
               End Sub, Projects.Sample("Item1"))
        Assert.Equal("Section1: Third, Item1, Item2 (Item2a) | Section2: Item3", Projects.Outline(file))
        ' Item1 is saved once, with its text, after being moved twice.
        Assert.Equal({"Text of Item1"}, PlainTexts(file, "Item1"))
    End Sub

    <Fact>
    Public Sub CancelledAddsAndTextDroppedOnAnotherItemLeaveTheSelectedItemItsText()
        Dim file As String = Projects.NewPath("saved.wxp")
        Ui.Run(Sub(main)
                   Ui.Expect("Edit Item", "Cancel")
                   main.AddNodeRibbonButton.PerformClick()
                   Ui.Expect("Edit Item", "Cancel")
                   ItemMenu(main.Navigator1.SelectedNode, "Add Child...")
                   Ui.Expect("Edit Section", "Cancel")
                   main.AddGroupRibbonButton.PerformClick()
                   Assert.Equal("Text of Item1", main.ContentBox.Text.TrimEnd())
                   ' Editor text dragged onto Item2 moves there as its child; with Alt it is copied.
                   ' The clipboard stays as it was.
                   System.Windows.Forms.Clipboard.SetText("Kept")
                   Ui.ExpectCaption("Edit Item", "Dropped")
                   ' Characters 0 to 3, "Text", are moved onto Item2 as child "Dropped", which
                   ' leaves Item1 with " of Item1".
                   DragText(main, 0, 4, Row(main, 0, 1))
                   main.Navigator1.Groups(0).Nodes(0).Select()
                   Ui.ExpectCaption("Edit Item", "Copied")
                   ' Reselecting Item1 shows " of Item1". Characters 1 and 2, "of", are copied
                   ' with Alt, so Item1 keeps them and "Copied" gets "of".
                   DragText(main, 1, 2, Row(main, 0, 1), "alt")
                   Assert.Equal("Kept", System.Windows.Forms.Clipboard.GetText())
                   ' Plain text from elsewhere (no RTF) dropped on an item, below the items, on a section.
                   AddHandler main.ContentBox.MouseMove, Sub(s, e) If e.Button = MouseButtons.Left Then main.ContentBox.DoDragDrop(New DataObject(DataFormats.Text, "Plain"), DragDropEffects.Copy Or DragDropEffects.Move)
                   For Each target As Point In {Row(main, 0, 0), Row(main, 0, 99), Row(main, 0, -1)}
                       Ui.ExpectCaption("Edit Item", "P")
                       ' Each drag starts inside the editor so the handler above fires. Dropping
                       ' on Item1 adds P as its child, while dropping below the items or on the
                       ' header adds P at the end of Section1.
                       Drag(main.ContentBox.PointToScreen(New Point(200, 100)), target)
                   Next
                   Save(main, file)
               End Sub, Projects.Sample("Item1"))
        Assert.Equal("Section1: Item1 (P), Item2 (Item2a, Dropped, Copied), P, P | Section2: Item3", Projects.Outline(file))
        ' The three P items are each saved with "Plain", joined by "|".
        Assert.Equal({" of Item1", "Text of Item2", "Text", "of", "Plain|Plain|Plain"}, PlainTexts(file, "Item1", "Item2", "Dropped", "Copied", "P"))
    End Sub

    <Fact>
    Public Sub ProjectInfoEditsTitleAndAuthorAndTheStatusBarFollows()
        Ui.Run(Sub(main)
                   Ui.Expect("Project", Sub(f)
                                            CType(f, ProjectDialog).txtTitle.Text = "Memoir"
                                            CType(f, ProjectDialog).txtAuthor.Text = "Bob"
                                            Ui.Click(f, "OK")
                                        End Sub)
                   main.ProjectInfoRibbonButton.PerformClick()
                   ' The status bar and title are checked right after OK, without a save.
                   Assert.StartsWith("Author: Bob | Updated: ", main.Ribbon1.StatusBar.Text)
                   Assert.StartsWith("WriterPad - Memoir", main.Ribbon1.Text)
               End Sub, Projects.Sample())
    End Sub

    <Fact>
    Public Sub ASectionOrAnItemIsExportedAsRtfOrText()
        Dim folder As String = Path.GetDirectoryName(Projects.NewPath("x"))
        Ui.Run(Sub(main)
                   ' The three Save As answers are queued in the order the exports below ask for a
                   ' file: section, item, then editor.
                   For Each name As String In {"section.txt", "item.rtf", "editor.txt"}
                       Ui.ExpectFile("Save As", Path.Combine(folder, name))
                   Next
                   ' Export Group Content is the section menu's next to last entry.
                   Mouse(Row(main, 0, -1), "click 3 sleep 0.2 key Up Up Return")
                   ' Item2's export is expected as RTF and includes its child Item2a's text.
                   ItemMenu(main.Navigator1.Groups(0).Nodes(1), "Export Node Content")
                   Pick(main.ContentBox.ContextMenu, "Export Content...").PerformClick()
               End Sub, Projects.Sample())
        Dim read As Func(Of String, String) = Function(name) File.ReadAllText(Path.Combine(folder, name))
        ' The section export holds Section1's item texts in outline order and nothing from
        ' Section2.
        Assert.Matches("(?s)Text of Item1.*Text of Item2.*Text of Item2a", read("section.txt"))
        Assert.DoesNotContain("Item3", read("section.txt"))
        Assert.Matches("(?s)^{\\rtf.*Text of Item2.*Text of Item2a", read("item.rtf"))
        Assert.Contains("Text of Item2", read("editor.txt"))
    End Sub

    <Fact>
    Public Sub ImportedTextAndRtfAreAppendedToTheCurrentItem()
        Dim text As String = Projects.NewPath("notes.txt")
        File.WriteAllText(text, " plain")
        Dim rtf As String = Projects.NewPath("notes.rtf")
        File.WriteAllText(rtf, "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0 rich\par}")
        Ui.Run(Sub(main)
                   main.Navigator1.Groups(1).Nodes(0).Select()
                   ' The text file and then the RTF file are imported into Item3, each appended to
                   ' the end.
                   For Each name As String In {text, rtf}
                       Ui.ExpectFile("Open", name)
                       Pick(main.ContentBox.ContextMenu, "Import Content...").PerformClick()
                   Next
                   ' Switching away and back shows that the imported text was stored with Item3,
                   ' not only shown in the editor.
                   main.Navigator1.Groups(0).Nodes(0).Select()
                   main.Navigator1.Groups(1).Nodes(0).Select()
                   Assert.Equal("Text of Item3 plainrich", main.ContentBox.Text.TrimEnd())
               End Sub, Projects.Sample())
    End Sub

    <Fact>
    Public Sub TheSelectionOrTheWholeTextBecomesANewItem()
        Dim file As String = Projects.NewPath("saved.wxp")
        Ui.Run(Sub(main)
                   main.Navigator1.Groups(0).Nodes(0).Select()
                   main.ContentBox.AppendText(" edited")
                   ' Characters 8 to 12 of "Text of Item1 edited" are "Item1". They become the new
                   ' item "Part", which is then shown.
                   main.ContentBox.Select(8, 5)
                   Ui.ExpectCaption("Edit Item", "Part")
                   Pick(main.ContentBox.ContextMenu, "Add Item With Selected Content...").PerformClick()
                   Assert.Equal("Item1", main.ContentBox.Text.TrimEnd())
                   ' With an empty selection, the whole shown text (Part's "Item1") becomes
                   ' "Whole". Item1 keeps its edited text.
                   main.ContentBox.Select(0, 0)
                   Ui.ExpectCaption("Edit Item", "Whole")
                   Pick(main.ContentBox.ContextMenu, "Add Item With Selected Content...").PerformClick()
                   Save(main, file)
               End Sub, Projects.Sample())
        Assert.Equal("Section1: Item1, Item2 (Item2a), Part, Whole | Section2: Item3", Projects.Outline(file))
        Assert.Equal({"Text of Item1 edited", "Item1", "Item1"}, PlainTexts(file, "Item1", "Part", "Whole"))
    End Sub

    ''' <summary>
    ''' A navigator row on screen: the header of section g (row -1), row r under it (g open, no item
    ''' above expanded), or the empty space below (a row past the end).
    ''' </summary>
    Private Shared Function Row(ByVal main As RibbonForm, ByVal g As Integer, ByVal r As Integer) As Point
        ' Heights come from fonts measured here rather than from the navigator, plus fixed
        ' margins: 10 pixels for a header and 6 for an item.
        Dim header As Integer = New Font("Microsoft Sans Serif", 10.25!, FontStyle.Bold).Height + 10
        Dim item As Integer = New Font("Microsoft Sans Serif", 8.25!).Height + 6
        ' A header's middle is taken after g headers, and an item row after g + 1 headers, a
        ' 3-pixel gap and r item rows. This assumes the sections above g are closed. For instance,
        ' with a header of 26 and an item of 19, Row(main, 0, 1) gives y = 1 + 26 + 3 + 19 + 9 =
        ' 58.
        Dim y As Integer = If(r < 0, 1 + g * header + header \ 2, 1 + (g + 1) * header + 3 + r * item + item \ 2)
        ' Clamping to 10 pixels above the bottom turns a row past the end into the empty space
        ' below the items.
        Return main.Navigator1.PointToScreen(New Point(30, Math.Min(y, main.Navigator1.Height - 10)))
    End Function

    ''' <summary>Opens section g (as a click on its header does), right-clicks its header and presses keys in its menu.</summary>
    Private Shared Sub SectionMenu(ByVal main As RibbonForm, ByVal g As Integer, ByVal keys As String)
        ' Selecting the group first opens it, as the tests rely on for rows under it.
        main.Navigator1.Groups(g).Select()
        Mouse(Row(main, g, -1), "click 3 sleep 0.2 key " & keys)
    End Sub

    Private Shared Sub ItemMenu(ByVal node As Node, ByVal text As String)
        ' The node is selected first so that the chosen command runs with it as the navigator's
        ' selected node.
        node.Select()
        Pick(node.ContextMenu, text).PerformClick()
    End Sub

    Private Shared Function Pick(ByVal menu As ContextMenu, ByVal text As String) As MenuItem
        ' Ampersands are removed so callers can pass the text without its access-key marks. First
        ' throws if no item matches.
        Return menu.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text.Replace("&", "") = text)
    End Function

    ''' <summary>Drags with the left button from one point to another, holding a key (xdotool's name) if one is given.</summary>
    Private Shared Sub Drag(ByVal from As Point, ByVal [to] As Point, Optional ByVal key As String = Nothing)
        ' Any key goes down before the button, so it is held for the whole drag.
        Mouse(from, If(key Is Nothing, "", "keydown " & key & " ") & "mousedown 1")
        ' The moves start 8 pixels below the press to get the drag going. They reach the target
        ' and then one pixel lower, with pauses, before release. The key is released only after
        ' the button.
        Mouse(New Point(from.X, from.Y + 8), String.Format("sleep 0.3 mousemove {0} {1} sleep 0.3 mousemove {0} {2} sleep 0.3 mouseup 1", [to].X, [to].Y, [to].Y + 1) & If(key Is Nothing, "", " keyup " & key))
    End Sub

    ''' <summary>Selects the editor's text at start, length and drags it with the mouse to a point, holding a key if one is given.</summary>
    Private Shared Sub DragText(ByVal main As RibbonForm, ByVal start As Integer, ByVal length As Integer, ByVal [to] As Point, Optional ByVal key As String = Nothing)
        main.ContentBox.Select(start, length)
        ' The press lands one character into the selection, and 5 pixels down, so it grabs the
        ' selected text instead of starting a new selection.
        Dim from As Point = main.ContentBox.PointToScreen(main.ContentBox.GetPositionFromCharIndex(start + 1))
        Drag(New Point(from.X, from.Y + 5), [to], key)
    End Sub

    Private Shared Sub Save(ByVal main As RibbonForm, ByVal file As String)
        ' The file name is queued before the menu path that opens the Save As dialog.
        Ui.ExpectFile("Save As", file)
        Ui.MenuClick(main, "Save As", "Save as WriterPad Project")
    End Sub

    ''' <summary>For each caption, the plain texts of the saved items so captioned, joined by "|".</summary>
    Private Shared Function PlainTexts(ByVal file As String, ByVal ParamArray captions() As String) As String()
        Dim data As New ProjectData(file)
        ' Each matching row's Content is loaded as RTF into a RichTextBox, whose Text gives the
        ' plain text. A caption with no rows yields an empty string.
        Return captions.Select(Function(c) String.Join("|", data.NodeDataTable.Select("Caption = '" & c & "'").Select(Function(row) New RichTextBox With {.Rtf = row("Content").ToString()}.Text.TrimEnd()))).ToArray()
    End Function

End Class
