<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class YomaniInfoDialog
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
        Me.TextLabel = New System.Windows.Forms.Label()
        Me.OKUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'TextLabel
        '
        Me.TextLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextLabel.Location = New System.Drawing.Point(12, 12)
        Me.TextLabel.Name = "TextLabel"
        Me.TextLabel.Size = New System.Drawing.Size(360, 98)
        Me.TextLabel.TabIndex = 0
        Me.TextLabel.Text = "Den här appen behöver vår support lägga till din licens." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ring vår support och kundtjänst så hjälper de dig att lägga till appen och konfigurera kortterminalen Yomani."
        '
        'OKUltraButton
        '
        Me.OKUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKUltraButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKUltraButton.Location = New System.Drawing.Point(282, 117)
        Me.OKUltraButton.Name = "OKUltraButton"
        Me.OKUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.OKUltraButton.TabIndex = 1
        Me.OKUltraButton.Text = "OK"
        '
        'YomaniInfoDialog
        '
        Me.AcceptButton = Me.OKUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 161)
        Me.Controls.Add(Me.OKUltraButton)
        Me.Controls.Add(Me.TextLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "YomaniInfoDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Kortterminal"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextLabel As System.Windows.Forms.Label
    Friend WithEvents OKUltraButton As Infragistics.Win.Misc.UltraButton
End Class
