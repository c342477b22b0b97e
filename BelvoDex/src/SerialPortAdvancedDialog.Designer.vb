<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SerialPortAdvancedDialog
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
        Me.BaudRateLabel = New System.Windows.Forms.Label()
        Me.BaudRateComboBox = New System.Windows.Forms.ComboBox()
        Me.DataBitsLabel = New System.Windows.Forms.Label()
        Me.DataBitsComboBox = New System.Windows.Forms.ComboBox()
        Me.ParityLabel = New System.Windows.Forms.Label()
        Me.ParityComboBox = New System.Windows.Forms.ComboBox()
        Me.StopBitsLabel = New System.Windows.Forms.Label()
        Me.StopBitsComboBox = New System.Windows.Forms.ComboBox()
        Me.HandshakeLabel = New System.Windows.Forms.Label()
        Me.HandshakeComboBox = New System.Windows.Forms.ComboBox()
        Me.DtrEnableCheckBox = New System.Windows.Forms.CheckBox()
        Me.RtsEnableCheckBox = New System.Windows.Forms.CheckBox()
        Me.OKUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'BaudRateLabel
        '
        Me.BaudRateLabel.Location = New System.Drawing.Point(12, 15)
        Me.BaudRateLabel.Name = "BaudRateLabel"
        Me.BaudRateLabel.Size = New System.Drawing.Size(130, 20)
        Me.BaudRateLabel.TabIndex = 0
        Me.BaudRateLabel.Text = "Hastighet (baud):"
        '
        'BaudRateComboBox
        '
        Me.BaudRateComboBox.Location = New System.Drawing.Point(150, 12)
        Me.BaudRateComboBox.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200", "38400", "57600", "115200"})
        Me.BaudRateComboBox.Name = "BaudRateComboBox"
        Me.BaudRateComboBox.Size = New System.Drawing.Size(150, 21)
        Me.BaudRateComboBox.TabIndex = 1
        '
        'DataBitsLabel
        '
        Me.DataBitsLabel.Location = New System.Drawing.Point(12, 42)
        Me.DataBitsLabel.Name = "DataBitsLabel"
        Me.DataBitsLabel.Size = New System.Drawing.Size(130, 20)
        Me.DataBitsLabel.TabIndex = 2
        Me.DataBitsLabel.Text = "Databitar:"
        '
        'DataBitsComboBox
        '
        Me.DataBitsComboBox.Location = New System.Drawing.Point(150, 39)
        Me.DataBitsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DataBitsComboBox.Items.AddRange(New Object() {"5", "6", "7", "8"})
        Me.DataBitsComboBox.Name = "DataBitsComboBox"
        Me.DataBitsComboBox.Size = New System.Drawing.Size(150, 21)
        Me.DataBitsComboBox.TabIndex = 3
        '
        'ParityLabel
        '
        Me.ParityLabel.Location = New System.Drawing.Point(12, 69)
        Me.ParityLabel.Name = "ParityLabel"
        Me.ParityLabel.Size = New System.Drawing.Size(130, 20)
        Me.ParityLabel.TabIndex = 4
        Me.ParityLabel.Text = "Paritet:"
        '
        'ParityComboBox
        '
        Me.ParityComboBox.Location = New System.Drawing.Point(150, 66)
        Me.ParityComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ParityComboBox.Name = "ParityComboBox"
        Me.ParityComboBox.Size = New System.Drawing.Size(150, 21)
        Me.ParityComboBox.TabIndex = 5
        '
        'StopBitsLabel
        '
        Me.StopBitsLabel.Location = New System.Drawing.Point(12, 96)
        Me.StopBitsLabel.Name = "StopBitsLabel"
        Me.StopBitsLabel.Size = New System.Drawing.Size(130, 20)
        Me.StopBitsLabel.TabIndex = 6
        Me.StopBitsLabel.Text = "Stoppbitar:"
        '
        'StopBitsComboBox
        '
        Me.StopBitsComboBox.Location = New System.Drawing.Point(150, 93)
        Me.StopBitsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StopBitsComboBox.Name = "StopBitsComboBox"
        Me.StopBitsComboBox.Size = New System.Drawing.Size(150, 21)
        Me.StopBitsComboBox.TabIndex = 7
        '
        'HandshakeLabel
        '
        Me.HandshakeLabel.Location = New System.Drawing.Point(12, 123)
        Me.HandshakeLabel.Name = "HandshakeLabel"
        Me.HandshakeLabel.Size = New System.Drawing.Size(130, 20)
        Me.HandshakeLabel.TabIndex = 8
        Me.HandshakeLabel.Text = "Handskakning:"
        '
        'HandshakeComboBox
        '
        Me.HandshakeComboBox.Location = New System.Drawing.Point(150, 120)
        Me.HandshakeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HandshakeComboBox.Name = "HandshakeComboBox"
        Me.HandshakeComboBox.Size = New System.Drawing.Size(150, 21)
        Me.HandshakeComboBox.TabIndex = 9
        '
        'DtrEnableCheckBox
        '
        Me.DtrEnableCheckBox.Location = New System.Drawing.Point(150, 147)
        Me.DtrEnableCheckBox.Name = "DtrEnableCheckBox"
        Me.DtrEnableCheckBox.Size = New System.Drawing.Size(150, 17)
        Me.DtrEnableCheckBox.TabIndex = 10
        Me.DtrEnableCheckBox.Text = "DTR"
        Me.DtrEnableCheckBox.UseVisualStyleBackColor = True
        '
        'RtsEnableCheckBox
        '
        Me.RtsEnableCheckBox.Location = New System.Drawing.Point(150, 170)
        Me.RtsEnableCheckBox.Name = "RtsEnableCheckBox"
        Me.RtsEnableCheckBox.Size = New System.Drawing.Size(150, 17)
        Me.RtsEnableCheckBox.TabIndex = 11
        Me.RtsEnableCheckBox.Text = "RTS"
        Me.RtsEnableCheckBox.UseVisualStyleBackColor = True
        '
        'OKUltraButton
        '
        Me.OKUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKUltraButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKUltraButton.Location = New System.Drawing.Point(114, 202)
        Me.OKUltraButton.Name = "OKUltraButton"
        Me.OKUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.OKUltraButton.TabIndex = 12
        Me.OKUltraButton.Text = "OK"
        '
        'ErrorUltraButton
        '
        Me.ErrorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorUltraButton.Location = New System.Drawing.Point(210, 202)
        Me.ErrorUltraButton.Name = "ErrorUltraButton"
        Me.ErrorUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.ErrorUltraButton.TabIndex = 13
        Me.ErrorUltraButton.Text = "Avbryt"
        '
        'SerialPortAdvancedDialog
        '
        Me.AcceptButton = Me.OKUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ErrorUltraButton
        Me.ClientSize = New System.Drawing.Size(312, 246)
        Me.Controls.Add(Me.ErrorUltraButton)
        Me.Controls.Add(Me.OKUltraButton)
        Me.Controls.Add(Me.RtsEnableCheckBox)
        Me.Controls.Add(Me.DtrEnableCheckBox)
        Me.Controls.Add(Me.HandshakeComboBox)
        Me.Controls.Add(Me.HandshakeLabel)
        Me.Controls.Add(Me.StopBitsComboBox)
        Me.Controls.Add(Me.StopBitsLabel)
        Me.Controls.Add(Me.ParityComboBox)
        Me.Controls.Add(Me.ParityLabel)
        Me.Controls.Add(Me.DataBitsComboBox)
        Me.Controls.Add(Me.DataBitsLabel)
        Me.Controls.Add(Me.BaudRateComboBox)
        Me.Controls.Add(Me.BaudRateLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SerialPortAdvancedDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Kunddisplay"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BaudRateLabel As System.Windows.Forms.Label
    Friend WithEvents BaudRateComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DataBitsLabel As System.Windows.Forms.Label
    Friend WithEvents DataBitsComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ParityLabel As System.Windows.Forms.Label
    Friend WithEvents ParityComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents StopBitsLabel As System.Windows.Forms.Label
    Friend WithEvents StopBitsComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents HandshakeLabel As System.Windows.Forms.Label
    Friend WithEvents HandshakeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DtrEnableCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RtsEnableCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OKUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorUltraButton As Infragistics.Win.Misc.UltraButton
End Class
