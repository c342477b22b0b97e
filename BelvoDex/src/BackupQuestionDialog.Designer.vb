<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BackupQuestionDialog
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
        Me.AskCheckBox = New System.Windows.Forms.CheckBox()
        Me.YesUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.NoUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'TextLabel
        '
        Me.TextLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabel.Location = New System.Drawing.Point(12, 12)
        Me.TextLabel.Name = "TextLabel"
        Me.TextLabel.Size = New System.Drawing.Size(336, 40)
        Me.TextLabel.TabIndex = 0
        Me.TextLabel.Text = "Vill du göra en säkerhetskopia av databasen nu?"
        '
        'AskCheckBox
        '
        Me.AskCheckBox.Location = New System.Drawing.Point(12, 60)
        Me.AskCheckBox.Name = "AskCheckBox"
        Me.AskCheckBox.Size = New System.Drawing.Size(336, 17)
        Me.AskCheckBox.TabIndex = 1
        Me.AskCheckBox.Text = "Fråga om säkerhetskopiering när kassan stängs"
        Me.AskCheckBox.UseVisualStyleBackColor = True
        '
        'YesUltraButton
        '
        Me.YesUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.YesUltraButton.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.YesUltraButton.Location = New System.Drawing.Point(162, 87)
        Me.YesUltraButton.Name = "YesUltraButton"
        Me.YesUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.YesUltraButton.TabIndex = 2
        Me.YesUltraButton.Text = "Ja"
        '
        'NoUltraButton
        '
        Me.NoUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoUltraButton.DialogResult = System.Windows.Forms.DialogResult.No
        Me.NoUltraButton.Location = New System.Drawing.Point(258, 87)
        Me.NoUltraButton.Name = "NoUltraButton"
        Me.NoUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.NoUltraButton.TabIndex = 3
        Me.NoUltraButton.Text = "Nej"
        '
        'BackupQuestionDialog
        '
        Me.AcceptButton = Me.YesUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.NoUltraButton
        Me.ClientSize = New System.Drawing.Size(360, 131)
        Me.Controls.Add(Me.NoUltraButton)
        Me.Controls.Add(Me.YesUltraButton)
        Me.Controls.Add(Me.AskCheckBox)
        Me.Controls.Add(Me.TextLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BackupQuestionDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Säkerhetskopiering"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextLabel As System.Windows.Forms.Label
    Friend WithEvents AskCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents YesUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents NoUltraButton As Infragistics.Win.Misc.UltraButton
End Class
