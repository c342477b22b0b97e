<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SparakvittotGuideDialog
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
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.AccountLabel = New System.Windows.Forms.Label()
        Me.AccountTextBox = New System.Windows.Forms.TextBox()
        Me.SendUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.LaterUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'InfoLabel
        '
        Me.InfoLabel.Location = New System.Drawing.Point(12, 12)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(356, 30)
        Me.InfoLabel.TabIndex = 0
        Me.InfoLabel.Text = "Kvittot skickas digitalt till kundens konto hos Spara kvittot."
        '
        'AccountLabel
        '
        Me.AccountLabel.Location = New System.Drawing.Point(12, 51)
        Me.AccountLabel.Name = "AccountLabel"
        Me.AccountLabel.Size = New System.Drawing.Size(110, 20)
        Me.AccountLabel.TabIndex = 1
        Me.AccountLabel.Text = "Kundens konto:"
        '
        'AccountTextBox
        '
        Me.AccountTextBox.Location = New System.Drawing.Point(130, 48)
        Me.AccountTextBox.Name = "AccountTextBox"
        Me.AccountTextBox.Size = New System.Drawing.Size(238, 20)
        Me.AccountTextBox.TabIndex = 2
        '
        'SendUltraButton
        '
        Me.SendUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SendUltraButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.SendUltraButton.Location = New System.Drawing.Point(12, 106)
        Me.SendUltraButton.Name = "SendUltraButton"
        Me.SendUltraButton.Size = New System.Drawing.Size(110, 32)
        Me.SendUltraButton.TabIndex = 3
        Me.SendUltraButton.Text = "Skicka"
        '
        'LaterUltraButton
        '
        Me.LaterUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LaterUltraButton.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.LaterUltraButton.Location = New System.Drawing.Point(130, 106)
        Me.LaterUltraButton.Name = "LaterUltraButton"
        Me.LaterUltraButton.Size = New System.Drawing.Size(110, 32)
        Me.LaterUltraButton.TabIndex = 4
        Me.LaterUltraButton.Text = "Skicka senare"
        '
        'ErrorUltraButton
        '
        Me.ErrorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorUltraButton.Location = New System.Drawing.Point(278, 106)
        Me.ErrorUltraButton.Name = "ErrorUltraButton"
        Me.ErrorUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.ErrorUltraButton.TabIndex = 5
        Me.ErrorUltraButton.Text = "Avbryt"
        '
        'SparakvittotGuideDialog
        '
        Me.AcceptButton = Me.SendUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ErrorUltraButton
        Me.ClientSize = New System.Drawing.Size(380, 150)
        Me.Controls.Add(Me.ErrorUltraButton)
        Me.Controls.Add(Me.LaterUltraButton)
        Me.Controls.Add(Me.SendUltraButton)
        Me.Controls.Add(Me.AccountTextBox)
        Me.Controls.Add(Me.AccountLabel)
        Me.Controls.Add(Me.InfoLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SparakvittotGuideDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Spara kvittot"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents AccountLabel As System.Windows.Forms.Label
    Friend WithEvents AccountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SendUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LaterUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorUltraButton As Infragistics.Win.Misc.UltraButton
End Class
