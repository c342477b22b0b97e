<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HistoryReciptUserControl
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
        Me.HistoryUltraPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.HistoryFilterGrid = New BelvoDex.FilterGrid()
        Me.ReceiptPanel = New System.Windows.Forms.Panel()
        Me.HistoryReceiptPictureBox = New System.Windows.Forms.PictureBox()
        Me.HistoryUltraPanel.ClientArea.SuspendLayout()
        Me.HistoryUltraPanel.SuspendLayout()
        Me.ReceiptPanel.SuspendLayout()
        CType(Me.HistoryReceiptPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HistoryUltraPanel
        '
        '
        'HistoryUltraPanel.ClientArea
        '
        Me.HistoryUltraPanel.ClientArea.Controls.Add(Me.HistoryFilterGrid)
        Me.HistoryUltraPanel.ClientArea.Controls.Add(Me.ReceiptPanel)
        Me.HistoryUltraPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HistoryUltraPanel.Location = New System.Drawing.Point(0, 0)
        Me.HistoryUltraPanel.Name = "HistoryUltraPanel"
        Me.HistoryUltraPanel.Size = New System.Drawing.Size(1000, 600)
        Me.HistoryUltraPanel.TabIndex = 0
        '
        'HistoryFilterGrid
        '
        Me.HistoryFilterGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HistoryFilterGrid.FieldTranslationDictionary = Nothing
        Me.HistoryFilterGrid.FilterText = ""
        Me.HistoryFilterGrid.FilterTextRunDelay = 500
        Me.HistoryFilterGrid.Location = New System.Drawing.Point(0, 0)
        Me.HistoryFilterGrid.Name = "History"
        Me.HistoryFilterGrid.ShowTimerOptions = False
        Me.HistoryFilterGrid.Size = New System.Drawing.Size(660, 600)
        Me.HistoryFilterGrid.TabIndex = 0
        Me.HistoryFilterGrid.TabStop = False
        Me.HistoryFilterGrid.TranslationFrom = Nothing
        '
        'ReceiptPanel
        '
        Me.ReceiptPanel.AutoScroll = True
        Me.ReceiptPanel.BackColor = System.Drawing.Color.White
        Me.ReceiptPanel.Controls.Add(Me.HistoryReceiptPictureBox)
        Me.ReceiptPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.ReceiptPanel.Location = New System.Drawing.Point(660, 0)
        Me.ReceiptPanel.Name = "ReceiptPanel"
        Me.ReceiptPanel.Size = New System.Drawing.Size(340, 600)
        Me.ReceiptPanel.TabIndex = 1
        '
        'HistoryReceiptPictureBox
        '
        Me.HistoryReceiptPictureBox.BackColor = System.Drawing.Color.White
        Me.HistoryReceiptPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.HistoryReceiptPictureBox.Name = "HistoryReceiptPictureBox"
        Me.HistoryReceiptPictureBox.Size = New System.Drawing.Size(320, 600)
        Me.HistoryReceiptPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.HistoryReceiptPictureBox.TabIndex = 0
        Me.HistoryReceiptPictureBox.TabStop = False
        '
        'HistoryReciptUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.HistoryUltraPanel)
        Me.Name = "HistoryReciptUserControl"
        Me.Size = New System.Drawing.Size(1000, 600)
        Me.HistoryUltraPanel.ClientArea.ResumeLayout(False)
        Me.HistoryUltraPanel.ResumeLayout(False)
        Me.ReceiptPanel.ResumeLayout(False)
        Me.ReceiptPanel.PerformLayout()
        CType(Me.HistoryReceiptPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HistoryUltraPanel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents HistoryFilterGrid As BelvoDex.FilterGrid
    Friend WithEvents ReceiptPanel As System.Windows.Forms.Panel
    Friend WithEvents HistoryReceiptPictureBox As System.Windows.Forms.PictureBox

End Class
