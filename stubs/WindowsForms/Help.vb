' Stand-in for Windows Forms' Help.ShowHelpIndex and Help.ShowHelp with a HelpNavigator, compiled
' into WriterPad: under Mono both are empty and start no viewer. Each hands the help file to the
' host's viewer as Mono's Help.ShowHelp(parent, url) does; the viewer shows its index and search.
Friend NotInheritable Class Help

    Public Shared Sub ShowHelp(ByVal parent As Control, ByVal url As String)
        Global.System.Windows.Forms.Help.ShowHelp(parent, url)
    End Sub

    Public Shared Sub ShowHelp(ByVal parent As Control, ByVal url As String, ByVal navigator As HelpNavigator)
        Global.System.Windows.Forms.Help.ShowHelp(parent, url)
    End Sub

    Public Shared Sub ShowHelpIndex(ByVal parent As Control, ByVal url As String)
        Global.System.Windows.Forms.Help.ShowHelp(parent, url)
    End Sub

End Class
