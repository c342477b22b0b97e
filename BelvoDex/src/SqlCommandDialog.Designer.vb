<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SqlCommandDialog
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
        Me.SqlTextBox = New System.Windows.Forms.TextBox()
        Me.RunUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ResultGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.CloseUltraButton = New Infragistics.Win.Misc.UltraButton()
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SqlTextBox
        '
        Me.SqlTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SqlTextBox.Location = New System.Drawing.Point(12, 12)
        Me.SqlTextBox.AcceptsReturn = True
        Me.SqlTextBox.Multiline = True
        Me.SqlTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.SqlTextBox.Name = "SqlTextBox"
        Me.SqlTextBox.Size = New System.Drawing.Size(520, 100)
        Me.SqlTextBox.TabIndex = 0
        '
        'RunUltraButton
        '
        Me.RunUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RunUltraButton.Location = New System.Drawing.Point(538, 12)
        Me.RunUltraButton.Name = "RunUltraButton"
        Me.RunUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.RunUltraButton.TabIndex = 1
        Me.RunUltraButton.Text = "Kör (F5)"
        '
        'ResultGrid
        '
        Me.ResultGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultGrid.Location = New System.Drawing.Point(12, 118)
        Me.ResultGrid.Name = "ResultGrid"
        Me.ResultGrid.Size = New System.Drawing.Size(616, 300)
        Me.ResultGrid.TabIndex = 2
        '
        'StatusLabel
        '
        Me.StatusLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusLabel.Location = New System.Drawing.Point(12, 428)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(420, 20)
        Me.StatusLabel.TabIndex = 3
        Me.StatusLabel.Text = ""
        '
        'CloseUltraButton
        '
        Me.CloseUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseUltraButton.Location = New System.Drawing.Point(538, 436)
        Me.CloseUltraButton.Name = "CloseUltraButton"
        Me.CloseUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.CloseUltraButton.TabIndex = 4
        Me.CloseUltraButton.Text = "Stäng"
        '
        'SqlCommandDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseUltraButton
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Controls.Add(Me.CloseUltraButton)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.ResultGrid)
        Me.Controls.Add(Me.RunUltraButton)
        Me.Controls.Add(Me.SqlTextBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SqlCommandDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SQL"
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SqlTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RunUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ResultGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents CloseUltraButton As Infragistics.Win.Misc.UltraButton
End Class
