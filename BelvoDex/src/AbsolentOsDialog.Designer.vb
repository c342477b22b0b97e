<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AbsolentOsDialog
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
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.OKDialogButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'MessageLabel
        '
        Me.MessageLabel.Location = New System.Drawing.Point(16, 16)
        Me.MessageLabel.Size = New System.Drawing.Size(428, 80)
        Me.MessageLabel.Text = "Det här operativsystemet stöds inte längre av BelvoDex Kassa. Uppgradera datorn till en nyare version av Windows. Programmet avslutas."
        '
        'OKDialogButton
        '
        Me.OKDialogButton.Location = New System.Drawing.Point(344, 108)
        Me.OKDialogButton.Size = New System.Drawing.Size(100, 28)
        Me.OKDialogButton.Text = "OK"
        Me.OKDialogButton.DialogResult = System.Windows.Forms.DialogResult.OK
        '
        'AbsolentOsDialog
        '
        Me.ClientSize = New System.Drawing.Size(460, 150)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.OKDialogButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AcceptButton = Me.OKDialogButton
        Me.Name = "AbsolentOsDialog"
        Me.Text = "Operativsystemet stöds inte"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents OKDialogButton As System.Windows.Forms.Button
End Class
