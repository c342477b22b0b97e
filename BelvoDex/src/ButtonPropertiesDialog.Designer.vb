<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ButtonPropertiesDialog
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
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.CaptionTextBox = New System.Windows.Forms.TextBox()
        Me.FontUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ForeColorUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.BackColorUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.OKUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Location = New System.Drawing.Point(12, 15)
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.Size = New System.Drawing.Size(80, 20)
        Me.CaptionLabel.TabIndex = 0
        Me.CaptionLabel.Text = "Text:"
        '
        'CaptionTextBox
        '
        Me.CaptionTextBox.Location = New System.Drawing.Point(100, 12)
        Me.CaptionTextBox.Name = "CaptionTextBox"
        Me.CaptionTextBox.Size = New System.Drawing.Size(248, 20)
        Me.CaptionTextBox.TabIndex = 1
        '
        'FontUltraButton
        '
        Me.FontUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FontUltraButton.Location = New System.Drawing.Point(100, 42)
        Me.FontUltraButton.Name = "FontUltraButton"
        Me.FontUltraButton.Size = New System.Drawing.Size(120, 26)
        Me.FontUltraButton.TabIndex = 2
        Me.FontUltraButton.Text = "Teckensnitt..."
        '
        'ForeColorUltraButton
        '
        Me.ForeColorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ForeColorUltraButton.Location = New System.Drawing.Point(100, 74)
        Me.ForeColorUltraButton.Name = "ForeColorUltraButton"
        Me.ForeColorUltraButton.Size = New System.Drawing.Size(120, 26)
        Me.ForeColorUltraButton.TabIndex = 3
        Me.ForeColorUltraButton.Text = "Textfärg..."
        '
        'BackColorUltraButton
        '
        Me.BackColorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BackColorUltraButton.Location = New System.Drawing.Point(228, 74)
        Me.BackColorUltraButton.Name = "BackColorUltraButton"
        Me.BackColorUltraButton.Size = New System.Drawing.Size(120, 26)
        Me.BackColorUltraButton.TabIndex = 4
        Me.BackColorUltraButton.Text = "Bakgrund..."
        '
        'OKUltraButton
        '
        Me.OKUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKUltraButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKUltraButton.Location = New System.Drawing.Point(162, 116)
        Me.OKUltraButton.Name = "OKUltraButton"
        Me.OKUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.OKUltraButton.TabIndex = 5
        Me.OKUltraButton.Text = "OK"
        '
        'ErrorUltraButton
        '
        Me.ErrorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorUltraButton.Location = New System.Drawing.Point(258, 116)
        Me.ErrorUltraButton.Name = "ErrorUltraButton"
        Me.ErrorUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.ErrorUltraButton.TabIndex = 6
        Me.ErrorUltraButton.Text = "Avbryt"
        '
        'ButtonPropertiesDialog
        '
        Me.AcceptButton = Me.OKUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ErrorUltraButton
        Me.ClientSize = New System.Drawing.Size(360, 160)
        Me.Controls.Add(Me.ErrorUltraButton)
        Me.Controls.Add(Me.OKUltraButton)
        Me.Controls.Add(Me.BackColorUltraButton)
        Me.Controls.Add(Me.ForeColorUltraButton)
        Me.Controls.Add(Me.FontUltraButton)
        Me.Controls.Add(Me.CaptionTextBox)
        Me.Controls.Add(Me.CaptionLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ButtonPropertiesDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Knappens egenskaper"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FontUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ForeColorUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BackColorUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OKUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorUltraButton As Infragistics.Win.Misc.UltraButton
End Class
