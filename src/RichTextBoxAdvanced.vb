Imports System.Runtime.InteropServices

Public Class RichTextBoxAdvanced

    Inherits RichTextBox

    Private Const RTF_HEADER As String = "{\rtf1\ansi\ansicpg1252\deff0"
    Private Const RTF_DOC_PRE As String = "\viewkind4\uc1\pard\lang1033\f0\fs24"
    Private Const RTF_DOC_POST As String = "}"
    Private Const RTF_FONT_DEFAULT As String = "{\fonttbl{\f0\fnil\fcharset0 Times New Roman;}}"

#Region " Print Methods "

    <DllImport("USER32", EntryPoint:="SendMessageA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Int32, ByVal wp As IntPtr, ByVal lp As IntPtr) As IntPtr
    End Function

    <StructLayout(LayoutKind.Sequential)> _
    Private Structure RECT
        Public Left As Int32
        Public Top As Int32
        Public Right As Int32
        Public Bottom As Int32
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Private Structure CHARRANGE
        Public cpMin As Int32 '// First character of range (0 for start of doc)
        Public cpMax As Int32 '// Last character of range (-1 for end of doc)
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Private Structure FORMATRANGE
        Public hdc As IntPtr 'Actual HDC used for rendering
        Public hdcTarget As IntPtr 'Target HDC used for determining text formatting
        Public rc As RECT 'Region of the HDC to be used for rendering (in Twips)
        Public rcPage As RECT 'Region of the HDC representing the entire page (in Twips)
        Public chrg As CHARRANGE 'Range of text to be rendered.
    End Structure

    Private Const WM_USER As Integer = &H400
    Private Const EM_FORMATRANGE As Integer = WM_USER + 57
    ''' <summary>
    ''' Page bounds arrive in hundredths of an inch, and EM_FORMATRANGE wants twips (1440 per inch),
    ''' so each value is scaled by 14.4. A margin of 100 becomes 1440 twips.
    ''' </summary>
    Private Const TwipsPerHundredthInch As Double = 14.4

#End Region

    Public Sub InsertRtf(ByVal rtf As String)
        Try
            If rtf Is Nothing Then
                Throw New ArgumentNullException("rtf")
            End If
            'If rtf is already rtf formatted, we can just put it there. 
            If rtf.Contains("\rtf1\") Then
                ' Input without "\rtf1\" is ignored, and nothing is inserted.
                Me.SelectedRtf = rtf
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub AppendRtf(ByVal rtf As String)
        AppendRtf(rtf, False)
    End Sub


    Public Sub AppendRtf(ByVal rtf As String, ByVal isHeader As Boolean)
        Try
            If rtf Is Nothing Then
                Throw New ArgumentNullException("rtf")
            End If
            ' Collapsing the selection to the end makes the insertion below append rather than
            ' overwrite selected text.
            Me.Select(Me.TextLength, 0)
            'If rtf is already rtf formatted, we can just put it there. 
            If rtf.Contains("\rtf1\") Then
                ' Any string containing "\rtf1\" is inserted as RTF. Other text is appended as
                ' plain text with a trailing line break.
                Me.SelectedRtf = rtf
                'If not, we are going to try and preserve the font formatting before appending it

            ElseIf isHeader = True Then
                ' A header gets a line break before and after it, and is bold: ChangeStyle toggles,
                ' so the second call turns bold off again for the text that follows.
                Me.AppendText(vbCrLf)
                Me.ChangeStyle(FontStyle.Bold)
                Me.AppendText(rtf)
                Me.ChangeStyle(FontStyle.Bold)
                Me.AppendText(vbCrLf)
            Else
                Me.AppendText(rtf + vbCrLf)
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Sub ChangeStyle(ByVal style As FontStyle)
        If SelectionLength > 1 AndAlso SelectionFont Is Nothing Then
            Dim oRTB As New RichTextBox
            Dim tempStart As Integer = Me.SelectionStart
            Dim tempLength As Integer = Me.SelectionLength
            ' The selection is edited in a scratch control and pasted back as a single RTF
            ' replacement.
            oRTB.Rtf = Me.SelectedRtf
            ' Each character is toggled on its own so it keeps its other style bits. Because this
            ' uses Xor, applying a style the character already has removes it.
            For i As Integer = 0 To tempLength - 1
                oRTB.Select(i, 1)
                oRTB.SelectionFont = New Font(oRTB.SelectionFont, oRTB.SelectionFont.Style Xor style)
            Next
            oRTB.Select(0, oRTB.TextLength)
            Me.SelectedRtf = oRTB.SelectedRtf
            ' Replacing SelectedRtf moves the caret, so the original selection is restored
            ' afterwards.
            Me.Select(tempStart, tempLength)
            Exit Sub
        End If
        ' For a caret or a selection of one font, this toggles the selection font, so text typed
        ' next takes the new style.
        Me.SelectionFont = New Font(Me.SelectionFont, Me.SelectionFont.Style Xor style)
    End Sub

    Public Sub TransposeCharacters()
        'swap characters before the cursor, similar to emacs
        If Me.SelectionLength = 0 AndAlso Me.SelectionStart > 0 AndAlso Me.SelectionStart < Me.TextLength Then
            Me.Select(Me.SelectionStart - 1, 2)
            ' Swaps the character before the caret with the one after it. For example, "abc" with
            ' the caret at 2 becomes "acb", and the caret ends at 3.
            Me.SelectedText = Me.SelectedText.Substring(1, 1) + Me.SelectedText.Substring(0, 1)
        End If
    End Sub

    Public Sub AppendTextAsRtf(ByVal text As String)
        Try
            Me.Select(Me.TextLength, 0)
            Me.InsertTextAsRtf(text)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub InsertTextAsRtf(ByVal text As String)
        Try
            If text Is Nothing Then
                Throw New ArgumentNullException("text")
            End If
            Dim sb As New System.Text.StringBuilder
            ' The header contains "\rtf1\", so InsertRtf puts the built string in the selection's
            ' place.
            sb.Append(RTF_HEADER)
            sb.Append("{\fonttbl{\f0\fnil\fcharset0 " & Me.SelectionFont.Name & ";}}")
            sb.Append(GetDocumentArea(text, Me.SelectionFont))
            Me.InsertRtf(sb.ToString)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Shared Function GetDocumentArea(ByVal text As String, ByVal font As Font) As String
        Dim sb As New System.Text.StringBuilder

        Try
            sb.Append(RTF_DOC_PRE)
            If font.Bold Then
                sb.Append("\b")
            End If
            If font.Italic Then
                sb.Append("\i")
            End If
            If font.Underline Then
                sb.Append("\ul")
            End If
            If font.Strikeout Then
                sb.Append("\strike")
            End If
            sb.Append("\f0")
            sb.Append("\fs")
            ' RTF font sizes are in half-points: 12 pt gives \fs24, and 10.5 pt gives \fs21.
            sb.Append(CInt(Math.Round(2 * font.SizeInPoints)).ToString)
            sb.Append(" ")
            ' Backslashes and braces are escaped, and CRLF pairs become \par with the space that
            ' ends the control word; a lone CR or LF is left as it is.
            sb.Append(text.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}").Replace(vbCrLf, "\par "))
            If font.Bold Then
                sb.Append("\b0")
            End If
            If font.Italic Then
                sb.Append("\i0")
            End If
            If font.Underline Then
                sb.Append("\ulnone")
            End If
            If font.Strikeout Then
                sb.Append("\strike0")
            End If
            sb.Append("}")
            Return sb.ToString
        Catch ex As Exception
            Throw
        End Try
    End Function

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1720:AvoidTypeNamesInParameters", MessageId:="0#")> _
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1720:AvoidTypeNamesInParameters", MessageId:="1#")> _
    Public Function Print(ByVal charFrom As Integer, ByVal charTo As Integer, _
        ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Integer

        Dim cr As CHARRANGE
        cr.cpMin = charFrom
        cr.cpMax = charTo

        Dim fr As FORMATRANGE
        Dim rc, rcPage As RECT

        'Calculate area to render and print
        rc.Top = CType(e.MarginBounds.Top * TwipsPerHundredthInch, Integer)
        rc.Bottom = CType(e.MarginBounds.Bottom * TwipsPerHundredthInch, Integer)
        rc.Left = CType(e.MarginBounds.Left * TwipsPerHundredthInch, Integer)
        rc.Right = CType(e.MarginBounds.Right * TwipsPerHundredthInch, Integer)

        rcPage.Top = CType(e.PageBounds.Top * TwipsPerHundredthInch, Integer)
        rcPage.Bottom = CType(e.PageBounds.Bottom * TwipsPerHundredthInch, Integer)
        rcPage.Left = CType(e.PageBounds.Left * TwipsPerHundredthInch, Integer)
        rcPage.Right = CType(e.PageBounds.Right * TwipsPerHundredthInch, Integer)

        Dim hdc As IntPtr = e.Graphics.GetHdc

        fr.chrg = cr
        fr.hdc = hdc
        ' Using the printer HDC as both render and target makes the line breaks match the printed
        ' page rather than the screen.
        fr.hdcTarget = hdc
        fr.rc = rc
        fr.rcPage = rcPage

        Dim res As IntPtr = IntPtr.Zero
        Dim wpar As IntPtr = IntPtr.Zero
        ' A nonzero wParam makes the control render the text; zero would only measure it.
        wpar = New IntPtr(1)

        Dim lpar As IntPtr = IntPtr.Zero
        ' SizeOf on the boxed structure gives its marshalled size, which is what the unmanaged
        ' copy needs.
        lpar = Marshal.AllocCoTaskMem(Marshal.SizeOf(CObj(fr)))
        Marshal.StructureToPtr(fr, lpar, False)

        ' The return value is the index of the first character that did not fit on this page. The
        ' caller passes it back as charFrom for the next page.
        res = SendMessage(Handle, EM_FORMATRANGE, wpar, lpar)

        ' SendMessage is synchronous, so the buffer can be freed as soon as it returns. The HDC
        ' must be released before the Graphics object is used again.
        Marshal.FreeCoTaskMem(lpar)
        e.Graphics.ReleaseHdc(hdc)

        Return res.ToInt32
    End Function
    ''' <summary>
    ''' Handles the hotkeys for bold, italic, underline and transposing characters.
    ''' </summary>
    Private Sub RichTextBoxAdvanced_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyClass.KeyDown
        Try
            Select Case e.KeyCode ' combine the key with the Control state
                ' e.Control is a Boolean. And-ing it with a key code keeps the code when True and
                ' gives Keys.None when False, so each case matches only when Ctrl is held with
                ' that letter.
                Case Keys.B And e.Control
                    Me.ChangeStyle(FontStyle.Bold)
                Case e.Control And Keys.I
                    Me.ChangeStyle(FontStyle.Italic)
                    e.SuppressKeyPress = True 'keep the result from being beeped (makes a vb.beep to indicate a non printing character
                Case e.Control And Keys.U
                    Me.ChangeStyle(FontStyle.Underline)
                Case e.Control And Keys.T
                    Me.TransposeCharacters()
                    e.SuppressKeyPress = True 'keep the result from being beeped (makes a vb.beep to indicate a non printing character

            End Select

        Catch ex As System.Exception

            Throw

        End Try

    End Sub

End Class
