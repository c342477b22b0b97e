<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlUnitGuideDialog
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
        Me.TypeLabel = New System.Windows.Forms.Label()
        Me.TypeComboBox = New System.Windows.Forms.ComboBox()
        Me.ComPortLabel = New System.Windows.Forms.Label()
        Me.ComPortComboBox = New System.Windows.Forms.ComboBox()
        Me.ServerLabel = New System.Windows.Forms.Label()
        Me.ServerTextBox = New System.Windows.Forms.TextBox()
        Me.OKUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'TypeLabel
        '
        Me.TypeLabel.Location = New System.Drawing.Point(12, 15)
        Me.TypeLabel.Name = "TypeLabel"
        Me.TypeLabel.Size = New System.Drawing.Size(100, 20)
        Me.TypeLabel.TabIndex = 0
        Me.TypeLabel.Text = "Kontrollenhet:"
        '
        'TypeComboBox
        '
        Me.TypeComboBox.Location = New System.Drawing.Point(120, 12)
        Me.TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeComboBox.Items.AddRange(New Object() {"Ingen (manuell)", "PosPlus på COM-port", "CleanCash USB", "Steward Systems Npair 1000", "CleanCash server", "PosPlus server"})
        Me.TypeComboBox.Name = "TypeComboBox"
        Me.TypeComboBox.Size = New System.Drawing.Size(268, 21)
        Me.TypeComboBox.TabIndex = 1
        '
        'ComPortLabel
        '
        Me.ComPortLabel.Location = New System.Drawing.Point(12, 42)
        Me.ComPortLabel.Name = "ComPortLabel"
        Me.ComPortLabel.Size = New System.Drawing.Size(100, 20)
        Me.ComPortLabel.TabIndex = 2
        Me.ComPortLabel.Text = "Port:"
        '
        'ComPortComboBox
        '
        Me.ComPortComboBox.Location = New System.Drawing.Point(120, 39)
        Me.ComPortComboBox.Name = "ComPortComboBox"
        Me.ComPortComboBox.Size = New System.Drawing.Size(120, 21)
        Me.ComPortComboBox.TabIndex = 3
        '
        'ServerLabel
        '
        Me.ServerLabel.Location = New System.Drawing.Point(12, 69)
        Me.ServerLabel.Name = "ServerLabel"
        Me.ServerLabel.Size = New System.Drawing.Size(100, 20)
        Me.ServerLabel.TabIndex = 4
        Me.ServerLabel.Text = "Serveradress:"
        '
        'ServerTextBox
        '
        Me.ServerTextBox.Location = New System.Drawing.Point(120, 66)
        Me.ServerTextBox.Name = "ServerTextBox"
        Me.ServerTextBox.Size = New System.Drawing.Size(268, 20)
        Me.ServerTextBox.TabIndex = 5
        '
        'OKUltraButton
        '
        Me.OKUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKUltraButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKUltraButton.Location = New System.Drawing.Point(202, 97)
        Me.OKUltraButton.Name = "OKUltraButton"
        Me.OKUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.OKUltraButton.TabIndex = 6
        Me.OKUltraButton.Text = "OK"
        '
        'ErrorUltraButton
        '
        Me.ErrorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorUltraButton.Location = New System.Drawing.Point(298, 97)
        Me.ErrorUltraButton.Name = "ErrorUltraButton"
        Me.ErrorUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.ErrorUltraButton.TabIndex = 7
        Me.ErrorUltraButton.Text = "Avbryt"
        '
        'ControlUnitGuideDialog
        '
        Me.AcceptButton = Me.OKUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ErrorUltraButton
        Me.ClientSize = New System.Drawing.Size(400, 141)
        Me.Controls.Add(Me.ErrorUltraButton)
        Me.Controls.Add(Me.OKUltraButton)
        Me.Controls.Add(Me.ServerTextBox)
        Me.Controls.Add(Me.ServerLabel)
        Me.Controls.Add(Me.ComPortComboBox)
        Me.Controls.Add(Me.ComPortLabel)
        Me.Controls.Add(Me.TypeComboBox)
        Me.Controls.Add(Me.TypeLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ControlUnitGuideDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Kontrollenhet"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TypeLabel As System.Windows.Forms.Label
    Friend WithEvents TypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ComPortLabel As System.Windows.Forms.Label
    Friend WithEvents ComPortComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ServerLabel As System.Windows.Forms.Label
    Friend WithEvents ServerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OKUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorUltraButton As Infragistics.Win.Misc.UltraButton
End Class
