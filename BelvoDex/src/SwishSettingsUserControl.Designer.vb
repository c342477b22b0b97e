<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SwishSettingsUserControl
    Inherits BelvoDex.SettingsUserControl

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
        Me.SwishNumberLabel = New System.Windows.Forms.Label()
        Me.SwishNumber = New System.Windows.Forms.TextBox()
        Me.AccountNumberLabel = New System.Windows.Forms.Label()
        Me.AccountNumberUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        CType(Me.AccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SwishNumberLabel
        '
        Me.SwishNumberLabel.AutoSize = True
        Me.SwishNumberLabel.Location = New System.Drawing.Point(12, 15)
        Me.SwishNumberLabel.Text = "Swish-nummer"
        Me.SwishNumberLabel.Name = "SwishNumberLabel"
        '
        'SwishNumber
        '
        Me.SwishNumber.Location = New System.Drawing.Point(160, 12)
        Me.SwishNumber.Size = New System.Drawing.Size(240, 20)
        Me.SwishNumber.TabIndex = 1
        Me.SwishNumber.Name = "SwishNumber"
        '
        'AccountNumberLabel
        '
        Me.AccountNumberLabel.AutoSize = True
        Me.AccountNumberLabel.Location = New System.Drawing.Point(12, 45)
        Me.AccountNumberLabel.Text = "Bokföringskonto"
        Me.AccountNumberLabel.Name = "AccountNumberLabel"
        '
        'AccountNumberUltraComboEditor
        '
        Me.AccountNumberUltraComboEditor.Location = New System.Drawing.Point(160, 42)
        Me.AccountNumberUltraComboEditor.Size = New System.Drawing.Size(120, 21)
        Me.AccountNumberUltraComboEditor.TabIndex = 3
        Me.AccountNumberUltraComboEditor.Name = "AccountNumberUltraComboEditor"
        '
        'SwishSettingsUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SwishNumberLabel)
        Me.Controls.Add(Me.SwishNumber)
        Me.Controls.Add(Me.AccountNumberLabel)
        Me.Controls.Add(Me.AccountNumberUltraComboEditor)
        Me.Name = "SwishSettingsUserControl"
        Me.Size = New System.Drawing.Size(500, 200)
        CType(Me.AccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SwishNumberLabel As System.Windows.Forms.Label
    Friend WithEvents SwishNumber As System.Windows.Forms.TextBox
    Friend WithEvents AccountNumberLabel As System.Windows.Forms.Label
    Friend WithEvents AccountNumberUltraComboEditor As Infragistics.Win.UltraWinEditors.UltraComboEditor

End Class
