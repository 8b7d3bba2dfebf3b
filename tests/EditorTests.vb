Imports PureComponents.ActionSet.Items
Imports PureComponents.ActionSet.RibbonUI

''' <summary>
''' The editor's jobs (Home tab, editor menu, keys) on the sample project, Item1 ("Text of Item1")
''' selected. Mono's rich text box adds empty paragraphs at the end on RTF pastes and style
''' changes, so some comparisons trim them.
''' </summary>
Public Class EditorTests

    <Fact>
    Public Sub CutCopyPasteAndDeleteAndPasteAsksBeforePastingOverTheSelection()
        Ui.Run(Sub(main)
                   Dim box As RichTextBoxAdvanced = main.ContentBox
                   ' Emptying the clipboard first means the disabled Paste button depends only on
                   ' this test and not on anything an earlier test copied.
                   System.Windows.Forms.Clipboard.Clear()
                   box.AppendText(".")
                   Assert.False(main.PasteRibbonButton.Enabled)
                   box.Select(8, 5)
                   box.ContextMenu.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "&Copy").PerformClick()
                   Assert.True(main.PasteRibbonButton.Enabled)
                   ' After the appended ".", the range (8,5) is "Item1" and (0,4) is "Text".
                   ' Answering Yes replaces "Text" with the copied "Item1", which gives "Item1 of
                   ' Item1.".
                   box.Select(0, 4)
                   Ui.Expect("Paste Over?", "Yes")
                   main.PasteRibbonButton.PerformClick()
                   Assert.Equal("Item1 of Item1.", box.Text.TrimEnd())
                   ' In "Item1 of Item1.", the range (6,3) is "of ". Cut removes it and leaves it
                   ' on the clipboard for the next paste.
                   box.Select(6, 3)
                   main.CutRibbonButtonGroupItem.PerformClick()
                   Assert.Equal("Item1 Item1.", box.Text.TrimEnd())
                   box.Select(0, 6)
                   ' Answering No still pastes. The expected "Item1 of Item1." has "of " at 6,
                   ' right after the selected "Item1 ", which stays in place.
                   Ui.Expect("Paste Over?", "No")
                   main.PasteRibbonButton.PerformClick()
                   Assert.Equal("Item1 of Item1.", box.Text.TrimEnd())
                   box.Select(0, 5)
                   box.SelectionFont = New Font(box.SelectionFont, FontStyle.Bold)
                   ' The caret at 9 sits before the second "I", so Delete with no selection
                   ' removes that one character and gives "Item1 of tem1.".
                   box.Select(9, 0)
                   main.DeleteRibbonButtonGroupItem.PerformClick()
                   ' Only the next character goes: the caret stays and the rest keeps its bold.
                   Assert.Equal(9, box.SelectionStart)
                   box.Select(0, 5)
                   Assert.True(box.SelectionFont.Bold)
                   ' The range (0,6) is the bold "Item1 ". Deleting a selection removes all of it
                   ' and leaves "of tem1.".
                   box.Select(0, 6)
                   main.DeleteRibbonButtonGroupItem.PerformClick()
                   Assert.Equal("of tem1.", box.Text.TrimEnd())
                   ' Pasted, a copy from inside a line brings no line break, and one ending in a line break keeps it.
                   box.Select(0, 3)
                   main.CopyRibbonButtonGroupItem.PerformClick()
                   box.Select(box.TextLength, 0)
                   main.PasteRibbonButton.PerformClick()
                   ' This comparison does not trim, so it also checks that the paste added no
                   ' trailing paragraph.
                   Assert.Equal("of tem1.of ", box.Text)
                   ' Three characters from 0 are "a", "b" and the line feed, so this copy ends in
                   ' a line break.
                   box.Text = "ab" & vbLf & "cd"
                   box.Select(0, 3)
                   main.CopyRibbonButtonGroupItem.PerformClick()
                   box.Select(0, 0)
                   main.PasteRibbonButton.PerformClick()
                   Assert.Equal("ab" & vbLf & "ab" & vbLf & "cd", box.Text)
               End Sub, Projects.Sample("Item1"))
    End Sub

    <Fact>
    Public Sub FontDialogStyleButtonsAndKeysFormatTheSelectionAndCtrlTSwapsCharacters()
        Ui.Run(Sub(main)
                   Dim box As RichTextBoxAdvanced = main.ContentBox
                   box.Select(0, 0)
                   ' Four Shift+Right presses from 0 select "Text" (0 to 3). The next chains
                   ' select "of" at 5 to 6 and "Item1" at 8 to 12, and each starts from Home so
                   ' the counts run from the line start.
                   Press(box, "shift+Right shift+Right shift+Right shift+Right")
                   main.BoldRibbonButtonGroupItem.PerformClick()
                   Assert.True(box.SelectionFont.Bold)
                   Press(box, "Home Right Right Right Right Right shift+Right shift+Right ctrl+i")
                   Assert.True(box.SelectionFont.Italic)
                   Press(box, "Home Right Right Right Right Right Right Right Right shift+Right shift+Right shift+Right shift+Right shift+Right ctrl+u")
                   Assert.True(box.SelectionFont.Underline)
                   ' The buttons follow the caret, in "Text" and then in "of".
                   Press(box, "Home Right Right")
                   Assert.Equal({True, False}, {main.BoldRibbonButtonGroupItem.Selected, main.ItalicRibbonButtonGroupItem.Selected})
                   ' From 2, four more Right presses put the caret at 6, between the italic "o"
                   ' and "f".
                   Press(box, "Right Right Right Right")
                   Assert.Equal({False, True}, {main.BoldRibbonButtonGroupItem.Selected, main.ItalicRibbonButtonGroupItem.Selected})
                   box.Select(0, 4)
                   ' The dialog's answer is queued before the button opens it. The Bold check
                   ' afterwards shows that the picked size kept the style already on "Text".
                   ExpectFontSize("20")
                   main.FontRibbonButton.PerformClick()
                   Assert.True(box.SelectionFont.Bold AndAlso box.SelectionFont.Size = 20)
                   ' Bold on "t o" (bold, plain, italic) goes through each character, the bold "t" first.
                   box.Select(3, 3)
                   main.BoldRibbonButtonGroupItem.PerformClick()
                   ' Only "t" is checked: it was bold before the click and is plain after it.
                   box.Select(3, 1)
                   Assert.False(box.SelectionFont.Bold)
                   ' With the caret at 2, Ctrl+T swaps the characters on each side of it, "e" at 1
                   ' and "x" at 2, which gives "Txet".
                   box.Select(2, 0)
                   Press(box, "ctrl+t")
                   Assert.StartsWith("Txet of Item1", box.Text)
               End Sub, Projects.Sample("Item1"))
    End Sub

    <Fact>
    Public Sub StylesChangeExactlyTheSelectedCharactersAndAreKeptAndSaved()
        ' The sample path is kept so the second run can reopen the same file and see what Ctrl+S
        ' saved.
        Dim file As String = Projects.Sample("Item1")
        ' These are the expected Styles for Item1: "Text " bold, "of " underlined and "Item1"
        ' italic.
        Const styled As String = "bbbbbuuuiiiii"
        Ui.Run(Sub(main)
                   Dim box As RichTextBoxAdvanced = main.ContentBox
                   ' Bold on "t of", from plain into the bold "of It", leaves "em1" after it plain.
                   main.Navigator1.Groups(0).Nodes(1).Select()
                   box.Select(5, 5)
                   main.BoldRibbonButtonGroupItem.PerformClick()
                   box.Select(3, 4)
                   main.BoldRibbonButtonGroupItem.PerformClick()
                   ' Each character flips on its own. "t" and the space at 3 and 4 turn bold, "of"
                   ' at 5 and 6 turn plain, and " It" at 7 to 9 keeps the earlier bold.
                   Assert.Equal("---bb--bbb---", Styles(box))
                   ShowItem1Again(main)
                   box.Select(0, 8)
                   ' The range (0,8) is "Text of ", all plain at this point, and all of it turns
                   ' bold.
                   main.BoldRibbonButtonGroupItem.PerformClick()
                   ' "of " selected by the keys: Bold makes it plain, then it is underlined.
                   box.Select(5, 0)
                   ' Styles reports "b" ahead of "u", so "of " would read "bbb" if Ctrl+B had left
                   ' it bold.
                   Press(box, "shift+Right shift+Right shift+Right ctrl+b ctrl+u")
                   ' "Item1" selected by a double click.
                   Dim word As Point = box.PointToScreen(box.GetPositionFromCharIndex(10))
                   Ui.Mouse(New Point(word.X, word.Y + 5), "click --repeat 2 1")
                   Press(box, "ctrl+i")
                   Assert.Equal(styled, Styles(box))
                   ' Showing Item1 again reloads it from its saved RTF, so the same string proves
                   ' the styles survived that round trip.
                   ShowItem1Again(main)
                   Assert.Equal(styled, Styles(box))
                   Press(box, "ctrl+s")
               End Sub, file)
        ' A fresh run on the same file shows that Ctrl+S wrote the styles to disk.
        Ui.Run(Sub(main) Assert.Equal(styled, Styles(main.ContentBox)), file)
    End Sub

    <Fact>
    Public Sub StylesOverLineEndsChangeOnlyTheSelectionAndShownTextGainsNoLines()
        Dim file As String = Projects.Sample("Item1")
        ' The line feeds are at 20 and 37. "target" runs from 4 to 9 and "is" from 26 to 27,
        ' "place" starts at 11, and "line" starts at 21.
        Const text As String = "the target place for" & vbLf & "line is here now" & vbLf & "end"
        ' Bold goes on "target" and "is", then italic on 11 to 22 ("place for", the break and
        ' "li") and on 25 to 37 (" is here now" and its break). "is" is bold and italic, so it
        ' reads "B", and each line break reads "|" whatever its font.
        Const styled As String = "----bbbbbb-iiiiiiiii|ii--iBBiiiiiiiii|---"
        Ui.Run(Sub(main)
                   Dim box As RichTextBoxAdvanced = main.ContentBox
                   box.Text = text
                   box.Select(4, 6)
                   main.BoldRibbonButtonGroupItem.PerformClick()
                   box.Select(26, 2)
                   main.BoldRibbonButtonGroupItem.PerformClick()
                   ShowItem1Again(main)
                   ' One font over a line end ("place for", "li"), then mixed styles up to one.
                   box.Select(11, 12)
                   Press(box, "ctrl+i")
                   ' This range holds a plain space, the bold "is" and plain text. Italic is still
                   ' added to all of it, and the bold on "is" is kept.
                   box.Select(25, 13)
                   main.ItalicRibbonButtonGroupItem.PerformClick()
                   Assert.Equal(styled, Styles(box))
                   ' Two reloads in a row check that reading back saved RTF adds no empty
                   ' paragraph each time; the exact Text comparison below would catch one.
                   ShowItem1Again(main)
                   ShowItem1Again(main)
                   Assert.Equal(text, box.Text)
                   Assert.Equal(styled, Styles(box))
                   Press(box, "ctrl+s")
               End Sub, file)
        Ui.Run(Sub(main)
                   Assert.Equal(text, main.ContentBox.Text)
                   Assert.Equal(styled, Styles(main.ContentBox))
               End Sub, file)
    End Sub

    <Fact>
    Public Sub AFontPickedInTheFontDialogIsMarkedKeptAcrossItemsAndSaved()
        Dim file As String = Projects.Sample("Item1")
        Ui.Run(Sub(main)
                   main.ContentBox.Select(0, 4)
                   ExpectFontSize("20")
                   main.FontRibbonButton.PerformClick()
                   ' The trailing "*" in the title marks unsaved changes, so the font pick alone
                   ' counts as an edit.
                   Assert.EndsWith("*", main.Ribbon1.Text)
                   ShowItem1Again(main)
                   Press(main.ContentBox, "ctrl+s")
               End Sub, file)
        ' RTF writes font sizes in half points, so the 20 point size appears as \fs40. The row is
        ' found by DataTable.Select on the Caption column of the saved file.
        Assert.Contains("\fs40 Text", CStr(New ProjectData(file).NodeDataTable.Select("Caption = 'Item1'")(0)("Content")))
    End Sub

    <Fact>
    Public Sub ChangeCaseRewritesTheSelection()
        Ui.Run(Sub(main)
                   Dim box As RichTextBoxAdvanced = main.ContentBox
                   box.Text = "a TALE of two. cities"
                   ' Each pair holds a menu item and the text it must produce. Each item runs on
                   ' the previous result, so Sentence case starts from all lowercase and
                   ' capitalises only the first letter, not "cities" after the full stop. Title
                   ' Case capitalises every word, "Of" included.
                   For Each change As String() In {New String() {"UPPERCASE", "A TALE OF TWO. CITIES"}, New String() {"lowercase", "a tale of two. cities"},
                                                   New String() {"Sentence case", "A tale of two. cities"}, New String() {"Title Case", "A Tale Of Two. Cities"}}
                       ' Selecting all before each item makes every conversion cover the whole
                       ' text.
                       box.SelectAll()
                       Ui.MenuClick(main.CaseRibbonDropDownButton, change(0))
                       Assert.Equal(change(1), box.Text)
                   Next
               End Sub, Projects.Sample("Item1"))
    End Sub

    <Fact>
    Public Sub AlignmentAndFixSpacesChangeTheSelection()
        Ui.Run(Sub(main)
                   Dim box As RichTextBoxAdvanced = main.ContentBox
                   box.Text = "one  two    three"
                   box.SelectAll()
                   main.CenterRibbonButtonGroupItem.PerformClick()
                   Assert.Equal(HorizontalAlignment.Center, box.SelectionAlignment)
                   main.RightRibbonButtonGroupItem.PerformClick()
                   Assert.Equal(HorizontalAlignment.Right, box.SelectionAlignment)
                   main.LeftRibbonButtonGroupItem.PerformClick()
                   Assert.Equal(HorizontalAlignment.Left, box.SelectionAlignment)
                   ' The text is still fully selected here. In the expected "one two  three", the
                   ' two spaces become one and the four become two, so each pair of spaces turns
                   ' into one in a single pass rather than every run shrinking to one space.
                   main.FixSpacesRibbonButtonGroupItem.PerformClick()
                   Assert.Equal("one two  three", box.Text)
                   ' Mono shows no bullets or indents (a host limit): these only have to run.
                   main.BulletsRibbonButtonGroupItem.PerformClick()
                   main.IndentRibbonButtonGroupItem.PerformClick()
                   main.OutdentRibbonButtonGroupItem.PerformClick()
                   ' Each top-level item of the Indents menu is clicked by its text. Only
                   ' RibbonMenuTopLevelItem entries are taken, so any other kind of entry in
                   ' MenuItems is passed over.
                   For Each item As RibbonMenuTopLevelItem In main.IndentsRibbonDropDownButton.MenuItems.OfType(Of RibbonMenuTopLevelItem)()
                       Ui.MenuClick(main.IndentsRibbonDropDownButton, item.Text)
                   Next
               End Sub, Projects.Sample("Item1"))
    End Sub

    <Fact>
    Public Sub UndoAndRedoWorkAndTheirButtonsAreEnabledAsTheEditorAllows()
        Ui.Run(Sub(main)
                   Dim box As RichTextBoxAdvanced = main.ContentBox
                   ' Reloading Item1 first gives a fresh undo history, so both buttons start
                   ' disabled.
                   ShowItem1Again(main)
                   Assert.False(main.UndoRibbonButton.Enabled OrElse main.RedoRibbonButton.Enabled)
                   ' The text and the bold of its second character after each step.
                   Dim state As Func(Of String) = Function()
                                                      ' The selection is saved and put back so that
                                                      ' reading the bold of character 1 doesn't move the
                                                      ' selection the next step relies on. The Boolean is
                                                      ' appended as "True" or "False".
                                                      Dim start As Integer = box.SelectionStart, length As Integer = box.SelectionLength
                                                      box.Select(1, 1)
                                                      Dim bold As Boolean = box.SelectionFont.Bold
                                                      box.Select(start, length)
                                                      Return box.Text & bold
                                                  End Function
                   Dim states As New List(Of String) From {state()}
                   ' The ten actions are five selections and five edits. Cutting "of " gives "Text
                   ' Item1", pasting at 0 gives "of Text Item1", then "of" turns bold, "T" over "
                   ' Tex" gives "ofTt Item1", and typing x at 3 gives "ofTxt Item1".
                   For Each change As Action In {Sub() box.Select(5, 3), Sub() main.CutRibbonButtonGroupItem.PerformClick(),
                                                 Sub() box.Select(0, 0), Sub() main.PasteRibbonButton.PerformClick(),
                                                 Sub() box.Select(0, 2), Sub() main.BoldRibbonButtonGroupItem.PerformClick(),
                                                 Sub() box.Select(2, 4), Sub() box.SelectedText = "T",
                                                 Sub() box.Select(3, 0), Sub() Press(box, "x")}
                       change()
                       ' A state is recorded only while Undo is enabled and the state has changed.
                       ' Selections change nothing, so the six states (the start plus five edits)
                       ' also show that each edit enabled Undo.
                       If main.UndoRibbonButton.Enabled AndAlso state() <> states.Last() Then states.Add(state())
                   Next
                   Assert.Equal(6, states.Count)
                   Assert.False(main.RedoRibbonButton.Enabled)
                   ' Each Undo (Ctrl+Z and the button in turn) walks back one step, and Redo forward.
                   For i As Integer = 4 To 0 Step -1
                       If i Mod 2 = 0 Then Press(box, "ctrl+z") Else main.UndoRibbonButton.PerformClick()
                       Assert.Equal(states(i), state())
                   Next
                   Assert.False(main.UndoRibbonButton.Enabled)
                   ' Redo replays forward from states(1) to states(5), ending at "ofTxt Item1"
                   ' with "f" bold.
                   For i As Integer = 1 To 5
                       main.RedoRibbonButton.PerformClick()
                       Assert.Equal(states(i), state())
                   Next
                   ' The screen shows the undone text at once, as a full repaint does.
                   Dim line As New Rectangle(0, 0, box.ClientSize.Width, box.Font.Height)
                   Dim typed As Byte() = Shown(box, line)
                   ' This Undo turns "ofTxt Item1" back into "ofTt Item1", so the captured strip
                   ' must change.
                   main.UndoRibbonButton.PerformClick()
                   Dim undone As Byte() = Shown(box, line)
                   Assert.NotEqual(typed, undone)
                   ' If the Undo had left stale pixels, a forced repaint would change the picture.
                   ' Equal bytes mean the screen was already up to date.
                   box.Refresh()
                   Assert.Equal(Shown(box, line), undone)
                   ' Another item starts with nothing to undo.
                   main.Navigator1.Groups(0).Nodes(1).Select()
                   Assert.False(main.UndoRibbonButton.Enabled)
                   ' Ctrl+Z with an empty history leaves Item2's text as it was loaded.
                   Press(box, "ctrl+z")
                   Assert.Equal("Text of Item2", box.Text.TrimEnd())
               End Sub, Projects.Sample("Item1"))
    End Sub

    <Fact>
    Public Sub AddingASectionLeavesNothingToUndoOrRedo()
        Ui.Run(Sub(main)
                   ' The keys x then y are typed, and after one Undo both buttons are on, so the
                   ' test starts with history in both directions.
                   Press(main.ContentBox, "x y")
                   main.UndoRibbonButton.PerformClick()
                   Assert.True(main.UndoRibbonButton.Enabled AndAlso main.RedoRibbonButton.Enabled)
                   ' The Edit Section dialog is answered in advance with the caption "Section3".
                   ' Adding the section must then clear both histories.
                   Ui.ExpectCaption("Edit Section", "Section3")
                   main.AddGroupRibbonButton.PerformClick()
                   Assert.False(main.UndoRibbonButton.Enabled OrElse main.RedoRibbonButton.Enabled)
               End Sub, Projects.Sample("Item1"))
    End Sub

    <Fact>
    Public Sub SpellCheckReplacesDeletesAndAddsTheWordsTheUserChooses()
        ' The user dictionary sits beside the test binaries. Add writes words to it, and the
        ' Finally block takes the added word out again so later runs start without it.
        Dim userFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Dictionaries", "user.dic")
        Dim suggestions As String = ""
        Try
            Ui.Run(Sub(main)
                       ' Four words need an answer, in order: "writte", the second "the", "wrold"
                       ' and "qzxvbn". The answers are queued before the modal check starts.
                       main.ContentBox.Text = "We writte the the wrold qzxvbn today."
                       Ui.Expect("Spell Check", Sub(f)
                                                    ' The suggestions are copied out of the first list
                                                    ' box into a captured string so they can be checked
                                                    ' after the run ends.
                                                    suggestions = String.Join(",", Ui.Controls(f).OfType(Of ListBox)().First().Items.Cast(Of String)())
                                                    Ui.Controls(f).First(Function(c) c.Name = "txtReplacement").Text = "write"
                                                    Ui.Click(f, "Replace")
                                                End Sub)
                       ' Delete on the repeated "the" and on "wrold" removes each word, together
                       ' with one space, as the expected text shows.
                       Ui.Expect("Spell Check", "Delete")
                       Ui.Expect("Spell Check", "Delete")
                       ' Add keeps "qzxvbn" in the text and writes it to user.dic, which is
                       ' checked below.
                       Ui.Expect("Spell Check", "Add")
                       main.SpellCheckRibbonButton.PerformClick()
                       Assert.Equal("We write the qzxvbn today.", main.ContentBox.Text)
                   End Sub, Projects.Sample("Item1"))
            Assert.Contains("write", suggestions.Split(","c))
            Assert.Contains("qzxvbn", File.ReadAllLines(userFile))
        Finally
            ' Only lines equal to "qzxvbn" are removed; every other line is written back as it
            ' was.
            If File.Exists(userFile) Then File.WriteAllLines(userFile, File.ReadAllLines(userFile).Where(Function(l) l <> "qzxvbn"))
        End Try
    End Sub

    <Fact>
    Public Sub SpellCheckGoesOnWithTheCaretAtTheEnd()
        Ui.Run(Sub(main)
                   main.ContentBox.Text = "We writte teh wrold"
                   ShowItem1Again(main)
                   ' Ctrl+End puts the caret after the last word. The three queued Replace
                   ' answers, each taking the word the dialog offers, show that all three words
                   ' before the caret are still checked.
                   Press(main.ContentBox, "ctrl+End")
                   For i As Integer = 1 To 3
                       Ui.Expect("Spell Check", "Replace")
                   Next
                   main.SpellCheckRibbonButton.PerformClick()
                   Assert.Equal("We write the world", main.ContentBox.Text.TrimEnd())
               End Sub, Projects.Sample("Item1"))
    End Sub

    <Fact>
    Public Sub FindFromTheBeginningFindsTheShownItemAfterAClickBelowItsText()
        Ui.Run(Sub(main)
                   ShowItem1Again(main)
                   main.ContentBox.Select(5, 2)
                   ' The earlier (5,2) selection is followed by a click at client point (60,60),
                   ' below the line of text. Start from beginning must still land on Item1's own
                   ' "Text" whatever the click did to the caret.
                   Ui.Mouse(main.ContentBox.PointToScreen(New Point(60, 60)), "click 1")
                   Press(main.ContentBox, "ctrl+f")
                   ' Finder returns the dialog that Ctrl+F just opened.
                   Dim dialog As FindReplaceDialog = Finder()
                   dialog.txtFind.Text = "Text"
                   dialog.chkBeginning.Checked = True
                   dialog.btnFind.PerformClick()
                   Assert.Equal("Item1:Text", main.Navigator1.SelectedNode.Text & ":" & main.ContentBox.SelectedText)
               End Sub, Projects.Sample("Item1"))
    End Sub

    <Fact>
    Public Sub FindWalksItemsAndSectionsAndHonoursStartFromBeginningMatchCaseAndWholeWord()
        Ui.Run(Sub(main)
                   Press(main.ContentBox, "ctrl+f")
                   Dim dialog As FindReplaceDialog = Finder()
                   dialog.txtFind.Text = "Item"
                   Dim found As New List(Of String)
                   ' This answer is queued now but is used only by the fifth Find, after the four
                   ' matches.
                   Ui.Expect("End of Document", "OK")
                   For i As Integer = 1 To 4
                       dialog.btnFind.PerformClick()
                       found.Add(main.Navigator1.SelectedNode.Text & ":" & main.ContentBox.SelectedText)
                   Next
                   ' Matches follow the navigator's order, including the child Item2a between
                   ' Item2 and Item3.
                   Assert.Equal({"Item1:Item", "Item2:Item", "Item2a:Item", "Item3:Item"}, found)
                   dialog.btnFind.PerformClick()
                   ' Answering End of Document closes the dialog, so a new one is opened through
                   ' the ribbon.
                   Assert.True(dialog.IsDisposed)
                   main.FindRibbonButtonGroupItem.PerformClick()
                   dialog = Finder()
                   dialog.txtFind.Text = "Text"
                   dialog.chkBeginning.Checked = True
                   dialog.btnFind.PerformClick()
                   Assert.Equal("Item1:Text", main.Navigator1.SelectedNode.Text & ":" & main.ContentBox.SelectedText)
                   dialog.txtFind.Text = "text"
                   ' With Match case on, lowercase "text" matches none of the items' "Text", so
                   ' the message appears at once.
                   dialog.chkMatchCase.Checked = True
                   Ui.Expect("End of Document", "OK")
                   dialog.btnFind.PerformClick()
                   main.FindRibbonButtonGroupItem.PerformClick()
                   dialog = Finder()
                   dialog.txtFind.Text = "Item"
                   dialog.chkBeginning.Checked = True
                   ' Whole word finds nothing, because each "Item" matched earlier runs straight
                   ' on into a digit.
                   dialog.chkMatchWord.Checked = True
                   Ui.Expect("End of Document", "OK")
                   dialog.btnFind.PerformClick()
               End Sub, Projects.Sample("Item1"))
    End Sub

    <Fact>
    Public Sub FindFindsAMatchAfterItsOwnFirstLetterAndWholeWordAWordBeforePunctuationButNotInsideAnother()
        Ui.Run(Sub(main)
                   ' "cat" sits at 4 and "Cat" at 17, before a comma. "category" starts at 22, and
                   ' "ccat" starts at 32 with its "cat" at 33.
                   main.ContentBox.Text = "the cat sat, the Cat, category, ccat"
                   ' Pass 0 uses whole word only, pass 1 adds Match case, and pass 2 uses neither.
                   For pass As Integer = 0 To 2
                       main.FindRibbonButtonGroupItem.PerformClick()
                       Dim dialog As FindReplaceDialog = Finder()
                       dialog.txtFind.Text = "Cat"
                       dialog.chkBeginning.Checked = True
                       dialog.chkMatchCase.Checked = (pass = 1)
                       dialog.chkMatchWord.Checked = (pass < 2)
                       Dim found As String = ""
                       Ui.Expect("End of Document", "OK")
                       Do
                           dialog.btnFind.PerformClick()
                           ' Each match is logged as its text and start index. The last click
                           ' shows End of Document, whose queued OK disposes the dialog and ends
                           ' the loop.
                           If Not dialog.IsDisposed Then found &= main.ContentBox.SelectedText & main.ContentBox.SelectionStart & " "
                       Loop Until dialog.IsDisposed
                       ' Whole word takes "cat" before a space and "Cat" before a comma, but not
                       ' "category" or "ccat". Without it, the "cat" at 33 is still found right
                       ' after the extra "c" at 32.
                       Assert.Equal({"cat4 Cat17 ", "Cat17 ", "cat4 Cat17 cat22 cat33 "}(pass), found)
                   Next
               End Sub, Projects.Sample("Item1"))
    End Sub

    <Fact>
    Public Sub FindingNothingShowsTheEndOfDocumentMessage()
        Ui.Run(Sub(main)
                   main.FindRibbonButtonGroupItem.PerformClick()
                   Ui.Expect("End of Document", "OK")
                   ' The search text is left as the dialog opened it, and the only queued answer
                   ' is the End of Document message.
                   Finder().btnFind.PerformClick()
               End Sub, Projects.Sample("Item1"))
    End Sub

    <Fact>
    Public Sub ReplaceMovesOnToTheNextMatchAndReplaceAllCountsItsReplacements()
        Ui.Run(Sub(main)
                   main.ReplaceRibbonButtonGroupItem.PerformClick()
                   Dim dialog As FindReplaceDialog = Finder()
                   dialog.txtFind.Text = "Item"
                   dialog.txtReplace.Text = "Items"
                   dialog.btnFind.PerformClick()
                   ' Replace puts "Items" in place of the selected "Item" in Item1 and then
                   ' selects the next match, in Item2.
                   dialog.btnReplace.PerformClick()
                   Assert.Equal("Item2:Item", main.Navigator1.SelectedNode.Text & ":" & main.ContentBox.SelectedText)
                   dialog.Close()
                   Press(main.ContentBox, "ctrl+h")
                   dialog = Finder()
                   ' The reopened dialog keeps "Item", and Item2 is still unchanged, because
                   ' Replace only moved onto its match.
                   Assert.Equal("Item", dialog.txtFind.Text)
                   Assert.Equal("Text of Item2", main.ContentBox.Text.TrimEnd())
                   dialog.txtFind.Text = "Text"
                   dialog.txtReplace.Text = "Texts"
                   Dim message As String = ""
                   ' Two answers are queued in the order the dialogs appear: End of Document
                   ' first, then the Replace All report, whose text is captured.
                   Ui.Expect("End of Document", "OK")
                   Ui.Expect("Replace All", Sub(f)
                                                message = Ui.MessageText(f)
                                                Ui.Click(f, "OK")
                                            End Sub)
                   dialog.btnReplaceAll.PerformClick()
                   ' The count is 4, one "Text" in each of the four items.
                   Assert.Equal("4 occurances of 'Text' replaced.", message)
                   main.Navigator1.Groups(0).Nodes(0).Select()
                   ' Item1 now shows both the earlier "Items" and the new "Texts".
                   Assert.Equal("Texts of Items1", main.ContentBox.Text.TrimEnd())
                   ' An empty replacement deletes each match.
                   Press(main.ContentBox, "ctrl+h")
                   dialog = Finder()
                   dialog.txtFind.Text = " of"
                   Ui.Expect("End of Document", "OK")
                   Ui.Expect("Replace All", "OK")
                   dialog.btnReplaceAll.PerformClick()
                   main.Navigator1.Groups(0).Nodes(0).Select()
                   Assert.Equal("Texts Items1", main.ContentBox.Text.TrimEnd())
               End Sub, Projects.Sample("Item1"))
    End Sub

    <Fact>
    Public Sub FindCarriesOnFromTheSelectedChildItem()
        Ui.Run(Sub(main)
                   main.FindRibbonButtonGroupItem.PerformClick()
                   Dim dialog As FindReplaceDialog = Finder()
                   dialog.txtFind.Text = "Item"
                   ' The sample opens with Item2a shown, and the first Find returns Item2a's own
                   ' "Item" before going on.
                   dialog.btnFind.PerformClick()
                   Assert.Equal("Item2a:Item", main.Navigator1.SelectedNode.Text & ":" & main.ContentBox.SelectedText)
               End Sub, Projects.Sample("Item2a"))
    End Sub

    <Fact>
    Public Sub SelectAllSelectsTheWholeText()
        Ui.Run(Sub(main)
                   Dim box As RichTextBoxAdvanced = main.ContentBox
                   ShowItem1Again(main)
                   For Each selectAll As Action In {Sub() main.SelectAllRibbonButtonGroupItem.PerformClick(), Sub() Press(box, "ctrl+a")}
                       ' Ctrl+End moves the caret to the end first, so each way of selecting all
                       ' has to work from there.
                       Press(box, "ctrl+End")
                       selectAll()
                       Assert.Equal(box.Text, box.SelectedText)
                   Next
               End Sub, Projects.Sample("Item1"))
    End Sub

    <Fact>
    Public Sub WordCountFollowsTheTextAndTheTitleMarksUnsavedChanges()
        Ui.Run(Sub(main)
                   ' "Text of Item1" counts as 3 words.
                   Assert.Equal("3 words", main.WordCountRibbonTextBox.Text)
                   Assert.False(main.Ribbon1.Text.EndsWith("*"))
                   main.ContentBox.Select(main.ContentBox.TextLength, 0)
                   ' Appending " don't stop" brings the count to 5, so "don't" counts as one word
                   ' despite its apostrophe.
                   main.ContentBox.SelectedText = " don't stop"
                   Assert.Equal("5 words", main.WordCountRibbonTextBox.Text)
                   Assert.EndsWith("*", main.Ribbon1.Text)
                   ' Saving through the form's menu clears the "*".
                   Ui.MenuClick(main, "Save")
                   Assert.False(main.Ribbon1.Text.EndsWith("*"))
               End Sub, Projects.Sample("Item1"))
    End Sub

    ''' <summary>
    ''' Presses keys (xdotool's names) in the editor, as Ui.Press does in the form.
    ''' </summary>
    Private Shared Sub Press(ByVal box As RichTextBoxAdvanced, ByVal names As String)
        ' The box gets focus first so that the keys Ui.Press sends to the form reach it.
        box.Focus()
        Ui.Press(box.FindForm(), names)
    End Sub

    ''' <summary>
    ''' Queues the answer to the Font dialog: the size picked, then OK.
    ''' </summary>
    Private Shared Sub ExpectFontSize(ByVal size As String)
        Ui.Expect("Font", Sub(f)
                              ' The size list is told apart from the dialog's other list boxes by
                              ' its current text, "12". FindStringExact then picks the entry for
                              ' the requested size.
                              Dim sizes As ListBox = Ui.Controls(f).OfType(Of ListBox)().First(Function(l) l.Text = "12")
                              sizes.SelectedIndex = sizes.FindStringExact(size)
                              Ui.Click(f, "OK")
                          End Sub)
    End Sub

    ''' <summary>
    ''' Selects Item2 and then Item1 again, so Item1 is saved and shown from its saved RTF.
    ''' </summary>
    Private Shared Sub ShowItem1Again(ByVal main As RibbonForm)
        ' This relies on the sample's first group holding Item1 at index 0 and Item2 at index 1.
        main.Navigator1.Groups(0).Nodes(1).Select()
        main.Navigator1.Groups(0).Nodes(0).Select()
    End Sub

    ''' <summary>
    ''' The style of each character of the text up to its trailing line breaks: B(old italic),
    ''' b(old), i(talic), u(nderline), or - for none; | for a line break.
    ''' </summary>
    Private Shared Function Styles(ByVal box As RichTextBoxAdvanced) As String
        Dim result As String = ""
        ' TrimEnd drops trailing spaces and line breaks, so the result stops at the last visible
        ' character. A line break is the single vbLf character in Text, so index i here is the
        ' same i passed to Select.
        For i As Integer = 0 To box.Text.TrimEnd().Length - 1
            ' Selecting each character moves the caller's selection, so callers select again
            ' whatever they need afterwards.
            box.Select(i, 1)
            Dim f As Font = box.SelectionFont
            ' The order decides overlaps. Bold with italic gives "B", bold with underline still
            ' gives "b", and italic with underline gives "i"; "u" appears only for underline
            ' alone.
            result &= If(box.Text(i) = vbLf, "|", If(f.Bold AndAlso f.Italic, "B", If(f.Bold, "b", If(f.Italic, "i", If(f.Underline, "u", "-")))))
        Next
        Return result
    End Function

    ''' <summary>
    ''' The part of the box at area (in its client coordinates) as the screen shows it, as PNG.
    ''' </summary>
    Private Shared Function Shown(ByVal box As Control, ByVal area As Rectangle) As Byte()
        ' DoEvents runs pending paint messages first, so the capture shows what the box has drawn
        ' so far.
        System.Windows.Forms.Application.DoEvents()
        Using shot As New Bitmap(area.Width, area.Height), g As Graphics = Graphics.FromImage(shot), png As New MemoryStream()
            ' CopyFromScreen reads screen pixels, so anything covering the box would be captured
            ' too. Returning PNG bytes lets callers compare pictures with array equality.
            g.CopyFromScreen(box.PointToScreen(area.Location), Point.Empty, area.Size)
            shot.Save(png, Imaging.ImageFormat.Png)
            Return png.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' The Find / Replace dialog last opened.
    ''' </summary>
    Private Shared Function Finder() As FindReplaceDialog
        ' Last returns the most recently opened dialog; if none is open, Last throws.
        Return System.Windows.Forms.Application.OpenForms.OfType(Of FindReplaceDialog)().Last()
    End Function

End Class
