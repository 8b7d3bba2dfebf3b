' Stand-in for Windows Forms' RichTextBox.Rtf as WriterPad sets it, compiled into WriterPad: under
' Mono setting Rtf raises no TextChanged, where Windows raises it, and WriterPad marks the shown item
' changed from TextChanged. Everything else is Windows Forms' own.
Public Class RichTextBox
    Inherits Global.System.Windows.Forms.RichTextBox

    Public Shadows Property Rtf As String
        Get
            Return MyBase.Rtf
        End Get
        Set(ByVal value As String)
            MyBase.Rtf = value
            OnTextChanged(EventArgs.Empty)
        End Set
    End Property

End Class
