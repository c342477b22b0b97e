<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TableButtonUserControl2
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
        Me.OpenTablesFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.KeyPadPanel = New System.Windows.Forms.Panel()
        Me.FunctionFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.InstructionLabel = New System.Windows.Forms.Label()
        Me.OpenUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.AddUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.MoveUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.SplitUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.PrintBongUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ProformaUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.KeysFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableNumberTextBox = New System.Windows.Forms.TextBox()
        Me.Key7Button = New System.Windows.Forms.Button()
        Me.Key8Button = New System.Windows.Forms.Button()
        Me.Key9Button = New System.Windows.Forms.Button()
        Me.Key4Button = New System.Windows.Forms.Button()
        Me.Key5Button = New System.Windows.Forms.Button()
        Me.Key6Button = New System.Windows.Forms.Button()
        Me.Key1Button = New System.Windows.Forms.Button()
        Me.Key2Button = New System.Windows.Forms.Button()
        Me.Key3Button = New System.Windows.Forms.Button()
        Me.KeyClearButton = New System.Windows.Forms.Button()
        Me.Key0Button = New System.Windows.Forms.Button()
        Me.KeyCommaButton = New System.Windows.Forms.Button()
        Me.KeyOkButton = New System.Windows.Forms.Button()
        Me.OpenTablesFlowLayoutPanel.SuspendLayout()
        Me.KeyPadPanel.SuspendLayout()
        Me.FunctionFlowLayoutPanel.SuspendLayout()
        Me.KeysFlowLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenTablesFlowLayoutPanel
        '
        Me.OpenTablesFlowLayoutPanel.AutoScroll = True
        Me.OpenTablesFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OpenTablesFlowLayoutPanel.TabIndex = 2
        Me.OpenTablesFlowLayoutPanel.Name = "OpenTablesFlowLayoutPanel"
        '
        'KeyPadPanel
        '
        Me.KeyPadPanel.Controls.Add(Me.KeysFlowLayoutPanel)
        Me.KeyPadPanel.Controls.Add(Me.TableNumberTextBox)
        Me.KeyPadPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.KeyPadPanel.Size = New System.Drawing.Size(250, 400)
        Me.KeyPadPanel.TabIndex = 1
        Me.KeyPadPanel.Name = "KeyPadPanel"
        '
        'FunctionFlowLayoutPanel
        '
        Me.FunctionFlowLayoutPanel.Controls.Add(Me.OpenUltraButton)
        Me.FunctionFlowLayoutPanel.Controls.Add(Me.AddUltraButton)
        Me.FunctionFlowLayoutPanel.Controls.Add(Me.MoveUltraButton)
        Me.FunctionFlowLayoutPanel.Controls.Add(Me.SplitUltraButton)
        Me.FunctionFlowLayoutPanel.Controls.Add(Me.PrintBongUltraButton)
        Me.FunctionFlowLayoutPanel.Controls.Add(Me.ProformaUltraButton)
        Me.FunctionFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.FunctionFlowLayoutPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FunctionFlowLayoutPanel.Size = New System.Drawing.Size(150, 400)
        Me.FunctionFlowLayoutPanel.TabIndex = 0
        Me.FunctionFlowLayoutPanel.Name = "FunctionFlowLayoutPanel"
        '
        'InstructionLabel
        '
        Me.InstructionLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.InstructionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.InstructionLabel.Size = New System.Drawing.Size(700, 30)
        Me.InstructionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.InstructionLabel.Name = "InstructionLabel"
        '
        'OpenUltraButton
        '
        Me.OpenUltraButton.Size = New System.Drawing.Size(140, 54)
        Me.OpenUltraButton.TabIndex = 0
        Me.OpenUltraButton.Text = "Öppna bord"
        Me.OpenUltraButton.Name = "OpenUltraButton"
        '
        'AddUltraButton
        '
        Me.AddUltraButton.Size = New System.Drawing.Size(140, 54)
        Me.AddUltraButton.TabIndex = 1
        Me.AddUltraButton.Text = "Nytt bord"
        Me.AddUltraButton.Name = "AddUltraButton"
        '
        'MoveUltraButton
        '
        Me.MoveUltraButton.Size = New System.Drawing.Size(140, 54)
        Me.MoveUltraButton.TabIndex = 2
        Me.MoveUltraButton.Text = "Flytta bord"
        Me.MoveUltraButton.Name = "MoveUltraButton"
        '
        'SplitUltraButton
        '
        Me.SplitUltraButton.Size = New System.Drawing.Size(140, 54)
        Me.SplitUltraButton.TabIndex = 3
        Me.SplitUltraButton.Text = "Dela nota"
        Me.SplitUltraButton.Name = "SplitUltraButton"
        '
        'PrintBongUltraButton
        '
        Me.PrintBongUltraButton.Size = New System.Drawing.Size(140, 54)
        Me.PrintBongUltraButton.TabIndex = 4
        Me.PrintBongUltraButton.Text = "Bonga"
        Me.PrintBongUltraButton.Name = "PrintBongUltraButton"
        '
        'ProformaUltraButton
        '
        Me.ProformaUltraButton.Size = New System.Drawing.Size(140, 54)
        Me.ProformaUltraButton.TabIndex = 5
        Me.ProformaUltraButton.Text = "Proforma"
        Me.ProformaUltraButton.Name = "ProformaUltraButton"
        '
        'KeysFlowLayoutPanel
        '
        Me.KeysFlowLayoutPanel.Controls.Add(Me.Key7Button)
        Me.KeysFlowLayoutPanel.Controls.Add(Me.Key8Button)
        Me.KeysFlowLayoutPanel.Controls.Add(Me.Key9Button)
        Me.KeysFlowLayoutPanel.Controls.Add(Me.Key4Button)
        Me.KeysFlowLayoutPanel.Controls.Add(Me.Key5Button)
        Me.KeysFlowLayoutPanel.Controls.Add(Me.Key6Button)
        Me.KeysFlowLayoutPanel.Controls.Add(Me.Key1Button)
        Me.KeysFlowLayoutPanel.Controls.Add(Me.Key2Button)
        Me.KeysFlowLayoutPanel.Controls.Add(Me.Key3Button)
        Me.KeysFlowLayoutPanel.Controls.Add(Me.KeyClearButton)
        Me.KeysFlowLayoutPanel.Controls.Add(Me.Key0Button)
        Me.KeysFlowLayoutPanel.Controls.Add(Me.KeyCommaButton)
        Me.KeysFlowLayoutPanel.Controls.Add(Me.KeyOkButton)
        Me.KeysFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KeysFlowLayoutPanel.TabIndex = 1
        Me.KeysFlowLayoutPanel.Name = "KeysFlowLayoutPanel"
        '
        'TableNumberTextBox
        '
        Me.TableNumberTextBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableNumberTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.TableNumberTextBox.ReadOnly = True
        Me.TableNumberTextBox.Size = New System.Drawing.Size(250, 29)
        Me.TableNumberTextBox.TabStop = False
        Me.TableNumberTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TableNumberTextBox.Name = "TableNumberTextBox"
        '
        'Key7Button
        '
        Me.Key7Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.Key7Button.Size = New System.Drawing.Size(74, 54)
        Me.Key7Button.TabIndex = 0
        Me.Key7Button.Text = "7"
        Me.Key7Button.UseVisualStyleBackColor = True
        Me.Key7Button.Name = "Key7Button"
        '
        'Key8Button
        '
        Me.Key8Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.Key8Button.Size = New System.Drawing.Size(74, 54)
        Me.Key8Button.TabIndex = 1
        Me.Key8Button.Text = "8"
        Me.Key8Button.UseVisualStyleBackColor = True
        Me.Key8Button.Name = "Key8Button"
        '
        'Key9Button
        '
        Me.Key9Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.Key9Button.Size = New System.Drawing.Size(74, 54)
        Me.Key9Button.TabIndex = 2
        Me.Key9Button.Text = "9"
        Me.Key9Button.UseVisualStyleBackColor = True
        Me.Key9Button.Name = "Key9Button"
        '
        'Key4Button
        '
        Me.Key4Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.Key4Button.Size = New System.Drawing.Size(74, 54)
        Me.Key4Button.TabIndex = 3
        Me.Key4Button.Text = "4"
        Me.Key4Button.UseVisualStyleBackColor = True
        Me.Key4Button.Name = "Key4Button"
        '
        'Key5Button
        '
        Me.Key5Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.Key5Button.Size = New System.Drawing.Size(74, 54)
        Me.Key5Button.TabIndex = 4
        Me.Key5Button.Text = "5"
        Me.Key5Button.UseVisualStyleBackColor = True
        Me.Key5Button.Name = "Key5Button"
        '
        'Key6Button
        '
        Me.Key6Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.Key6Button.Size = New System.Drawing.Size(74, 54)
        Me.Key6Button.TabIndex = 5
        Me.Key6Button.Text = "6"
        Me.Key6Button.UseVisualStyleBackColor = True
        Me.Key6Button.Name = "Key6Button"
        '
        'Key1Button
        '
        Me.Key1Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.Key1Button.Size = New System.Drawing.Size(74, 54)
        Me.Key1Button.TabIndex = 6
        Me.Key1Button.Text = "1"
        Me.Key1Button.UseVisualStyleBackColor = True
        Me.Key1Button.Name = "Key1Button"
        '
        'Key2Button
        '
        Me.Key2Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.Key2Button.Size = New System.Drawing.Size(74, 54)
        Me.Key2Button.TabIndex = 7
        Me.Key2Button.Text = "2"
        Me.Key2Button.UseVisualStyleBackColor = True
        Me.Key2Button.Name = "Key2Button"
        '
        'Key3Button
        '
        Me.Key3Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.Key3Button.Size = New System.Drawing.Size(74, 54)
        Me.Key3Button.TabIndex = 8
        Me.Key3Button.Text = "3"
        Me.Key3Button.UseVisualStyleBackColor = True
        Me.Key3Button.Name = "Key3Button"
        '
        'KeyClearButton
        '
        Me.KeyClearButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.KeyClearButton.Size = New System.Drawing.Size(74, 54)
        Me.KeyClearButton.TabIndex = 9
        Me.KeyClearButton.Text = "C"
        Me.KeyClearButton.UseVisualStyleBackColor = True
        Me.KeyClearButton.Name = "KeyClearButton"
        '
        'Key0Button
        '
        Me.Key0Button.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.Key0Button.Size = New System.Drawing.Size(74, 54)
        Me.Key0Button.TabIndex = 10
        Me.Key0Button.Text = "0"
        Me.Key0Button.UseVisualStyleBackColor = True
        Me.Key0Button.Name = "Key0Button"
        '
        'KeyCommaButton
        '
        Me.KeyCommaButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.KeyCommaButton.Size = New System.Drawing.Size(74, 54)
        Me.KeyCommaButton.TabIndex = 11
        Me.KeyCommaButton.Text = ","
        Me.KeyCommaButton.UseVisualStyleBackColor = True
        Me.KeyCommaButton.Name = "KeyCommaButton"
        '
        'KeyOkButton
        '
        Me.KeyOkButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.KeyOkButton.Size = New System.Drawing.Size(232, 54)
        Me.KeyOkButton.TabIndex = 12
        Me.KeyOkButton.Text = "OK"
        Me.KeyOkButton.UseVisualStyleBackColor = True
        Me.KeyOkButton.Name = "KeyOkButton"
        '
        'TableButtonUserControl2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.OpenTablesFlowLayoutPanel)
        Me.Controls.Add(Me.KeyPadPanel)
        Me.Controls.Add(Me.FunctionFlowLayoutPanel)
        Me.Controls.Add(Me.InstructionLabel)
        Me.Name = "TableButtonUserControl2"
        Me.Size = New System.Drawing.Size(700, 430)
        Me.KeysFlowLayoutPanel.ResumeLayout(False)
        Me.KeysFlowLayoutPanel.PerformLayout()
        Me.FunctionFlowLayoutPanel.ResumeLayout(False)
        Me.FunctionFlowLayoutPanel.PerformLayout()
        Me.KeyPadPanel.ResumeLayout(False)
        Me.KeyPadPanel.PerformLayout()
        Me.OpenTablesFlowLayoutPanel.ResumeLayout(False)
        Me.OpenTablesFlowLayoutPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents OpenTablesFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents KeyPadPanel As System.Windows.Forms.Panel
    Friend WithEvents FunctionFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents InstructionLabel As System.Windows.Forms.Label
    Friend WithEvents OpenUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents AddUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents MoveUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents SplitUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents PrintBongUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ProformaUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents KeysFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Key7Button As System.Windows.Forms.Button
    Friend WithEvents Key8Button As System.Windows.Forms.Button
    Friend WithEvents Key9Button As System.Windows.Forms.Button
    Friend WithEvents Key4Button As System.Windows.Forms.Button
    Friend WithEvents Key5Button As System.Windows.Forms.Button
    Friend WithEvents Key6Button As System.Windows.Forms.Button
    Friend WithEvents Key1Button As System.Windows.Forms.Button
    Friend WithEvents Key2Button As System.Windows.Forms.Button
    Friend WithEvents Key3Button As System.Windows.Forms.Button
    Friend WithEvents KeyClearButton As System.Windows.Forms.Button
    Friend WithEvents Key0Button As System.Windows.Forms.Button
    Friend WithEvents KeyCommaButton As System.Windows.Forms.Button
    Friend WithEvents KeyOkButton As System.Windows.Forms.Button

End Class
