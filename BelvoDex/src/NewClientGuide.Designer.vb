<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class NewClientGuide
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.ServerPanel = New System.Windows.Forms.Panel()
        Me.CreateButton = New System.Windows.Forms.Button()
        Me.CancelDialogButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'InfoLabel
        '
        Me.InfoLabel.Location = New System.Drawing.Point(12, 9)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(560, 36)
        Me.InfoLabel.Text = "Öppna ett befintligt företag eller skapa ett nytt."
        '
        'OpenButton
        '
        Me.OpenButton.Location = New System.Drawing.Point(12, 48)
        Me.OpenButton.Name = "OpenButton"
        Me.OpenButton.Size = New System.Drawing.Size(160, 28)
        Me.OpenButton.Text = "Öppna företag..."
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(12, 92)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(160, 20)
        Me.NameLabel.Text = "Nytt företag, namn:"
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(178, 89)
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(394, 20)
        '
        'ServerPanel
        '
        Me.ServerPanel.Location = New System.Drawing.Point(12, 118)
        Me.ServerPanel.Name = "ServerPanel"
        Me.ServerPanel.Size = New System.Drawing.Size(560, 260)
        '
        'CreateButton
        '
        Me.CreateButton.Location = New System.Drawing.Point(332, 388)
        Me.CreateButton.Name = "CreateButton"
        Me.CreateButton.Size = New System.Drawing.Size(120, 28)
        Me.CreateButton.Text = "Skapa företag"
        '
        'CancelDialogButton
        '
        Me.CancelDialogButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelDialogButton.Location = New System.Drawing.Point(458, 388)
        Me.CancelDialogButton.Name = "CancelDialogButton"
        Me.CancelDialogButton.Size = New System.Drawing.Size(114, 28)
        Me.CancelDialogButton.Text = "Avbryt"
        '
        'NewClientGuide
        '
        Me.AcceptButton = Me.CreateButton
        Me.CancelButton = Me.CancelDialogButton
        Me.ClientSize = New System.Drawing.Size(584, 428)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.OpenButton)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.NameTextBox)
        Me.Controls.Add(Me.ServerPanel)
        Me.Controls.Add(Me.CreateButton)
        Me.Controls.Add(Me.CancelDialogButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewClientGuide"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Företag"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents OpenButton As System.Windows.Forms.Button
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ServerPanel As System.Windows.Forms.Panel
    Friend WithEvents CreateButton As System.Windows.Forms.Button
    Friend WithEvents CancelDialogButton As System.Windows.Forms.Button
End Class
