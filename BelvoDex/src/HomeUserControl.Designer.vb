<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HomeUserControl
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
        Me.HomeReceiptUltraPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.HomeButtonsUltraPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.SuspendLayout()
        '
        'HomeReceiptUltraPanel
        '
        Me.HomeReceiptUltraPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.HomeReceiptUltraPanel.Location = New System.Drawing.Point(0, 0)
        Me.HomeReceiptUltraPanel.Size = New System.Drawing.Size(400, 600)
        Me.HomeReceiptUltraPanel.TabIndex = 0
        Me.HomeReceiptUltraPanel.Name = "HomeReceiptUltraPanel"
        '
        'HomeButtonsUltraPanel
        '
        Me.HomeButtonsUltraPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HomeButtonsUltraPanel.Location = New System.Drawing.Point(400, 0)
        Me.HomeButtonsUltraPanel.Size = New System.Drawing.Size(600, 600)
        Me.HomeButtonsUltraPanel.TabIndex = 1
        Me.HomeButtonsUltraPanel.Name = "HomeButtonsUltraPanel"
        '
        'HomeUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.HomeButtonsUltraPanel)
        Me.Controls.Add(Me.HomeReceiptUltraPanel)
        Me.Name = "HomeUserControl"
        Me.Size = New System.Drawing.Size(1000, 600)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HomeReceiptUltraPanel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents HomeButtonsUltraPanel As Infragistics.Win.Misc.UltraPanel

End Class
