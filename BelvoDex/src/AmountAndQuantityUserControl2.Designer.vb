<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AmountAndQuantityUserControl2
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.TextLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.CountPanel = New System.Windows.Forms.Panel()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.CountUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.AmountPanel = New System.Windows.Forms.Panel()
        Me.AmountLabel = New System.Windows.Forms.Label()
        Me.AmountUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.KeysTableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.Key7UltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.Key8UltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.Key9UltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.Key4UltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.Key5UltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.Key6UltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.Key1UltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.Key2UltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.Key3UltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.KeyCommaUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.Key0UltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.KeyBackUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ClearUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.QuantityUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.PriceUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.CancelUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.OkUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.CountPanel.SuspendLayout()
        Me.AmountPanel.SuspendLayout()
        Me.KeysTableLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextLabel
        '
        Me.TextLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.TextLabel.Size = New System.Drawing.Size(360, 32)
        Me.TextLabel.TabIndex = 0
        Me.TextLabel.Name = "TextLabel"
        '
        'CountPanel
        '
        Me.CountPanel.Controls.Add(Me.UnitLabel)
        Me.CountPanel.Controls.Add(Me.CountUltraNumericEditor)
        Me.CountPanel.Controls.Add(Me.CountLabel)
        Me.CountPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.CountPanel.Size = New System.Drawing.Size(360, 40)
        Me.CountPanel.TabIndex = 1
        Me.CountPanel.Name = "CountPanel"
        '
        'CountLabel
        '
        Me.CountLabel.Location = New System.Drawing.Point(3, 10)
        Me.CountLabel.Size = New System.Drawing.Size(80, 20)
        Me.CountLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CountLabel.Text = "Antal"
        Me.CountLabel.TabIndex = 0
        Me.CountLabel.Name = "CountLabel"
        '
        'CountUltraNumericEditor
        '
        Me.CountUltraNumericEditor.Location = New System.Drawing.Point(90, 4)
        Me.CountUltraNumericEditor.Size = New System.Drawing.Size(170, 32)
        Me.CountUltraNumericEditor.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.CountUltraNumericEditor.Nullable = False
        Me.CountUltraNumericEditor.TabIndex = 1
        Me.CountUltraNumericEditor.Name = "CountUltraNumericEditor"
        '
        'UnitLabel
        '
        Me.UnitLabel.Location = New System.Drawing.Point(266, 10)
        Me.UnitLabel.Size = New System.Drawing.Size(90, 20)
        Me.UnitLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.UnitLabel.TabIndex = 2
        Me.UnitLabel.Name = "UnitLabel"
        '
        'AmountPanel
        '
        Me.AmountPanel.Controls.Add(Me.AmountUltraNumericEditor)
        Me.AmountPanel.Controls.Add(Me.AmountLabel)
        Me.AmountPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AmountPanel.Size = New System.Drawing.Size(360, 40)
        Me.AmountPanel.TabIndex = 2
        Me.AmountPanel.Name = "AmountPanel"
        '
        'AmountLabel
        '
        Me.AmountLabel.Location = New System.Drawing.Point(3, 10)
        Me.AmountLabel.Size = New System.Drawing.Size(80, 20)
        Me.AmountLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.AmountLabel.Text = "Pris"
        Me.AmountLabel.TabIndex = 0
        Me.AmountLabel.Name = "AmountLabel"
        '
        'AmountUltraNumericEditor
        '
        Me.AmountUltraNumericEditor.Location = New System.Drawing.Point(90, 4)
        Me.AmountUltraNumericEditor.Size = New System.Drawing.Size(170, 32)
        Me.AmountUltraNumericEditor.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.AmountUltraNumericEditor.Nullable = False
        Me.AmountUltraNumericEditor.FormatString = "N2"
        Me.AmountUltraNumericEditor.TabIndex = 1
        Me.AmountUltraNumericEditor.Name = "AmountUltraNumericEditor"
        '
        'KeysTableLayoutPanel
        '
        Me.KeysTableLayoutPanel.Controls.Add(Me.Key7UltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.Key8UltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.Key9UltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.Key4UltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.Key5UltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.Key6UltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.Key1UltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.Key2UltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.Key3UltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.KeyCommaUltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.Key0UltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.KeyBackUltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.ClearUltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.QuantityUltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.PriceUltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.CancelUltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.OkUltraButton)
        Me.KeysTableLayoutPanel.ColumnCount = 3
        Me.KeysTableLayoutPanel.RowCount = 6
        Me.KeysTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KeysTableLayoutPanel.TabIndex = 3
        Me.KeysTableLayoutPanel.Name = "KeysTableLayoutPanel"
        '
        'Key7UltraButton
        '
        Me.Key7UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key7UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key7UltraButton.Text = "7"
        Me.Key7UltraButton.TabIndex = 10
        Me.Key7UltraButton.Name = "Key7UltraButton"
        '
        'Key8UltraButton
        '
        Me.Key8UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key8UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key8UltraButton.Text = "8"
        Me.Key8UltraButton.TabIndex = 11
        Me.Key8UltraButton.Name = "Key8UltraButton"
        '
        'Key9UltraButton
        '
        Me.Key9UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key9UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key9UltraButton.Text = "9"
        Me.Key9UltraButton.TabIndex = 12
        Me.Key9UltraButton.Name = "Key9UltraButton"
        '
        'Key4UltraButton
        '
        Me.Key4UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key4UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key4UltraButton.Text = "4"
        Me.Key4UltraButton.TabIndex = 13
        Me.Key4UltraButton.Name = "Key4UltraButton"
        '
        'Key5UltraButton
        '
        Me.Key5UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key5UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key5UltraButton.Text = "5"
        Me.Key5UltraButton.TabIndex = 14
        Me.Key5UltraButton.Name = "Key5UltraButton"
        '
        'Key6UltraButton
        '
        Me.Key6UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key6UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key6UltraButton.Text = "6"
        Me.Key6UltraButton.TabIndex = 15
        Me.Key6UltraButton.Name = "Key6UltraButton"
        '
        'Key1UltraButton
        '
        Me.Key1UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key1UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key1UltraButton.Text = "1"
        Me.Key1UltraButton.TabIndex = 16
        Me.Key1UltraButton.Name = "Key1UltraButton"
        '
        'Key2UltraButton
        '
        Me.Key2UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key2UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key2UltraButton.Text = "2"
        Me.Key2UltraButton.TabIndex = 17
        Me.Key2UltraButton.Name = "Key2UltraButton"
        '
        'Key3UltraButton
        '
        Me.Key3UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key3UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key3UltraButton.Text = "3"
        Me.Key3UltraButton.TabIndex = 18
        Me.Key3UltraButton.Name = "Key3UltraButton"
        '
        'KeyCommaUltraButton
        '
        Me.KeyCommaUltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KeyCommaUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.KeyCommaUltraButton.Text = ","
        Me.KeyCommaUltraButton.TabIndex = 19
        Me.KeyCommaUltraButton.Name = "KeyCommaUltraButton"
        '
        'Key0UltraButton
        '
        Me.Key0UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key0UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key0UltraButton.Text = "0"
        Me.Key0UltraButton.TabIndex = 20
        Me.Key0UltraButton.Name = "Key0UltraButton"
        '
        'KeyBackUltraButton
        '
        Me.KeyBackUltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KeyBackUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.KeyBackUltraButton.Text = "<--"
        Me.KeyBackUltraButton.TabIndex = 21
        Me.KeyBackUltraButton.Name = "KeyBackUltraButton"
        '
        'ClearUltraButton
        '
        Me.ClearUltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ClearUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.ClearUltraButton.Text = "C"
        Me.ClearUltraButton.TabIndex = 30
        Me.ClearUltraButton.Name = "ClearUltraButton"
        '
        'QuantityUltraButton
        '
        Me.QuantityUltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QuantityUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.QuantityUltraButton.Text = "Antal"
        Me.QuantityUltraButton.TabIndex = 31
        Me.QuantityUltraButton.Name = "QuantityUltraButton"
        '
        'PriceUltraButton
        '
        Me.PriceUltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PriceUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.PriceUltraButton.Text = "Pris"
        Me.PriceUltraButton.TabIndex = 32
        Me.PriceUltraButton.Name = "PriceUltraButton"
        '
        'CancelUltraButton
        '
        Me.CancelUltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CancelUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.CancelUltraButton.Text = "Avbryt"
        Me.CancelUltraButton.TabIndex = 33
        Me.CancelUltraButton.Name = "CancelUltraButton"
        '
        'OkUltraButton
        '
        Me.OkUltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OkUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.OkUltraButton.Text = "OK"
        Me.OkUltraButton.TabIndex = 34
        Me.OkUltraButton.Name = "OkUltraButton"
        '
        'AmountAndQuantityUserControl2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KeysTableLayoutPanel)
        Me.Controls.Add(Me.AmountPanel)
        Me.Controls.Add(Me.CountPanel)
        Me.Controls.Add(Me.TextLabel)
        Me.Name = "AmountAndQuantityUserControl2"
        Me.Size = New System.Drawing.Size(360, 480)
        Me.CountPanel.ResumeLayout(False)
        Me.AmountPanel.ResumeLayout(False)
        Me.KeysTableLayoutPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CountPanel As System.Windows.Forms.Panel
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents CountUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents AmountPanel As System.Windows.Forms.Panel
    Friend WithEvents AmountLabel As System.Windows.Forms.Label
    Friend WithEvents AmountUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents KeysTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Key7UltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Key8UltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Key9UltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Key4UltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Key5UltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Key6UltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Key1UltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Key2UltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Key3UltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents KeyCommaUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Key0UltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents KeyBackUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ClearUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents QuantityUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents PriceUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CancelUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OkUltraButton As Infragistics.Win.Misc.UltraButton

End Class
