''' <summary>
''' The project's title and author, with its created and updated dates shown beside them.
''' </summary>
Public Class ProjectDialog

    Public Sub New()
        ' This call is required by the WinForms Designer.
        InitializeComponent()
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

''' <summary>
''' A date picker whose Text takes a date as CStr writes it, in the current culture. Mono's own
''' Text setter parses with the picker's display format and throws FormatException on such text.
''' A date the picker can't show, such as a template's Date.MinValue, leaves the value as it is.
''' </summary>
Public Class ProjectDatePicker
    Inherits DateTimePicker

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            Dim parsed As Date
            If Date.TryParse(Value, parsed) AndAlso parsed >= MinDate AndAlso parsed <= MaxDate Then Me.Value = parsed
        End Set
    End Property

End Class
