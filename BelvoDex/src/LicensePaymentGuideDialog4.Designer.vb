<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LicensePaymentGuideDialog4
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
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.ExtendButton = New System.Windows.Forms.Button()
        Me.CancelDialogButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'MessageLabel
        '
        Me.MessageLabel.Location = New System.Drawing.Point(16, 16)
        Me.MessageLabel.Size = New System.Drawing.Size(428, 48)
        Me.MessageLabel.Text = "Licensen går snart ut eller har gått ut. Förläng licensen för att fortsätta använda BelvoDex Kassa."
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(16, 70)
        Me.StatusLabel.Size = New System.Drawing.Size(428, 40)
        Me.StatusLabel.ForeColor = System.Drawing.Color.Firebrick
        '
        'ExtendButton
        '
        Me.ExtendButton.Location = New System.Drawing.Point(234, 128)
        Me.ExtendButton.Size = New System.Drawing.Size(100, 28)
        Me.ExtendButton.Text = "Förläng"
        '
        'CancelDialogButton
        '
        Me.CancelDialogButton.Location = New System.Drawing.Point(340, 128)
        Me.CancelDialogButton.Size = New System.Drawing.Size(100, 28)
        Me.CancelDialogButton.Text = "Senare"
        Me.CancelDialogButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'LicensePaymentGuideDialog4
        '
        Me.ClientSize = New System.Drawing.Size(460, 170)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.ExtendButton)
        Me.Controls.Add(Me.CancelDialogButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AcceptButton = Me.ExtendButton
        Me.CancelButton = Me.CancelDialogButton
        Me.Name = "LicensePaymentGuideDialog4"
        Me.Text = "Förläng licens"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents ExtendButton As System.Windows.Forms.Button
    Friend WithEvents CancelDialogButton As System.Windows.Forms.Button
End Class
