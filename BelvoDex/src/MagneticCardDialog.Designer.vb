<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MagneticCardDialog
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
        Me.CardLabel = New System.Windows.Forms.Label()
        Me.CardTextBox = New System.Windows.Forms.TextBox()
        Me.AmountLabel = New System.Windows.Forms.Label()
        Me.AmountUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.OKUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorUltraButton = New Infragistics.Win.Misc.UltraButton()
        CType(Me.AmountUltraNumericEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CardLabel
        '
        Me.CardLabel.Location = New System.Drawing.Point(12, 15)
        Me.CardLabel.Name = "CardLabel"
        Me.CardLabel.Size = New System.Drawing.Size(100, 20)
        Me.CardLabel.TabIndex = 0
        Me.CardLabel.Text = "Kortnummer:"
        '
        'CardTextBox
        '
        Me.CardTextBox.Location = New System.Drawing.Point(120, 12)
        Me.CardTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.CardTextBox.Name = "CardTextBox"
        Me.CardTextBox.Size = New System.Drawing.Size(228, 20)
        Me.CardTextBox.TabIndex = 1
        '
        'AmountLabel
        '
        Me.AmountLabel.Location = New System.Drawing.Point(12, 41)
        Me.AmountLabel.Name = "AmountLabel"
        Me.AmountLabel.Size = New System.Drawing.Size(100, 20)
        Me.AmountLabel.TabIndex = 2
        Me.AmountLabel.Text = "Belopp:"
        '
        'AmountUltraNumericEditor
        '
        Me.AmountUltraNumericEditor.Location = New System.Drawing.Point(120, 38)
        Me.AmountUltraNumericEditor.Name = "AmountUltraNumericEditor"
        Me.AmountUltraNumericEditor.Size = New System.Drawing.Size(140, 20)
        Me.AmountUltraNumericEditor.TabIndex = 3
        '
        'OKUltraButton
        '
        Me.OKUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKUltraButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKUltraButton.Location = New System.Drawing.Point(162, 77)
        Me.OKUltraButton.Name = "OKUltraButton"
        Me.OKUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.OKUltraButton.TabIndex = 4
        Me.OKUltraButton.Text = "OK"
        '
        'ErrorUltraButton
        '
        Me.ErrorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorUltraButton.Location = New System.Drawing.Point(258, 77)
        Me.ErrorUltraButton.Name = "ErrorUltraButton"
        Me.ErrorUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.ErrorUltraButton.TabIndex = 5
        Me.ErrorUltraButton.Text = "Avbryt"
        '
        'MagneticCardDialog
        '
        Me.AcceptButton = Me.OKUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ErrorUltraButton
        Me.ClientSize = New System.Drawing.Size(360, 121)
        Me.Controls.Add(Me.ErrorUltraButton)
        Me.Controls.Add(Me.OKUltraButton)
        Me.Controls.Add(Me.AmountUltraNumericEditor)
        Me.Controls.Add(Me.AmountLabel)
        Me.Controls.Add(Me.CardTextBox)
        Me.Controls.Add(Me.CardLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MagneticCardDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Presentkort"
        CType(Me.AmountUltraNumericEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CardLabel As System.Windows.Forms.Label
    Friend WithEvents CardTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AmountLabel As System.Windows.Forms.Label
    Friend WithEvents AmountUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents OKUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorUltraButton As Infragistics.Win.Misc.UltraButton
End Class
