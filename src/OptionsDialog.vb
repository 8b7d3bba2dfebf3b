''' <summary>
''' The options: navigator theme, spacing (the indent step in pixels) and whether exports and
''' prints include section and item captions.
''' </summary>
Public Class OptionsDialog

#Region "Form Properties"
    Public Property NavTheme() As PureComponents.Navigator.NavigatorTheme
        Get
            ' SelectedItem is Nothing when no theme is selected, and CType then gives the enum's
            ' zero value.
            Return CType(cboTheme.SelectedItem, PureComponents.Navigator.NavigatorTheme)
        End Get
        Set(ByVal Value As PureComponents.Navigator.NavigatorTheme)
            cboTheme.SelectedItem = Value
        End Set
    End Property

    Public Property SpacingSize() As Integer
        Get
            ' The control holds a Decimal, and CInt rounds half to even, e.g. 2.5 gives 2.
            Return CInt(nudSpacing.Value)
        End Get
        Set(ByVal Value As Integer)
            ' NumericUpDown throws ArgumentOutOfRangeException for a value outside its Minimum to
            ' Maximum range.
            nudSpacing.Value = Value
        End Set
    End Property

    Public ReadOnly Property IncludeHeaders() As Boolean
        Get
            Return chkIncludeHeaders.Checked
        End Get
    End Property
#End Region

    Public Sub New()
        ' This call is required by the WinForms Designer.
        InitializeComponent()
        ' GetValues returns the themes sorted by underlying value, so the list holds every theme
        ' NavTheme can select.
        For Each theme As PureComponents.Navigator.NavigatorTheme In [Enum].GetValues(GetType(PureComponents.Navigator.NavigatorTheme))
            cboTheme.Items.Add(theme)
        Next
    End Sub

#Region "Button Handlers"
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        ' ShowDialog returns this value to the caller, which separates OK from Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

End Class
