<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class StathmosUserControl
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
        Me.StathmosActivateCheckBox = New System.Windows.Forms.CheckBox()
        Me.StathmosComPortLabel = New System.Windows.Forms.Label()
        Me.StathmosComPortComboBox = New System.Windows.Forms.ComboBox()
        Me.StathmosWeightHeaderLabel = New System.Windows.Forms.Label()
        Me.StathmosWeightLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'StathmosActivateCheckBox
        '
        Me.StathmosActivateCheckBox.AutoSize = True
        Me.StathmosActivateCheckBox.Location = New System.Drawing.Point(12, 12)
        Me.StathmosActivateCheckBox.TabIndex = 0
        Me.StathmosActivateCheckBox.Text = "Aktivera Stathmos våg"
        Me.StathmosActivateCheckBox.UseVisualStyleBackColor = True
        Me.StathmosActivateCheckBox.Name = "StathmosActivateCheckBox"
        '
        'StathmosComPortLabel
        '
        Me.StathmosComPortLabel.AutoSize = True
        Me.StathmosComPortLabel.Location = New System.Drawing.Point(12, 44)
        Me.StathmosComPortLabel.Text = "Kommunikationsport"
        Me.StathmosComPortLabel.Name = "StathmosComPortLabel"
        '
        'StathmosComPortComboBox
        '
        Me.StathmosComPortComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StathmosComPortComboBox.Location = New System.Drawing.Point(140, 40)
        Me.StathmosComPortComboBox.Size = New System.Drawing.Size(160, 21)
        Me.StathmosComPortComboBox.TabIndex = 1
        Me.StathmosComPortComboBox.Name = "StathmosComPortComboBox"
        '
        'StathmosWeightHeaderLabel
        '
        Me.StathmosWeightHeaderLabel.AutoSize = True
        Me.StathmosWeightHeaderLabel.Location = New System.Drawing.Point(12, 84)
        Me.StathmosWeightHeaderLabel.Text = "Senast avläst vikt:"
        Me.StathmosWeightHeaderLabel.Name = "StathmosWeightHeaderLabel"
        '
        'StathmosWeightLabel
        '
        Me.StathmosWeightLabel.AutoSize = True
        Me.StathmosWeightLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold)
        Me.StathmosWeightLabel.Location = New System.Drawing.Point(140, 76)
        Me.StathmosWeightLabel.Text = "-"
        Me.StathmosWeightLabel.Name = "StathmosWeightLabel"
        '
        'StathmosUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.StathmosActivateCheckBox)
        Me.Controls.Add(Me.StathmosComPortLabel)
        Me.Controls.Add(Me.StathmosComPortComboBox)
        Me.Controls.Add(Me.StathmosWeightHeaderLabel)
        Me.Controls.Add(Me.StathmosWeightLabel)
        Me.Name = "StathmosUserControl"
        Me.Size = New System.Drawing.Size(500, 200)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents StathmosActivateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents StathmosComPortLabel As System.Windows.Forms.Label
    Friend WithEvents StathmosComPortComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents StathmosWeightHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents StathmosWeightLabel As System.Windows.Forms.Label

End Class
