' Stand-in for Windows Forms' RichTextBox members that fail under Mono as WriterPad uses them,
' compiled into WriterPad: the Text and Rtf setters, SelectedRtf, Paste, SelectionFont,
' SelectionLength, the drawing after a change of the selection, LoadFile, the undo history (Undo
' with Ctrl+Z, Redo, CanUndo, CanRedo, ClearUndo), SelectAll with Ctrl+A, Find and the drag that
' EnableAutoDragDrop starts. Everything else is Windows Forms' own.
Public Class RichTextBox
    Inherits Global.System.Windows.Forms.RichTextBox

    ' Where the mouse was pressed inside the selection, widened by the drag size; empty otherwise.
    Private _dragFrom As Rectangle

    ' Mono's own undo gives back the wrong text once the text has more than one line, as each shown
    ' item has: a range that Cut, Paste or SelectedText removed or inserted comes back one character
    ' off. The box keeps its own history instead, of the content ({Rtf, Text}) before each change
    ' of the text or its format, so each change, a typed character too, is one step. A box never
    ' shown (a scratch or export box) keeps none.
    Private ReadOnly _undo As New Stack(Of String())
    Private ReadOnly _redo As New Stack(Of String())
    Private _current As String()
    Private _restoring As Boolean

    Public Sub New()
        ClearUndo()
    End Sub

    ' Windows empties the undo history when the whole text is replaced (Clear, Text, Rtf); Mono
    ' keeps it, so Undo then cut characters out of the next item's text. It is emptied before the
    ' TextChanged that the set raises, which the Undo and Redo buttons follow, and again after, to
    ' take the new content.
    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            ClearUndo()
            _restoring = True
            MyBase.Text = value
            _restoring = False
            ClearUndo()
        End Set
    End Property

    ' Under Mono setting Rtf raises no TextChanged, where Windows raises it, and WriterPad marks the
    ' shown item changed from TextChanged. Mono's reader also takes the closing \par, which ends each
    ' RTF that Mono or Windows writes, as one more line, so an item gained an empty line each time
    ' it was shown; that \par is left out.
    Public Shadows Property Rtf As String
        Get
            Return MyBase.Rtf
        End Get
        Set(ByVal value As String)
            Read(value)
            ClearUndo()
            OnTextChanged(EventArgs.Empty)
        End Set
    End Property

    Private Sub Read(ByVal value As String)
        If ClosingPar(value) >= 0 Then value = value.Remove(ClosingPar(value), 4)
        MyBase.Rtf = value
        MendRuns(value)
    End Sub

    ' Mono pastes RTF as it sets SelectedRtf (below), and left an empty line after the text; RTF is
    ' pasted here as SelectedRtf is set. Mono's Copy writes a closing \par after a selection inside a
    ' line and none after one that ends in a line break, so the copied text tells which it was.
    Public Shadows Sub Paste()
        Dim data As IDataObject = Clipboard.GetDataObject()
        If data IsNot Nothing AndAlso data.GetDataPresent(DataFormats.Rtf) Then
            Insert(CStr(data.GetData(DataFormats.Rtf)), CStr(data.GetData(DataFormats.Text)))
        Else
            MyBase.Paste()
        End If
    End Sub

    ' Where the closing \par of an RTF stands, or -1.
    Private Shared Function ClosingPar(ByVal rtf As String) As Integer
        Dim body As String = rtf.TrimEnd().TrimEnd("}"c).TrimEnd()
        Return If(body.EndsWith("\par"), body.Length - 4, -1)
    End Function

    ' Mono writes no closing \par for a selection that ends in a line break before the end of the
    ' text, so that line break was read back as the closing \par; it is written here. Setting
    ' SelectedRtf, Mono puts the lines after the first on new lines below the selection's line; here
    ' the RTF's text takes the selection's place, and each run its font. As Mono does, the closing
    ' \par is a line break only where the RTF is added at the end of the text.
    Public Shadows Property SelectedRtf As String
        Get
            Dim value As String = MyBase.SelectedRtf
            If SelectedText.EndsWith(vbLf) AndAlso SelectionStart + SelectionLength < TextLength Then value = value.Insert(value.LastIndexOf("}"), "\par" & vbCrLf)
            Return value
        End Get
        Set(ByVal value As String)
            Insert(value, Nothing)
        End Set
    End Property

    ' Puts the RTF's text in the selection's place, with a line break after it where the copied
    ' text, if given, has one more. Mono's replacement of a range that ends inside a run gave the
    ' rest of the line that run's font, so the rest of the line keeps its fonts here.
    Private Sub Insert(ByVal value As String, ByVal copied As String)
        Dim source As New RichTextBox With {.Rtf = value}
        Dim lineEnd As Boolean = SelectionLength = 0 AndAlso SelectionStart = TextLength AndAlso ClosingPar(value) >= 0
        If copied IsNot Nothing Then lineEnd = (copied = source.Text & vbLf)
        Dim text As String = source.Text & If(lineEnd, vbLf, "")
        Dim start As Integer = SelectionStart
        ' The font of each character of the text (Nothing at a line break), then of the line's rest.
        Dim fonts As New List(Of Font)
        For i As Integer = 0 To text.Length - 1
            fonts.Add(If(text(i) = vbLf, Nothing, source.FontAt(i)))
        Next
        Dim all As String = MyBase.Text
        Dim after As Integer = start + SelectionLength
        Do While after < all.Length AndAlso all(after) <> vbLf
            fonts.Add(FontAt(after))
            after += 1
        Loop
        _restoring = True
        MyBase.SelectedText = text
        Dim from As Integer = 0
        For i As Integer = 1 To fonts.Count
            If i = fonts.Count OrElse Not Object.Equals(fonts(i), fonts(from)) Then
                If fonts(from) IsNot Nothing Then
                    MyBase.Select(start + from, i - from)
                    MyBase.SelectionFont = fonts(from)
                End If
                from = i
            End If
        Next
        _restoring = False
        MyBase.Select(start + text.Length, 0)
        OnTextChanged(EventArgs.Empty)
    End Sub

    ' Under Mono LoadFile of an RTF file raises no TextChanged (a plain-text file does), where
    ' Windows raises it, so an imported file was not marked changed.
    Public Overloads Sub LoadFile(ByVal path As String)
        MyBase.LoadFile(path)
        OnTextChanged(EventArgs.Empty)
    End Sub

    ' Under Mono setting SelectionFont raises no TextChanged, where Windows raises it for a change
    ' of character format, so the change was never marked or saved. For a selection that reaches
    ' over a line end it also changes the character after the selection, whose font is put back.
    ' Mono's getter reads a selection length that it keeps apart and that typing, clicks and keys
    ' leave stale, and finds the selection's end on its first line: it gave the font before a
    ' selection, or of the character before the last of a line, or threw NullReferenceException
    ' over a line end. For a selection the font is read here from Mono's own line tags; for a caret
    ' Mono's getter serves once its copy of the length is 0.
    Private Shared ReadOnly _selectionLength As Reflection.FieldInfo = GetType(TextBoxBase).GetField("selection_length", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
    Private Shared ReadOnly _document As Reflection.FieldInfo = GetType(TextBoxBase).GetField("document", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
    Private Shared ReadOnly _charIndexToLineTag As Reflection.MethodInfo = _document.FieldType.GetMethod("CharIndexToLineTag", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)

    Public Shadows Property SelectionFont As Font
        Get
            Dim font As Font = Nothing
            Dim last As Integer = SelectionStart + SelectionLength
            Dim i As Integer = SelectionStart
            Do While i < last
                Dim after As Integer
                Dim read As Font = FontAt(i, after)
                If font Is Nothing Then
                    font = read
                ElseIf Not font.Equals(read) Then
                    Return Nothing
                End If
                i = Math.Max(i + 1, after)
            Loop
            If font IsNot Nothing Then Return font
            _selectionLength.SetValue(Me, 0)
            Return MyBase.SelectionFont
        End Get
        Set(ByVal value As Font)
            Dim after As Integer = SelectionStart + SelectionLength
            Dim kept As Font = If(SelectedText.Contains(vbLf) AndAlso after < TextLength AndAlso MyBase.Text(after) <> vbLf, FontAt(after), Nothing)
            MyBase.SelectionFont = value
            If kept IsNot Nothing Then
                Dim start As Integer = SelectionStart
                MyBase.Select(after, 1)
                MyBase.SelectionFont = kept
                MyBase.Select(start, after - start)
            End If
            OnTextChanged(EventArgs.Empty)
        End Set
    End Property

    ' The font of the character at index: the first tag from the one that Mono finds there that
    ' reaches past it (Mono may find an empty tag, or the one ending there; a line's last tag holds
    ' its line end too); after is the index past that tag.
    Private Function FontAt(ByVal index As Integer, Optional ByRef after As Integer = 0) As Font
        Dim found() As Object = {index, Nothing, Nothing, 0}
        _charIndexToLineTag.Invoke(_document.GetValue(Me), found)
        Dim tag As Object = found(2)
        Do While tag.Start - 1 + tag.Length <= found(3) AndAlso tag.Next IsNot Nothing
            tag = tag.Next
        Loop
        after = index + tag.Start - 1 + tag.Length - found(3)
        Return tag.Font
    End Function

    ' Mono's RTF reader adds the text of a run at a line's end to the tag of the character before
    ' the last, so a run of one character took the font of the run before it whenever another run
    ' followed on its line. The fonts are read here from the RTF itself (font table, \f, \fs, \b,
    ' \i, \ul, \strike, \plain, groups) and given to the runs of each line whose length they match.
    Private Sub MendRuns(ByVal rtf As String)
        Dim names As New Dictionary(Of Integer, String)
        Dim lines As New List(Of List(Of Object())) From {New List(Of Object())}
        Dim format() As Object = {Nothing, Nothing, FontStyle.Regular, ""}
        Dim saved As New Stack(Of Object())
        Dim starts As Boolean = False
        Dim fallback As Integer = 0
        For Each token As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(rtf, "\\([a-z]+)(-?\d+)? ?|\\'[0-9a-f]{2}|\\[^a-z]|[{}]|[^\\{}\r\n]")
            Dim word As String = token.Groups(1).Value
            Dim number As Integer = If(token.Groups(2).Success, CInt(token.Groups(2).Value), 1)
            If token.Value = "{" Then
                saved.Push(CType(format.Clone(), Object()))
                starts = True
                Continue For
            ElseIf token.Value = "}" Then
                If saved.Count > 0 Then format = saved.Pop()
            ElseIf starts AndAlso (word = "fonttbl" OrElse word = "colortbl" OrElse word = "stylesheet" OrElse word = "info" OrElse word = "pict" OrElse token.Value = "\*") Then
                format(3) = If(word = "", "*", word)
            ElseIf format(3) = "fonttbl" Then
                If word = "f" Then
                    names(number) = ""
                ElseIf word = "" AndAlso names.Count > 0 AndAlso token.Value <> ";" Then
                    names(names.Keys.Last()) &= token.Value
                End If
            ElseIf format(3) <> "" Then
            ElseIf word = "par" OrElse word = "line" Then
                lines.Add(New List(Of Object()))
            ElseIf word = "plain" Then
                format = {format(0), Nothing, FontStyle.Regular, ""}
            ElseIf word = "f" OrElse word = "fs" Then
                format(If(word = "f", 0, 1)) = number
            ElseIf word = "b" OrElse word = "i" OrElse word = "ul" OrElse word = "ulnone" OrElse word = "strike" Then
                Dim style As FontStyle = If(word = "b", FontStyle.Bold, If(word = "i", FontStyle.Italic, If(word = "strike", FontStyle.Strikeout, FontStyle.Underline)))
                format(2) = If(number <> 0 AndAlso word <> "ulnone", format(2) Or style, format(2) And Not style)
            ElseIf fallback > 0 AndAlso word = "" Then
                fallback -= 1
            ElseIf word = "" OrElse word = "tab" OrElse word = "u" Then
                lines(lines.Count - 1).Add(CType(format.Clone(), Object()))
                If word = "u" Then fallback = 1
            End If
            starts = False
        Next
        Dim texts() As String = MyBase.Text.Split(vbLf)
        Dim start As Integer = 0
        Dim selected() As Integer = {SelectionStart, SelectionLength}
        For line As Integer = 0 To Math.Min(texts.Length, lines.Count) - 1
            Dim chars As List(Of Object()) = lines(line)
            If chars.Count = texts(line).Length Then
                Dim from As Integer = 0
                For i As Integer = 1 To chars.Count
                    If i = chars.Count OrElse Not chars(i).Take(3).SequenceEqual(chars(from).Take(3)) Then
                        ' What the RTF leaves unnamed keeps the font that Mono read.
                        Dim read As Font = FontAt(start + from)
                        Dim font As New Font(If(names.ContainsKey(If(chars(from)(0), -1)), names(If(chars(from)(0), -1)), read.Name), If(chars(from)(1) Is Nothing, read.Size, CSng(chars(from)(1) / 2)), CType(chars(from)(2), FontStyle))
                        If Not font.Equals(read) Then
                            MyBase.Select(start + from, i - from)
                            MyBase.SelectionFont = font
                        End If
                        from = i
                    End If
                Next
            End If
            start += texts(line).Length + 1
        Next
        MyBase.Select(selected(0), selected(1))
    End Sub

    ' Mono counts each line end in a selection as two characters, where Text, Select and
    ' SelectedText count one, as Windows does.
    Public Shadows Property SelectionLength As Integer
        Get
            Return SelectedText.Length
        End Get
        Set(ByVal value As Integer)
            MyBase.SelectionLength = value
        End Set
    End Property

    ' Mono draws a run below its line's box when a run of a larger font shares the line, and after a
    ' change of the selection or the text it draws only the boxes of the lines that it touched, so
    ' the run's underline and the feet of its letters kept what was drawn before until the window
    ' was drawn again whole. The box is drawn again whole.
    Protected Overrides Sub OnSelectionChanged(ByVal e As EventArgs)
        Invalidate()
        MyBase.OnSelectionChanged(e)
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        If Not _restoring AndAlso IsHandleCreated Then
            Dim rtf As String = MyBase.Rtf
            If rtf <> _current(0) Then
                _undo.Push(_current)
                _redo.Clear()
                _current = New String() {rtf, MyBase.Text}
            End If
        End If
        MyBase.OnTextChanged(e)
    End Sub

    Public Shadows ReadOnly Property CanUndo As Boolean
        Get
            Return _undo.Count > 0
        End Get
    End Property

    Public Shadows ReadOnly Property CanRedo As Boolean
        Get
            Return _redo.Count > 0
        End Get
    End Property

    Public Shadows Sub ClearUndo()
        _undo.Clear()
        _redo.Clear()
        _current = New String() {MyBase.Rtf, MyBase.Text}
    End Sub

    Public Shadows Sub Undo()
        If CanUndo Then Restore(_undo.Pop(), _redo)
    End Sub

    Public Shadows Sub Redo()
        If CanRedo Then Restore(_redo.Pop(), _undo)
    End Sub

    ' Puts back a content of the history, keeping the one it replaces on the other stack. As on
    ' Windows, the text that differs from it is selected, and the box is repainted (Mono repaints
    ' only part of it).
    Private Sub Restore(ByVal content() As String, ByVal other As Stack(Of String()))
        other.Push(_current)
        Dim before As String = MyBase.Text
        _restoring = True
        Read(content(0))
        _restoring = False
        _current = New String() {MyBase.Rtf, MyBase.Text}
        Dim after As String = _current(1)
        Dim first As Integer = 0
        Do While first < Math.Min(before.Length, after.Length) AndAlso before(first) = after(first)
            first += 1
        Loop
        Dim last As Integer = 0
        Do While last < Math.Min(before.Length, after.Length) - first AndAlso before(before.Length - 1 - last) = after(after.Length - 1 - last)
            last += 1
        Loop
        [Select](first, after.Length - first - last)
        Refresh()
        OnTextChanged(EventArgs.Empty)
    End Sub

    ' Under Mono SelectAll selects nothing when the caret is at the end of a text that ends in a
    ' line break.
    Public Shadows Sub SelectAll()
        [Select](0, TextLength)
    End Sub

    ' Mono's own Ctrl+Z and Ctrl+A go to its own Undo and SelectAll; they are sent to these here.
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.KeyData = (Keys.Control Or Keys.Z) AndAlso Not e.Handled Then
            Undo()
            e.Handled = True
        ElseIf e.KeyData = (Keys.Control Or Keys.A) AndAlso Not e.Handled Then
            SelectAll()
            e.Handled = True
        End If
    End Sub

    ' Under Mono Find misses a match that follows its own first letter ("cat" in "ccat"), throws
    ' IndexOutOfRangeException from its own code for an empty string, and with WholeWord takes a
    ' punctuation mark after a word as part of it, so "cat," is never found. Here the text is
    ' searched as on Windows, a word bounded by anything that is not a letter or digit, and the
    ' match is selected.
    Public Overloads Function Find(ByVal str As String, ByVal start As Integer, ByVal [end] As Integer, ByVal options As RichTextBoxFinds) As Integer
        If str = "" Then Return -1
        Dim all As String = MyBase.Text
        Dim found As Integer = start - 1
        Do
            found = all.IndexOf(str, found + 1, If((options And RichTextBoxFinds.MatchCase) = 0, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal))
        Loop While found > -1 AndAlso (options And RichTextBoxFinds.WholeWord) <> 0 AndAlso (found > 0 AndAlso Char.IsLetterOrDigit(all(found - 1)) OrElse found + str.Length < all.Length AndAlso Char.IsLetterOrDigit(all(found + str.Length)))
        If found = -1 OrElse found + str.Length > [end] Then Return -1
        [Select](found, str.Length)
        Return found
    End Function

    Public Overloads Function Find(ByVal str As String, ByVal start As Integer, ByVal options As RichTextBoxFinds) As Integer
        Return Find(str, start, TextLength, options)
    End Function

    ' Under Mono EnableAutoDragDrop starts no drag. As Windows does, a press inside the selection
    ' keeps it, moving the mouse on drags it (as Rtf and as Text), and a click places the caret.
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        Dim index As Integer = GetCharIndexFromPosition(e.Location)
        If EnableAutoDragDrop AndAlso e.Button = MouseButtons.Left AndAlso index >= SelectionStart AndAlso index < SelectionStart + SelectionLength Then
            _dragFrom = New Rectangle(e.X - SystemInformation.DragSize.Width \ 2, e.Y - SystemInformation.DragSize.Height \ 2, SystemInformation.DragSize.Width, SystemInformation.DragSize.Height)
        Else
            MyBase.OnMouseDown(e)
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        If _dragFrom.IsEmpty Then
            MyBase.OnMouseMove(e)
        ElseIf Not _dragFrom.Contains(e.Location) Then
            _dragFrom = Rectangle.Empty
            Dim data As New DataObject(DataFormats.Rtf, SelectedRtf)
            data.SetData(DataFormats.Text, SelectedText)
            DoDragDrop(data, DragDropEffects.Copy Or DragDropEffects.Move)
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        If Not _dragFrom.IsEmpty Then
            _dragFrom = Rectangle.Empty
            [Select](GetCharIndexFromPosition(e.Location), 0)
        End If
        MyBase.OnMouseUp(e)
    End Sub

End Class
