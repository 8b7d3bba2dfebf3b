' Stand-in for Windows Forms' RichTextBox members that fail under Mono as WriterPad uses them,
' compiled into WriterPad: the Text and Rtf setters, SelectionFont, LoadFile, Undo (with Ctrl+Z),
' Redo, Find and the drag that EnableAutoDragDrop starts. Everything else is Windows Forms' own.
Public Class RichTextBox
    Inherits Global.System.Windows.Forms.RichTextBox

    ' Where the mouse was pressed inside the selection, widened by the drag size; empty otherwise.
    Private _dragFrom As Rectangle

    ' Windows empties the undo history when the whole text is replaced (Clear, Text, Rtf); Mono
    ' keeps it, so Undo then cut characters out of the next item's text.
    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            ClearUndo()
            MyBase.Text = value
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
    ' length that Mono keeps apart and that typing, SelectedText and clicks leave stale; past the
    ' empty last line it then throws NullReferenceException. Setting SelectionLength renews it.
    Public Shadows Property SelectionFont As Font
        Get
            If SelectionLength = 0 Then MyBase.SelectionLength = 0
            Return MyBase.SelectionFont
        End Get
        Set(ByVal value As Font)
            MyBase.SelectionFont = value
            OnTextChanged(EventArgs.Empty)
        End Set
    End Property

    ' Under Mono Undo and Redo change the text but do not repaint the box, which keeps showing the
    ' old text until something repaints all of it. Mono's own Ctrl+Z is sent to Undo here.
    Public Shadows Sub Undo()
        MyBase.Undo()
        Refresh()
    End Sub

    Public Shadows Sub Redo()
        MyBase.Redo()
        Refresh()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.KeyData = (Keys.Control Or Keys.Z) AndAlso Not e.Handled Then
            Undo()
            e.Handled = True
        End If
    End Sub

    ' Under Mono Find throws IndexOutOfRangeException from its own code for an empty string; this
    ' answers "not found".
    Public Overloads Function Find(ByVal str As String, ByVal start As Integer, ByVal [end] As Integer, ByVal options As RichTextBoxFinds) As Integer
        If str = "" Then Return -1
        Return MyBase.Find(str, start, [end], options)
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
