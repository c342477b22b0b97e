<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ButtonWizardDialog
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
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.CaptionTextBox = New System.Windows.Forms.TextBox()
        Me.FunctionLabel = New System.Windows.Forms.Label()
        Me.FunctionComboBox = New System.Windows.Forms.ComboBox()
        Me.Argument1Label = New System.Windows.Forms.Label()
        Me.Argument1TextBox = New System.Windows.Forms.TextBox()
        Me.ArticleUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.Argument2Label = New System.Windows.Forms.Label()
        Me.Argument2TextBox = New System.Windows.Forms.TextBox()
        Me.OKUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Location = New System.Drawing.Point(12, 15)
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.Size = New System.Drawing.Size(90, 20)
        Me.CaptionLabel.TabIndex = 0
        Me.CaptionLabel.Text = "Text:"
        '
        'CaptionTextBox
        '
        Me.CaptionTextBox.Location = New System.Drawing.Point(110, 12)
        Me.CaptionTextBox.Name = "CaptionTextBox"
        Me.CaptionTextBox.Size = New System.Drawing.Size(278, 20)
        Me.CaptionTextBox.TabIndex = 1
        '
        'FunctionLabel
        '
        Me.FunctionLabel.Location = New System.Drawing.Point(12, 42)
        Me.FunctionLabel.Name = "FunctionLabel"
        Me.FunctionLabel.Size = New System.Drawing.Size(90, 20)
        Me.FunctionLabel.TabIndex = 2
        Me.FunctionLabel.Text = "Funktion:"
        '
        'FunctionComboBox
        '
        Me.FunctionComboBox.Location = New System.Drawing.Point(110, 39)
        Me.FunctionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FunctionComboBox.Sorted = True
        Me.FunctionComboBox.Name = "FunctionComboBox"
        Me.FunctionComboBox.Size = New System.Drawing.Size(278, 21)
        Me.FunctionComboBox.TabIndex = 3
        '
        'Argument1Label
        '
        Me.Argument1Label.Location = New System.Drawing.Point(12, 69)
        Me.Argument1Label.Name = "Argument1Label"
        Me.Argument1Label.Size = New System.Drawing.Size(90, 20)
        Me.Argument1Label.TabIndex = 4
        Me.Argument1Label.Text = "Argument 1:"
        '
        'Argument1TextBox
        '
        Me.Argument1TextBox.Location = New System.Drawing.Point(110, 66)
        Me.Argument1TextBox.Name = "Argument1TextBox"
        Me.Argument1TextBox.Size = New System.Drawing.Size(180, 20)
        Me.Argument1TextBox.TabIndex = 5
        '
        'ArticleUltraButton
        '
        Me.ArticleUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ArticleUltraButton.Location = New System.Drawing.Point(296, 64)
        Me.ArticleUltraButton.Name = "ArticleUltraButton"
        Me.ArticleUltraButton.Size = New System.Drawing.Size(92, 24)
        Me.ArticleUltraButton.TabIndex = 6
        Me.ArticleUltraButton.Text = "Välj vara..."
        '
        'Argument2Label
        '
        Me.Argument2Label.Location = New System.Drawing.Point(12, 95)
        Me.Argument2Label.Name = "Argument2Label"
        Me.Argument2Label.Size = New System.Drawing.Size(90, 20)
        Me.Argument2Label.TabIndex = 7
        Me.Argument2Label.Text = "Argument 2:"
        '
        'Argument2TextBox
        '
        Me.Argument2TextBox.Location = New System.Drawing.Point(110, 92)
        Me.Argument2TextBox.Name = "Argument2TextBox"
        Me.Argument2TextBox.Size = New System.Drawing.Size(278, 20)
        Me.Argument2TextBox.TabIndex = 8
        '
        'OKUltraButton
        '
        Me.OKUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKUltraButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKUltraButton.Location = New System.Drawing.Point(202, 146)
        Me.OKUltraButton.Name = "OKUltraButton"
        Me.OKUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.OKUltraButton.TabIndex = 9
        Me.OKUltraButton.Text = "OK"
        '
        'ErrorUltraButton
        '
        Me.ErrorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorUltraButton.Location = New System.Drawing.Point(298, 146)
        Me.ErrorUltraButton.Name = "ErrorUltraButton"
        Me.ErrorUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.ErrorUltraButton.TabIndex = 10
        Me.ErrorUltraButton.Text = "Avbryt"
        '
        'ButtonWizardDialog
        '
        Me.AcceptButton = Me.OKUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ErrorUltraButton
        Me.ClientSize = New System.Drawing.Size(400, 190)
        Me.Controls.Add(Me.ErrorUltraButton)
        Me.Controls.Add(Me.OKUltraButton)
        Me.Controls.Add(Me.Argument2TextBox)
        Me.Controls.Add(Me.Argument2Label)
        Me.Controls.Add(Me.ArticleUltraButton)
        Me.Controls.Add(Me.Argument1TextBox)
        Me.Controls.Add(Me.Argument1Label)
        Me.Controls.Add(Me.FunctionComboBox)
        Me.Controls.Add(Me.FunctionLabel)
        Me.Controls.Add(Me.CaptionTextBox)
        Me.Controls.Add(Me.CaptionLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ButtonWizardDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Knapp"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FunctionLabel As System.Windows.Forms.Label
    Friend WithEvents FunctionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Argument1Label As System.Windows.Forms.Label
    Friend WithEvents Argument1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ArticleUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Argument2Label As System.Windows.Forms.Label
    Friend WithEvents Argument2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents OKUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorUltraButton As Infragistics.Win.Misc.UltraButton
End Class
