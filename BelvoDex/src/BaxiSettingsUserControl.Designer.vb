<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BaxiSettingsUserControl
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
        Me.ComPortLabel = New System.Windows.Forms.Label()
        Me.ComPortComboBox = New System.Windows.Forms.ComboBox()
        Me.PrintSlip2CheckBox = New System.Windows.Forms.CheckBox()
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.SuspendLayout()
        '
        'ActivateCheckBox
        '
        Me.ActivateCheckBox.AutoSize = True
        Me.ActivateCheckBox.Location = New System.Drawing.Point(12, 12)
        Me.ActivateCheckBox.TabIndex = 0
        Me.ActivateCheckBox.Text = "Aktivera Nets kortterminal"
        Me.ActivateCheckBox.UseVisualStyleBackColor = True
        Me.ActivateCheckBox.Name = "ActivateCheckBox"
        '
        'ComPortLabel
        '
        Me.ComPortLabel.AutoSize = True
        Me.ComPortLabel.Location = New System.Drawing.Point(12, 44)
        Me.ComPortLabel.Text = "Kommunikationsport"
        Me.ComPortLabel.Name = "ComPortLabel"
        '
        'ComPortComboBox
        '
        Me.ComPortComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComPortComboBox.Enabled = False
        Me.ComPortComboBox.Location = New System.Drawing.Point(140, 40)
        Me.ComPortComboBox.Size = New System.Drawing.Size(160, 21)
        Me.ComPortComboBox.TabIndex = 1
        Me.ComPortComboBox.Name = "ComPortComboBox"
        '
        'PrintSlip2CheckBox
        '
        Me.PrintSlip2CheckBox.AutoSize = True
        Me.PrintSlip2CheckBox.Location = New System.Drawing.Point(12, 72)
        Me.PrintSlip2CheckBox.TabIndex = 2
        Me.PrintSlip2CheckBox.Text = "Skriv ut en extra kopia av kortkvittot"
        Me.PrintSlip2CheckBox.UseVisualStyleBackColor = True
        Me.PrintSlip2CheckBox.Name = "PrintSlip2CheckBox"
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertyGrid1.Location = New System.Drawing.Point(12, 104)
        Me.PropertyGrid1.Size = New System.Drawing.Size(476, 304)
        Me.PropertyGrid1.TabIndex = 3
        Me.PropertyGrid1.ToolbarVisible = False
        Me.PropertyGrid1.Name = "PropertyGrid1"
        '
        'BaxiSettingsUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ActivateCheckBox)
        Me.Controls.Add(Me.ComPortLabel)
        Me.Controls.Add(Me.ComPortComboBox)
        Me.Controls.Add(Me.PrintSlip2CheckBox)
        Me.Controls.Add(Me.PropertyGrid1)
        Me.Name = "BaxiSettingsUserControl"
        Me.Size = New System.Drawing.Size(500, 420)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ActivateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ComPortLabel As System.Windows.Forms.Label
    Friend WithEvents ComPortComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PrintSlip2CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid

End Class
