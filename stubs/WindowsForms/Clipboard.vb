' Stand-in for Windows Forms' Clipboard.GetDataObject, compiled into WriterPad: under Mono it gives
' Nothing while the clipboard is empty, where Windows gives a data object holding no formats, and
' WriterPad asks that object for its formats at once.
Friend NotInheritable Class Clipboard

    Public Shared Function GetDataObject() As IDataObject
        Dim data As IDataObject = Global.System.Windows.Forms.Clipboard.GetDataObject()
        If data Is Nothing Then data = New DataObject()
        Return data
    End Function

End Class
