<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SplashDialog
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
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.StartUpEventLabel = New BelvoDex.Design.EventList()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(16, 16)
        Me.TitleLabel.Size = New System.Drawing.Size(388, 32)
        Me.TitleLabel.Text = "BelvoDex Kassa"
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        '
        'StartUpEventLabel
        '
        Me.StartUpEventLabel.Location = New System.Drawing.Point(16, 60)
        Me.StartUpEventLabel.Size = New System.Drawing.Size(388, 184)
        '
        'SplashDialog
        '
        Me.ClientSize = New System.Drawing.Size(420, 260)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.StartUpEventLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.BackColor = System.Drawing.Color.White
        Me.Name = "SplashDialog"
        Me.Text = "BelvoDex Kassa"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents StartUpEventLabel As BelvoDex.Design.EventList
End Class
