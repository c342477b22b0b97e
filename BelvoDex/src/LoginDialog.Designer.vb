<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LoginDialog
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
        Me.UserLabel = New System.Windows.Forms.Label()
        Me.UserComboBox = New System.Windows.Forms.ComboBox()
        Me.PinLabel = New System.Windows.Forms.Label()
        Me.PinTextBox = New System.Windows.Forms.TextBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.OKDialogButton = New System.Windows.Forms.Button()
        Me.CancelDialogButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'UserLabel
        '
        Me.UserLabel.Location = New System.Drawing.Point(16, 19)
        Me.UserLabel.Size = New System.Drawing.Size(100, 20)
        Me.UserLabel.Text = "Användare"
        '
        'UserComboBox
        '
        Me.UserComboBox.Location = New System.Drawing.Point(120, 16)
        Me.UserComboBox.Size = New System.Drawing.Size(224, 20)
        Me.UserComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'PinLabel
        '
        Me.PinLabel.Location = New System.Drawing.Point(16, 53)
        Me.PinLabel.Size = New System.Drawing.Size(100, 20)
        Me.PinLabel.Text = "Pinkod"
        '
        'PinTextBox
        '
        Me.PinTextBox.Location = New System.Drawing.Point(120, 50)
        Me.PinTextBox.Size = New System.Drawing.Size(224, 20)
        Me.PinTextBox.UseSystemPasswordChar = True
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(16, 82)
        Me.StatusLabel.Size = New System.Drawing.Size(328, 36)
        Me.StatusLabel.ForeColor = System.Drawing.Color.Firebrick
        '
        'OKDialogButton
        '
        Me.OKDialogButton.Location = New System.Drawing.Point(138, 128)
        Me.OKDialogButton.Size = New System.Drawing.Size(100, 28)
        Me.OKDialogButton.Text = "OK"
        '
        'CancelDialogButton
        '
        Me.CancelDialogButton.Location = New System.Drawing.Point(244, 128)
        Me.CancelDialogButton.Size = New System.Drawing.Size(100, 28)
        Me.CancelDialogButton.Text = "Avbryt"
        Me.CancelDialogButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'LoginDialog
        '
        Me.ClientSize = New System.Drawing.Size(360, 170)
        Me.Controls.Add(Me.UserLabel)
        Me.Controls.Add(Me.UserComboBox)
        Me.Controls.Add(Me.PinLabel)
        Me.Controls.Add(Me.PinTextBox)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.OKDialogButton)
        Me.Controls.Add(Me.CancelDialogButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AcceptButton = Me.OKDialogButton
        Me.CancelButton = Me.CancelDialogButton
        Me.Name = "LoginDialog"
        Me.Text = "Logga in"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents UserLabel As System.Windows.Forms.Label
    Friend WithEvents UserComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PinLabel As System.Windows.Forms.Label
    Friend WithEvents PinTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents OKDialogButton As System.Windows.Forms.Button
    Friend WithEvents CancelDialogButton As System.Windows.Forms.Button
End Class
