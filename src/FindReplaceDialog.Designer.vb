<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FindReplaceDialog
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btnReplaceAll = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.btnReplace = New System.Windows.Forms.Button
        Me.btnFind = New System.Windows.Forms.Button
        Me.lblFind = New System.Windows.Forms.Label
        Me.txtFind = New System.Windows.Forms.TextBox
        Me.txtReplace = New System.Windows.Forms.TextBox
        Me.lblReplace = New System.Windows.Forms.Label
        Me.chkMatchCase = New System.Windows.Forms.CheckBox
        Me.chkMatchWord = New System.Windows.Forms.CheckBox
        Me.OptionsGroupBox = New System.Windows.Forms.GroupBox
        Me.chkBeginning = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.OptionsGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnReplaceAll, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnReplace, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnFind, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(30, 234)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(235, 58)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnReplaceAll
        '
        Me.btnReplaceAll.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnReplaceAll.Location = New System.Drawing.Point(159, 3)
        Me.btnReplaceAll.Name = "btnReplaceAll"
        Me.btnReplaceAll.Size = New System.Drawing.Size(72, 23)
        Me.btnReplaceAll.TabIndex = 3
        Me.btnReplaceAll.Text = "Replace All"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.AutoSize = True
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(159, 32)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(72, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'btnReplace
        '
        Me.btnReplace.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnReplace.AutoSize = True
        Me.btnReplace.Enabled = False
        Me.btnReplace.Location = New System.Drawing.Point(81, 3)
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(72, 23)
        Me.btnReplace.TabIndex = 2
        Me.btnReplace.Text = "Replace"
        '
        'btnFind
        '
        Me.btnFind.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnFind.AutoSize = True
        Me.btnFind.Location = New System.Drawing.Point(3, 3)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(72, 23)
        Me.btnFind.TabIndex = 4
        Me.btnFind.Text = "Find"
        '
        'lblFind
        '
        Me.lblFind.AutoSize = True
        Me.lblFind.Location = New System.Drawing.Point(13, 13)
        Me.lblFind.Name = "lblFind"
        Me.lblFind.Size = New System.Drawing.Size(56, 13)
        Me.lblFind.TabIndex = 1
        Me.lblFind.Text = "Find what:"
        '
        'txtFind
        '
        Me.txtFind.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtFind.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.AllSystemSources
        Me.txtFind.Location = New System.Drawing.Point(16, 29)
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(249, 20)
        Me.txtFind.TabIndex = 3
        '
        'txtReplace
        '
        Me.txtReplace.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtReplace.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.AllSystemSources
        Me.txtReplace.Location = New System.Drawing.Point(16, 78)
        Me.txtReplace.Name = "txtReplace"
        Me.txtReplace.Size = New System.Drawing.Size(249, 20)
        Me.txtReplace.TabIndex = 5
        '
        'lblReplace
        '
        Me.lblReplace.AutoSize = True
        Me.lblReplace.Location = New System.Drawing.Point(13, 62)
        Me.lblReplace.Name = "lblReplace"
        Me.lblReplace.Size = New System.Drawing.Size(72, 13)
        Me.lblReplace.TabIndex = 4
        Me.lblReplace.Text = "Replace with:"
        '
        'chkMatchCase
        '
        Me.chkMatchCase.AutoSize = True
        Me.chkMatchCase.Location = New System.Drawing.Point(6, 19)
        Me.chkMatchCase.Name = "chkMatchCase"
        Me.chkMatchCase.Size = New System.Drawing.Size(83, 17)
        Me.chkMatchCase.TabIndex = 0
        Me.chkMatchCase.Text = "Match Case"
        Me.chkMatchCase.UseVisualStyleBackColor = True
        '
        'chkMatchWord
        '
        Me.chkMatchWord.AutoSize = True
        Me.chkMatchWord.Location = New System.Drawing.Point(6, 42)
        Me.chkMatchWord.Name = "chkMatchWord"
        Me.chkMatchWord.Size = New System.Drawing.Size(119, 17)
        Me.chkMatchWord.TabIndex = 6
        Me.chkMatchWord.Text = "Match Whole Word"
        Me.chkMatchWord.UseVisualStyleBackColor = True
        '
        'OptionsGroupBox
        '
        Me.OptionsGroupBox.Controls.Add(Me.chkBeginning)
        Me.OptionsGroupBox.Controls.Add(Me.chkMatchCase)
        Me.OptionsGroupBox.Controls.Add(Me.chkMatchWord)
        Me.OptionsGroupBox.Location = New System.Drawing.Point(16, 118)
        Me.OptionsGroupBox.Name = "OptionsGroupBox"
        Me.OptionsGroupBox.Size = New System.Drawing.Size(249, 93)
        Me.OptionsGroupBox.TabIndex = 7
        Me.OptionsGroupBox.TabStop = False
        Me.OptionsGroupBox.Text = "Options"
        '
        'chkBeginning
        '
        Me.chkBeginning.AutoSize = True
        Me.chkBeginning.Location = New System.Drawing.Point(6, 66)
        Me.chkBeginning.Name = "chkBeginning"
        Me.chkBeginning.Size = New System.Drawing.Size(121, 17)
        Me.chkBeginning.TabIndex = 7
        Me.chkBeginning.Text = "Start from Beginning"
        Me.chkBeginning.UseVisualStyleBackColor = True
        '
        'FindReplaceDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(281, 304)
        Me.Controls.Add(Me.OptionsGroupBox)
        Me.Controls.Add(Me.txtReplace)
        Me.Controls.Add(Me.lblReplace)
        Me.Controls.Add(Me.txtFind)
        Me.Controls.Add(Me.lblFind)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(360, 360)
        Me.MinimizeBox = False
        Me.Name = "FindReplaceDialog"
        Me.ShowInTaskbar = False
        Me.Text = "Find / Replace"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.OptionsGroupBox.ResumeLayout(False)
        Me.OptionsGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lblFind As System.Windows.Forms.Label
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents btnReplace As System.Windows.Forms.Button
    Friend WithEvents btnReplaceAll As System.Windows.Forms.Button
    Friend WithEvents txtReplace As System.Windows.Forms.TextBox
    Friend WithEvents lblReplace As System.Windows.Forms.Label
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents chkMatchCase As System.Windows.Forms.CheckBox
    Friend WithEvents chkMatchWord As System.Windows.Forms.CheckBox
    Friend WithEvents OptionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents chkBeginning As System.Windows.Forms.CheckBox

End Class
