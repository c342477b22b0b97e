<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExternalDisplayForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.ArticleUltraPictureBox = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        CType(Me.ArticleUltraPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ArticleUltraPictureBox
        '
        Me.ArticleUltraPictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ArticleUltraPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.ArticleUltraPictureBox.Name = "ArticleUltraPictureBox"
        Me.ArticleUltraPictureBox.Size = New System.Drawing.Size(640, 480)
        Me.ArticleUltraPictureBox.TabIndex = 0
        '
        'ExternalDisplayForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Controls.Add(Me.ArticleUltraPictureBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Name = "ExternalDisplayForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Kundskärm"
        CType(Me.ArticleUltraPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ArticleUltraPictureBox As Infragistics.Win.UltraWinEditors.UltraPictureBox
End Class
