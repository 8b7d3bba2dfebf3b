''' <summary>
''' A modal text-entry dialog. The caller sets NavigatorObjectType before showing it. On load, the
''' text box gets focus with its contents selected, and for nodes the tooltip box is disabled. OK
''' and Cancel set the matching DialogResult and close the form.
''' </summary>
Public Class NavigatorDialog
    Public Enum ObjectType
        None
        Group
        Node
    End Enum

#Region "Private Variables"
    Private _navObjectType As ObjectType
#End Region

#Region "Form Properties"
    Public Property NavigatorObjectType() As ObjectType
        Get
            Return _navObjectType
        End Get
        Set(ByVal Value As ObjectType)
            _navObjectType = Value
        End Set
    End Property
#End Region

    Public Sub New()
        ' This call is required by the WinForms Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub NavigatorDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        txtText.TabIndex = 0
        txtText.SelectAll()
        txtText.Focus()
        ' This is checked only when the form loads, so the type must be set before the dialog is
        ' shown; the default None leaves the tooltip enabled.
        If _navObjectType = ObjectType.Node Then
            txtTooltip.Enabled = False
        End If
    End Sub

#Region "Button Handlers"
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

End Class
