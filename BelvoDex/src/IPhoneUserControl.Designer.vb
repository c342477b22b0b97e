<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class IPhoneUserControl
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
        Me.ClientLabel = New System.Windows.Forms.Label()
        Me.BalanceEmailLabel = New System.Windows.Forms.Label()
        Me.BalanceEmailTextBox = New System.Windows.Forms.TextBox()
        Me.BalancePasswordLabel = New System.Windows.Forms.Label()
        Me.BalancePasswordTextBox = New System.Windows.Forms.TextBox()
        Me.BalanceHeaderLabel = New System.Windows.Forms.Label()
        Me.BalanceLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ClientLabel
        '
        Me.ClientLabel.AutoSize = True
        Me.ClientLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.ClientLabel.Location = New System.Drawing.Point(12, 12)
        Me.ClientLabel.Name = "ClientLabel"
        '
        'BalanceEmailLabel
        '
        Me.BalanceEmailLabel.AutoSize = True
        Me.BalanceEmailLabel.Location = New System.Drawing.Point(12, 45)
        Me.BalanceEmailLabel.Text = "E-post"
        Me.BalanceEmailLabel.Name = "BalanceEmailLabel"
        '
        'BalanceEmailTextBox
        '
        Me.BalanceEmailTextBox.Location = New System.Drawing.Point(160, 42)
        Me.BalanceEmailTextBox.Size = New System.Drawing.Size(240, 20)
        Me.BalanceEmailTextBox.TabIndex = 0
        Me.BalanceEmailTextBox.Name = "BalanceEmailTextBox"
        '
        'BalancePasswordLabel
        '
        Me.BalancePasswordLabel.AutoSize = True
        Me.BalancePasswordLabel.Location = New System.Drawing.Point(12, 75)
        Me.BalancePasswordLabel.Text = "Lösenord"
        Me.BalancePasswordLabel.Name = "BalancePasswordLabel"
        '
        'BalancePasswordTextBox
        '
        Me.BalancePasswordTextBox.Location = New System.Drawing.Point(160, 72)
        Me.BalancePasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.BalancePasswordTextBox.Size = New System.Drawing.Size(240, 20)
        Me.BalancePasswordTextBox.TabIndex = 1
        Me.BalancePasswordTextBox.Name = "BalancePasswordTextBox"
        '
        'BalanceHeaderLabel
        '
        Me.BalanceHeaderLabel.AutoSize = True
        Me.BalanceHeaderLabel.Location = New System.Drawing.Point(12, 112)
        Me.BalanceHeaderLabel.Text = "Dagens försäljning:"
        Me.BalanceHeaderLabel.Name = "BalanceHeaderLabel"
        '
        'BalanceLabel
        '
        Me.BalanceLabel.AutoSize = True
        Me.BalanceLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold)
        Me.BalanceLabel.Location = New System.Drawing.Point(160, 106)
        Me.BalanceLabel.Text = "-"
        Me.BalanceLabel.Name = "BalanceLabel"
        '
        'IPhoneUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ClientLabel)
        Me.Controls.Add(Me.BalanceEmailLabel)
        Me.Controls.Add(Me.BalanceEmailTextBox)
        Me.Controls.Add(Me.BalancePasswordLabel)
        Me.Controls.Add(Me.BalancePasswordTextBox)
        Me.Controls.Add(Me.BalanceHeaderLabel)
        Me.Controls.Add(Me.BalanceLabel)
        Me.Name = "IPhoneUserControl"
        Me.Size = New System.Drawing.Size(500, 220)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ClientLabel As System.Windows.Forms.Label
    Friend WithEvents BalanceEmailLabel As System.Windows.Forms.Label
    Friend WithEvents BalanceEmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BalancePasswordLabel As System.Windows.Forms.Label
    Friend WithEvents BalancePasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BalanceHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents BalanceLabel As System.Windows.Forms.Label

End Class
