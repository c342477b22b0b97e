<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PaywayUserControl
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
        Me.PaywayFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.CashUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.CardUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.GiftCardUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.InvoiceUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.CouponUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.CancelUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.PaywayFlowLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'PaywayFlowLayoutPanel
        '
        Me.PaywayFlowLayoutPanel.Controls.Add(Me.CashUltraButton)
        Me.PaywayFlowLayoutPanel.Controls.Add(Me.CardUltraButton)
        Me.PaywayFlowLayoutPanel.Controls.Add(Me.GiftCardUltraButton)
        Me.PaywayFlowLayoutPanel.Controls.Add(Me.InvoiceUltraButton)
        Me.PaywayFlowLayoutPanel.Controls.Add(Me.CouponUltraButton)
        Me.PaywayFlowLayoutPanel.Controls.Add(Me.CancelUltraButton)
        Me.PaywayFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PaywayFlowLayoutPanel.TabIndex = 0
        Me.PaywayFlowLayoutPanel.Name = "PaywayFlowLayoutPanel"
        '
        'CashUltraButton
        '
        Me.CashUltraButton.Size = New System.Drawing.Size(170, 70)
        Me.CashUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.CashUltraButton.Text = "Kontant"
        Me.CashUltraButton.TabIndex = 0
        Me.CashUltraButton.Name = "CashUltraButton"
        '
        'CardUltraButton
        '
        Me.CardUltraButton.Size = New System.Drawing.Size(170, 70)
        Me.CardUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.CardUltraButton.Text = "Kort"
        Me.CardUltraButton.TabIndex = 1
        Me.CardUltraButton.Name = "CardUltraButton"
        '
        'GiftCardUltraButton
        '
        Me.GiftCardUltraButton.Size = New System.Drawing.Size(170, 70)
        Me.GiftCardUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.GiftCardUltraButton.Text = "Presentkort"
        Me.GiftCardUltraButton.TabIndex = 2
        Me.GiftCardUltraButton.Name = "GiftCardUltraButton"
        '
        'InvoiceUltraButton
        '
        Me.InvoiceUltraButton.Size = New System.Drawing.Size(170, 70)
        Me.InvoiceUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.InvoiceUltraButton.Text = "Faktura"
        Me.InvoiceUltraButton.TabIndex = 3
        Me.InvoiceUltraButton.Name = "InvoiceUltraButton"
        '
        'CouponUltraButton
        '
        Me.CouponUltraButton.Size = New System.Drawing.Size(170, 70)
        Me.CouponUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.CouponUltraButton.Text = "Kupong"
        Me.CouponUltraButton.TabIndex = 4
        Me.CouponUltraButton.Name = "CouponUltraButton"
        '
        'CancelUltraButton
        '
        Me.CancelUltraButton.Size = New System.Drawing.Size(170, 70)
        Me.CancelUltraButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.CancelUltraButton.Text = "Avbryt"
        Me.CancelUltraButton.TabIndex = 5
        Me.CancelUltraButton.Name = "CancelUltraButton"
        '
        'PaywayUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PaywayFlowLayoutPanel)
        Me.Name = "PaywayUserControl"
        Me.Size = New System.Drawing.Size(360, 480)
        Me.PaywayFlowLayoutPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PaywayFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents CashUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CardUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents GiftCardUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents InvoiceUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CouponUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CancelUltraButton As Infragistics.Win.Misc.UltraButton

End Class
