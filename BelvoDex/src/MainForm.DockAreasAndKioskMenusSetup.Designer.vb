Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        '
        '_MainForm_Toolbars_Dock_Area_Top
        '
        Me._MainForm_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._MainForm_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._MainForm_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._MainForm_Toolbars_Dock_Area_Top.Name = "_MainForm_Toolbars_Dock_Area_Top"
        Me._MainForm_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1057, 0)
        Me._MainForm_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UltraToolbarsManager1
        '
        '_MainForm_Toolbars_Dock_Area_Bottom
        '
        Me._MainForm_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._MainForm_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._MainForm_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 698)
        Me._MainForm_Toolbars_Dock_Area_Bottom.Name = "_MainForm_Toolbars_Dock_Area_Bottom"
        Me._MainForm_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1057, 0)
        Me._MainForm_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'EuroContextMenuStrip
        '
        Me.EuroContextMenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.EuroContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EuroSettingsToolStripMenuItem})
        Me.EuroContextMenuStrip.Name = "EuroContextMenuStrip"
        Me.EuroContextMenuStrip.Size = New System.Drawing.Size(140, 26)
        '
        'EuroSettingsToolStripMenuItem
        '
        Me.EuroSettingsToolStripMenuItem.Name = "EuroSettingsToolStripMenuItem"
        Me.EuroSettingsToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.EuroSettingsToolStripMenuItem.Text = "Inställningar"
        '
        'XentaDemoTimer
        '
        Me.XentaDemoTimer.Interval = 2000
        '
        'ControlUnitSerialPort
        '
        Me.ControlUnitSerialPort.ReadTimeout = 2000
        Me.ControlUnitSerialPort.WriteTimeout = 2000
        '
        'ExternalScreenContextMenuStrip
        '
        Me.ExternalScreenContextMenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ExternalScreenContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExternalScreenMaximizeToolStripMenuItem, Me.ExternalScreenSettingsToolStripMenuItem})
        Me.ExternalScreenContextMenuStrip.Name = "ExternalScreenContextMenuStrip"
        Me.ExternalScreenContextMenuStrip.Size = New System.Drawing.Size(172, 48)
        '
        'ExternalScreenMaximizeToolStripMenuItem
        '
        Me.ExternalScreenMaximizeToolStripMenuItem.CheckOnClick = True
        Me.ExternalScreenMaximizeToolStripMenuItem.Name = "ExternalScreenMaximizeToolStripMenuItem"
        Me.ExternalScreenMaximizeToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.ExternalScreenMaximizeToolStripMenuItem.Text = "Maximera fönstret"
        '
        'ExternalScreenSettingsToolStripMenuItem
        '
        Me.ExternalScreenSettingsToolStripMenuItem.Name = "ExternalScreenSettingsToolStripMenuItem"
        Me.ExternalScreenSettingsToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.ExternalScreenSettingsToolStripMenuItem.Text = "Inställningar"
        '
        'KioskContextMenuStrip
        '
        Me.KioskContextMenuStrip.Font = New System.Drawing.Font("Segoe UI", 20.0!)
        Me.KioskContextMenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.KioskContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KioskCopyToolStripMenuItem, Me.KioskCutToolStripMenuItem, Me.KioskPasteToolStripMenuItem, Me.ToolStripMenuItem3, Me.KioskRemoveButtonToolStripMenuItem, Me.ToolStripMenuItem2, Me.NyttToolStripMenuItem, Me.KioskPictureToolStripMenuItem, Me.KioskNewToolStripMenuItem, Me.ToolStripMenuItem6, Me.KioskChangeToolStripMenuItem, Me.ToolStripSeparator1})
        Me.KioskContextMenuStrip.Name = "KioskContextMenuStrip"
        Me.KioskContextMenuStrip.Size = New System.Drawing.Size(262, 364)
        '
        'KioskCopyToolStripMenuItem
        '
        Me.KioskCopyToolStripMenuItem.Name = "KioskCopyToolStripMenuItem"
        Me.KioskCopyToolStripMenuItem.Size = New System.Drawing.Size(261, 42)
        Me.KioskCopyToolStripMenuItem.Text = "Kopiera"
        '
        'KioskCutToolStripMenuItem
        '
        Me.KioskCutToolStripMenuItem.Name = "KioskCutToolStripMenuItem"
        Me.KioskCutToolStripMenuItem.Size = New System.Drawing.Size(261, 42)
        Me.KioskCutToolStripMenuItem.Text = "Klipp ut"
        '
        'KioskPasteToolStripMenuItem
        '
        Me.KioskPasteToolStripMenuItem.Name = "KioskPasteToolStripMenuItem"
        Me.KioskPasteToolStripMenuItem.Size = New System.Drawing.Size(261, 42)
        Me.KioskPasteToolStripMenuItem.Text = "Klista in"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(258, 6)
        '
        'KioskRemoveButtonToolStripMenuItem
        '
        Me.KioskRemoveButtonToolStripMenuItem.Name = "KioskRemoveButtonToolStripMenuItem"
        Me.KioskRemoveButtonToolStripMenuItem.Size = New System.Drawing.Size(261, 42)
        Me.KioskRemoveButtonToolStripMenuItem.Text = "Ta bort"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(258, 6)
        '
        'NyttToolStripMenuItem
        '
        Me.NyttToolStripMenuItem.Name = "NyttToolStripMenuItem"
        Me.NyttToolStripMenuItem.Size = New System.Drawing.Size(261, 42)
        Me.NyttToolStripMenuItem.Text = "Nytt"
        '
        'KioskPictureToolStripMenuItem
        '
        Me.KioskPictureToolStripMenuItem.Name = "KioskPictureToolStripMenuItem"
        Me.KioskPictureToolStripMenuItem.Size = New System.Drawing.Size(261, 42)
        Me.KioskPictureToolStripMenuItem.Text = "Lägg till bild..."
        '
        'KioskNewToolStripMenuItem
        '
        Me.KioskNewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KioskNewArticleToolStripMenuItem, Me.ToolStripMenuItem4, Me.KioskNewLayerToolStripMenuItem1, Me.ToolStripMenuItem5, Me.KioskNewPaymentToolStripMenuItem, Me.KioskNewCancelToolStripMenuItem})
        Me.KioskNewToolStripMenuItem.Name = "KioskNewToolStripMenuItem"
        Me.KioskNewToolStripMenuItem.Size = New System.Drawing.Size(261, 42)
        Me.KioskNewToolStripMenuItem.Text = "Nytt"
        '
        'KioskNewArticleToolStripMenuItem
        '
        Me.KioskNewArticleToolStripMenuItem.Name = "KioskNewArticleToolStripMenuItem"
        Me.KioskNewArticleToolStripMenuItem.Size = New System.Drawing.Size(251, 42)
        Me.KioskNewArticleToolStripMenuItem.Text = "Vara"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(248, 6)
        '
        'KioskNewLayerToolStripMenuItem1
        '
        Me.KioskNewLayerToolStripMenuItem1.Name = "KioskNewLayerToolStripMenuItem1"
        Me.KioskNewLayerToolStripMenuItem1.Size = New System.Drawing.Size(251, 42)
        Me.KioskNewLayerToolStripMenuItem1.Text = "Lager"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(248, 6)
        '
        'KioskNewPaymentToolStripMenuItem
        '
        Me.KioskNewPaymentToolStripMenuItem.Name = "KioskNewPaymentToolStripMenuItem"
        Me.KioskNewPaymentToolStripMenuItem.Size = New System.Drawing.Size(251, 42)
        Me.KioskNewPaymentToolStripMenuItem.Text = "Betala knapp"
        '
        'KioskNewCancelToolStripMenuItem
        '
        Me.KioskNewCancelToolStripMenuItem.Name = "KioskNewCancelToolStripMenuItem"
        Me.KioskNewCancelToolStripMenuItem.Size = New System.Drawing.Size(251, 42)
        Me.KioskNewCancelToolStripMenuItem.Text = "Avbryt knapp"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(258, 6)
        '
        'KioskChangeToolStripMenuItem
        '
        Me.KioskChangeToolStripMenuItem.Name = "KioskChangeToolStripMenuItem"
        Me.KioskChangeToolStripMenuItem.Size = New System.Drawing.Size(261, 42)
        Me.KioskChangeToolStripMenuItem.Text = "Egenskaper"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(258, 6)
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1057, 721)
        Me.Controls.Add(Me.MainForm_Fill_Panel)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.UltraStatusBar1)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(999, 759)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BelvoDex Kassa 2009"
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl5.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl12.ResumeLayout(False)
        Me.UltraTabPageControl12.PerformLayout()
        Me.SampleSettingsReceiptUltraPanel.ClientArea.ResumeLayout(False)
        Me.SampleSettingsReceiptUltraPanel.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.UltraTabPageControl7.ResumeLayout(False)
        Me.UltraTabPageControl7.PerformLayout()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl4.PerformLayout()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        Me.UltraTabPageControl10.ResumeLayout(False)
        Me.UltraTabPageControl10.PerformLayout()
        CType(Me.LogoutAfterSecondsUltraNumericEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        Me.UltraTabPageControl11.ResumeLayout(False)
        Me.UltraTabPageControl11.PerformLayout()
        CType(Me.InvoicePaymentUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CouponNameUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GiftcardPurchaseUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GiftcardPurchaseUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AccountContextMenuStrip.ResumeLayout(False)
        CType(Me.AutogiroUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CouponAccountUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CouponAccountUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AutogiroAccountUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AutogiroAccountUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InvoiceAccountUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InvoiceAccountUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PrintCostAccountsUltraCheckEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DiffAccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DiffAccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StockAccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StockAccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vat3AccountNumerUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vat2AccountNumerUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vat2AccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vat3AccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vat1AccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vat1AccountNumerUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RoundOffAccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RoundOffAccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AccountSettingsInfoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AbstractionAccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GiftCertificateAccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CardPaymentAccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CashPaymentAccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AbstractionAccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GiftCertificateAccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CardPaymentAccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CashPaymentAccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl24.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.LoggToUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LoggWhatUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SettingsOtherUltraTabPageControl.ResumeLayout(False)
        Me.SettingsOtherUltraTabPageControl.PerformLayout()
        CType(Me.IdleShutdownHoursUltraNumericEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReceiptUserControlWidthUltraNumericEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CashierIDUltraNumericEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.UltraTabPageControl9.PerformLayout()
        Me.UltraTabPageControlForSplitControllerMain.ResumeLayout(False)
        Me.SplitContainerMainInfoTop.Panel1.ResumeLayout(False)
        Me.SplitContainerMainInfoTop.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerMainInfoTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMainInfoTop.ResumeLayout(False)
        Me.TopInfoPanel.ClientArea.ResumeLayout(False)
        Me.TopInfoPanel.ClientArea.PerformLayout()
        Me.TopInfoPanel.ResumeLayout(False)
        CType(Me.TopInfoClosePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopInfoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMain.ResumeLayout(False)
        Me.StatUltraTabPageControl.ResumeLayout(False)
        Me.StatisticsRoundedUltraPanel.ClientArea.ResumeLayout(False)
        Me.StatisticsRoundedUltraPanel.ClientArea.PerformLayout()
        Me.StatisticsRoundedUltraPanel.ResumeLayout(False)
        CType(Me.StatCompareUltraComboEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatToDateUltraCalendarCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatFromDateUltraCalendarCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatUltraGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraChart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatisticsChartContextMenuStrip.ResumeLayout(False)
        Me.SettingsUltraTabPageControl.ResumeLayout(False)
        CType(Me.SettingsUltraTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SettingsUltraTabControl.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.ExportUltraGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BongPrintPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReceiptPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl15.ResumeLayout(False)
        Me.MainTabControl.ResumeLayout(False)
        CType(Me.FileUltraTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FileUltraTabControl.ResumeLayout(False)
        Me.ArticlesPanel.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.UltraStatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainForm_Fill_Panel.ResumeLayout(False)
        Me.ButtonContextMenuStrip.ResumeLayout(False)
        Me.UsersContextMenuStrip.ResumeLayout(False)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.EuroContextMenuStrip.ResumeLayout(False)
        Me.ExternalScreenContextMenuStrip.ResumeLayout(False)
        Me.KioskContextMenuStrip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
