<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NumPadUserControl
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
        Me.NumberUltraLabel = New Infragistics.Win.Misc.UltraLabel()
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
        Me.KeyBackUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.Key0UltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.KeyClearUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.OkUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.KeysTableLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'NumberUltraLabel
        '
        Me.NumberUltraLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.NumberUltraLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!)
        Me.NumberUltraLabel.Size = New System.Drawing.Size(300, 50)
        Me.NumberUltraLabel.TabIndex = 0
        Me.NumberUltraLabel.Name = "NumberUltraLabel"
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
        Me.KeysTableLayoutPanel.Controls.Add(Me.KeyBackUltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.Key0UltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.KeyClearUltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.ErrorUltraButton)
        Me.KeysTableLayoutPanel.Controls.Add(Me.OkUltraButton)
        Me.KeysTableLayoutPanel.ColumnCount = 3
        Me.KeysTableLayoutPanel.RowCount = 5
        Me.KeysTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KeysTableLayoutPanel.TabIndex = 1
        Me.KeysTableLayoutPanel.Name = "KeysTableLayoutPanel"
        '
        'Key7UltraButton
        '
        Me.Key7UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key7UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key7UltraButton.Text = "7"
        Me.Key7UltraButton.TabIndex = 2
        Me.Key7UltraButton.Name = "Key7UltraButton"
        '
        'Key8UltraButton
        '
        Me.Key8UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key8UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key8UltraButton.Text = "8"
        Me.Key8UltraButton.TabIndex = 3
        Me.Key8UltraButton.Name = "Key8UltraButton"
        '
        'Key9UltraButton
        '
        Me.Key9UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key9UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key9UltraButton.Text = "9"
        Me.Key9UltraButton.TabIndex = 4
        Me.Key9UltraButton.Name = "Key9UltraButton"
        '
        'Key4UltraButton
        '
        Me.Key4UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key4UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key4UltraButton.Text = "4"
        Me.Key4UltraButton.TabIndex = 5
        Me.Key4UltraButton.Name = "Key4UltraButton"
        '
        'Key5UltraButton
        '
        Me.Key5UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key5UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key5UltraButton.Text = "5"
        Me.Key5UltraButton.TabIndex = 6
        Me.Key5UltraButton.Name = "Key5UltraButton"
        '
        'Key6UltraButton
        '
        Me.Key6UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key6UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key6UltraButton.Text = "6"
        Me.Key6UltraButton.TabIndex = 7
        Me.Key6UltraButton.Name = "Key6UltraButton"
        '
        'Key1UltraButton
        '
        Me.Key1UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key1UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key1UltraButton.Text = "1"
        Me.Key1UltraButton.TabIndex = 8
        Me.Key1UltraButton.Name = "Key1UltraButton"
        '
        'Key2UltraButton
        '
        Me.Key2UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key2UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key2UltraButton.Text = "2"
        Me.Key2UltraButton.TabIndex = 9
        Me.Key2UltraButton.Name = "Key2UltraButton"
        '
        'Key3UltraButton
        '
        Me.Key3UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key3UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key3UltraButton.Text = "3"
        Me.Key3UltraButton.TabIndex = 10
        Me.Key3UltraButton.Name = "Key3UltraButton"
        '
        'KeyBackUltraButton
        '
        Me.KeyBackUltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KeyBackUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.KeyBackUltraButton.Text = "<--"
        Me.KeyBackUltraButton.TabIndex = 11
        Me.KeyBackUltraButton.Name = "KeyBackUltraButton"
        '
        'Key0UltraButton
        '
        Me.Key0UltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Key0UltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Key0UltraButton.Text = "0"
        Me.Key0UltraButton.TabIndex = 12
        Me.Key0UltraButton.Name = "Key0UltraButton"
        '
        'KeyClearUltraButton
        '
        Me.KeyClearUltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KeyClearUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.KeyClearUltraButton.Text = "C"
        Me.KeyClearUltraButton.TabIndex = 13
        Me.KeyClearUltraButton.Name = "KeyClearUltraButton"
        '
        'ErrorUltraButton
        '
        Me.ErrorUltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ErrorUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.ErrorUltraButton.Text = "Stäng"
        Me.ErrorUltraButton.TabIndex = 14
        Me.ErrorUltraButton.Name = "ErrorUltraButton"
        '
        'OkUltraButton
        '
        Me.OkUltraButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OkUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.OkUltraButton.Text = "OK"
        Me.OkUltraButton.TabIndex = 15
        Me.OkUltraButton.Name = "OkUltraButton"
        '
        'NumPadUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KeysTableLayoutPanel)
        Me.Controls.Add(Me.NumberUltraLabel)
        Me.Name = "NumPadUserControl"
        Me.Size = New System.Drawing.Size(300, 400)
        Me.KeysTableLayoutPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NumberUltraLabel As Infragistics.Win.Misc.UltraLabel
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
    Friend WithEvents KeyBackUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Key0UltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents KeyClearUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OkUltraButton As Infragistics.Win.Misc.UltraButton

End Class
