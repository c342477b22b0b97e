<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BackupGuideDialog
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
        Me.FolderTextBox = New System.Windows.Forms.TextBox()
        Me.BrowseUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.BackupUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.CloseUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.RestoreUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'InfoLabel
        '
        Me.InfoLabel.Location = New System.Drawing.Point(12, 12)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(416, 40)
        Me.InfoLabel.TabIndex = 0
        Me.InfoLabel.Text = "Säkerhetskopian av företagets databas sparas som en zip-fil i mappen nedan, eller återställs från en sådan fil."
        '
        'FolderTextBox
        '
        Me.FolderTextBox.Location = New System.Drawing.Point(12, 58)
        Me.FolderTextBox.Name = "FolderTextBox"
        Me.FolderTextBox.Size = New System.Drawing.Size(330, 20)
        Me.FolderTextBox.TabIndex = 1
        '
        'BrowseUltraButton
        '
        Me.BrowseUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseUltraButton.Location = New System.Drawing.Point(348, 56)
        Me.BrowseUltraButton.Name = "BrowseUltraButton"
        Me.BrowseUltraButton.Size = New System.Drawing.Size(80, 24)
        Me.BrowseUltraButton.TabIndex = 2
        Me.BrowseUltraButton.Text = "Bläddra..."
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(12, 88)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(416, 20)
        Me.StatusLabel.TabIndex = 3
        Me.StatusLabel.Text = ""
        '
        'BackupUltraButton
        '
        Me.BackupUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BackupUltraButton.Location = New System.Drawing.Point(218, 116)
        Me.BackupUltraButton.Name = "BackupUltraButton"
        Me.BackupUltraButton.Size = New System.Drawing.Size(114, 32)
        Me.BackupUltraButton.TabIndex = 4
        Me.BackupUltraButton.Text = "Säkerhetskopiera"
        '
        'CloseUltraButton
        '
        Me.CloseUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseUltraButton.Location = New System.Drawing.Point(338, 116)
        Me.CloseUltraButton.Name = "CloseUltraButton"
        Me.CloseUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.CloseUltraButton.TabIndex = 5
        Me.CloseUltraButton.Text = "Stäng"
        '
        'RestoreUltraButton
        '
        Me.RestoreUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RestoreUltraButton.Location = New System.Drawing.Point(12, 116)
        Me.RestoreUltraButton.Name = "RestoreUltraButton"
        Me.RestoreUltraButton.Size = New System.Drawing.Size(114, 32)
        Me.RestoreUltraButton.TabIndex = 6
        Me.RestoreUltraButton.Text = "Återställ..."
        '
        'BackupGuideDialog
        '
        Me.AcceptButton = Me.BackupUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseUltraButton
        Me.ClientSize = New System.Drawing.Size(440, 160)
        Me.Controls.Add(Me.RestoreUltraButton)
        Me.Controls.Add(Me.CloseUltraButton)
        Me.Controls.Add(Me.BackupUltraButton)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.BrowseUltraButton)
        Me.Controls.Add(Me.FolderTextBox)
        Me.Controls.Add(Me.InfoLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BackupGuideDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Säkerhetskopiering"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents FolderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents BackupUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CloseUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents RestoreUltraButton As Infragistics.Win.Misc.UltraButton
End Class
