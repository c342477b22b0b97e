<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchTextBoxPopUpForm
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
        Me.ResultTextBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.SearchUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ResultGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.OKUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorUltraButton = New Infragistics.Win.Misc.UltraButton()
        CType(Me.ResultTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ResultTextBox
        '
        Me.ResultTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultTextBox.Location = New System.Drawing.Point(12, 12)
        Me.ResultTextBox.Name = "ResultTextBox"
        Me.ResultTextBox.Size = New System.Drawing.Size(440, 20)
        Me.ResultTextBox.TabIndex = 0
        '
        'SearchUltraButton
        '
        Me.SearchUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchUltraButton.Location = New System.Drawing.Point(458, 10)
        Me.SearchUltraButton.Name = "SearchUltraButton"
        Me.SearchUltraButton.Size = New System.Drawing.Size(90, 24)
        Me.SearchUltraButton.TabIndex = 1
        Me.SearchUltraButton.Text = "Sök"
        '
        'ResultGrid
        '
        Me.ResultGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultGrid.Location = New System.Drawing.Point(12, 42)
        Me.ResultGrid.Name = "ResultGrid"
        Me.ResultGrid.Size = New System.Drawing.Size(536, 305)
        Me.ResultGrid.TabIndex = 2
        '
        'OKUltraButton
        '
        Me.OKUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKUltraButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKUltraButton.Location = New System.Drawing.Point(362, 356)
        Me.OKUltraButton.Name = "OKUltraButton"
        Me.OKUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.OKUltraButton.TabIndex = 3
        Me.OKUltraButton.Text = "Välj"
        '
        'ErrorUltraButton
        '
        Me.ErrorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorUltraButton.Location = New System.Drawing.Point(458, 356)
        Me.ErrorUltraButton.Name = "ErrorUltraButton"
        Me.ErrorUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.ErrorUltraButton.TabIndex = 4
        Me.ErrorUltraButton.Text = "Avbryt"
        '
        'SearchTextBoxPopUpForm
        '
        Me.AcceptButton = Me.SearchUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ErrorUltraButton
        Me.ClientSize = New System.Drawing.Size(560, 400)
        Me.Controls.Add(Me.ErrorUltraButton)
        Me.Controls.Add(Me.OKUltraButton)
        Me.Controls.Add(Me.ResultGrid)
        Me.Controls.Add(Me.SearchUltraButton)
        Me.Controls.Add(Me.ResultTextBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SearchTextBoxPopUpForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sök"
        CType(Me.ResultTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ResultTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents SearchUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ResultGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents OKUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorUltraButton As Infragistics.Win.Misc.UltraButton
End Class
