<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NavCreateOrderGuideDialog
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
        Me.CustomerLabel = New System.Windows.Forms.Label()
        Me.CustomerNameLabel = New System.Windows.Forms.Label()
        Me.FilterGrid = New BelvoDex.FilterGrid()
        Me.ReferenceLabel = New System.Windows.Forms.Label()
        Me.ReferenceTextBox = New System.Windows.Forms.TextBox()
        Me.IdentificationLabel = New System.Windows.Forms.Label()
        Me.IdentificationTextBox = New System.Windows.Forms.TextBox()
        Me.DeliveryDateLabel = New System.Windows.Forms.Label()
        Me.DeliveryDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.OrderRadioButton = New System.Windows.Forms.RadioButton()
        Me.DeliveryNoteRadioButton = New System.Windows.Forms.RadioButton()
        Me.OKUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'CustomerLabel
        '
        Me.CustomerLabel.Location = New System.Drawing.Point(12, 12)
        Me.CustomerLabel.Name = "CustomerLabel"
        Me.CustomerLabel.Size = New System.Drawing.Size(80, 20)
        Me.CustomerLabel.TabIndex = 0
        Me.CustomerLabel.Text = "Kund:"
        '
        'CustomerNameLabel
        '
        Me.CustomerNameLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CustomerNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomerNameLabel.Location = New System.Drawing.Point(98, 12)
        Me.CustomerNameLabel.Name = "CustomerNameLabel"
        Me.CustomerNameLabel.Size = New System.Drawing.Size(530, 20)
        Me.CustomerNameLabel.TabIndex = 1
        Me.CustomerNameLabel.Text = ""
        '
        'FilterGrid
        '
        Me.FilterGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterGrid.Location = New System.Drawing.Point(12, 38)
        Me.FilterGrid.Name = "FilterGrid"
        Me.FilterGrid.Size = New System.Drawing.Size(616, 290)
        Me.FilterGrid.TabIndex = 2
        '
        'ReferenceLabel
        '
        Me.ReferenceLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ReferenceLabel.Location = New System.Drawing.Point(12, 343)
        Me.ReferenceLabel.Name = "ReferenceLabel"
        Me.ReferenceLabel.Size = New System.Drawing.Size(110, 20)
        Me.ReferenceLabel.TabIndex = 3
        Me.ReferenceLabel.Text = "Er referens:"
        '
        'ReferenceTextBox
        '
        Me.ReferenceTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ReferenceTextBox.Location = New System.Drawing.Point(130, 340)
        Me.ReferenceTextBox.Name = "ReferenceTextBox"
        Me.ReferenceTextBox.Size = New System.Drawing.Size(300, 20)
        Me.ReferenceTextBox.TabIndex = 4
        '
        'IdentificationLabel
        '
        Me.IdentificationLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IdentificationLabel.Location = New System.Drawing.Point(12, 369)
        Me.IdentificationLabel.Name = "IdentificationLabel"
        Me.IdentificationLabel.Size = New System.Drawing.Size(110, 20)
        Me.IdentificationLabel.TabIndex = 5
        Me.IdentificationLabel.Text = "Märkning:"
        '
        'IdentificationTextBox
        '
        Me.IdentificationTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IdentificationTextBox.Location = New System.Drawing.Point(130, 366)
        Me.IdentificationTextBox.Name = "IdentificationTextBox"
        Me.IdentificationTextBox.Size = New System.Drawing.Size(300, 20)
        Me.IdentificationTextBox.TabIndex = 6
        '
        'DeliveryDateLabel
        '
        Me.DeliveryDateLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeliveryDateLabel.Location = New System.Drawing.Point(12, 395)
        Me.DeliveryDateLabel.Name = "DeliveryDateLabel"
        Me.DeliveryDateLabel.Size = New System.Drawing.Size(110, 20)
        Me.DeliveryDateLabel.TabIndex = 7
        Me.DeliveryDateLabel.Text = "Leveransdatum:"
        '
        'DeliveryDateTimePicker
        '
        Me.DeliveryDateTimePicker.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeliveryDateTimePicker.Location = New System.Drawing.Point(130, 392)
        Me.DeliveryDateTimePicker.Name = "DeliveryDateTimePicker"
        Me.DeliveryDateTimePicker.Size = New System.Drawing.Size(150, 20)
        Me.DeliveryDateTimePicker.TabIndex = 8
        '
        'OrderRadioButton
        '
        Me.OrderRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OrderRadioButton.Location = New System.Drawing.Point(300, 393)
        Me.OrderRadioButton.Checked = True
        Me.OrderRadioButton.TabStop = True
        Me.OrderRadioButton.Name = "OrderRadioButton"
        Me.OrderRadioButton.Size = New System.Drawing.Size(80, 17)
        Me.OrderRadioButton.TabIndex = 9
        Me.OrderRadioButton.Text = "Order"
        Me.OrderRadioButton.UseVisualStyleBackColor = True
        '
        'DeliveryNoteRadioButton
        '
        Me.DeliveryNoteRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeliveryNoteRadioButton.Location = New System.Drawing.Point(386, 393)
        Me.DeliveryNoteRadioButton.Name = "DeliveryNoteRadioButton"
        Me.DeliveryNoteRadioButton.Size = New System.Drawing.Size(100, 17)
        Me.DeliveryNoteRadioButton.TabIndex = 10
        Me.DeliveryNoteRadioButton.Text = "Följesedel"
        Me.DeliveryNoteRadioButton.UseVisualStyleBackColor = True
        '
        'OKUltraButton
        '
        Me.OKUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKUltraButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKUltraButton.Location = New System.Drawing.Point(442, 422)
        Me.OKUltraButton.Name = "OKUltraButton"
        Me.OKUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.OKUltraButton.TabIndex = 11
        Me.OKUltraButton.Text = "Skapa"
        '
        'ErrorUltraButton
        '
        Me.ErrorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorUltraButton.Location = New System.Drawing.Point(538, 422)
        Me.ErrorUltraButton.Name = "ErrorUltraButton"
        Me.ErrorUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.ErrorUltraButton.TabIndex = 12
        Me.ErrorUltraButton.Text = "Avbryt"
        '
        'NavCreateOrderGuideDialog
        '
        Me.AcceptButton = Me.OKUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ErrorUltraButton
        Me.ClientSize = New System.Drawing.Size(640, 466)
        Me.Controls.Add(Me.ErrorUltraButton)
        Me.Controls.Add(Me.OKUltraButton)
        Me.Controls.Add(Me.DeliveryNoteRadioButton)
        Me.Controls.Add(Me.OrderRadioButton)
        Me.Controls.Add(Me.DeliveryDateTimePicker)
        Me.Controls.Add(Me.DeliveryDateLabel)
        Me.Controls.Add(Me.IdentificationTextBox)
        Me.Controls.Add(Me.IdentificationLabel)
        Me.Controls.Add(Me.ReferenceTextBox)
        Me.Controls.Add(Me.ReferenceLabel)
        Me.Controls.Add(Me.FilterGrid)
        Me.Controls.Add(Me.CustomerNameLabel)
        Me.Controls.Add(Me.CustomerLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NavCreateOrderGuideDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Skapa försäljningsorder"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CustomerLabel As System.Windows.Forms.Label
    Friend WithEvents CustomerNameLabel As System.Windows.Forms.Label
    Friend WithEvents FilterGrid As BelvoDex.FilterGrid
    Friend WithEvents ReferenceLabel As System.Windows.Forms.Label
    Friend WithEvents ReferenceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IdentificationLabel As System.Windows.Forms.Label
    Friend WithEvents IdentificationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DeliveryDateLabel As System.Windows.Forms.Label
    Friend WithEvents DeliveryDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents OrderRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents DeliveryNoteRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents OKUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorUltraButton As Infragistics.Win.Misc.UltraButton
End Class
