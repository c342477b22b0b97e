<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EuroSettingsDialog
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
        Me.ExchangeLabel = New System.Windows.Forms.Label()
        Me.ExchangeUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.ProfitLabel = New System.Windows.Forms.Label()
        Me.ProfitUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.OKUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorUltraButton = New Infragistics.Win.Misc.UltraButton()
        CType(Me.ExchangeUltraNumericEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProfitUltraNumericEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ExchangeLabel
        '
        Me.ExchangeLabel.Location = New System.Drawing.Point(12, 15)
        Me.ExchangeLabel.Name = "ExchangeLabel"
        Me.ExchangeLabel.Size = New System.Drawing.Size(140, 20)
        Me.ExchangeLabel.TabIndex = 0
        Me.ExchangeLabel.Text = "Växelkurs (SEK för 1 EUR):"
        '
        'ExchangeUltraNumericEditor
        '
        Me.ExchangeUltraNumericEditor.Location = New System.Drawing.Point(160, 12)
        Me.ExchangeUltraNumericEditor.Name = "ExchangeUltraNumericEditor"
        Me.ExchangeUltraNumericEditor.Size = New System.Drawing.Size(128, 20)
        Me.ExchangeUltraNumericEditor.TabIndex = 1
        '
        'ProfitLabel
        '
        Me.ProfitLabel.Location = New System.Drawing.Point(12, 41)
        Me.ProfitLabel.Name = "ProfitLabel"
        Me.ProfitLabel.Size = New System.Drawing.Size(140, 20)
        Me.ProfitLabel.TabIndex = 2
        Me.ProfitLabel.Text = "Påslag (%):"
        '
        'ProfitUltraNumericEditor
        '
        Me.ProfitUltraNumericEditor.Location = New System.Drawing.Point(160, 38)
        Me.ProfitUltraNumericEditor.Name = "ProfitUltraNumericEditor"
        Me.ProfitUltraNumericEditor.Size = New System.Drawing.Size(128, 20)
        Me.ProfitUltraNumericEditor.TabIndex = 3
        '
        'OKUltraButton
        '
        Me.OKUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKUltraButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKUltraButton.Location = New System.Drawing.Point(102, 77)
        Me.OKUltraButton.Name = "OKUltraButton"
        Me.OKUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.OKUltraButton.TabIndex = 4
        Me.OKUltraButton.Text = "OK"
        '
        'ErrorUltraButton
        '
        Me.ErrorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorUltraButton.Location = New System.Drawing.Point(198, 77)
        Me.ErrorUltraButton.Name = "ErrorUltraButton"
        Me.ErrorUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.ErrorUltraButton.TabIndex = 5
        Me.ErrorUltraButton.Text = "Avbryt"
        '
        'EuroSettingsDialog
        '
        Me.AcceptButton = Me.OKUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ErrorUltraButton
        Me.ClientSize = New System.Drawing.Size(300, 121)
        Me.Controls.Add(Me.ErrorUltraButton)
        Me.Controls.Add(Me.OKUltraButton)
        Me.Controls.Add(Me.ProfitUltraNumericEditor)
        Me.Controls.Add(Me.ProfitLabel)
        Me.Controls.Add(Me.ExchangeUltraNumericEditor)
        Me.Controls.Add(Me.ExchangeLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EuroSettingsDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Euro"
        CType(Me.ExchangeUltraNumericEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProfitUltraNumericEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ExchangeLabel As System.Windows.Forms.Label
    Friend WithEvents ExchangeUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents ProfitLabel As System.Windows.Forms.Label
    Friend WithEvents ProfitUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents OKUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorUltraButton As Infragistics.Win.Misc.UltraButton
End Class
