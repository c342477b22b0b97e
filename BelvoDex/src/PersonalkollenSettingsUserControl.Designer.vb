<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PersonalkollenSettingsUserControl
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
        Me.TokenLabel = New System.Windows.Forms.Label()
        Me.Token = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TokenLabel
        '
        Me.TokenLabel.AutoSize = True
        Me.TokenLabel.Location = New System.Drawing.Point(12, 15)
        Me.TokenLabel.Text = "Token (API-nyckel)"
        Me.TokenLabel.Name = "TokenLabel"
        '
        'Token
        '
        Me.Token.Location = New System.Drawing.Point(160, 12)
        Me.Token.Size = New System.Drawing.Size(240, 20)
        Me.Token.TabIndex = 1
        Me.Token.Name = "Token"
        '
        'PersonalkollenSettingsUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TokenLabel)
        Me.Controls.Add(Me.Token)
        Me.Name = "PersonalkollenSettingsUserControl"
        Me.Size = New System.Drawing.Size(500, 200)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TokenLabel As System.Windows.Forms.Label
    Friend WithEvents Token As System.Windows.Forms.TextBox

End Class
