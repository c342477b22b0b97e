<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ControlUnitUserControl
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.InfoLabel1 = New System.Windows.Forms.Label()
        Me.ControlUnitIDLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Name = "PictureBox1"
        '
        'InfoLabel1
        '
        Me.InfoLabel1.Location = New System.Drawing.Point(84, 8)
        Me.InfoLabel1.Size = New System.Drawing.Size(300, 30)
        Me.InfoLabel1.Text = "(okänd)"
        Me.InfoLabel1.Name = "InfoLabel1"
        '
        'ControlUnitIDLinkLabel
        '
        Me.ControlUnitIDLinkLabel.AutoSize = True
        Me.ControlUnitIDLinkLabel.Location = New System.Drawing.Point(84, 42)
        Me.ControlUnitIDLinkLabel.TabIndex = 0
        Me.ControlUnitIDLinkLabel.Name = "ControlUnitIDLinkLabel"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(84, 64)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.Text = "Anslut kontrollenhet..."
        Me.LinkLabel1.Name = "LinkLabel1"
        '
        'ControlUnitUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.InfoLabel1)
        Me.Controls.Add(Me.ControlUnitIDLinkLabel)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Name = "ControlUnitUserControl"
        Me.Size = New System.Drawing.Size(400, 90)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents InfoLabel1 As System.Windows.Forms.Label
    Friend WithEvents ControlUnitIDLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel

End Class
