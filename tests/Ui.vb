Imports System.Threading

' One window at a time: the tests share the user's settings and recent files.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test's steps on an STA thread of its own, with a RibbonForm created and shown behind the
''' expiry check in RibbonForm.Main, as a user would have it. The modal dialogs that a step opens
''' (the program's own, message boxes, file dialogs) are answered in order, from a timer that runs
''' inside their modal loops, by the answers queued with Expect before the step.
''' </summary>
Friend Module Ui

    Private ReadOnly _answers As New Queue(Of KeyValuePair(Of String, Action(Of Form)))

    ''' <summary>
    ''' The program's command line is args (none by default), not the test runner's.
    ''' </summary>
    Friend Sub Run(ByVal steps As Action(Of RibbonForm), ByVal ParamArray args() As String)
        Dim failure As Exception = Nothing
        Dim thread As New Thread(
            Sub()
                Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler timer.Tick, AddressOf AnswerDialog
                timer.Start()
                Dim main As RibbonForm = Nothing
                Try
                    ' My.Application is kept per thread.
                    GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(Global.WriterPad.My.MyProject.Application, New ObjectModel.ReadOnlyCollection(Of String)(args))
                    main = New RibbonForm
                    main.Show()
                    System.Windows.Forms.Application.DoEvents()
                    steps(main)
                    System.Windows.Forms.Application.DoEvents()
                    If _answers.Count > 0 Then Throw New Exception("No dialog """ & _answers.Peek().Key & """ opened")
                Catch ex As Exception
                    failure = ex
                Finally
                    timer.Dispose()
                    If main IsNot Nothing Then main.Dispose()
                End Try
            End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        If Not thread.Join(120000) Then Throw New TimeoutException("The steps did not end")
        _answers.Clear()
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
    End Sub

    ''' <summary>
    ''' Queues the answer to the next dialog whose caption is title.
    ''' </summary>
    Friend Sub Expect(ByVal title As String, ByVal answer As Action(Of Form))
        _answers.Enqueue(New KeyValuePair(Of String, Action(Of Form))(title, answer))
    End Sub

    ''' <summary>
    ''' Queues a click on the button with the given text in the next dialog captioned title.
    ''' </summary>
    Friend Sub Expect(ByVal title As String, ByVal button As String)
        Expect(title, Sub(f) Click(f, button))
    End Sub

    ''' <summary>
    ''' Queues the answer to the next file dialog: the file name typed in, then Open or Save.
    ''' </summary>
    Friend Sub ExpectFile(ByVal title As String, ByVal path As String)
        Expect(title, Sub(f)
                          Dim name As ComboBox = Controls(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                          name.Text = path
                          Click(f, If(title = "Open", "Open", "Save"))
                      End Sub)
    End Sub

    ''' <summary>
    ''' Queues OK on the program's own caption dialog (NavigatorDialog) after typing the caption.
    ''' </summary>
    Friend Sub ExpectCaption(ByVal title As String, ByVal caption As String)
        Expect(title, Sub(f)
                          CType(f, NavigatorDialog).txtText.Text = caption
                          Click(f, "OK")
                      End Sub)
    End Sub

    ''' <summary>
    ''' Opens the ribbon's application menu and clicks the entry at the end of path (its sub-menus
    ''' first).
    ''' </summary>
    Friend Sub MenuClick(ByVal main As RibbonForm, ByVal ParamArray path() As String)
        MenuClick(main.Ribbon1.ApplicationButton, path)
    End Sub

    ''' <summary>
    ''' Opens a ribbon button's menu (the application button's, a drop-down button's) and clicks the
    ''' entry at the end of path.
    ''' </summary>
    Friend Sub MenuClick(ByVal button As PureComponents.ActionSet.RibbonUI.RibbonButton, ByVal ParamArray path() As String)
        Dim menu As ContextMenuStrip = button.ContextMenuStrip
        button.PerformClick()
        Dim items As ToolStripItemCollection = menu.Items
        Dim item As ToolStripMenuItem = Nothing
        For Each text As String In path
            item = items.OfType(Of ToolStripMenuItem)().First(Function(i) i.Text = text)
            items = item.DropDownItems
        Next
        menu.Close()
        item.PerformClick()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Presses keys in the form's window as a user would, e.g. "ctrl+s" (xdotool's key names; SendKeys
    ''' types nothing under Mono), and waits until the form (KeyPreview on) has handled a key that is
    ''' not a modifier. Mono takes the window's focus only from elsewhere, so the focus goes to the
    ''' pointer's window (1) first.
    ''' </summary>
    Friend Sub Press(ByVal form As Form, ByVal names As String)
        Dim pressed As Boolean = False
        Dim handler As KeyEventHandler = Sub(s, e) pressed = pressed OrElse Not {Keys.ControlKey, Keys.ShiftKey, Keys.Menu}.Contains(e.KeyCode)
        AddHandler form.KeyDown, handler
        Diagnostics.Process.Start("xdotool", "windowfocus 1 windowfocus --sync " & form.Handle.ToString() & " key " & names).WaitForExit()
        Dim deadline As Date = Date.Now.AddSeconds(10)
        Do Until pressed OrElse Date.Now > deadline
            System.Windows.Forms.Application.DoEvents()
            Thread.Sleep(10)
        Loop
        RemoveHandler form.KeyDown, handler
    End Sub

    ''' <summary>Moves the pointer to p and runs xdotool's actions there, while the window handles them.</summary>
    Friend Sub Mouse(ByVal p As Point, ByVal actions As String)
        Dim xdotool As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("xdotool", String.Format("mousemove {0} {1} {2}", p.X, p.Y, actions)) With {.UseShellExecute = False})
        ' The window handles the actions while they run, and what they sent last after.
        Do
            System.Windows.Forms.Application.DoEvents()
            Thread.Sleep(10)
        Loop Until xdotool.HasExited
        For i As Integer = 1 To 20
            System.Windows.Forms.Application.DoEvents()
            Thread.Sleep(10)
        Next
    End Sub

    Friend Sub Click(ByVal form As Control, ByVal text As String)
        Controls(form).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Sub

    Friend Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

    Private Sub AnswerDialog(ByVal sender As Object, ByVal e As EventArgs)
        If _answers.Count = 0 Then Return
        For Each f As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().ToArray()
            If f.Visible AndAlso f.Text = _answers.Peek().Key Then
                _answers.Dequeue().Value.Invoke(f)
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' The message of a message box (Mono draws it; no control holds it).
    ''' </summary>
    Friend Function MessageText(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(box))
    End Function

End Module
