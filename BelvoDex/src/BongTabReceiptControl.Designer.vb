<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BongTabReceiptControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ReceiptSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.UltraGrid1 = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraGrid2 = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        CType(Me.ReceiptSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ReceiptSplitContainer.Panel1.SuspendLayout()
        Me.ReceiptSplitContainer.Panel2.SuspendLayout()
        Me.ReceiptSplitContainer.SuspendLayout()
        CType(Me.UltraGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ReceiptSplitContainer
        '
        Me.ReceiptSplitContainer.Panel1.Controls.Add(Me.UltraGrid1)
        Me.ReceiptSplitContainer.Panel2.Controls.Add(Me.UltraGrid2)
        Me.ReceiptSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReceiptSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.ReceiptSplitContainer.Size = New System.Drawing.Size(400, 450)
        Me.ReceiptSplitContainer.SplitterDistance = 330
        Me.ReceiptSplitContainer.TabIndex = 1
        Me.ReceiptSplitContainer.Name = "ReceiptSplitContainer"
        '
        'UltraGrid1
        '
        Me.UltraGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraGrid1.TabIndex = 0
        Me.UltraGrid1.Name = "UltraGrid1"
        '
        'UltraGrid2
        '
        Me.UltraGrid2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraGrid2.TabIndex = 0
        Me.UltraGrid2.Name = "UltraGrid2"
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold)
        Me.HeaderLabel.Size = New System.Drawing.Size(400, 50)
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.HeaderLabel.Name = "HeaderLabel"
        '
        'BongTabReceiptControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ReceiptSplitContainer)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Name = "BongTabReceiptControl"
        Me.Size = New System.Drawing.Size(400, 500)
        CType(Me.UltraGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ReceiptSplitContainer.Panel1.ResumeLayout(False)
        Me.ReceiptSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.ReceiptSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ReceiptSplitContainer.ResumeLayout(False)
        Me.ReceiptSplitContainer.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ReceiptSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents UltraGrid1 As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraGrid2 As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label

End Class
