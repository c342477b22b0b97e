Imports BBS.Net.Wyse
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports BBS.Framework.WinForms
Imports Pinchos
Imports BBS.Framework

Partial Class MainForm
    Inherits Global.System.Windows.Forms.Form

    Friend WithEvents StockAccountLabel As System.Windows.Forms.Label
    Friend WithEvents StockAccountNumberUltraComboEditor As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents DiffAccountNameUltraTextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents DiffAccountLabel As System.Windows.Forms.Label
    Friend WithEvents DiffAccountNumberUltraComboEditor As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents EuroContextMenuStrip As ContextMenuStrip
    Friend WithEvents EuroSettingsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FileUltraTabPageControl As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label1 As Label
    Friend WithEvents PrintCostAccountsUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents CouponAccountUltraTextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CouponAccountUltraComboEditor As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents AutogiroAccountUltraTextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents AutogiroAccountUltraComboEditor As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents InvoiceAccountUltraTextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents InvoiceAccountUltraComboEditor As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BongPrintPictureBox As PictureBox
    Friend WithEvents FontSampleLabel As Label
    Friend WithEvents SettingsFontDialogButton As Button
    Friend WithEvents FontDialogLabel As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents SampleSettingsReceiptUltraPanel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraTabPageControl12 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents SampleAddressLabel As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents Panel7 As Panel
    Friend WithEvents UseLogoCheckBox As CheckBox
    Friend WithEvents UltraTabPageControl13 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents XentaDemoTimer As Timer
    Friend WithEvents UltraTabPageControl18 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents SettingsPrintUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label15 As Label
    Friend WithEvents BarCodeKeyWedgeRadioButton As RadioButton
    Friend WithEvents BarCodeSerielRadioButton As RadioButton
    Friend WithEvents Label25 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents UltraTabPageControl19 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ControlUnitSerialPort As IO.Ports.SerialPort
    Friend WithEvents BarCodeNoneRadioButton As RadioButton
    Friend WithEvents UltraTabPageControl20 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label8 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents UltraTabPageControl21 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
End Class
