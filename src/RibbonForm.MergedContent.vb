#Region "Imports"

Imports System.Runtime.InteropServices
Imports PureComponents.Navigator

#End Region

Partial Public Class RibbonForm

    Inherits Form

    Protected Enum FileAction As Integer
        None = -1
        [New] = 0
        NewSilent = 20
        Template = 1
        Open = 2
        Save = 3
        SaveAs = 4
        Publish = 5
        Insert = 10
        Update = 11
        UpdateSilent = 12
    End Enum

    Enum NavStyle As Integer
        [Default] = 0
        Ocean = 1
        ForestLight = 2
        ForestDark = 3
        WoodLight = 4
        WoodDark = 5
        SunsetLight = 6
        SunsetDark = 7
        SkyDark = 8
        SilverLight = 9
        SilverDark = 10
    End Enum

    Private Function GetAllContentBoxed(ByVal includeCaptions As Boolean) As RichTextBoxAdvanced
        Dim oContent As RichTextBoxAdvanced
        Dim oGroup As Group
        Dim oNode As Node
        Try
            ' Saves the open page first so its unsaved edits are part of the merge.
            Me.SaveNode(Me.Navigator1.SelectedNode)
            oContent = New RichTextBoxAdvanced
            oContent.Font = ContentBox.SelectionFont()
            oContent.Rtf = ""
            For Each oGroup In Me.Navigator1.Groups
                If includeCaptions Then
                    ' Group captions follow two line breaks and are upper-cased, then AppendRtf
                    ' adds them as a header.
                    oContent.AppendRtf(vbCrLf + vbCrLf + oGroup.Text.ToUpper(), True)
                End If
                For Each oNode In oGroup.Nodes
                    ' Pages are added depth-first, each parent before its children.
                    oContent.AppendRtf(Me.AppendNodeContent(includeCaptions, oNode))
                Next
            Next
            GetAllContentBoxed = oContent
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function GetGroupContentBoxed(ByVal oGroup As Group, ByVal includeCaptions As Boolean) As RichTextBoxAdvanced
        Dim oContent As RichTextBoxAdvanced
        Dim oNode As Node
        Try
            Me.SaveNode(Me.Navigator1.SelectedNode)
            oContent = New RichTextBoxAdvanced
            oContent.Font = ContentBox.SelectionFont()
            oContent.Rtf = ""
            If includeCaptions Then
                oContent.AppendRtf(vbCrLf + vbCrLf + oGroup.Text.ToUpper(), True)
            End If
            For Each oNode In oGroup.Nodes
                oContent.AppendRtf(Me.AppendNodeContent(includeCaptions, oNode))
            Next
            GetGroupContentBoxed = oContent
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function GetNodeContentBoxed(ByVal oNode As Node, ByVal includeCaptions As Boolean) As RichTextBoxAdvanced
        Dim oContent As RichTextBoxAdvanced
        Try
            Me.SaveNode(Me.Navigator1.SelectedNode)
            oContent = New RichTextBoxAdvanced
            oContent.Font = ContentBox.SelectionFont()
            oContent.Rtf = ""
            oContent.AppendRtf(Me.AppendNodeContent(includeCaptions, oNode))
            GetNodeContentBoxed = oContent
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function AppendNodeContent(ByVal includeCaptions As Boolean, ByVal oNode As Node) As String

        Dim oContent As RichTextBoxAdvanced
        Dim oChildNode As Node

        Try
            oContent = New RichTextBoxAdvanced
            oContent.Font = ContentBox.SelectionFont()
            oContent.Rtf = ""
            If includeCaptions Then
                oContent.AppendRtf(oNode.Text, True)
            End If
            oContent.AppendRtf(Me.GetNodeContent(oNode) & vbCrLf)
            For Each oChildNode In oNode.Nodes
                oContent.AppendRtf(Me.AppendNodeContent(includeCaptions, oChildNode))
            Next

            ' The returned string is a full RTF document, so the caller's AppendRtf inserts it
            ' with its formatting intact.
            AppendNodeContent = oContent.Rtf
            oContent.Dispose()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same merge as the Node overload, but read from stored NodeData captions and content.
    ''' </summary>
    Private Function AppendNodeContent(ByVal includeCaptions As Boolean, ByVal node As NodeData) As String
        Dim oContent As RichTextBoxAdvanced
        Dim oChildNode As NodeData
        Try
            oContent = New RichTextBoxAdvanced
            oContent.Font = ContentBox.SelectionFont()
            oContent.Rtf = ""
            If includeCaptions Then
                oContent.AppendRtf(node.Caption, True)
            End If
            oContent.AppendRtf(node.Content + vbCrLf)
            For Each oChildNode In node.Nodes
                oContent.AppendRtf(Me.AppendNodeContent(includeCaptions, oChildNode))
            Next
            AppendNodeContent = oContent.Rtf
            oContent.Dispose()
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub ImportContent()
        Dim filename As String = ""
        Me.SaveNode(_selectedNode)
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.DefaultExt = "rtf"
        OpenFileDialog1.Filter = _exportFilter
        OpenFileDialog1.FilterIndex = 0
        ' Only OK or Yes continue; every other result returns without importing.
        Select Case OpenFileDialog1.ShowDialog()
            Case Windows.Forms.DialogResult.Abort, Windows.Forms.DialogResult.Cancel, Windows.Forms.DialogResult.Retry, Windows.Forms.DialogResult.Ignore
                Exit Sub
            Case Windows.Forms.DialogResult.OK, Windows.Forms.DialogResult.Yes
                filename = OpenFileDialog1.FileName
            Case Else
                Exit Sub
        End Select
        ' With no project open, a new one is created; otherwise the file goes into a new "Imported
        ' File" page. Either way, the file then replaces ContentBox's text.
        If _projectData Is Nothing Then
            Me.LoadProjectData(FileAction.New, "")
            _nodeChanged = True
        Else
            Dim selectedNode As Node = Me.Navigator1.SelectedNode
            Me.AddNode("Imported File", "", False)
            ' Cancel in the item dialog adds no item, and the selected one keeps its text.
            If Me.Navigator1.SelectedNode Is selectedNode Then Exit Sub
        End If
        ' Extension matching ignores case. A name ending in neither ".txt" nor ".rtf" loads
        ' nothing, yet the content is still marked as changed.
        If filename.EndsWith(".txt", StringComparison.OrdinalIgnoreCase) Then
            ContentBox.LoadFile(filename, RichTextBoxStreamType.PlainText)
        ElseIf filename.EndsWith(".rtf", StringComparison.OrdinalIgnoreCase) Then
            Me.ContentBox.LoadFile(filename)
        End If
        _contentChanged = True
    End Sub

    Private Sub ImportContent(ByVal oNode As PureComponents.Navigator.Node)

        Dim oContent As String
        Dim filename As String = ""
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.DefaultExt = "rtf"
        OpenFileDialog1.Filter = _exportFilter
        OpenFileDialog1.FilterIndex = 0
        Select Case OpenFileDialog1.ShowDialog()
            Case Windows.Forms.DialogResult.Abort, Windows.Forms.DialogResult.Cancel, Windows.Forms.DialogResult.Retry, Windows.Forms.DialogResult.Ignore
                Exit Sub
            Case Windows.Forms.DialogResult.OK, Windows.Forms.DialogResult.Yes
                filename = OpenFileDialog1.FileName
            Case Else
                Exit Sub
        End Select
        ' This overload appends to the current text instead of replacing it. RTF files go through
        ' AppendRtf, which inserts them as RTF only if they contain "\rtf1\".
        If filename.EndsWith(".txt", StringComparison.OrdinalIgnoreCase) Then
            oContent = My.Computer.FileSystem.ReadAllText(filename)
            ContentBox.AppendText(oContent)
        ElseIf filename.EndsWith(".rtf", StringComparison.OrdinalIgnoreCase) Then
            oContent = My.Computer.FileSystem.ReadAllText(filename)
            ContentBox.AppendRtf(oContent)
        End If
        _contentChanged = True
    End Sub

    Private Sub SpellCheck()
        ' Only the plain text is handed to the checker; formatting stays in ContentBox.
        SpellChecker.Text = ContentBox.Text
        SpellChecker.SpellCheck()
    End Sub


#Region "Print Events"

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        'This is necessary to ensure that multi-page documents print
        Me.checkPrint = 0
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim rtb As RichTextBoxAdvanced
        rtb = Me.GetAllContentBoxed(_includeHeaders)
        ' The merged box is rebuilt for every page, so checkPrint only lands on the right
        ' character if the merged text comes out the same each time.
        Me.checkPrint = rtb.Print(Me.checkPrint, rtb.TextLength, e)
        ' Check for more pages
        If Me.checkPrint < rtb.TextLength Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        rtb.Dispose()
    End Sub

    Private Sub PrintGroup1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintGroup1.BeginPrint
        'This is necessary to ensure that multi-page documents print
        Me.checkPrint = 0
    End Sub

    Private Sub PrintGroup1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintGroup1.PrintPage
        Dim rtb As RichTextBoxAdvanced
        rtb = Me.GetGroupContentBoxed(_clickedGroup, _includeHeaders)
        Me.checkPrint = rtb.Print(Me.checkPrint, rtb.TextLength, e)
        ' Check for more pages
        If Me.checkPrint < rtb.TextLength Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        rtb.Dispose()
    End Sub

    Private Sub PrintNode1_BeginPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintNode1.BeginPrint
        'This is necessary to ensure that multi-page documents print
        Me.checkPrint = 0
    End Sub

    Private Sub PrintNode1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintNode1.PrintPage
        Dim rtb As RichTextBoxAdvanced
        rtb = Me.GetNodeContentBoxed(Me.Navigator1.SelectedNode, _includeHeaders)
        Me.checkPrint = rtb.Print(Me.checkPrint, rtb.TextLength, e)
        ' Check for more pages
        If Me.checkPrint < rtb.TextLength Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        rtb.Dispose()
    End Sub

#End Region

End Class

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
    Private Const AnInch As Double = 14.4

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
        Dim multiselect As Boolean = True
        If SelectionLength > 1 AndAlso SelectionFont Is Nothing Then
            Dim oRTB As New RichTextBox
            Dim tempStart As Integer = Me.SelectionStart
            Dim tempLength As Integer = Me.SelectionLength
            Dim tempEnd As Integer = tempLength
            ' The selection is edited in a scratch control and pasted back as a single RTF
            ' replacement.
            oRTB.Rtf = Me.SelectedRtf
            ' Each character is toggled on its own so it keeps its other style bits. Because this
            ' uses Xor, applying a style the character already has removes it.
            For i As Integer = 0 To tempEnd - 1
                oRTB.Select(0 + i, 1)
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
            Dim text As String = Me.SelectedText.Substring(1, 1) + Me.SelectedText.Substring(0, 1)
            Me.SelectedText = text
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
            Dim newRtf As String = sb.ToString
            Me.InsertRtf(newRtf)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Shared Function GetDocumentArea(ByVal text As String, ByVal font As Font) As String
        Dim sb As New System.Text.StringBuilder
        Dim rtn As String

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
            rtn = sb.ToString
            Return rtn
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
        rc.Top = CType(e.MarginBounds.Top * AnInch, Integer)
        rc.Bottom = CType(e.MarginBounds.Bottom * AnInch, Integer)
        rc.Left = CType(e.MarginBounds.Left * AnInch, Integer)
        rc.Right = CType(e.MarginBounds.Right * AnInch, Integer)

        rcPage.Top = CType(e.PageBounds.Top * AnInch, Integer)
        rcPage.Bottom = CType(e.PageBounds.Bottom * AnInch, Integer)
        rcPage.Left = CType(e.PageBounds.Left * AnInch, Integer)
        rcPage.Right = CType(e.PageBounds.Right * AnInch, Integer)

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
            Dim pressedKey As Keys = e.KeyCode
            Select Case pressedKey ' combine the key with the Control state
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
