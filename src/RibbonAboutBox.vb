''' <summary>
''' About dialog that, on load, sizes itself and fills its caption, labels and description from the
''' assembly's application info; its OK click handler closes the form.
''' </summary>
Public NotInheritable Class RibbonAboutBox

    Private Sub RibbonAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The fixed 500 by 408 size is applied at load, so it replaces any size set in the
        ' designer.
        Width = 500
        Height = 408
        ' Set the title of the form.
        Dim applicationTitle As String
        ' If Title is empty, the caption uses the assembly name without its extension, e.g. MyApp
        ' gives About MyApp.
        If My.Application.Info.Title <> "" Then
            applicationTitle = My.Application.Info.Title
        Else
            applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Text = String.Format("About {0}", applicationTitle)
        ' Initialize all of the text displayed on the About Box.
        LabelProductName.Text = My.Application.Info.ProductName
        LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        LabelCopyright.Text = My.Application.Info.Copyright
        LabelCompanyName.Text = My.Application.Info.CompanyName
        TextBoxDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
End Class
