Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'VIKTIGT: följande procedur krävs av Windows Form Designer
    'Den kan ändras med Windows Form Designer.  
    'Ändra den inte med kodredigeraren.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()


        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.OpenCashDrawerAlwaysCheckBox = New System.Windows.Forms.CheckBox()
        Me.OpenCashDrawerAdvancedLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ReceiptPrinterCashBoxIsConnectedCheckBox = New System.Windows.Forms.CheckBox()
        Me.ReceiptPrinterComboBox = New System.Windows.Forms.ComboBox()
        Me.ReceiptPrinterCheckBeforePrintCheckBox = New System.Windows.Forms.CheckBox()
        Me.ReceiptPrinterCheckBox = New System.Windows.Forms.CheckBox()
        Me.SettingsPrintUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UseLogoCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SettingsFontDialogButton = New System.Windows.Forms.Button()
        Me.FontDialogLabel = New System.Windows.Forms.Label()
        Me.TextAtBottomLabel = New System.Windows.Forms.Label()
        Me.TextOnTopLabel = New System.Windows.Forms.Label()
        Me.SampleSettingsReceiptUltraPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.SampleAddressLabel = New System.Windows.Forms.Label()
        Me.ReceiptAdvertisingTextOnTopTextBox = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.ReceiptAdvertisingTextOnBottomTextBox = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.FontSampleLabel = New System.Windows.Forms.Label()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.BarCodeNoneRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.BarCodeSerielRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.BarCodeKeyWedgeRadioButton = New System.Windows.Forms.RadioButton()
        Me.BarCodeScannerInfoLabel = New System.Windows.Forms.Label()
        Me.BarCodeAdvanceSettingsLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.BarCodeScannerHeaderLabel = New System.Windows.Forms.Label()
        Me.BarCodeReaderCOMPortComboBox = New System.Windows.Forms.ComboBox()
        Me.BarCodeActivateCheckBox = New System.Windows.Forms.CheckBox()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.DisplayPortLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.DisplayWelcomeTextBox = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DisplayComPortComboBox = New System.Windows.Forms.ComboBox()
        Me.DisplayCheckBox = New System.Windows.Forms.CheckBox()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PrintersComboBox = New System.Windows.Forms.ComboBox()
        Me.PrinterCheckBox = New System.Windows.Forms.CheckBox()
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.LogoutInfoLabel = New System.Windows.Forms.Label()
        Me.LogoutCheckBox = New System.Windows.Forms.CheckBox()
        Me.LogoutAfterSecondsUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ClientCorpNameTextBox = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ClientPostalZipAndCityLabel = New System.Windows.Forms.Label()
        Me.ClientOrgNumberTextBox = New System.Windows.Forms.TextBox()
        Me.ClientOrgNumerLabel = New System.Windows.Forms.Label()
        Me.ClientPhoneTextBox = New System.Windows.Forms.TextBox()
        Me.ClientPhoneLabel = New System.Windows.Forms.Label()
        Me.ClientPostalCityTextBox = New System.Windows.Forms.TextBox()
        Me.ClientPostalZipCodeTextBox = New System.Windows.Forms.TextBox()
        Me.ClientPostalAddress1TextBox = New System.Windows.Forms.TextBox()
        Me.ClientPostalAddress1Label = New System.Windows.Forms.Label()
        Me.ClientNameTextBox = New System.Windows.Forms.TextBox()
        Me.ClientNameLabel = New System.Windows.Forms.Label()
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.InvoicePaymentUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CouponNameUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.GiftcardPurchaseUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.GiftcardAsPaymenAccounttLabel = New System.Windows.Forms.Label()
        Me.GiftcardPurchaseUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.AccountContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveAccountToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RoundCardPaymentsCheckBox = New System.Windows.Forms.CheckBox()
        Me.WeDontUseGiftCardCheckBox = New System.Windows.Forms.CheckBox()
        Me.WeDontUseCashMoneyCheckBox = New System.Windows.Forms.CheckBox()
        Me.AutogiroUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CouponAccountUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CouponAccountUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.AutogiroAccountUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.AutogiroAccountUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.InvoiceAccountUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.InvoiceAccountUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.PrintCostAccountsUltraCheckEditor = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.DiffAccountNameUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.DiffAccountLabel = New System.Windows.Forms.Label()
        Me.DiffAccountNumberUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.StockAccountNameUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.StockAccountLabel = New System.Windows.Forms.Label()
        Me.StockAccountNumberUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Vat3AccountLabel = New System.Windows.Forms.Label()
        Me.Vat2AccountLabel = New System.Windows.Forms.Label()
        Me.Vat3AccountNumerUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Vat2AccountNumerUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Vat2AccountNameUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Vat3AccountNameUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Vat1AccountNameUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Vat1AccountLabel = New System.Windows.Forms.Label()
        Me.Vat1AccountNumerUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.RoundOffAccountNameUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.RoundOffAccountLabel = New System.Windows.Forms.Label()
        Me.RoundOffAccountNumberUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.AccountInfoTextLabel = New System.Windows.Forms.Label()
        Me.AccountSettingsInfoPictureBox = New System.Windows.Forms.PictureBox()
        Me.AbstractionAccountNameUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.GiftCertificateAccountNameUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CardPaymentAccountNameUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CashPaymentAccountNameUltraTextEditor = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CashWidthrawlAccountLabel = New System.Windows.Forms.Label()
        Me.AbstractionAccountNumberUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.GiftcardAccountLabel = New System.Windows.Forms.Label()
        Me.GiftCertificateAccountNumberUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.CardAccountLabel = New System.Windows.Forms.Label()
        Me.CardPaymentAccountNumberUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CashAccountLabel = New System.Windows.Forms.Label()
        Me.CashPaymentAccountNumberUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraTabPageControl24 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.LoggKeystrokesCheckBox = New System.Windows.Forms.CheckBox()
        Me.OpenLogFilePathUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.LoggTextFilenameLabel = New System.Windows.Forms.Label()
        Me.LoggTextFileUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LoggToUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LoggWhatUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.SettingsOtherUltraTabPageControl = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.IdleShutdownHoursUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ReceiptUserControlWidthUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.PrintArticleGroupNameOnReceiptCheckBox = New System.Windows.Forms.CheckBox()
        Me.PrintArticleNoOnReceiptsCheckBox = New System.Windows.Forms.CheckBox()
        Me.PrintUserSalesOnReportCheckBox = New System.Windows.Forms.CheckBox()
        Me.PrintArticleGroupStatisticsOnReportCheckBox = New System.Windows.Forms.CheckBox()
        Me.UseGiftCardsCheckBox = New System.Windows.Forms.CheckBox()
        Me.IncreaseQuantityCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CashierIDUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.CashierIdSettingsLabel = New System.Windows.Forms.Label()
        Me.CashShowAmountDialogCheckBox = New System.Windows.Forms.CheckBox()
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.XentaAllowCustomerToSetIncard = New System.Windows.Forms.CheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.BabsLogFileLabel = New System.Windows.Forms.Label()
        Me.XentaSetEnglishAtNewRecieptCheckBox = New System.Windows.Forms.CheckBox()
        Me.BabsLogFileButton = New Infragistics.Win.Misc.UltraButton()
        Me.TerminalStatusLabel = New System.Windows.Forms.Label()
        Me.TerminalStatusHeaderLabel = New System.Windows.Forms.Label()
        Me.TerminalIpLabel = New System.Windows.Forms.Label()
        Me.TerminalIpNumberUltraMaskedEdit = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.XentaPrintSlip2CheckBox = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.BabsCheckBox = New System.Windows.Forms.CheckBox()
        Me.UltraTabPageControl19 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl18 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl20 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl21 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl22 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl16 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl17 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.FileUltraTabPageControl = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControlForSplitControllerMain = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.SplitContainerMainInfoTop = New System.Windows.Forms.SplitContainer()
        Me.TopInfoPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.TopInfoClosePictureBox = New System.Windows.Forms.PictureBox()
        Me.UpdateUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.TopInfoLabel = New System.Windows.Forms.Label()
        Me.TopInfoPictureBox = New System.Windows.Forms.PictureBox()
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer()
        Me.ArticlesUltraTabPageControl = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl14 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.StatUltraTabPageControl = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.StatisticsRoundedUltraPanel = New Infragistics.Win.Misc.UltraPanel()
        Me.StatChartNoDataLabel = New System.Windows.Forms.Label()
        Me.StatCompareUltraComboEditor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.StatToDateUltraCalendarCombo = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.UltraCalendarLook1 = New Infragistics.Win.UltraWinSchedule.UltraCalendarLook(Me.components)
        Me.StatFromDateUltraCalendarCombo = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.StatUltraGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraChart1 = New Infragistics.Win.UltraWinChart.UltraChart()
        Me.StatisticsChartContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsUltraTabPageControl = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.SettingsUltraTabControl = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ExportUltraGrid = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.BongPrintPictureBox = New System.Windows.Forms.PictureBox()
        Me.AlphaPanel1 = New BelvoDex.Design.AlphaPanel(Me.components)
        Me.ReceiptPictureBox = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl13 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl23 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl15 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.DisplaySerialPort = New System.IO.Ports.SerialPort(Me.components)
        Me.FileUltraTabControl = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.ArticlesPanel = New System.Windows.Forms.Panel()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.UltraStatusBar1 = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.MainForm_Fill_Panel = New System.Windows.Forms.Panel()
        Me.ButtonContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ButtonChangePopUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonMacroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonPasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonCutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonRemovePopUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.BackgroundStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundPickToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundRemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateTabToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SkapaNyaKnapparToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.UsersContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UserAddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserPropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.UserRemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._MainForm_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._MainForm_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._MainForm_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._MainForm_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.BarCodeReaderSerialPort = New BelvoDex.Pos.BarCodeReaderSerialPort()
        Me.EuroContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EuroSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.XentaDemoTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ControlUnitSerialPort = New System.IO.Ports.SerialPort(Me.components)
        Me.ExternalScreenContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExternalScreenMaximizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExternalScreenSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KioskContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.KioskCopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KioskCutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KioskPasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.KioskRemoveButtonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.NyttToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KioskPictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KioskNewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KioskNewArticleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.KioskNewLayerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.KioskNewPaymentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KioskNewCancelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.KioskChangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl12.SuspendLayout()
        Me.SampleSettingsReceiptUltraPanel.ClientArea.SuspendLayout()
        Me.SampleSettingsReceiptUltraPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.UltraTabPageControl7.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl6.SuspendLayout()
        Me.UltraTabPageControl10.SuspendLayout()
        CType(Me.LogoutAfterSecondsUltraNumericEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl11.SuspendLayout()
        CType(Me.InvoicePaymentUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CouponNameUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GiftcardPurchaseUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GiftcardPurchaseUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AccountContextMenuStrip.SuspendLayout()
        CType(Me.AutogiroUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CouponAccountUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CouponAccountUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AutogiroAccountUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AutogiroAccountUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvoiceAccountUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InvoiceAccountUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PrintCostAccountsUltraCheckEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DiffAccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DiffAccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StockAccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StockAccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Vat3AccountNumerUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Vat2AccountNumerUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Vat2AccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Vat3AccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Vat1AccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Vat1AccountNumerUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RoundOffAccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RoundOffAccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AccountSettingsInfoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AbstractionAccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GiftCertificateAccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CardPaymentAccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CashPaymentAccountNameUltraTextEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AbstractionAccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GiftCertificateAccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CardPaymentAccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CashPaymentAccountNumberUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl24.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.LoggToUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LoggWhatUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SettingsOtherUltraTabPageControl.SuspendLayout()
        CType(Me.IdleShutdownHoursUltraNumericEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReceiptUserControlWidthUltraNumericEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CashierIDUltraNumericEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl9.SuspendLayout()
        Me.UltraTabPageControlForSplitControllerMain.SuspendLayout()
        CType(Me.SplitContainerMainInfoTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMainInfoTop.Panel1.SuspendLayout()
        Me.SplitContainerMainInfoTop.Panel2.SuspendLayout()
        Me.SplitContainerMainInfoTop.SuspendLayout()
        Me.TopInfoPanel.ClientArea.SuspendLayout()
        Me.TopInfoPanel.SuspendLayout()
        CType(Me.TopInfoClosePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopInfoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMain.SuspendLayout()
        Me.StatUltraTabPageControl.SuspendLayout()
        Me.StatisticsRoundedUltraPanel.ClientArea.SuspendLayout()
        Me.StatisticsRoundedUltraPanel.SuspendLayout()
        CType(Me.StatCompareUltraComboEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatToDateUltraCalendarCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatFromDateUltraCalendarCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatUltraGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraChart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatisticsChartContextMenuStrip.SuspendLayout()
        Me.SettingsUltraTabPageControl.SuspendLayout()
        CType(Me.SettingsUltraTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SettingsUltraTabControl.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.ExportUltraGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BongPrintPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReceiptPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl15.SuspendLayout()
        Me.MainTabControl.SuspendLayout()
        CType(Me.FileUltraTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FileUltraTabControl.SuspendLayout()
        Me.ArticlesPanel.SuspendLayout()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.UltraStatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainForm_Fill_Panel.SuspendLayout()
        Me.ButtonContextMenuStrip.SuspendLayout()
        Me.UsersContextMenuStrip.SuspendLayout()
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.EuroContextMenuStrip.SuspendLayout()
        Me.ExternalScreenContextMenuStrip.SuspendLayout()
        Me.KioskContextMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.OpenCashDrawerAlwaysCheckBox)
        Me.UltraTabPageControl5.Controls.Add(Me.OpenCashDrawerAdvancedLinkLabel)
        Me.UltraTabPageControl5.Controls.Add(Me.Label8)
        Me.UltraTabPageControl5.Controls.Add(Me.PictureBox1)
        Me.UltraTabPageControl5.Controls.Add(Me.Label6)
        Me.UltraTabPageControl5.Controls.Add(Me.ReceiptPrinterCashBoxIsConnectedCheckBox)
        Me.UltraTabPageControl5.Controls.Add(Me.ReceiptPrinterComboBox)
        Me.UltraTabPageControl5.Controls.Add(Me.ReceiptPrinterCheckBeforePrintCheckBox)
        Me.UltraTabPageControl5.Controls.Add(Me.ReceiptPrinterCheckBox)
        Me.UltraTabPageControl5.Controls.Add(Me.SettingsPrintUltraButton)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(158, 1)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(893, 669)
        '
        'OpenCashDrawerAlwaysCheckBox
        '
        Me.OpenCashDrawerAlwaysCheckBox.AutoSize = True
        Me.OpenCashDrawerAlwaysCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.OpenCashDrawerAlwaysCheckBox.Location = New System.Drawing.Point(56, 207)
        Me.OpenCashDrawerAlwaysCheckBox.Name = "OpenCashDrawerAlwaysCheckBox"
        Me.OpenCashDrawerAlwaysCheckBox.Size = New System.Drawing.Size(278, 17)
        Me.OpenCashDrawerAlwaysCheckBox.TabIndex = 47
        Me.OpenCashDrawerAlwaysCheckBox.Text = "Öppna kassalådan även när det inte är kontant betalt"
        Me.OpenCashDrawerAlwaysCheckBox.UseVisualStyleBackColor = False
        '
        'OpenCashDrawerAdvancedLinkLabel
        '
        Me.OpenCashDrawerAdvancedLinkLabel.AutoSize = True
        Me.OpenCashDrawerAdvancedLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.OpenCashDrawerAdvancedLinkLabel.LinkColor = System.Drawing.SystemColors.ControlDarkDark
        Me.OpenCashDrawerAdvancedLinkLabel.Location = New System.Drawing.Point(53, 187)
        Me.OpenCashDrawerAdvancedLinkLabel.Name = "OpenCashDrawerAdvancedLinkLabel"
        Me.OpenCashDrawerAdvancedLinkLabel.Size = New System.Drawing.Size(56, 13)
        Me.OpenCashDrawerAdvancedLinkLabel.TabIndex = 46
        Me.OpenCashDrawerAdvancedLinkLabel.TabStop = True
        Me.OpenCashDrawerAdvancedLinkLabel.Text = "Avancerat"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(97, 242)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(481, 72)
        Me.Label8.TabIndex = 45
        Me.Label8.Text = resources.GetString("Label8.Text")
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.sign_warning64x64
        Me.PictureBox1.Location = New System.Drawing.Point(17, 237)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox1.TabIndex = 44
        Me.PictureBox1.TabStop = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(16, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(564, 87)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = resources.GetString("Label6.Text")
        '
        'ReceiptPrinterCashBoxIsConnectedCheckBox
        '
        Me.ReceiptPrinterCashBoxIsConnectedCheckBox.AutoSize = True
        Me.ReceiptPrinterCashBoxIsConnectedCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.ReceiptPrinterCashBoxIsConnectedCheckBox.Location = New System.Drawing.Point(36, 168)
        Me.ReceiptPrinterCashBoxIsConnectedCheckBox.Name = "ReceiptPrinterCashBoxIsConnectedCheckBox"
        Me.ReceiptPrinterCashBoxIsConnectedCheckBox.Size = New System.Drawing.Size(328, 17)
        Me.ReceiptPrinterCashBoxIsConnectedCheckBox.TabIndex = 3
        Me.ReceiptPrinterCashBoxIsConnectedCheckBox.Text = "Öppna kassalåda ansluten till kvittoskrivare (ej nätverksskrivare)"
        Me.ReceiptPrinterCashBoxIsConnectedCheckBox.UseVisualStyleBackColor = False
        '
        'ReceiptPrinterComboBox
        '
        Me.ReceiptPrinterComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReceiptPrinterComboBox.FormattingEnabled = True
        Me.ReceiptPrinterComboBox.Location = New System.Drawing.Point(166, 114)
        Me.ReceiptPrinterComboBox.Name = "ReceiptPrinterComboBox"
        Me.ReceiptPrinterComboBox.Size = New System.Drawing.Size(353, 21)
        Me.ReceiptPrinterComboBox.TabIndex = 1
        '
        'ReceiptPrinterCheckBeforePrintCheckBox
        '
        Me.ReceiptPrinterCheckBeforePrintCheckBox.AutoSize = True
        Me.ReceiptPrinterCheckBeforePrintCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.ReceiptPrinterCheckBeforePrintCheckBox.Location = New System.Drawing.Point(36, 145)
        Me.ReceiptPrinterCheckBeforePrintCheckBox.Name = "ReceiptPrinterCheckBeforePrintCheckBox"
        Me.ReceiptPrinterCheckBeforePrintCheckBox.Size = New System.Drawing.Size(318, 17)
        Me.ReceiptPrinterCheckBeforePrintCheckBox.TabIndex = 2
        Me.ReceiptPrinterCheckBeforePrintCheckBox.Text = "Kontrollera status, gäller endast Star TSP143 via USB (se bild)"
        Me.ReceiptPrinterCheckBeforePrintCheckBox.UseVisualStyleBackColor = False
        '
        'ReceiptPrinterCheckBox
        '
        Me.ReceiptPrinterCheckBox.AutoSize = True
        Me.ReceiptPrinterCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.ReceiptPrinterCheckBox.Location = New System.Drawing.Point(17, 116)
        Me.ReceiptPrinterCheckBox.Name = "ReceiptPrinterCheckBox"
        Me.ReceiptPrinterCheckBox.Size = New System.Drawing.Size(134, 17)
        Me.ReceiptPrinterCheckBox.TabIndex = 0
        Me.ReceiptPrinterCheckBox.Text = "Aktivera kvittoskrivare:"
        Me.ReceiptPrinterCheckBox.UseVisualStyleBackColor = False
        '
        'SettingsPrintUltraButton
        '
        Me.SettingsPrintUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance38.BackColor = System.Drawing.Color.Transparent
        Appearance38.BackColor2 = System.Drawing.Color.Transparent
        Appearance38.Image = My.Resources.Resources.bill_printer_48x48
        Me.SettingsPrintUltraButton.Appearance = Appearance38
        Me.SettingsPrintUltraButton.ImageSize = New System.Drawing.Size(48, 48)
        Me.SettingsPrintUltraButton.Location = New System.Drawing.Point(835, 12)
        Me.SettingsPrintUltraButton.Name = "SettingsPrintUltraButton"
        Me.SettingsPrintUltraButton.Size = New System.Drawing.Size(55, 55)
        Me.SettingsPrintUltraButton.TabIndex = 43
        Me.SettingsPrintUltraButton.TabStop = False
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Controls.Add(Me.UseLogoCheckBox)
        Me.UltraTabPageControl12.Controls.Add(Me.Label12)
        Me.UltraTabPageControl12.Controls.Add(Me.Label11)
        Me.UltraTabPageControl12.Controls.Add(Me.Label2)
        Me.UltraTabPageControl12.Controls.Add(Me.SettingsFontDialogButton)
        Me.UltraTabPageControl12.Controls.Add(Me.FontDialogLabel)
        Me.UltraTabPageControl12.Controls.Add(Me.TextAtBottomLabel)
        Me.UltraTabPageControl12.Controls.Add(Me.TextOnTopLabel)
        Me.UltraTabPageControl12.Controls.Add(Me.SampleSettingsReceiptUltraPanel)
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(893, 669)
        '
        'UseLogoCheckBox
        '
        Me.UseLogoCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.UseLogoCheckBox.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.UseLogoCheckBox.Location = New System.Drawing.Point(14, 73)
        Me.UseLogoCheckBox.Name = "UseLogoCheckBox"
        Me.UseLogoCheckBox.Size = New System.Drawing.Size(177, 46)
        Me.UseLogoCheckBox.TabIndex = 47
        Me.UseLogoCheckBox.Text = "Skriv inte ut företagsnamn." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Vi skriver ut logotype via Star dr" &
    "ivrutin."
        Me.UseLogoCheckBox.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label12.Location = New System.Drawing.Point(11, 133)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(150, 13)
        Me.Label12.TabIndex = 46
        Me.Label12.Text = "(hämtas från företagsuppgifter)"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label11.Location = New System.Drawing.Point(11, 362)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(190, 13)
        Me.Label11.TabIndex = 45
        Me.Label11.Text = "(klicka på texten till höger för att ändra)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label2.Location = New System.Drawing.Point(11, 200)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(190, 13)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "(klicka på texten till höger för att ändra)"
        '
        'SettingsFontDialogButton
        '
        Me.SettingsFontDialogButton.Location = New System.Drawing.Point(165, 47)
        Me.SettingsFontDialogButton.Name = "SettingsFontDialogButton"
        Me.SettingsFontDialogButton.Size = New System.Drawing.Size(26, 23)
        Me.SettingsFontDialogButton.TabIndex = 0
        Me.SettingsFontDialogButton.TabStop = False
        Me.SettingsFontDialogButton.Text = "..."
        Me.SettingsFontDialogButton.UseVisualStyleBackColor = True
        '
        'FontDialogLabel
        '
        Me.FontDialogLabel.AutoSize = True
        Me.FontDialogLabel.BackColor = System.Drawing.Color.Transparent
        Me.FontDialogLabel.Location = New System.Drawing.Point(11, 52)
        Me.FontDialogLabel.Name = "FontDialogLabel"
        Me.FontDialogLabel.Size = New System.Drawing.Size(148, 13)
        Me.FontDialogLabel.TabIndex = 38
        Me.FontDialogLabel.Text = "Teckensnitt på företagsnamn:"
        '
        'TextAtBottomLabel
        '
        Me.TextAtBottomLabel.AutoSize = True
        Me.TextAtBottomLabel.BackColor = System.Drawing.Color.Transparent
        Me.TextAtBottomLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextAtBottomLabel.Location = New System.Drawing.Point(10, 346)
        Me.TextAtBottomLabel.Name = "TextAtBottomLabel"
        Me.TextAtBottomLabel.Size = New System.Drawing.Size(127, 13)
        Me.TextAtBottomLabel.TabIndex = 8
        Me.TextAtBottomLabel.Text = "Text längst ner på kvittot:"
        '
        'TextOnTopLabel
        '
        Me.TextOnTopLabel.AutoSize = True
        Me.TextOnTopLabel.BackColor = System.Drawing.Color.Transparent
        Me.TextOnTopLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextOnTopLabel.Location = New System.Drawing.Point(10, 184)
        Me.TextOnTopLabel.Name = "TextOnTopLabel"
        Me.TextOnTopLabel.Size = New System.Drawing.Size(128, 13)
        Me.TextOnTopLabel.TabIndex = 6
        Me.TextOnTopLabel.Text = "Text högst upp på kvittot:"
        '
        'SampleSettingsReceiptUltraPanel
        '
        Appearance39.BackColor = System.Drawing.Color.FromArgb(CType(CType(72, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(72, Byte), Integer))
        Appearance39.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(158, Byte), Integer))
        Appearance39.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.SampleSettingsReceiptUltraPanel.Appearance = Appearance39
        '
        'SampleSettingsReceiptUltraPanel.ClientArea
        '
        Me.SampleSettingsReceiptUltraPanel.ClientArea.Controls.Add(Me.Panel1)
        Me.SampleSettingsReceiptUltraPanel.Location = New System.Drawing.Point(208, 0)
        Me.SampleSettingsReceiptUltraPanel.Name = "SampleSettingsReceiptUltraPanel"
        Me.SampleSettingsReceiptUltraPanel.Size = New System.Drawing.Size(359, 788)
        Me.SampleSettingsReceiptUltraPanel.TabIndex = 43
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(13, 13, 13, 0)
        Me.Panel1.Size = New System.Drawing.Size(359, 788)
        Me.Panel1.TabIndex = 42
        '
        'Panel6
        '
        Me.Panel6.BackgroundImage = My.Resources.Resources.Rip_paper_edge_380x60
        Me.Panel6.Location = New System.Drawing.Point(13, 280)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(333, 60)
        Me.Panel6.TabIndex = 12
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.Panel7)
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(13, 13)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(333, 775)
        Me.Panel3.TabIndex = 3
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.White
        Me.Panel7.Controls.Add(Me.SampleAddressLabel)
        Me.Panel7.Controls.Add(Me.ReceiptAdvertisingTextOnTopTextBox)
        Me.Panel7.Location = New System.Drawing.Point(0, 95)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(362, 174)
        Me.Panel7.TabIndex = 12
        '
        'SampleAddressLabel
        '
        Me.SampleAddressLabel.BackColor = System.Drawing.Color.Transparent
        Me.SampleAddressLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SampleAddressLabel.Location = New System.Drawing.Point(23, 3)
        Me.SampleAddressLabel.Name = "SampleAddressLabel"
        Me.SampleAddressLabel.Size = New System.Drawing.Size(287, 57)
        Me.SampleAddressLabel.TabIndex = 10
        Me.SampleAddressLabel.Text = "Storgatan 1..."
        '
        'ReceiptAdvertisingTextOnTopTextBox
        '
        Me.ReceiptAdvertisingTextOnTopTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ReceiptAdvertisingTextOnTopTextBox.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReceiptAdvertisingTextOnTopTextBox.Location = New System.Drawing.Point(26, 74)
        Me.ReceiptAdvertisingTextOnTopTextBox.MaxLength = 4000
        Me.ReceiptAdvertisingTextOnTopTextBox.Multiline = True
        Me.ReceiptAdvertisingTextOnTopTextBox.Name = "ReceiptAdvertisingTextOnTopTextBox"
        Me.ReceiptAdvertisingTextOnTopTextBox.Size = New System.Drawing.Size(284, 73)
        Me.ReceiptAdvertisingTextOnTopTextBox.TabIndex = 7
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.Controls.Add(Me.ReceiptAdvertisingTextOnBottomTextBox)
        Me.Panel5.Location = New System.Drawing.Point(0, 324)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(362, 426)
        Me.Panel5.TabIndex = 11
        '
        'ReceiptAdvertisingTextOnBottomTextBox
        '
        Me.ReceiptAdvertisingTextOnBottomTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ReceiptAdvertisingTextOnBottomTextBox.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReceiptAdvertisingTextOnBottomTextBox.Location = New System.Drawing.Point(26, 7)
        Me.ReceiptAdvertisingTextOnBottomTextBox.MaxLength = 4000
        Me.ReceiptAdvertisingTextOnBottomTextBox.Multiline = True
        Me.ReceiptAdvertisingTextOnBottomTextBox.Name = "ReceiptAdvertisingTextOnBottomTextBox"
        Me.ReceiptAdvertisingTextOnBottomTextBox.Size = New System.Drawing.Size(284, 73)
        Me.ReceiptAdvertisingTextOnBottomTextBox.TabIndex = 9
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackgroundImage = My.Resources.Resources.receipt_top
        Me.Panel4.Controls.Add(Me.FontSampleLabel)
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(333, 95)
        Me.Panel4.TabIndex = 2
        '
        'FontSampleLabel
        '
        Me.FontSampleLabel.BackColor = System.Drawing.Color.Transparent
        Me.FontSampleLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FontSampleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FontSampleLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(49, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.FontSampleLabel.Location = New System.Drawing.Point(0, 0)
        Me.FontSampleLabel.Name = "FontSampleLabel"
        Me.FontSampleLabel.Size = New System.Drawing.Size(333, 95)
        Me.FontSampleLabel.TabIndex = 37
        Me.FontSampleLabel.Text = "Demobutiken"
        Me.FontSampleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.FontSampleLabel.UseMnemonic = False
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.BarCodeNoneRadioButton)
        Me.UltraTabPageControl7.Controls.Add(Me.Label26)
        Me.UltraTabPageControl7.Controls.Add(Me.Label25)
        Me.UltraTabPageControl7.Controls.Add(Me.BarCodeSerielRadioButton)
        Me.UltraTabPageControl7.Controls.Add(Me.Label15)
        Me.UltraTabPageControl7.Controls.Add(Me.BarCodeKeyWedgeRadioButton)
        Me.UltraTabPageControl7.Controls.Add(Me.BarCodeScannerInfoLabel)
        Me.UltraTabPageControl7.Controls.Add(Me.BarCodeAdvanceSettingsLinkLabel)
        Me.UltraTabPageControl7.Controls.Add(Me.BarCodeScannerHeaderLabel)
        Me.UltraTabPageControl7.Controls.Add(Me.BarCodeReaderCOMPortComboBox)
        Me.UltraTabPageControl7.Controls.Add(Me.BarCodeActivateCheckBox)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(893, 669)
        '
        'BarCodeNoneRadioButton
        '
        Me.BarCodeNoneRadioButton.AutoSize = True
        Me.BarCodeNoneRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.BarCodeNoneRadioButton.Checked = True
        Me.BarCodeNoneRadioButton.Location = New System.Drawing.Point(19, 99)
        Me.BarCodeNoneRadioButton.Name = "BarCodeNoneRadioButton"
        Me.BarCodeNoneRadioButton.Size = New System.Drawing.Size(126, 17)
        Me.BarCodeNoneRadioButton.TabIndex = 0
        Me.BarCodeNoneRadioButton.TabStop = True
        Me.BarCodeNoneRadioButton.Text = "Ingen läsare ansluten"
        Me.BarCodeNoneRadioButton.UseVisualStyleBackColor = False
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label26.Location = New System.Drawing.Point(36, 313)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(788, 110)
        Me.Label26.TabIndex = 48
        Me.Label26.Text = resources.GetString("Label26.Text")
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(16, 451)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(808, 51)
        Me.Label25.TabIndex = 47
        Me.Label25.Text = resources.GetString("Label25.Text")
        '
        'BarCodeSerielRadioButton
        '
        Me.BarCodeSerielRadioButton.AutoSize = True
        Me.BarCodeSerielRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.BarCodeSerielRadioButton.Location = New System.Drawing.Point(19, 212)
        Me.BarCodeSerielRadioButton.Name = "BarCodeSerielRadioButton"
        Me.BarCodeSerielRadioButton.Size = New System.Drawing.Size(198, 17)
        Me.BarCodeSerielRadioButton.TabIndex = 2
        Me.BarCodeSerielRadioButton.Text = "Seriell läsare via kommunikationsport"
        Me.BarCodeSerielRadioButton.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(36, 158)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(259, 51)
        Me.Label15.TabIndex = 45
        Me.Label15.Text = "Även kallad ""KeyBoard Wedge"". Se till att läsaren skickar en radmatning (Enter) eft" &
    "er streckkoden så att programmet vet när koden är slut."
        '
        'BarCodeKeyWedgeRadioButton
        '
        Me.BarCodeKeyWedgeRadioButton.AutoSize = True
        Me.BarCodeKeyWedgeRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.BarCodeKeyWedgeRadioButton.Location = New System.Drawing.Point(19, 136)
        Me.BarCodeKeyWedgeRadioButton.Name = "BarCodeKeyWedgeRadioButton"
        Me.BarCodeKeyWedgeRadioButton.Size = New System.Drawing.Size(116, 17)
        Me.BarCodeKeyWedgeRadioButton.TabIndex = 1
        Me.BarCodeKeyWedgeRadioButton.Text = "Tangenbordsläsare"
        Me.BarCodeKeyWedgeRadioButton.UseVisualStyleBackColor = False
        '
        'BarCodeScannerInfoLabel
        '
        Me.BarCodeScannerInfoLabel.BackColor = System.Drawing.Color.Transparent
        Me.BarCodeScannerInfoLabel.Location = New System.Drawing.Point(36, 232)
        Me.BarCodeScannerInfoLabel.Name = "BarCodeScannerInfoLabel"
        Me.BarCodeScannerInfoLabel.Size = New System.Drawing.Size(788, 36)
        Me.BarCodeScannerInfoLabel.TabIndex = 29
        Me.BarCodeScannerInfoLabel.Text = resources.GetString("BarCodeScannerInfoLabel.Text")
        '
        'BarCodeAdvanceSettingsLinkLabel
        '
        Me.BarCodeAdvanceSettingsLinkLabel.AutoSize = True
        Me.BarCodeAdvanceSettingsLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.BarCodeAdvanceSettingsLinkLabel.Location = New System.Drawing.Point(55, 290)
        Me.BarCodeAdvanceSettingsLinkLabel.Name = "BarCodeAdvanceSettingsLinkLabel"
        Me.BarCodeAdvanceSettingsLinkLabel.Size = New System.Drawing.Size(123, 13)
        Me.BarCodeAdvanceSettingsLinkLabel.TabIndex = 5
        Me.BarCodeAdvanceSettingsLinkLabel.TabStop = True
        Me.BarCodeAdvanceSettingsLinkLabel.Text = "Avancerade inställningar"
        '
        'BarCodeScannerHeaderLabel
        '
        Me.BarCodeScannerHeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.BarCodeScannerHeaderLabel.Location = New System.Drawing.Point(16, 12)
        Me.BarCodeScannerHeaderLabel.Name = "BarCodeScannerHeaderLabel"
        Me.BarCodeScannerHeaderLabel.Size = New System.Drawing.Size(575, 75)
        Me.BarCodeScannerHeaderLabel.TabIndex = 26
        Me.BarCodeScannerHeaderLabel.Text = resources.GetString("BarCodeScannerHeaderLabel.Text")
        '
        'BarCodeReaderCOMPortComboBox
        '
        Me.BarCodeReaderCOMPortComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BarCodeReaderCOMPortComboBox.FormattingEnabled = True
        Me.BarCodeReaderCOMPortComboBox.Location = New System.Drawing.Point(219, 268)
        Me.BarCodeReaderCOMPortComboBox.Name = "BarCodeReaderCOMPortComboBox"
        Me.BarCodeReaderCOMPortComboBox.Size = New System.Drawing.Size(302, 21)
        Me.BarCodeReaderCOMPortComboBox.TabIndex = 4
        Me.BarCodeReaderCOMPortComboBox.TabStop = False
        '
        'BarCodeActivateCheckBox
        '
        Me.BarCodeActivateCheckBox.AutoSize = True
        Me.BarCodeActivateCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.BarCodeActivateCheckBox.Location = New System.Drawing.Point(39, 270)
        Me.BarCodeActivateCheckBox.Name = "BarCodeActivateCheckBox"
        Me.BarCodeActivateCheckBox.Size = New System.Drawing.Size(180, 17)
        Me.BarCodeActivateCheckBox.TabIndex = 3
        Me.BarCodeActivateCheckBox.TabStop = False
        Me.BarCodeActivateCheckBox.Text = "Aktivera på kommunikationsport:"
        Me.BarCodeActivateCheckBox.UseVisualStyleBackColor = False
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.DisplayPortLinkLabel)
        Me.UltraTabPageControl4.Controls.Add(Me.DisplayWelcomeTextBox)
        Me.UltraTabPageControl4.Controls.Add(Me.Label4)
        Me.UltraTabPageControl4.Controls.Add(Me.Label3)
        Call Me.InitializeComponentPart2()
        Call Me.InitializeComponentPart3()
        Call Me.InitializeComponentPart4()
        Call Me.InitializeComponentPart5()
    End Sub

End Class
