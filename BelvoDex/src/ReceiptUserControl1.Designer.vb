<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReceiptUserControl1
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
        Me.components = New System.ComponentModel.Container()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.ReceiptSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.UltraGrid1 = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraGrid2 = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.KioskContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.KioskChangeButtonsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KioskPictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KioskSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KioskCloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel3.SuspendLayout()
        Me.ReceiptSplitContainer.Panel1.SuspendLayout()
        Me.ReceiptSplitContainer.Panel2.SuspendLayout()
        Me.ReceiptSplitContainer.SuspendLayout()
        CType(Me.UltraGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KioskContextMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel3.Controls.Add(Me.HeaderLabel)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(377, 48)
        Me.Panel3.TabIndex = 0
        '
        'HeaderLabel
        '
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderLabel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderLabel.Name = "HeaderLabel"
        Me.HeaderLabel.Size = New System.Drawing.Size(377, 48)
        Me.HeaderLabel.TabIndex = 0
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ReceiptSplitContainer
        '
        Me.ReceiptSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReceiptSplitContainer.Location = New System.Drawing.Point(0, 48)
        Me.ReceiptSplitContainer.Name = "ReceiptSplitContainer"
        Me.ReceiptSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'ReceiptSplitContainer.Panel1
        '
        Me.ReceiptSplitContainer.Panel1.Controls.Add(Me.UltraGrid1)
        '
        'ReceiptSplitContainer.Panel2
        '
        Me.ReceiptSplitContainer.Panel2.Controls.Add(Me.UltraGrid2)
        Me.ReceiptSplitContainer.Size = New System.Drawing.Size(377, 552)
        Me.ReceiptSplitContainer.SplitterDistance = 400
        Me.ReceiptSplitContainer.TabIndex = 1
        '
        'UltraGrid1
        '
        Me.UltraGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraGrid1.Location = New System.Drawing.Point(0, 0)
        Me.UltraGrid1.Name = "UltraGrid1"
        Me.UltraGrid1.Size = New System.Drawing.Size(377, 400)
        Me.UltraGrid1.TabIndex = 0
        '
        'UltraGrid2
        '
        Me.UltraGrid2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraGrid2.Location = New System.Drawing.Point(0, 0)
        Me.UltraGrid2.Name = "UltraGrid2"
        Me.UltraGrid2.Size = New System.Drawing.Size(377, 148)
        Me.UltraGrid2.TabIndex = 0
        '
        'KioskContextMenuStrip
        '
        Me.KioskContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KioskChangeButtonsToolStripMenuItem, Me.KioskPictureToolStripMenuItem, Me.KioskSetupToolStripMenuItem, Me.KioskCloseToolStripMenuItem})
        Me.KioskContextMenuStrip.Name = "KioskContextMenuStrip"
        Me.KioskContextMenuStrip.Size = New System.Drawing.Size(200, 92)
        '
        'KioskChangeButtonsToolStripMenuItem
        '
        Me.KioskChangeButtonsToolStripMenuItem.Name = "KioskChangeButtonsToolStripMenuItem"
        Me.KioskChangeButtonsToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.KioskChangeButtonsToolStripMenuItem.Text = "Ändra knappar"
        '
        'KioskPictureToolStripMenuItem
        '
        Me.KioskPictureToolStripMenuItem.Name = "KioskPictureToolStripMenuItem"
        Me.KioskPictureToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.KioskPictureToolStripMenuItem.Text = "Bild..."
        '
        'KioskSetupToolStripMenuItem
        '
        Me.KioskSetupToolStripMenuItem.Name = "KioskSetupToolStripMenuItem"
        Me.KioskSetupToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.KioskSetupToolStripMenuItem.Text = "Inställningar..."
        '
        'KioskCloseToolStripMenuItem
        '
        Me.KioskCloseToolStripMenuItem.Name = "KioskCloseToolStripMenuItem"
        Me.KioskCloseToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.KioskCloseToolStripMenuItem.Text = "Avsluta kioskläge"
        '
        'ReceiptUserControl1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ReceiptSplitContainer)
        Me.Controls.Add(Me.Panel3)
        Me.Name = "ReceiptUserControl1"
        Me.Size = New System.Drawing.Size(377, 600)
        Me.Panel3.ResumeLayout(False)
        Me.ReceiptSplitContainer.Panel1.ResumeLayout(False)
        Me.ReceiptSplitContainer.Panel2.ResumeLayout(False)
        Me.ReceiptSplitContainer.ResumeLayout(False)
        CType(Me.UltraGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KioskContextMenuStrip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents ReceiptSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents UltraGrid1 As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraGrid2 As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents KioskContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents KioskChangeButtonsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KioskPictureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KioskSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KioskCloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
