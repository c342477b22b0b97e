<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ActivationGuideDialog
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
        Me.CodeLabel = New System.Windows.Forms.Label()
        Me.CodeTextBox = New System.Windows.Forms.TextBox()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.PhoneLabel = New System.Windows.Forms.Label()
        Me.PhoneTextBox = New System.Windows.Forms.TextBox()
        Me.CityLabel = New System.Windows.Forms.Label()
        Me.CityTextBox = New System.Windows.Forms.TextBox()
        Me.EmailLabel = New System.Windows.Forms.Label()
        Me.EmailTextBox = New System.Windows.Forms.TextBox()
        Me.ContactMeCheckBox = New System.Windows.Forms.CheckBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.ActivateButton = New System.Windows.Forms.Button()
        Me.CancelDialogButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'InfoLabel
        '
        Me.InfoLabel.Location = New System.Drawing.Point(16, 12)
        Me.InfoLabel.Size = New System.Drawing.Size(428, 36)
        Me.InfoLabel.Text = "Ange licenskoden och dina uppgifter för att aktivera BelvoDex Kassa på den här datorn."
        '
        'CodeLabel
        '
        Me.CodeLabel.Location = New System.Drawing.Point(16, 59)
        Me.CodeLabel.Size = New System.Drawing.Size(120, 20)
        Me.CodeLabel.Text = "Licenskod"
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Location = New System.Drawing.Point(140, 56)
        Me.CodeTextBox.Size = New System.Drawing.Size(300, 20)
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(16, 89)
        Me.NameLabel.Size = New System.Drawing.Size(120, 20)
        Me.NameLabel.Text = "Namn"
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(140, 86)
        Me.NameTextBox.Size = New System.Drawing.Size(300, 20)
        '
        'PhoneLabel
        '
        Me.PhoneLabel.Location = New System.Drawing.Point(16, 119)
        Me.PhoneLabel.Size = New System.Drawing.Size(120, 20)
        Me.PhoneLabel.Text = "Telefon"
        '
        'PhoneTextBox
        '
        Me.PhoneTextBox.Location = New System.Drawing.Point(140, 116)
        Me.PhoneTextBox.Size = New System.Drawing.Size(300, 20)
        '
        'CityLabel
        '
        Me.CityLabel.Location = New System.Drawing.Point(16, 149)
        Me.CityLabel.Size = New System.Drawing.Size(120, 20)
        Me.CityLabel.Text = "Ort"
        '
        'CityTextBox
        '
        Me.CityTextBox.Location = New System.Drawing.Point(140, 146)
        Me.CityTextBox.Size = New System.Drawing.Size(300, 20)
        '
        'EmailLabel
        '
        Me.EmailLabel.Location = New System.Drawing.Point(16, 179)
        Me.EmailLabel.Size = New System.Drawing.Size(120, 20)
        Me.EmailLabel.Text = "E-post"
        '
        'EmailTextBox
        '
        Me.EmailTextBox.Location = New System.Drawing.Point(140, 176)
        Me.EmailTextBox.Size = New System.Drawing.Size(300, 20)
        '
        'ContactMeCheckBox
        '
        Me.ContactMeCheckBox.Location = New System.Drawing.Point(140, 206)
        Me.ContactMeCheckBox.Size = New System.Drawing.Size(300, 22)
        Me.ContactMeCheckBox.Text = "Kontakta mig"
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(16, 234)
        Me.StatusLabel.Size = New System.Drawing.Size(428, 36)
        Me.StatusLabel.ForeColor = System.Drawing.Color.Firebrick
        '
        'ActivateButton
        '
        Me.ActivateButton.Location = New System.Drawing.Point(234, 276)
        Me.ActivateButton.Size = New System.Drawing.Size(100, 28)
        Me.ActivateButton.Text = "Aktivera"
        '
        'CancelDialogButton
        '
        Me.CancelDialogButton.Location = New System.Drawing.Point(340, 276)
        Me.CancelDialogButton.Size = New System.Drawing.Size(100, 28)
        Me.CancelDialogButton.Text = "Avbryt"
        Me.CancelDialogButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'ActivationGuideDialog
        '
        Me.ClientSize = New System.Drawing.Size(460, 316)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.CodeLabel)
        Me.Controls.Add(Me.CodeTextBox)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.NameTextBox)
        Me.Controls.Add(Me.PhoneLabel)
        Me.Controls.Add(Me.PhoneTextBox)
        Me.Controls.Add(Me.CityLabel)
        Me.Controls.Add(Me.CityTextBox)
        Me.Controls.Add(Me.EmailLabel)
        Me.Controls.Add(Me.EmailTextBox)
        Me.Controls.Add(Me.ContactMeCheckBox)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.ActivateButton)
        Me.Controls.Add(Me.CancelDialogButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AcceptButton = Me.ActivateButton
        Me.CancelButton = Me.CancelDialogButton
        Me.Name = "ActivationGuideDialog"
        Me.Text = "Aktivera licens"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PhoneLabel As System.Windows.Forms.Label
    Friend WithEvents PhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CityLabel As System.Windows.Forms.Label
    Friend WithEvents CityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailLabel As System.Windows.Forms.Label
    Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ContactMeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents ActivateButton As System.Windows.Forms.Button
    Friend WithEvents CancelDialogButton As System.Windows.Forms.Button
End Class
