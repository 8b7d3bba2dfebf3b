<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RibbonAboutBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibbonAboutBox))
        Me.RibbonForm1 = New PureComponents.ActionSet.RibbonUI.RibbonForm()
        Me.RibbonScrollablePanel1 = New PureComponents.ActionSet.RibbonUI.RibbonScrollablePanel()
        Me.RibbonPanel1 = New PureComponents.ActionSet.RibbonUI.RibbonPanel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LabelProductName = New System.Windows.Forms.Label()
        Me.LabelVersion = New System.Windows.Forms.Label()
        Me.LabelCopyright = New System.Windows.Forms.Label()
        Me.LabelCompanyName = New System.Windows.Forms.Label()
        Me.TextBoxDescription = New System.Windows.Forms.TextBox()
        CType(Me.RibbonForm1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonForm1.SuspendLayout()
        CType(Me.RibbonScrollablePanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonPanel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonForm1
        '
        Me.RibbonForm1.ClientContainer = Me.RibbonScrollablePanel1
        Me.RibbonForm1.Controls.Add(Me.RibbonScrollablePanel1)
        Me.RibbonForm1.Cursor = System.Windows.Forms.Cursors.Default
        Me.RibbonForm1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonForm1.Icon = CType(resources.GetObject("RibbonForm1.Icon"), System.Drawing.Image)
        Me.RibbonForm1.Location = New System.Drawing.Point(9, 9)
        Me.RibbonForm1.Name = "RibbonForm1"
        Me.RibbonForm1.Size = New System.Drawing.Size(482, 390)
        Me.RibbonForm1.TabIndex = 0
        Me.RibbonForm1.Text = "About WriterPad"
        '
        'RibbonScrollablePanel1
        '
        Me.RibbonScrollablePanel1.BackColor = System.Drawing.Color.Transparent
        Me.RibbonScrollablePanel1.FormBackground = PureComponents.ActionSet.RibbonUI.RibbonBackground.Secondary
        Me.RibbonScrollablePanel1.InnerControl = Me.RibbonPanel1
        Me.RibbonScrollablePanel1.Location = New System.Drawing.Point(1, 28)
        Me.RibbonScrollablePanel1.Name = "RibbonScrollablePanel1"
        Me.RibbonScrollablePanel1.Size = New System.Drawing.Size(479, 324)
        Me.RibbonScrollablePanel1.TabIndex = 1
        '
        'RibbonPanel1
        '
        Me.RibbonPanel1.BackColor = System.Drawing.Color.Transparent
        Me.RibbonPanel1.Controls.Add(Me.TextBoxDescription)
        Me.RibbonPanel1.Controls.Add(Me.LabelCompanyName)
        Me.RibbonPanel1.Controls.Add(Me.LabelCopyright)
        Me.RibbonPanel1.Controls.Add(Me.LabelVersion)
        Me.RibbonPanel1.Controls.Add(Me.LabelProductName)
        Me.RibbonPanel1.Controls.Add(Me.PictureBox2)
        Me.RibbonPanel1.Controls.Add(Me.PictureBox1)
        Me.RibbonPanel1.FormBackground = PureComponents.ActionSet.RibbonUI.RibbonBackground.Secondary
        Me.RibbonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.RibbonPanel1.Name = "RibbonPanel1"
        Me.RibbonPanel1.Size = New System.Drawing.Size(479, 324)
        Me.RibbonPanel1.TabIndex = 0
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.full144
        Me.PictureBox2.Location = New System.Drawing.Point(3, 4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(144, 125)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.wplogo_288x74
        Me.PictureBox1.Location = New System.Drawing.Point(153, 55)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(288, 74)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'LabelProductName
        '
        Me.LabelProductName.AutoSize = True
        Me.LabelProductName.Location = New System.Drawing.Point(153, 146)
        Me.LabelProductName.Name = "LabelProductName"
        Me.LabelProductName.Size = New System.Drawing.Size(98, 13)
        Me.LabelProductName.TabIndex = 2
        Me.LabelProductName.Text = "LabelProductName"
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.LabelVersion.Location = New System.Drawing.Point(153, 169)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(68, 13)
        Me.LabelVersion.TabIndex = 3
        Me.LabelVersion.Text = "LabelVersion"
        '
        'LabelCopyright
        '
        Me.LabelCopyright.AutoSize = True
        Me.LabelCopyright.Location = New System.Drawing.Point(153, 191)
        Me.LabelCopyright.Name = "LabelCopyright"
        Me.LabelCopyright.Size = New System.Drawing.Size(77, 13)
        Me.LabelCopyright.TabIndex = 4
        Me.LabelCopyright.Text = "LabelCopyright"
        '
        'LabelCompanyName
        '
        Me.LabelCompanyName.AutoSize = True
        Me.LabelCompanyName.Location = New System.Drawing.Point(153, 213)
        Me.LabelCompanyName.Name = "LabelCompanyName"
        Me.LabelCompanyName.Size = New System.Drawing.Size(105, 13)
        Me.LabelCompanyName.TabIndex = 5
        Me.LabelCompanyName.Text = "LabelCompanyName"
        '
        'TextBoxDescription
        '
        Me.TextBoxDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxDescription.Location = New System.Drawing.Point(156, 241)
        Me.TextBoxDescription.Multiline = True
        Me.TextBoxDescription.Name = "TextBoxDescription"
        Me.TextBoxDescription.ReadOnly = True
        Me.TextBoxDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxDescription.Size = New System.Drawing.Size(285, 69)
        Me.TextBoxDescription.TabIndex = 6
        Me.TextBoxDescription.Text = "Description"
        '
        'RibbonAboutBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 408)
        Me.Controls.Add(Me.RibbonForm1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RibbonAboutBox"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "RibbonAboutBox"
        CType(Me.RibbonForm1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonForm1.ResumeLayout(False)
        CType(Me.RibbonScrollablePanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonPanel1.ResumeLayout(False)
        Me.RibbonPanel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RibbonForm1 As PureComponents.ActionSet.RibbonUI.RibbonForm
    Friend WithEvents RibbonScrollablePanel1 As PureComponents.ActionSet.RibbonUI.RibbonScrollablePanel
    Friend WithEvents RibbonPanel1 As PureComponents.ActionSet.RibbonUI.RibbonPanel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelCompanyName As System.Windows.Forms.Label
    Friend WithEvents LabelCopyright As System.Windows.Forms.Label
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents LabelProductName As System.Windows.Forms.Label
    Friend WithEvents TextBoxDescription As System.Windows.Forms.TextBox

End Class
