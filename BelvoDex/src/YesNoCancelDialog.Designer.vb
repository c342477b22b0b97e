<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class YesNoCancelDialog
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
        Me.TextLabel = New System.Windows.Forms.Label()
        Me.YesUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.NoUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'TextLabel
        '
        Me.TextLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabel.Location = New System.Drawing.Point(12, 12)
        Me.TextLabel.Name = "TextLabel"
        Me.TextLabel.Size = New System.Drawing.Size(360, 78)
        Me.TextLabel.TabIndex = 0
        Me.TextLabel.Text = ""
        '
        'YesUltraButton
        '
        Me.YesUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.YesUltraButton.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.YesUltraButton.Location = New System.Drawing.Point(90, 97)
        Me.YesUltraButton.Name = "YesUltraButton"
        Me.YesUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.YesUltraButton.TabIndex = 1
        Me.YesUltraButton.Text = "Ja"
        '
        'NoUltraButton
        '
        Me.NoUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoUltraButton.DialogResult = System.Windows.Forms.DialogResult.No
        Me.NoUltraButton.Location = New System.Drawing.Point(186, 97)
        Me.NoUltraButton.Name = "NoUltraButton"
        Me.NoUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.NoUltraButton.TabIndex = 2
        Me.NoUltraButton.Text = "Nej"
        '
        'ErrorUltraButton
        '
        Me.ErrorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorUltraButton.Location = New System.Drawing.Point(282, 97)
        Me.ErrorUltraButton.Name = "ErrorUltraButton"
        Me.ErrorUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.ErrorUltraButton.TabIndex = 3
        Me.ErrorUltraButton.Text = "Avbryt"
        '
        'YesNoCancelDialog
        '
        Me.AcceptButton = Me.YesUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ErrorUltraButton
        Me.ClientSize = New System.Drawing.Size(384, 141)
        Me.Controls.Add(Me.ErrorUltraButton)
        Me.Controls.Add(Me.NoUltraButton)
        Me.Controls.Add(Me.YesUltraButton)
        Me.Controls.Add(Me.TextLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "YesNoCancelDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Fråga"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextLabel As System.Windows.Forms.Label
    Friend WithEvents YesUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents NoUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorUltraButton As Infragistics.Win.Misc.UltraButton
End Class
