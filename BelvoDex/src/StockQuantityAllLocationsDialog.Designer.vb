<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StockQuantityAllLocationsDialog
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
        Me.ItemLabel = New System.Windows.Forms.Label()
        Me.UltraGrid1 = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.CloseUltraButton = New Infragistics.Win.Misc.UltraButton()
        CType(Me.UltraGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ItemLabel
        '
        Me.ItemLabel.Location = New System.Drawing.Point(12, 12)
        Me.ItemLabel.Name = "ItemLabel"
        Me.ItemLabel.Size = New System.Drawing.Size(376, 20)
        Me.ItemLabel.TabIndex = 0
        Me.ItemLabel.Text = ""
        '
        'UltraGrid1
        '
        Me.UltraGrid1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGrid1.Location = New System.Drawing.Point(12, 36)
        Me.UltraGrid1.Name = "UltraGrid1"
        Me.UltraGrid1.Size = New System.Drawing.Size(376, 212)
        Me.UltraGrid1.TabIndex = 1
        '
        'CloseUltraButton
        '
        Me.CloseUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseUltraButton.Location = New System.Drawing.Point(298, 256)
        Me.CloseUltraButton.Name = "CloseUltraButton"
        Me.CloseUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.CloseUltraButton.TabIndex = 2
        Me.CloseUltraButton.Text = "Stäng"
        '
        'StockQuantityAllLocationsDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseUltraButton
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.Controls.Add(Me.CloseUltraButton)
        Me.Controls.Add(Me.UltraGrid1)
        Me.Controls.Add(Me.ItemLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StockQuantityAllLocationsDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Lagersaldo per lagerställe"
        CType(Me.UltraGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ItemLabel As System.Windows.Forms.Label
    Friend WithEvents UltraGrid1 As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents CloseUltraButton As Infragistics.Win.Misc.UltraButton
End Class
