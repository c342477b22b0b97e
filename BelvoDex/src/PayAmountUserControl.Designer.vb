<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PayAmountUserControl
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
        Me.AmountLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.AmountUltraCurrencyEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.InfoLabel = New Infragistics.Win.Misc.UltraLabel()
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
        Me.ExactUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.EuroUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.CancelUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.OkUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.KeysTableLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'AmountLabel
        '
        Me.AmountLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.AmountLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold)
        Me.AmountLabel.Size = New System.Drawing.Size(360, 32)
        Me.AmountLabel.TabIndex = 0
        Me.AmountLabel.Name = "AmountLabel"
        '
        'AmountUltraCurrencyEditor
        '
        Me.AmountUltraCurrencyEditor.Dock = System.Windows.Forms.DockStyle.Top
        Me.AmountUltraCurrencyEditor.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!)
        Me.AmountUltraCurrencyEditor.Nullable = False
        Me.AmountUltraCurrencyEditor.FormatString = "N2"
        Me.AmountUltraCurrencyEditor.Size = New System.Drawing.Size(360, 38)
        Me.AmountUltraCurrencyEditor.TabIndex = 1
        Me.AmountUltraCurrencyEditor.Name = "AmountUltraCurrencyEditor"
        '
        'InfoLabel
        '
        Me.InfoLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.InfoLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.InfoLabel.Size = New System.Drawing.Size(360, 44)
        Me.InfoLabel.TabIndex = 2
        Me.InfoLabel.Name = "InfoLabel"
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
        Me.KeysTableLayoutPanel.Controls.Add(Me.ExactUltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.EuroUltraButton)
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
        'ExactUltraButton
        '
        Me.ExactUltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExactUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.ExactUltraButton.Text = "Jämnt"
        Me.ExactUltraButton.TabIndex = 31
        Me.ExactUltraButton.Name = "ExactUltraButton"
        '
        'EuroUltraButton
        '
        Me.EuroUltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EuroUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.EuroUltraButton.Text = "Euro"
        Me.EuroUltraButton.TabIndex = 32
        Me.EuroUltraButton.Name = "EuroUltraButton"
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
        'PayAmountUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KeysTableLayoutPanel)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.AmountUltraCurrencyEditor)
        Me.Controls.Add(Me.AmountLabel)
        Me.Name = "PayAmountUserControl"
        Me.Size = New System.Drawing.Size(360, 480)
        Me.KeysTableLayoutPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AmountLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents AmountUltraCurrencyEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents InfoLabel As Infragistics.Win.Misc.UltraLabel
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
    Friend WithEvents ExactUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents EuroUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CancelUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OkUltraButton As Infragistics.Win.Misc.UltraButton

End Class
