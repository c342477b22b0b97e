Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents DisplaySerialPort As System.IO.Ports.SerialPort
    Friend WithEvents SplitContainerMain As System.Windows.Forms.SplitContainer
    Friend WithEvents FileUltraTabControl As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents SettingsUltraTabPageControl As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents SettingsUltraTabControl As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DisplayComPortComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DisplayCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ReceiptPrinterCashBoxIsConnectedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ReceiptPrinterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ReceiptPrinterCheckBeforePrintCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ReceiptPrinterCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PrintersComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PrinterCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BarCodeScannerHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents BarCodeReaderCOMPortComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents BarCodeActivateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UltraTabPageControl9 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TerminalIpNumberUltraMaskedEdit As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents XentaPrintSlip2CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents BabsLogFileButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BabsLogFileLabel As System.Windows.Forms.Label
    Friend WithEvents BabsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UltraTabPageControl10 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl11 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl

    Friend WithEvents UltraTabPageControlForSplitControllerMain As Infragistics.Win.UltraWinTabControl.UltraTabPageControl

    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ClientPostalZipAndCityLabel As System.Windows.Forms.Label
    Friend WithEvents ClientOrgNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ClientOrgNumerLabel As System.Windows.Forms.Label
    Friend WithEvents ClientPhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ClientPhoneLabel As System.Windows.Forms.Label
    Friend WithEvents ClientPostalCityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ClientPostalZipCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ClientPostalAddress1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ClientPostalAddress1Label As System.Windows.Forms.Label
    Friend WithEvents ClientNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ClientNameLabel As System.Windows.Forms.Label

    Friend WithEvents DisplayWelcomeTextBox As System.Windows.Forms.TextBox
End Class
