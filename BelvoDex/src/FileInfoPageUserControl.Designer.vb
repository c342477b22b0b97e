<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FileInfoPageUserControl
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
        Me.InfoFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.LicenseHeaderUltraLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.ActivatedUltraLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.LicenseNumberLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.CustomerEmailLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ActivateNewLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.InvoicePaymentLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.CCHeaderUltraLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.ControlUnitPanel = New System.Windows.Forms.Panel()
        Me.SearchCleanCashLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.AppsHeaderUltraLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.AppStoreUserControl = New BelvoDex.AppStoreUserControl()
        Me.AboutHeaderUltraLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.AboutLabel = New System.Windows.Forms.Label()
        Me.InfoFlowLayoutPanel.SuspendLayout()
        Me.ControlUnitPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'InfoFlowLayoutPanel
        '
        Me.InfoFlowLayoutPanel.Controls.Add(Me.LicenseHeaderUltraLabel)
        Me.InfoFlowLayoutPanel.Controls.Add(Me.ActivatedUltraLabel)
        Me.InfoFlowLayoutPanel.Controls.Add(Me.LicenseNumberLinkLabel)
        Me.InfoFlowLayoutPanel.Controls.Add(Me.CustomerEmailLinkLabel)
        Me.InfoFlowLayoutPanel.Controls.Add(Me.ActivateNewLinkLabel)
        Me.InfoFlowLayoutPanel.Controls.Add(Me.InvoicePaymentLinkLabel)
        Me.InfoFlowLayoutPanel.Controls.Add(Me.CCHeaderUltraLabel)
        Me.InfoFlowLayoutPanel.Controls.Add(Me.ControlUnitPanel)
        Me.InfoFlowLayoutPanel.Controls.Add(Me.SearchCleanCashLinkLabel)
        Me.InfoFlowLayoutPanel.Controls.Add(Me.AppsHeaderUltraLabel)
        Me.InfoFlowLayoutPanel.Controls.Add(Me.AppStoreUserControl)
        Me.InfoFlowLayoutPanel.Controls.Add(Me.AboutHeaderUltraLabel)
        Me.InfoFlowLayoutPanel.Controls.Add(Me.AboutLabel)
        Me.InfoFlowLayoutPanel.AutoScroll = True
        Me.InfoFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoFlowLayoutPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.InfoFlowLayoutPanel.WrapContents = False
        Me.InfoFlowLayoutPanel.Padding = New System.Windows.Forms.Padding(12)
        Me.InfoFlowLayoutPanel.Name = "InfoFlowLayoutPanel"
        '
        'LicenseHeaderUltraLabel
        '
        Me.LicenseHeaderUltraLabel.Size = New System.Drawing.Size(500, 24)
        Me.LicenseHeaderUltraLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LicenseHeaderUltraLabel.Text = "Licens"
        Me.LicenseHeaderUltraLabel.Name = "LicenseHeaderUltraLabel"
        '
        'ActivatedUltraLabel
        '
        Me.ActivatedUltraLabel.Size = New System.Drawing.Size(500, 20)
        Me.ActivatedUltraLabel.Name = "ActivatedUltraLabel"
        '
        'LicenseNumberLinkLabel
        '
        Me.LicenseNumberLinkLabel.AutoSize = True
        Me.LicenseNumberLinkLabel.TabIndex = 0
        Me.LicenseNumberLinkLabel.Name = "LicenseNumberLinkLabel"
        '
        'CustomerEmailLinkLabel
        '
        Me.CustomerEmailLinkLabel.AutoSize = True
        Me.CustomerEmailLinkLabel.TabIndex = 1
        Me.CustomerEmailLinkLabel.Name = "CustomerEmailLinkLabel"
        '
        'ActivateNewLinkLabel
        '
        Me.ActivateNewLinkLabel.AutoSize = True
        Me.ActivateNewLinkLabel.TabIndex = 2
        Me.ActivateNewLinkLabel.Text = "Aktivera licens..."
        Me.ActivateNewLinkLabel.Name = "ActivateNewLinkLabel"
        '
        'InvoicePaymentLinkLabel
        '
        Me.InvoicePaymentLinkLabel.AutoSize = True
        Me.InvoicePaymentLinkLabel.TabIndex = 3
        Me.InvoicePaymentLinkLabel.Text = "Förnya licensen..."
        Me.InvoicePaymentLinkLabel.Name = "InvoicePaymentLinkLabel"
        '
        'CCHeaderUltraLabel
        '
        Me.CCHeaderUltraLabel.Size = New System.Drawing.Size(500, 24)
        Me.CCHeaderUltraLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.CCHeaderUltraLabel.Text = "Kontrollenhet"
        Me.CCHeaderUltraLabel.Name = "CCHeaderUltraLabel"
        '
        'ControlUnitPanel
        '
        Me.ControlUnitPanel.Size = New System.Drawing.Size(500, 90)
        Me.ControlUnitPanel.Name = "ControlUnitPanel"
        '
        'SearchCleanCashLinkLabel
        '
        Me.SearchCleanCashLinkLabel.AutoSize = True
        Me.SearchCleanCashLinkLabel.TabIndex = 4
        Me.SearchCleanCashLinkLabel.Text = "Sök CleanCash..."
        Me.SearchCleanCashLinkLabel.Name = "SearchCleanCashLinkLabel"
        '
        'AppsHeaderUltraLabel
        '
        Me.AppsHeaderUltraLabel.Size = New System.Drawing.Size(500, 24)
        Me.AppsHeaderUltraLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.AppsHeaderUltraLabel.Text = "Appar"
        Me.AppsHeaderUltraLabel.Name = "AppsHeaderUltraLabel"
        '
        'AppStoreUserControl
        '
        Me.AppStoreUserControl.Size = New System.Drawing.Size(500, 160)
        Me.AppStoreUserControl.TabIndex = 5
        Me.AppStoreUserControl.Name = "AppStoreUserControl"
        '
        'AboutHeaderUltraLabel
        '
        Me.AboutHeaderUltraLabel.Size = New System.Drawing.Size(500, 24)
        Me.AboutHeaderUltraLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.AboutHeaderUltraLabel.Text = "Om"
        Me.AboutHeaderUltraLabel.Name = "AboutHeaderUltraLabel"
        '
        'AboutLabel
        '
        Me.AboutLabel.Size = New System.Drawing.Size(500, 40)
        Me.AboutLabel.Name = "AboutLabel"
        '
        'FileInfoPageUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.InfoFlowLayoutPanel)
        Me.Name = "FileInfoPageUserControl"
        Me.Size = New System.Drawing.Size(600, 700)
        Me.ControlUnitPanel.ResumeLayout(False)
        Me.ControlUnitPanel.PerformLayout()
        Me.InfoFlowLayoutPanel.ResumeLayout(False)
        Me.InfoFlowLayoutPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents InfoFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LicenseHeaderUltraLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ActivatedUltraLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LicenseNumberLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents CustomerEmailLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ActivateNewLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents InvoicePaymentLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents CCHeaderUltraLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ControlUnitPanel As System.Windows.Forms.Panel
    Friend WithEvents SearchCleanCashLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents AppsHeaderUltraLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents AppStoreUserControl As BelvoDex.AppStoreUserControl
    Friend WithEvents AboutHeaderUltraLabel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents AboutLabel As System.Windows.Forms.Label

End Class
