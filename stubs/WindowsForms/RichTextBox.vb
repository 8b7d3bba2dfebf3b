' Stand-in for Windows Forms' RichTextBox members that fail under Mono as WriterPad uses them,
' compiled into WriterPad: the Text and Rtf setters, SelectionFont, LoadFile, the undo history
' (Undo with Ctrl+Z, Redo, CanUndo, CanRedo, ClearUndo), SelectAll with Ctrl+A, Find and the drag
' that EnableAutoDragDrop starts. Everything else is Windows Forms' own.
Public Class RichTextBox
    Inherits Global.System.Windows.Forms.RichTextBox

    ' Where the mouse was pressed inside the selection, widened by the drag size; empty otherwise.
    Private _dragFrom As Rectangle

    ' Mono's own undo gives back the wrong text once the text has more than one line, as each shown
    ' item has: a range that Cut, Paste or SelectedText removed or inserted comes back one character
    ' off. The box keeps its own history instead, of the content ({Rtf, Text}) before each change
    ' of the text or its format, so each change, a typed character too, is one step.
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
    ' shown item changed from TextChanged.
    Public Shadows Property Rtf As String
        Get
            Return MyBase.Rtf
        End Get
        Set(ByVal value As String)
            MyBase.Rtf = value
            ClearUndo()
            OnTextChanged(EventArgs.Empty)
        End Set
    End Property

    ' Under Mono LoadFile of an RTF file raises no TextChanged (a plain-text file does), where
    ' Windows raises it, so an imported file was not marked changed.
    Public Overloads Sub LoadFile(ByVal path As String)
        MyBase.LoadFile(path)
        OnTextChanged(EventArgs.Empty)
    End Sub

    ' Under Mono setting SelectionFont raises no TextChanged, where Windows raises it for a change
    ' of character format, so the change was never marked or saved. The getter reads a selection
    ' length that Mono keeps apart and that typing, SelectedText, clicks and keys leave stale; it
    ' then gives the font before a selection, or past the empty last line throws
    ' NullReferenceException. The copy is renewed here (setting SelectionLength would move a
    ' selection made with the mouse), in a shown box only: in one never shown, Mono counts the end
    ' of a line into a selection that reaches it.
    Private Shared ReadOnly _selectionLength As Reflection.FieldInfo = GetType(TextBoxBase).GetField("selection_length", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)

    Public Shadows Property SelectionFont As Font
        Get
            If IsHandleCreated Then _selectionLength?.SetValue(Me, SelectionLength)
            Return MyBase.SelectionFont
        End Get
        Set(ByVal value As Font)
            MyBase.SelectionFont = value
            OnTextChanged(EventArgs.Empty)
        End Set
    End Property

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        If Not _restoring Then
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
        MyBase.Rtf = content(0)
        ' Mono's RTF reader adds an empty line for the closing \par.
        MyBase.Select(content(1).Length, TextLength - content(1).Length)
        MyBase.SelectedText = ""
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

    ' Under Mono Find throws IndexOutOfRangeException from its own code for an empty string; this
    ' answers "not found". With WholeWord Mono takes a punctuation mark after a word as part of
    ' it, so "cat," is never found; here, as on Windows, a word is bounded by anything that is not
    ' a letter or digit.
    Public Overloads Function Find(ByVal str As String, ByVal start As Integer, ByVal [end] As Integer, ByVal options As RichTextBoxFinds) As Integer
        If str = "" Then Return -1
        If (options And RichTextBoxFinds.WholeWord) = 0 Then Return MyBase.Find(str, start, [end], options)
        Dim all As String = MyBase.Text
        Dim found As Integer = start - 1
        Do
            found = MyBase.Find(str, found + 1, [end], options And Not RichTextBoxFinds.WholeWord)
        Loop While found > -1 AndAlso (found > 0 AndAlso Char.IsLetterOrDigit(all(found - 1)) OrElse found + str.Length < all.Length AndAlso Char.IsLetterOrDigit(all(found + str.Length)))
        Return found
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
