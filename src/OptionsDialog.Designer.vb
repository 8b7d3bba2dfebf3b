<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.lblTheme = New System.Windows.Forms.Label()
        Me.cboTheme = New System.Windows.Forms.ComboBox()
        Me.lblSpacing = New System.Windows.Forms.Label()
        Me.nudSpacing = New System.Windows.Forms.NumericUpDown()
        Me.chkIncludeHeaders = New System.Windows.Forms.CheckBox()
        CType(Me.nudSpacing, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTheme
        '
        Me.lblTheme.AutoSize = True
        Me.lblTheme.Location = New System.Drawing.Point(12, 15)
        Me.lblTheme.Name = "lblTheme"
        Me.lblTheme.Text = "Navigator theme"
        '
        'cboTheme
        '
        Me.cboTheme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTheme.Location = New System.Drawing.Point(130, 12)
        Me.cboTheme.Name = "cboTheme"
        Me.cboTheme.Size = New System.Drawing.Size(170, 21)
        Me.cboTheme.TabIndex = 0
        '
        'lblSpacing
        '
        Me.lblSpacing.AutoSize = True
        Me.lblSpacing.Location = New System.Drawing.Point(12, 47)
        Me.lblSpacing.Name = "lblSpacing"
        Me.lblSpacing.Text = "Spacing (pixels)"
        '
        'nudSpacing
        '
        Me.nudSpacing.Location = New System.Drawing.Point(130, 45)
        Me.nudSpacing.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudSpacing.Name = "nudSpacing"
        Me.nudSpacing.Size = New System.Drawing.Size(70, 20)
        Me.nudSpacing.TabIndex = 1
        '
        'chkIncludeHeaders
        '
        Me.chkIncludeHeaders.AutoSize = True
        Me.chkIncludeHeaders.Location = New System.Drawing.Point(12, 78)
        Me.chkIncludeHeaders.Name = "chkIncludeHeaders"
        Me.chkIncludeHeaders.TabIndex = 2
        Me.chkIncludeHeaders.Text = "Include section and item captions in exports and prints"
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(156, 120)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 3
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(233, 120)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 4
        Me.Cancel_Button.Text = "Cancel"
        '
        'OptionsDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(314, 155)
        Me.Controls.Add(Me.lblTheme)
        Me.Controls.Add(Me.cboTheme)
        Me.Controls.Add(Me.lblSpacing)
        Me.Controls.Add(Me.nudSpacing)
        Me.Controls.Add(Me.chkIncludeHeaders)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        CType(Me.nudSpacing, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lblTheme As System.Windows.Forms.Label
    Friend WithEvents cboTheme As System.Windows.Forms.ComboBox
    Friend WithEvents lblSpacing As System.Windows.Forms.Label
    Friend WithEvents nudSpacing As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkIncludeHeaders As System.Windows.Forms.CheckBox

End Class
