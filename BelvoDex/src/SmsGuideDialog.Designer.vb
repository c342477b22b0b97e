<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SmsGuideDialog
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
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.NumbersListBox = New System.Windows.Forms.ListBox()
        Me.CloseUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'CountLabel
        '
        Me.CountLabel.Location = New System.Drawing.Point(12, 12)
        Me.CountLabel.Name = "CountLabel"
        Me.CountLabel.Size = New System.Drawing.Size(336, 20)
        Me.CountLabel.TabIndex = 0
        Me.CountLabel.Text = ""
        '
        'NumbersListBox
        '
        Me.NumbersListBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumbersListBox.Location = New System.Drawing.Point(12, 36)
        Me.NumbersListBox.Name = "NumbersListBox"
        Me.NumbersListBox.Size = New System.Drawing.Size(336, 212)
        Me.NumbersListBox.TabIndex = 1
        '
        'CloseUltraButton
        '
        Me.CloseUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseUltraButton.Location = New System.Drawing.Point(258, 256)
        Me.CloseUltraButton.Name = "CloseUltraButton"
        Me.CloseUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.CloseUltraButton.TabIndex = 2
        Me.CloseUltraButton.Text = "Stäng"
        '
        'SmsGuideDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseUltraButton
        Me.ClientSize = New System.Drawing.Size(360, 300)
        Me.Controls.Add(Me.CloseUltraButton)
        Me.Controls.Add(Me.NumbersListBox)
        Me.Controls.Add(Me.CountLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SmsGuideDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Skicka SMS"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents NumbersListBox As System.Windows.Forms.ListBox
    Friend WithEvents CloseUltraButton As Infragistics.Win.Misc.UltraButton
End Class
