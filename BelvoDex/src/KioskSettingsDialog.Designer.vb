<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KioskSettingsDialog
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
        Me.InfotextLabel = New System.Windows.Forms.Label()
        Me.InfotextTextBox = New System.Windows.Forms.TextBox()
        Me.IdleSecondsLabel = New System.Windows.Forms.Label()
        Me.IdleSecondsNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.UseGiftcardCheckBox = New System.Windows.Forms.CheckBox()
        Me.UsePasswordCheckBox = New System.Windows.Forms.CheckBox()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.CloseAutomaticCheckBox = New System.Windows.Forms.CheckBox()
        Me.CloseTimeDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.LogotypeLabel = New System.Windows.Forms.Label()
        Me.SetLogotypeUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ResetLogotypeUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.OKUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorUltraButton = New Infragistics.Win.Misc.UltraButton()
        CType(Me.IdleSecondsNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'InfotextLabel
        '
        Me.InfotextLabel.Location = New System.Drawing.Point(12, 15)
        Me.InfotextLabel.Name = "InfotextLabel"
        Me.InfotextLabel.Size = New System.Drawing.Size(120, 20)
        Me.InfotextLabel.TabIndex = 0
        Me.InfotextLabel.Text = "Infotext:"
        '
        'InfotextTextBox
        '
        Me.InfotextTextBox.Location = New System.Drawing.Point(140, 12)
        Me.InfotextTextBox.Multiline = True
        Me.InfotextTextBox.Name = "InfotextTextBox"
        Me.InfotextTextBox.Size = New System.Drawing.Size(268, 46)
        Me.InfotextTextBox.TabIndex = 1
        '
        'IdleSecondsLabel
        '
        Me.IdleSecondsLabel.Location = New System.Drawing.Point(12, 69)
        Me.IdleSecondsLabel.Name = "IdleSecondsLabel"
        Me.IdleSecondsLabel.Size = New System.Drawing.Size(120, 20)
        Me.IdleSecondsLabel.TabIndex = 2
        Me.IdleSecondsLabel.Text = "Återställ efter (sek):"
        '
        'IdleSecondsNumericUpDown
        '
        Me.IdleSecondsNumericUpDown.Location = New System.Drawing.Point(140, 66)
        Me.IdleSecondsNumericUpDown.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.IdleSecondsNumericUpDown.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.IdleSecondsNumericUpDown.Value = New Decimal(New Integer() {60, 0, 0, 0})
        Me.IdleSecondsNumericUpDown.Name = "IdleSecondsNumericUpDown"
        Me.IdleSecondsNumericUpDown.Size = New System.Drawing.Size(80, 20)
        Me.IdleSecondsNumericUpDown.TabIndex = 3
        '
        'UseGiftcardCheckBox
        '
        Me.UseGiftcardCheckBox.Location = New System.Drawing.Point(140, 94)
        Me.UseGiftcardCheckBox.Name = "UseGiftcardCheckBox"
        Me.UseGiftcardCheckBox.Size = New System.Drawing.Size(268, 17)
        Me.UseGiftcardCheckBox.TabIndex = 4
        Me.UseGiftcardCheckBox.Text = "Betala med presentkort"
        Me.UseGiftcardCheckBox.UseVisualStyleBackColor = True
        '
        'UsePasswordCheckBox
        '
        Me.UsePasswordCheckBox.Location = New System.Drawing.Point(140, 117)
        Me.UsePasswordCheckBox.Name = "UsePasswordCheckBox"
        Me.UsePasswordCheckBox.Size = New System.Drawing.Size(120, 17)
        Me.UsePasswordCheckBox.TabIndex = 5
        Me.UsePasswordCheckBox.Text = "Lösenordsskydd"
        Me.UsePasswordCheckBox.UseVisualStyleBackColor = True
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(268, 115)
        Me.PasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox.Name = "PasswordTextBox"
        Me.PasswordTextBox.Size = New System.Drawing.Size(140, 20)
        Me.PasswordTextBox.TabIndex = 6
        '
        'CloseAutomaticCheckBox
        '
        Me.CloseAutomaticCheckBox.Location = New System.Drawing.Point(140, 142)
        Me.CloseAutomaticCheckBox.Name = "CloseAutomaticCheckBox"
        Me.CloseAutomaticCheckBox.Size = New System.Drawing.Size(120, 17)
        Me.CloseAutomaticCheckBox.TabIndex = 7
        Me.CloseAutomaticCheckBox.Text = "Stäng klockan"
        Me.CloseAutomaticCheckBox.UseVisualStyleBackColor = True
        '
        'CloseTimeDateTimePicker
        '
        Me.CloseTimeDateTimePicker.Location = New System.Drawing.Point(268, 140)
        Me.CloseTimeDateTimePicker.CustomFormat = "HH:mm"
        Me.CloseTimeDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.CloseTimeDateTimePicker.ShowUpDown = True
        Me.CloseTimeDateTimePicker.Name = "CloseTimeDateTimePicker"
        Me.CloseTimeDateTimePicker.Size = New System.Drawing.Size(80, 20)
        Me.CloseTimeDateTimePicker.TabIndex = 8
        '
        'LogotypeLabel
        '
        Me.LogotypeLabel.Location = New System.Drawing.Point(12, 172)
        Me.LogotypeLabel.Name = "LogotypeLabel"
        Me.LogotypeLabel.Size = New System.Drawing.Size(396, 20)
        Me.LogotypeLabel.TabIndex = 9
        Me.LogotypeLabel.Text = ""
        '
        'SetLogotypeUltraButton
        '
        Me.SetLogotypeUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SetLogotypeUltraButton.Location = New System.Drawing.Point(140, 196)
        Me.SetLogotypeUltraButton.Name = "SetLogotypeUltraButton"
        Me.SetLogotypeUltraButton.Size = New System.Drawing.Size(130, 26)
        Me.SetLogotypeUltraButton.TabIndex = 10
        Me.SetLogotypeUltraButton.Text = "Välj logotyp..."
        '
        'ResetLogotypeUltraButton
        '
        Me.ResetLogotypeUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ResetLogotypeUltraButton.Location = New System.Drawing.Point(278, 196)
        Me.ResetLogotypeUltraButton.Name = "ResetLogotypeUltraButton"
        Me.ResetLogotypeUltraButton.Size = New System.Drawing.Size(130, 26)
        Me.ResetLogotypeUltraButton.TabIndex = 11
        Me.ResetLogotypeUltraButton.Text = "Ta bort logotyp"
        '
        'OKUltraButton
        '
        Me.OKUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKUltraButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKUltraButton.Location = New System.Drawing.Point(222, 256)
        Me.OKUltraButton.Name = "OKUltraButton"
        Me.OKUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.OKUltraButton.TabIndex = 12
        Me.OKUltraButton.Text = "OK"
        '
        'ErrorUltraButton
        '
        Me.ErrorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorUltraButton.Location = New System.Drawing.Point(318, 256)
        Me.ErrorUltraButton.Name = "ErrorUltraButton"
        Me.ErrorUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.ErrorUltraButton.TabIndex = 13
        Me.ErrorUltraButton.Text = "Avbryt"
        '
        'KioskSettingsDialog
        '
        Me.AcceptButton = Me.OKUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ErrorUltraButton
        Me.ClientSize = New System.Drawing.Size(420, 300)
        Me.Controls.Add(Me.ErrorUltraButton)
        Me.Controls.Add(Me.OKUltraButton)
        Me.Controls.Add(Me.ResetLogotypeUltraButton)
        Me.Controls.Add(Me.SetLogotypeUltraButton)
        Me.Controls.Add(Me.LogotypeLabel)
        Me.Controls.Add(Me.CloseTimeDateTimePicker)
        Me.Controls.Add(Me.CloseAutomaticCheckBox)
        Me.Controls.Add(Me.PasswordTextBox)
        Me.Controls.Add(Me.UsePasswordCheckBox)
        Me.Controls.Add(Me.UseGiftcardCheckBox)
        Me.Controls.Add(Me.IdleSecondsNumericUpDown)
        Me.Controls.Add(Me.IdleSecondsLabel)
        Me.Controls.Add(Me.InfotextTextBox)
        Me.Controls.Add(Me.InfotextLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KioskSettingsDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Kioskinställningar"
        CType(Me.IdleSecondsNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents InfotextLabel As System.Windows.Forms.Label
    Friend WithEvents InfotextTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IdleSecondsLabel As System.Windows.Forms.Label
    Friend WithEvents IdleSecondsNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents UseGiftcardCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UsePasswordCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CloseAutomaticCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CloseTimeDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents LogotypeLabel As System.Windows.Forms.Label
    Friend WithEvents SetLogotypeUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ResetLogotypeUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OKUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorUltraButton As Infragistics.Win.Misc.UltraButton
End Class
