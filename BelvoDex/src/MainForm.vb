' Declares the main window as a Windows Forms form that also implements BBS.BAXI.IBaxiEvents and
' Plugins.IPluginHost, along with the controls and service objects it keeps as fields. Every field
' here is declared WithEvents, so methods of the class can bind to these objects' events through
' Handles clauses. Because the class is Partial, these declarations join every other Partial
' declaration of MainForm into one class.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents, Plugins.IPluginHost

    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls directly, not only
    ''' this form.
    ''' </summary>
    Friend WithEvents LoggTextFileUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LoggToUltraComboEditor As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LoggWhatUltraComboEditor As Infragistics.Win.UltraWinEditors.UltraComboEditor
    ''' <summary>
    ''' Infragistics tab page control that can host the settings controls declared after it, such as
    ''' the receipt and report print options.
    ''' </summary>
    Friend WithEvents SettingsOtherUltraTabPageControl As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents PrintArticleNoOnReceiptsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrintUserSalesOnReportCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrintArticleGroupStatisticsOnReportCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UseGiftCardsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents IncreaseQuantityCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents CashierIDUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents CashierIdSettingsLabel As System.Windows.Forms.Label
    Friend WithEvents CashShowAmountDialogCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrintArticleGroupNameOnReceiptCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents LoggKeystrokesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BackgroundStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundPickToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundRemoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ReceiptUserControlWidthUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite its name, ToolStripMenuItem7 is typed as a ToolStripSeparator, so it is a divider
    ''' line rather than a selectable menu entry.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SplitContainerMainInfoTop As System.Windows.Forms.SplitContainer
    Friend WithEvents TopInfoPanel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents TopInfoLabel As System.Windows.Forms.Label
    Friend WithEvents TopInfoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents CreateTabToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SkapaNyaKnapparToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents IdleShutdownHoursUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents UpdateUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TopInfoClosePictureBox As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' These four fields are Private, unlike the Friend controls above. Assigning a new object to
    ''' any of them moves its Handles-bound handlers from the old object to the new one, and setting
    ''' one to Nothing stops that object's events from reaching the form.
    ''' </summary>
    Private WithEvents _UpdateDownloader As WebFileDownloader
    Private WithEvents websocketListener As WebSocket
    Private WithEvents myVariantButtonsPanel As CashButtonPanel
    Private WithEvents VismaNetAPI As Sync.VismaNET.Api
End Class
