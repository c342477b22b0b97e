<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SveaEkonomiUserControl
    Inherits BelvoDex.SettingsUserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.MerchantIdLabel = New System.Windows.Forms.Label()
        Me.MerchantId = New System.Windows.Forms.TextBox()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.Password = New System.Windows.Forms.TextBox()
        Me.AccountNumberLabel = New System.Windows.Forms.Label()
        Me.AccountNumberUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        CType(Me.AccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MerchantIdLabel
        '
        Me.MerchantIdLabel.AutoSize = True
        Me.MerchantIdLabel.Location = New System.Drawing.Point(12, 15)
        Me.MerchantIdLabel.Text = "Butiks-id (merchant id)"
        Me.MerchantIdLabel.Name = "MerchantIdLabel"
        '
        'MerchantId
        '
        Me.MerchantId.Location = New System.Drawing.Point(160, 12)
        Me.MerchantId.Size = New System.Drawing.Size(240, 20)
        Me.MerchantId.TabIndex = 1
        Me.MerchantId.Name = "MerchantId"
        '
        'PasswordLabel
        '
        Me.PasswordLabel.AutoSize = True
        Me.PasswordLabel.Location = New System.Drawing.Point(12, 45)
        Me.PasswordLabel.Text = "Lösenord"
        Me.PasswordLabel.Name = "PasswordLabel"
        '
        'Password
        '
        Me.Password.Location = New System.Drawing.Point(160, 42)
        Me.Password.Size = New System.Drawing.Size(240, 20)
        Me.Password.TabIndex = 3
        Me.Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Password.Name = "Password"
        '
        'AccountNumberLabel
        '
        Me.AccountNumberLabel.AutoSize = True
        Me.AccountNumberLabel.Location = New System.Drawing.Point(12, 75)
        Me.AccountNumberLabel.Text = "Bokföringskonto"
        Me.AccountNumberLabel.Name = "AccountNumberLabel"
        '
        'AccountNumberUltraComboEditor
        '
        Me.AccountNumberUltraComboEditor.Location = New System.Drawing.Point(160, 72)
        Me.AccountNumberUltraComboEditor.Size = New System.Drawing.Size(120, 21)
        Me.AccountNumberUltraComboEditor.TabIndex = 5
        Me.AccountNumberUltraComboEditor.Name = "AccountNumberUltraComboEditor"
        '
        'SveaEkonomiUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MerchantIdLabel)
        Me.Controls.Add(Me.MerchantId)
        Me.Controls.Add(Me.PasswordLabel)
        Me.Controls.Add(Me.Password)
        Me.Controls.Add(Me.AccountNumberLabel)
        Me.Controls.Add(Me.AccountNumberUltraComboEditor)
        Me.Name = "SveaEkonomiUserControl"
        Me.Size = New System.Drawing.Size(500, 200)
        CType(Me.AccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MerchantIdLabel As System.Windows.Forms.Label
    Friend WithEvents MerchantId As System.Windows.Forms.TextBox
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents Password As System.Windows.Forms.TextBox
    Friend WithEvents AccountNumberLabel As System.Windows.Forms.Label
    Friend WithEvents AccountNumberUltraComboEditor As Infragistics.Win.UltraWinEditors.UltraComboEditor

End Class
