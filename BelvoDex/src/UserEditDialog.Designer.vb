<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserEditDialog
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
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.PincodeLabel = New System.Windows.Forms.Label()
        Me.PincodeTextBox = New System.Windows.Forms.TextBox()
        Me.UserGroupLabel = New System.Windows.Forms.Label()
        Me.UserGroupComboBox = New System.Windows.Forms.ComboBox()
        Me.PictureLabel = New System.Windows.Forms.Label()
        Me.PictureUltraCombo = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.PictureUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.CompanyFileNameLabel = New System.Windows.Forms.Label()
        Me.CompanyFileNameTextBox = New System.Windows.Forms.TextBox()
        Me.NetsCashierIdLabel = New System.Windows.Forms.Label()
        Me.NetsCashierIdUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.OKUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorUltraButton = New Infragistics.Win.Misc.UltraButton()
        CType(Me.PictureUltraCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NetsCashierIdUltraNumericEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(12, 15)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(130, 20)
        Me.NameLabel.TabIndex = 0
        Me.NameLabel.Text = "Namn:"
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(150, 12)
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(258, 20)
        Me.NameTextBox.TabIndex = 1
        '
        'PincodeLabel
        '
        Me.PincodeLabel.Location = New System.Drawing.Point(12, 41)
        Me.PincodeLabel.Name = "PincodeLabel"
        Me.PincodeLabel.Size = New System.Drawing.Size(130, 20)
        Me.PincodeLabel.TabIndex = 2
        Me.PincodeLabel.Text = "Pinkod:"
        '
        'PincodeTextBox
        '
        Me.PincodeTextBox.Location = New System.Drawing.Point(150, 38)
        Me.PincodeTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PincodeTextBox.Name = "PincodeTextBox"
        Me.PincodeTextBox.Size = New System.Drawing.Size(120, 20)
        Me.PincodeTextBox.TabIndex = 3
        '
        'UserGroupLabel
        '
        Me.UserGroupLabel.Location = New System.Drawing.Point(12, 67)
        Me.UserGroupLabel.Name = "UserGroupLabel"
        Me.UserGroupLabel.Size = New System.Drawing.Size(130, 20)
        Me.UserGroupLabel.TabIndex = 4
        Me.UserGroupLabel.Text = "Behörighet:"
        '
        'UserGroupComboBox
        '
        Me.UserGroupComboBox.Location = New System.Drawing.Point(150, 64)
        Me.UserGroupComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UserGroupComboBox.FormattingEnabled = True
        Me.UserGroupComboBox.Items.AddRange(New Object() {"Ansvarig", "Kassör"})
        Me.UserGroupComboBox.Name = "UserGroupComboBox"
        Me.UserGroupComboBox.Size = New System.Drawing.Size(180, 21)
        Me.UserGroupComboBox.TabIndex = 5
        '
        'PictureLabel
        '
        Me.PictureLabel.Location = New System.Drawing.Point(12, 95)
        Me.PictureLabel.Name = "PictureLabel"
        Me.PictureLabel.Size = New System.Drawing.Size(130, 20)
        Me.PictureLabel.TabIndex = 6
        Me.PictureLabel.Text = "Bild:"
        '
        'PictureUltraCombo
        '
        Me.PictureUltraCombo.Location = New System.Drawing.Point(150, 92)
        Me.PictureUltraCombo.Name = "PictureUltraCombo"
        Me.PictureUltraCombo.Size = New System.Drawing.Size(180, 21)
        Me.PictureUltraCombo.TabIndex = 7
        '
        'PictureUltraButton
        '
        Me.PictureUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureUltraButton.Location = New System.Drawing.Point(340, 84)
        Me.PictureUltraButton.Name = "PictureUltraButton"
        Me.PictureUltraButton.Size = New System.Drawing.Size(68, 48)
        Me.PictureUltraButton.TabIndex = 8
        Me.PictureUltraButton.Text = ""
        '
        'CompanyFileNameLabel
        '
        Me.CompanyFileNameLabel.Location = New System.Drawing.Point(12, 142)
        Me.CompanyFileNameLabel.Name = "CompanyFileNameLabel"
        Me.CompanyFileNameLabel.Size = New System.Drawing.Size(130, 20)
        Me.CompanyFileNameLabel.TabIndex = 9
        Me.CompanyFileNameLabel.Text = "Företagsfil:"
        '
        'CompanyFileNameTextBox
        '
        Me.CompanyFileNameTextBox.Location = New System.Drawing.Point(150, 139)
        Me.CompanyFileNameTextBox.Name = "CompanyFileNameTextBox"
        Me.CompanyFileNameTextBox.Size = New System.Drawing.Size(258, 20)
        Me.CompanyFileNameTextBox.TabIndex = 10
        '
        'NetsCashierIdLabel
        '
        Me.NetsCashierIdLabel.Location = New System.Drawing.Point(12, 168)
        Me.NetsCashierIdLabel.Name = "NetsCashierIdLabel"
        Me.NetsCashierIdLabel.Size = New System.Drawing.Size(130, 20)
        Me.NetsCashierIdLabel.TabIndex = 11
        Me.NetsCashierIdLabel.Text = "Kassörsnummer (Nets):"
        '
        'NetsCashierIdUltraNumericEditor
        '
        Me.NetsCashierIdUltraNumericEditor.Location = New System.Drawing.Point(150, 165)
        Me.NetsCashierIdUltraNumericEditor.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Integer]
        Me.NetsCashierIdUltraNumericEditor.Name = "NetsCashierIdUltraNumericEditor"
        Me.NetsCashierIdUltraNumericEditor.Size = New System.Drawing.Size(120, 20)
        Me.NetsCashierIdUltraNumericEditor.TabIndex = 12
        '
        'OKUltraButton
        '
        Me.OKUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKUltraButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKUltraButton.Location = New System.Drawing.Point(222, 206)
        Me.OKUltraButton.Name = "OKUltraButton"
        Me.OKUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.OKUltraButton.TabIndex = 13
        Me.OKUltraButton.Text = "OK"
        '
        'ErrorUltraButton
        '
        Me.ErrorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorUltraButton.Location = New System.Drawing.Point(318, 206)
        Me.ErrorUltraButton.Name = "ErrorUltraButton"
        Me.ErrorUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.ErrorUltraButton.TabIndex = 14
        Me.ErrorUltraButton.Text = "Avbryt"
        '
        'UserEditDialog
        '
        Me.AcceptButton = Me.OKUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ErrorUltraButton
        Me.ClientSize = New System.Drawing.Size(420, 250)
        Me.Controls.Add(Me.ErrorUltraButton)
        Me.Controls.Add(Me.OKUltraButton)
        Me.Controls.Add(Me.NetsCashierIdUltraNumericEditor)
        Me.Controls.Add(Me.NetsCashierIdLabel)
        Me.Controls.Add(Me.CompanyFileNameTextBox)
        Me.Controls.Add(Me.CompanyFileNameLabel)
        Me.Controls.Add(Me.PictureUltraButton)
        Me.Controls.Add(Me.PictureUltraCombo)
        Me.Controls.Add(Me.PictureLabel)
        Me.Controls.Add(Me.UserGroupComboBox)
        Me.Controls.Add(Me.UserGroupLabel)
        Me.Controls.Add(Me.PincodeTextBox)
        Me.Controls.Add(Me.PincodeLabel)
        Me.Controls.Add(Me.NameTextBox)
        Me.Controls.Add(Me.NameLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UserEditDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Användare"
        CType(Me.PictureUltraCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NetsCashierIdUltraNumericEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PincodeLabel As System.Windows.Forms.Label
    Friend WithEvents PincodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UserGroupLabel As System.Windows.Forms.Label
    Friend WithEvents UserGroupComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PictureLabel As System.Windows.Forms.Label
    Friend WithEvents PictureUltraCombo As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents PictureUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CompanyFileNameLabel As System.Windows.Forms.Label
    Friend WithEvents CompanyFileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NetsCashierIdLabel As System.Windows.Forms.Label
    Friend WithEvents NetsCashierIdUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents OKUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorUltraButton As Infragistics.Win.Misc.UltraButton
End Class
