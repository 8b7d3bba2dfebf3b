' Stand-in for Windows Forms' Application as WriterPad calls it, compiled into WriterPad: under Mono
' an Application.Exit made while another is under way raises FormClosing again, and RibbonForm's
' FormClosing handler calls Application.Exit, so closing the window never ended. Windows ignores the
' inner Exit; so does this one. Everything else is handed on.
Friend NotInheritable Class Application

    Private Shared _exiting As Boolean

    Public Shared Custom Event ApplicationExit As EventHandler
        AddHandler(ByVal value As EventHandler)
            AddHandler Global.System.Windows.Forms.Application.ApplicationExit, value
        End AddHandler
        RemoveHandler(ByVal value As EventHandler)
            RemoveHandler Global.System.Windows.Forms.Application.ApplicationExit, value
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
        End RaiseEvent
    End Event

    Public Shared Sub Run(ByVal mainForm As Form)
        Global.System.Windows.Forms.Application.Run(mainForm)
    End Sub

    Public Shared Sub [Exit]()
        If _exiting Then Return
        _exiting = True
        Try
            Global.System.Windows.Forms.Application.Exit()
        Finally
            _exiting = False
        End Try
    End Sub

End Class
