<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ValnoniaBongTabUserControl2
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
        Me.BongSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.UltraGrid1 = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.BongPictureBox = New System.Windows.Forms.PictureBox()
        CType(Me.BongSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BongSplitContainer.Panel1.SuspendLayout()
        Me.BongSplitContainer.Panel2.SuspendLayout()
        Me.BongSplitContainer.SuspendLayout()
        CType(Me.UltraGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BongPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BongSplitContainer
        '
        Me.BongSplitContainer.Panel1.Controls.Add(Me.UltraGrid1)
        Me.BongSplitContainer.Panel2.Controls.Add(Me.BongPictureBox)
        Me.BongSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BongSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.BongSplitContainer.Size = New System.Drawing.Size(800, 500)
        Me.BongSplitContainer.SplitterDistance = 480
        Me.BongSplitContainer.TabIndex = 0
        Me.BongSplitContainer.Name = "BongSplitContainer"
        '
        'UltraGrid1
        '
        Me.UltraGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraGrid1.TabIndex = 0
        Me.UltraGrid1.Name = "UltraGrid1"
        '
        'BongPictureBox
        '
        Me.BongPictureBox.BackColor = System.Drawing.Color.White
        Me.BongPictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BongPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.BongPictureBox.TabStop = False
        Me.BongPictureBox.Name = "BongPictureBox"
        '
        'ValnoniaBongTabUserControl2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BongSplitContainer)
        Me.Name = "ValnoniaBongTabUserControl2"
        Me.Size = New System.Drawing.Size(800, 500)
        CType(Me.UltraGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BongPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BongSplitContainer.Panel1.ResumeLayout(False)
        Me.BongSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.BongSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BongSplitContainer.ResumeLayout(False)
        Me.BongSplitContainer.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BongSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents UltraGrid1 As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents BongPictureBox As System.Windows.Forms.PictureBox

End Class
