<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class SqlServerUserControl
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SqlServerUserControl))
        Me.PasswordCharCheckBox = New System.Windows.Forms.CheckBox()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.ConnectionPasswordLabel = New System.Windows.Forms.Label()
        Me.TestConnectionButton = New System.Windows.Forms.Button()
        Me.ServerNameComboBox = New System.Windows.Forms.ComboBox()
        Me.ConnectionServerNameLabel = New System.Windows.Forms.Label()
        Me.UserNameTextBox = New System.Windows.Forms.TextBox()
        Me.ConnectionUserNameLabel = New System.Windows.Forms.Label()
        Me.AuthenticateSQLRadioButton = New System.Windows.Forms.RadioButton()
        Me.IntegratedRadioButton = New System.Windows.Forms.RadioButton()
        Me.DatabaseUltraGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DatabasePathButton = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DatabasePathTextBox = New System.Windows.Forms.TextBox()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ConnectionPictureBox = New System.Windows.Forms.PictureBox()
        CType(Me.DatabaseUltraGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DatabaseUltraGroupBox.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.ConnectionPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PasswordCharCheckBox
        '
        Me.PasswordCharCheckBox.AutoSize = True
        Me.PasswordCharCheckBox.Location = New System.Drawing.Point(232, 140)
        Me.PasswordCharCheckBox.Name = "PasswordCharCheckBox"
        Me.PasswordCharCheckBox.Size = New System.Drawing.Size(88, 17)
        Me.PasswordCharCheckBox.TabIndex = 31
        Me.PasswordCharCheckBox.Text = "Visa i klartext"
        Me.PasswordCharCheckBox.UseVisualStyleBackColor = True
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Enabled = False
        Me.PasswordTextBox.Location = New System.Drawing.Point(129, 138)
        Me.PasswordTextBox.Name = "PasswordTextBox"
        Me.PasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox.Size = New System.Drawing.Size(97, 20)
        Me.PasswordTextBox.TabIndex = 5
        '
        'ConnectionPasswordLabel
        '
        Me.ConnectionPasswordLabel.AutoSize = True
        Me.ConnectionPasswordLabel.Location = New System.Drawing.Point(36, 141)
        Me.ConnectionPasswordLabel.Name = "ConnectionPasswordLabel"
        Me.ConnectionPasswordLabel.Size = New System.Drawing.Size(54, 13)
        Me.ConnectionPasswordLabel.TabIndex = 4
        Me.ConnectionPasswordLabel.Text = "Lösenord:"
        '
        'TestConnectionButton
        '
        Me.TestConnectionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TestConnectionButton.BackColor = System.Drawing.SystemColors.Control
        Me.TestConnectionButton.Location = New System.Drawing.Point(273, 64)
        Me.TestConnectionButton.Name = "TestConnectionButton"
        Me.TestConnectionButton.Size = New System.Drawing.Size(75, 23)
        Me.TestConnectionButton.TabIndex = 30
        Me.TestConnectionButton.Text = "&Testa..."
        Me.TestConnectionButton.UseVisualStyleBackColor = True
        '
        'ServerNameComboBox
        '
        Me.ServerNameComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ServerNameComboBox.FormattingEnabled = True
        Me.ServerNameComboBox.Location = New System.Drawing.Point(17, 36)
        Me.ServerNameComboBox.Name = "ServerNameComboBox"
        Me.ServerNameComboBox.Size = New System.Drawing.Size(331, 21)
        Me.ServerNameComboBox.TabIndex = 25
        '
        'ConnectionServerNameLabel
        '
        Me.ConnectionServerNameLabel.AutoSize = True
        Me.ConnectionServerNameLabel.Location = New System.Drawing.Point(17, 20)
        Me.ConnectionServerNameLabel.Name = "ConnectionServerNameLabel"
        Me.ConnectionServerNameLabel.Size = New System.Drawing.Size(41, 13)
        Me.ConnectionServerNameLabel.TabIndex = 24
        Me.ConnectionServerNameLabel.Text = "Server:"
        '
        'UserNameTextBox
        '
        Me.UserNameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.UserNameTextBox.Enabled = False
        Me.UserNameTextBox.Location = New System.Drawing.Point(129, 112)
        Me.UserNameTextBox.Name = "UserNameTextBox"
        Me.UserNameTextBox.Size = New System.Drawing.Size(218, 20)
        Me.UserNameTextBox.TabIndex = 3
        '
        'ConnectionUserNameLabel
        '
        Me.ConnectionUserNameLabel.AutoSize = True
        Me.ConnectionUserNameLabel.Location = New System.Drawing.Point(36, 115)
        Me.ConnectionUserNameLabel.Name = "ConnectionUserNameLabel"
        Me.ConnectionUserNameLabel.Size = New System.Drawing.Size(82, 13)
        Me.ConnectionUserNameLabel.TabIndex = 2
        Me.ConnectionUserNameLabel.Text = "Användarnamn:"
        '
        'AuthenticateSQLRadioButton
        '
        Me.AuthenticateSQLRadioButton.AutoSize = True
        Me.AuthenticateSQLRadioButton.Location = New System.Drawing.Point(20, 88)
        Me.AuthenticateSQLRadioButton.Name = "AuthenticateSQLRadioButton"
        Me.AuthenticateSQLRadioButton.Size = New System.Drawing.Size(183, 17)
        Me.AuthenticateSQLRadioButton.TabIndex = 1
        Me.AuthenticateSQLRadioButton.Text = "Använd SQL Server-autentisering"
        Me.AuthenticateSQLRadioButton.UseVisualStyleBackColor = True
        '
        'IntegratedRadioButton
        '
        Me.IntegratedRadioButton.AutoSize = True
        Me.IntegratedRadioButton.Checked = True
        Me.IntegratedRadioButton.Location = New System.Drawing.Point(20, 64)
        Me.IntegratedRadioButton.Name = "IntegratedRadioButton"
        Me.IntegratedRadioButton.Size = New System.Drawing.Size(172, 17)
        Me.IntegratedRadioButton.TabIndex = 0
        Me.IntegratedRadioButton.TabStop = True
        Me.IntegratedRadioButton.Text = "Använd Windows-autentisering"
        Me.IntegratedRadioButton.UseVisualStyleBackColor = True
        '
        'DatabaseUltraGroupBox
        '
        Me.DatabaseUltraGroupBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.DatabaseUltraGroupBox.Controls.Add(Me.Label8)
        Me.DatabaseUltraGroupBox.Controls.Add(Me.DatabasePathButton)
        Me.DatabaseUltraGroupBox.Controls.Add(Me.Label4)
        Me.DatabaseUltraGroupBox.Controls.Add(Me.DatabasePathTextBox)
        Me.DatabaseUltraGroupBox.Location = New System.Drawing.Point(15, 199)
        Me.DatabaseUltraGroupBox.Name = "DatabaseUltraGroupBox"
        Me.DatabaseUltraGroupBox.Size = New System.Drawing.Size(508, 176)
        Me.DatabaseUltraGroupBox.TabIndex = 32
        Me.DatabaseUltraGroupBox.Text = "Sökväg att spara databasen i en av SQL serverns lokala hårddiskar:"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label8.Location = New System.Drawing.Point(12, 76)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(484, 97)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = resources.GetString("Label8.Text")
        '
        'DatabasePathButton
        '
        Me.DatabasePathButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.DatabasePathButton.Location = New System.Drawing.Point(415, 45)
        Me.DatabasePathButton.Name = "DatabasePathButton"
        Me.DatabasePathButton.Size = New System.Drawing.Size(75, 23)
        Me.DatabasePathButton.TabIndex = 5
        Me.DatabasePathButton.Text = "&Bläddra..."
        Me.DatabasePathButton.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label4.Location = New System.Drawing.Point(12, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(397, 34)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Tänk på att SQL Servern måste ha fullständiga rättigheter i den mapp du väljer fö" & _
    "r det användarkonto som SQL Server tjänsten (Nätverkstjänst) använder."
        '
        'DatabasePathTextBox
        '
        Me.DatabasePathTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.DatabasePathTextBox.Location = New System.Drawing.Point(15, 19)
        Me.DatabasePathTextBox.Name = "DatabasePathTextBox"
        Me.DatabasePathTextBox.Size = New System.Drawing.Size(474, 20)
        Me.DatabasePathTextBox.TabIndex = 4
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox1.Controls.Add(Me.PasswordCharCheckBox)
        Me.UltraGroupBox1.Controls.Add(Me.AuthenticateSQLRadioButton)
        Me.UltraGroupBox1.Controls.Add(Me.PasswordTextBox)
        Me.UltraGroupBox1.Controls.Add(Me.IntegratedRadioButton)
        Me.UltraGroupBox1.Controls.Add(Me.ConnectionPasswordLabel)
        Me.UltraGroupBox1.Controls.Add(Me.ConnectionUserNameLabel)
        Me.UltraGroupBox1.Controls.Add(Me.TestConnectionButton)
        Me.UltraGroupBox1.Controls.Add(Me.UserNameTextBox)
        Me.UltraGroupBox1.Controls.Add(Me.ServerNameComboBox)
        Me.UltraGroupBox1.Controls.Add(Me.ConnectionServerNameLabel)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(157, 15)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(366, 178)
        Me.UltraGroupBox1.TabIndex = 33
        Me.UltraGroupBox1.Text = "SQL Server"
        '
        'ConnectionPictureBox
        '
        Me.ConnectionPictureBox.Image = My.Resources.Resources.data_connection_sql2008
        Me.ConnectionPictureBox.Location = New System.Drawing.Point(15, 15)
        Me.ConnectionPictureBox.Name = "ConnectionPictureBox"
        Me.ConnectionPictureBox.Size = New System.Drawing.Size(128, 178)
        Me.ConnectionPictureBox.TabIndex = 2
        Me.ConnectionPictureBox.TabStop = False
        '
        'SqlServerUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.DatabaseUltraGroupBox)
        Me.Controls.Add(Me.ConnectionPictureBox)
        Me.Name = "SqlServerUserControl"
        Me.Size = New System.Drawing.Size(538, 389)
        CType(Me.DatabaseUltraGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DatabaseUltraGroupBox.ResumeLayout(False)
        Me.DatabaseUltraGroupBox.PerformLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.ConnectionPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ConnectionPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents PasswordCharCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ConnectionPasswordLabel As System.Windows.Forms.Label
    Friend WithEvents TestConnectionButton As System.Windows.Forms.Button
    Friend WithEvents ConnectionServerNameLabel As System.Windows.Forms.Label
    Friend WithEvents ConnectionUserNameLabel As System.Windows.Forms.Label
    Friend WithEvents DatabasePathButton As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Public WithEvents ServerNameComboBox As System.Windows.Forms.ComboBox
    Public WithEvents UserNameTextBox As System.Windows.Forms.TextBox
    Public WithEvents DatabasePathTextBox As System.Windows.Forms.TextBox
    Public WithEvents AuthenticateSQLRadioButton As System.Windows.Forms.RadioButton
    Public WithEvents IntegratedRadioButton As System.Windows.Forms.RadioButton
    Public WithEvents DatabaseUltraGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Public WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label

End Class
