<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SamportSettingsUserControl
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
        Me.ActivateCheckBox = New System.Windows.Forms.CheckBox()
        Me.rbByIp = New System.Windows.Forms.RadioButton()
        Me.TerminalIpNumberUltraMaskedEdit = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.rbByCom = New System.Windows.Forms.RadioButton()
        Me.numComPort = New System.Windows.Forms.NumericUpDown()
        Me.StatusHeaderLabel = New System.Windows.Forms.Label()
        Me.TerminalStatusLabel = New System.Windows.Forms.Label()
        CType(Me.numComPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ActivateCheckBox
        '
        Me.ActivateCheckBox.AutoSize = True
        Me.ActivateCheckBox.Location = New System.Drawing.Point(12, 12)
        Me.ActivateCheckBox.TabIndex = 0
        Me.ActivateCheckBox.Text = "Aktivera Bambora kortterminal"
        Me.ActivateCheckBox.UseVisualStyleBackColor = True
        Me.ActivateCheckBox.Name = "ActivateCheckBox"
        '
        'rbByIp
        '
        Me.rbByIp.AutoSize = True
        Me.rbByIp.Checked = True
        Me.rbByIp.Location = New System.Drawing.Point(12, 44)
        Me.rbByIp.TabIndex = 1
        Me.rbByIp.TabStop = True
        Me.rbByIp.Text = "Anslut via nätverk, IP-nummer"
        Me.rbByIp.UseVisualStyleBackColor = True
        Me.rbByIp.Name = "rbByIp"
        '
        'TerminalIpNumberUltraMaskedEdit
        '
        Me.TerminalIpNumberUltraMaskedEdit.Location = New System.Drawing.Point(220, 42)
        Me.TerminalIpNumberUltraMaskedEdit.Size = New System.Drawing.Size(140, 20)
        Me.TerminalIpNumberUltraMaskedEdit.TabIndex = 2
        Me.TerminalIpNumberUltraMaskedEdit.Name = "TerminalIpNumberUltraMaskedEdit"
        '
        'rbByCom
        '
        Me.rbByCom.AutoSize = True
        Me.rbByCom.Location = New System.Drawing.Point(12, 74)
        Me.rbByCom.TabIndex = 3
        Me.rbByCom.Text = "Anslut via kommunikationsport"
        Me.rbByCom.UseVisualStyleBackColor = True
        Me.rbByCom.Name = "rbByCom"
        '
        'numComPort
        '
        Me.numComPort.Location = New System.Drawing.Point(220, 72)
        Me.numComPort.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numComPort.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numComPort.Size = New System.Drawing.Size(60, 20)
        Me.numComPort.TabIndex = 4
        Me.numComPort.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numComPort.Name = "numComPort"
        '
        'StatusHeaderLabel
        '
        Me.StatusHeaderLabel.AutoSize = True
        Me.StatusHeaderLabel.Location = New System.Drawing.Point(12, 110)
        Me.StatusHeaderLabel.Text = "Terminalens status:"
        Me.StatusHeaderLabel.Name = "StatusHeaderLabel"
        '
        'TerminalStatusLabel
        '
        Me.TerminalStatusLabel.AutoSize = True
        Me.TerminalStatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TerminalStatusLabel.Location = New System.Drawing.Point(140, 110)
        Me.TerminalStatusLabel.Text = "Frånkopplad"
        Me.TerminalStatusLabel.Name = "TerminalStatusLabel"
        '
        'SamportSettingsUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ActivateCheckBox)
        Me.Controls.Add(Me.rbByIp)
        Me.Controls.Add(Me.TerminalIpNumberUltraMaskedEdit)
        Me.Controls.Add(Me.rbByCom)
        Me.Controls.Add(Me.numComPort)
        Me.Controls.Add(Me.StatusHeaderLabel)
        Me.Controls.Add(Me.TerminalStatusLabel)
        Me.Name = "SamportSettingsUserControl"
        Me.Size = New System.Drawing.Size(500, 220)
        CType(Me.numComPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ActivateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents rbByIp As System.Windows.Forms.RadioButton
    Friend WithEvents TerminalIpNumberUltraMaskedEdit As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents rbByCom As System.Windows.Forms.RadioButton
    Friend WithEvents numComPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents StatusHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents TerminalStatusLabel As System.Windows.Forms.Label

End Class
