<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaitUserControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.WaitLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'WaitLabel
        '
        Me.WaitLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WaitLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.WaitLabel.ForeColor = System.Drawing.Color.White
        Me.WaitLabel.BackColor = System.Drawing.Color.Transparent
        Me.WaitLabel.Text = "Sparar och skriver ut kvittot." & vbCrLf & "Var god vänta..."
        Me.WaitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.WaitLabel.TabIndex = 0
        Me.WaitLabel.Name = "WaitLabel"
        '
        'WaitUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.WaitLabel)
        Me.Name = "WaitUserControl"
        Me.Size = New System.Drawing.Size(400, 200)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WaitLabel As System.Windows.Forms.Label

End Class
