<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BarCodeEan13Dialog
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
        Me.CountryLabel = New System.Windows.Forms.Label()
        Me.CountryUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.SupplierLabel = New System.Windows.Forms.Label()
        Me.SupplierUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.OKUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorUltraButton = New Infragistics.Win.Misc.UltraButton()
        CType(Me.CountryUltraNumericEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierUltraNumericEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CountryLabel
        '
        Me.CountryLabel.Location = New System.Drawing.Point(12, 15)
        Me.CountryLabel.Name = "CountryLabel"
        Me.CountryLabel.Size = New System.Drawing.Size(120, 20)
        Me.CountryLabel.TabIndex = 0
        Me.CountryLabel.Text = "Landsprefix:"
        '
        'CountryUltraNumericEditor
        '
        Me.CountryUltraNumericEditor.Location = New System.Drawing.Point(140, 12)
        Me.CountryUltraNumericEditor.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Integer]
        Me.CountryUltraNumericEditor.MinValue = 0
        Me.CountryUltraNumericEditor.MaxValue = 99
        Me.CountryUltraNumericEditor.Name = "CountryUltraNumericEditor"
        Me.CountryUltraNumericEditor.Size = New System.Drawing.Size(148, 20)
        Me.CountryUltraNumericEditor.TabIndex = 1
        '
        'SupplierLabel
        '
        Me.SupplierLabel.Location = New System.Drawing.Point(12, 41)
        Me.SupplierLabel.Name = "SupplierLabel"
        Me.SupplierLabel.Size = New System.Drawing.Size(120, 20)
        Me.SupplierLabel.TabIndex = 2
        Me.SupplierLabel.Text = "Företagsnummer:"
        '
        'SupplierUltraNumericEditor
        '
        Me.SupplierUltraNumericEditor.Location = New System.Drawing.Point(140, 38)
        Me.SupplierUltraNumericEditor.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Integer]
        Me.SupplierUltraNumericEditor.MinValue = 0
        Me.SupplierUltraNumericEditor.MaxValue = 999999
        Me.SupplierUltraNumericEditor.Name = "SupplierUltraNumericEditor"
        Me.SupplierUltraNumericEditor.Size = New System.Drawing.Size(148, 20)
        Me.SupplierUltraNumericEditor.TabIndex = 3
        '
        'OKUltraButton
        '
        Me.OKUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKUltraButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKUltraButton.Location = New System.Drawing.Point(102, 77)
        Me.OKUltraButton.Name = "OKUltraButton"
        Me.OKUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.OKUltraButton.TabIndex = 4
        Me.OKUltraButton.Text = "OK"
        '
        'ErrorUltraButton
        '
        Me.ErrorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorUltraButton.Location = New System.Drawing.Point(198, 77)
        Me.ErrorUltraButton.Name = "ErrorUltraButton"
        Me.ErrorUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.ErrorUltraButton.TabIndex = 5
        Me.ErrorUltraButton.Text = "Avbryt"
        '
        'BarCodeEan13Dialog
        '
        Me.AcceptButton = Me.OKUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ErrorUltraButton
        Me.ClientSize = New System.Drawing.Size(300, 121)
        Me.Controls.Add(Me.ErrorUltraButton)
        Me.Controls.Add(Me.OKUltraButton)
        Me.Controls.Add(Me.SupplierUltraNumericEditor)
        Me.Controls.Add(Me.SupplierLabel)
        Me.Controls.Add(Me.CountryUltraNumericEditor)
        Me.Controls.Add(Me.CountryLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BarCodeEan13Dialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Inställningar för EAN-13"
        CType(Me.CountryUltraNumericEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierUltraNumericEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CountryLabel As System.Windows.Forms.Label
    Friend WithEvents CountryUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents SupplierLabel As System.Windows.Forms.Label
    Friend WithEvents SupplierUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents OKUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorUltraButton As Infragistics.Win.Misc.UltraButton
End Class
