<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StatusBarDataIcon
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
        Me.IconLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'IconLabel
        '
        Me.IconLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IconLabel.Text = "Data"
        Me.IconLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IconLabel.TabIndex = 0
        Me.IconLabel.Name = "IconLabel"
        '
        'StatusBarDataIcon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.IconLabel)
        Me.Name = "StatusBarDataIcon"
        Me.Size = New System.Drawing.Size(100, 20)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents IconLabel As System.Windows.Forms.Label

End Class
