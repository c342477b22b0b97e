<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OpenCashDrawerAdvancedDialog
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
        Me.ComPortLabel = New System.Windows.Forms.Label()
        Me.ComPortComboBox = New System.Windows.Forms.ComboBox()
        Me.AlwaysOpenCheckBox = New System.Windows.Forms.CheckBox()
        Me.OKUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'ComPortLabel
        '
        Me.ComPortLabel.Location = New System.Drawing.Point(12, 15)
        Me.ComPortLabel.Name = "ComPortLabel"
        Me.ComPortLabel.Size = New System.Drawing.Size(110, 20)
        Me.ComPortLabel.TabIndex = 0
        Me.ComPortLabel.Text = "Port:"
        '
        'ComPortComboBox
        '
        Me.ComPortComboBox.Location = New System.Drawing.Point(130, 12)
        Me.ComPortComboBox.Name = "ComPortComboBox"
        Me.ComPortComboBox.Size = New System.Drawing.Size(120, 21)
        Me.ComPortComboBox.TabIndex = 1
        '
        'AlwaysOpenCheckBox
        '
        Me.AlwaysOpenCheckBox.Location = New System.Drawing.Point(130, 41)
        Me.AlwaysOpenCheckBox.Name = "AlwaysOpenCheckBox"
        Me.AlwaysOpenCheckBox.Size = New System.Drawing.Size(180, 17)
        Me.AlwaysOpenCheckBox.TabIndex = 2
        Me.AlwaysOpenCheckBox.Text = "Öppna alltid kassalådan"
        Me.AlwaysOpenCheckBox.UseVisualStyleBackColor = True
        '
        'OKUltraButton
        '
        Me.OKUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKUltraButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKUltraButton.Location = New System.Drawing.Point(122, 67)
        Me.OKUltraButton.Name = "OKUltraButton"
        Me.OKUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.OKUltraButton.TabIndex = 3
        Me.OKUltraButton.Text = "OK"
        '
        'ErrorUltraButton
        '
        Me.ErrorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorUltraButton.Location = New System.Drawing.Point(218, 67)
        Me.ErrorUltraButton.Name = "ErrorUltraButton"
        Me.ErrorUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.ErrorUltraButton.TabIndex = 4
        Me.ErrorUltraButton.Text = "Avbryt"
        '
        'OpenCashDrawerAdvancedDialog
        '
        Me.AcceptButton = Me.OKUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ErrorUltraButton
        Me.ClientSize = New System.Drawing.Size(320, 111)
        Me.Controls.Add(Me.ErrorUltraButton)
        Me.Controls.Add(Me.OKUltraButton)
        Me.Controls.Add(Me.AlwaysOpenCheckBox)
        Me.Controls.Add(Me.ComPortComboBox)
        Me.Controls.Add(Me.ComPortLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OpenCashDrawerAdvancedDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Kassalåda"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ComPortLabel As System.Windows.Forms.Label
    Friend WithEvents ComPortComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents AlwaysOpenCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OKUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorUltraButton As Infragistics.Win.Misc.UltraButton
End Class
