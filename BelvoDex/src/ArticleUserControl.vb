Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip
Imports BelvoDex.Core
Imports BelvoDex.Framework
Imports BelvoDex.Pos

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ArticleUserControl
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Copies the barcode text to the clipboard. Any failure, such as an empty field, is caught by
    ''' an empty Catch and nothing is shown to the user. The Cut item makes the same copy and clears
    ''' the field only when the copy succeeds.
    ''' </summary>
    Friend WithEvents BarCodeCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Replaces the whole barcode text with the clipboard text instead of inserting it at the
    ''' caret. A failed clipboard read is caught silently and leaves the field unchanged.
    ''' </summary>
    Friend WithEvents BarCodePasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BarCodeLine1ToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Opens BarCodeEan13Dialog modally. Code creation reads Country and Supplier from the Ean13
    ''' registry key, turning a Country of 0 into 73 and saving it. The two values form the 8-digit
    ''' prefix that is searched for the highest existing barcode.
    ''' </summary>
    Friend WithEvents Ean13SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvertisementUltraTextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    ''' <summary>
    ''' Enabled when a selected row is shown. It is disabled, with its first tab selected, when the
    ''' selection is empty and no identifier match is found. Its tab keyed "Identifier" turns on the
    ''' identifier-code lookup when NAV2015 is licensed.
    ''' </summary>
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents AdvertisementPanel As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ActivePanel As System.Windows.Forms.Panel
    Friend WithEvents ActiveUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' Its visibility is set from the PHOTO license on every ReloadGrid, which overrides any
    ''' designer setting.
    ''' </summary>
    Friend WithEvents PhotoPanel As System.Windows.Forms.Panel
    Friend WithEvents PhotoUltraPictureBox As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents ImageUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ImageContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ImageChangeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageRemoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImageCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents DiscountPriceUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents DiscountQuantityUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents PackageArticleNumberUltraTextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents PlaceInStockUltraTextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents PlaceInStockLabel As System.Windows.Forms.Label
    Friend WithEvents BongHotPanel As System.Windows.Forms.Panel
    Friend WithEvents BongHotUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents NeverDiscountThisArticleUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents NeverDiscountPanel As System.Windows.Forms.Panel
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents CombiEndDateUltraDateTimeEditor As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents CombiStartDateUltraDateTimeEditor As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents CombiQuantityUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label26 As System.Windows.Forms.Label
    ''' <summary>
    ''' Set up only when COMBIDISCOUNT is licensed. Its filter combo is hidden, its filter timer is
    ''' always on with a 1000 ms delay, and its table is myCombiArticlesView.
    ''' </summary>
    Friend WithEvents CombiFilterGrid As FilterGrid
    ''' <summary>
    ''' This and the other Button fields are kept fully qualified because the
    ''' VisualStyleElement.ToolBar import also brings a nested Button type into scope.
    ''' </summary>
    Friend WithEvents RemoveCombiButton As System.Windows.Forms.Button
    Friend WithEvents AddCombiButton As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents CombiDiscountAmountUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents PurchasePriceContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Its checked state is loaded from the HidePurchasePrice registry value during grid setup.
    ''' When checked, PurchasePriceNumericEditor is hidden under every license. The PurchasePrice
    ''' grid column follows it only when none of NAV2015, VBS, ASW or EEKONOMI is licensed, both at
    ''' setup and in InitializeLayout.
    ''' </summary>
    Friend WithEvents HidePurchasePriceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddByBarCodeButton As System.Windows.Forms.Button
    Friend WithEvents CombiUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LunchBongUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents IdentifierUltraTabPageControl As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents VariantUltraTabPageControl As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents wwNotShowInSalesInfoUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents HotValuePanel As System.Windows.Forms.Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents HotValueOvenRadioButton As RadioButton
    Friend WithEvents HotValueFrierRadioButton As RadioButton
    Friend WithEvents HotValueStoveRadioButton As RadioButton
    Friend WithEvents HotBongPrinterNameComboBox As ComboBox
    Friend WithEvents StockQuantityLinkLabel As LinkLabel
    Friend WithEvents WeightArticleUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents StockPictureBox As PictureBox
    Friend WithEvents StockUltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents TagsLabel As Label
    Friend WithEvents TagsUltraTextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CampaignDiscountPanel As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents CampaignDiscountPercentUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label4 As Label
    Friend WithEvents CampaignDiscountAmountUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents CampaignDiscountUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    ''' <summary>
    ''' SynchronizationContext.Current is the Windows Forms context only on the UI thread, so this
    ''' must be captured there. Captured on a pool thread it is Nothing, and posting through it
    ''' would not reach the controls.
    ''' </summary>
    Private _uiContext As System.Threading.SynchronizationContext

    ''' <summary>
    ''' RaiseEvent on these does nothing when no handler is attached, so raising needs no Nothing
    ''' check.
    ''' </summary>
    Public Event CancelChanges As CancelChangesEventHandler
    Public Event IsInEditMode As IsInEditModeEventHandler
    Public Event ArticlesEnable As ArticlesEnableEventHandler
    Public Event SetSaveButton As SetSaveButtonEventHandler
    ''' <summary>
    ''' Raised on every grid selection change before the details are shown or cleared. It carries
    ''' the row, which is Nothing when nothing matches, and the current row count of the filter
    ''' grid's table.
    ''' </summary>
    Public Event SelectionChanged As SelectionChangedEventHandler
    Public Event StatusMessage As StatusMessageEventHandler

    ''' <summary>
    ''' While True, RefreshGrid does nothing, so CombiArticles_HasChanged is not raised either, and
    ''' a filter combo change causes no refresh.
    ''' </summary>
    Private myIsInProgress As Boolean
    Private myChangedMessage As String
    Private myUndoChangesMessage As String

    ''' <summary>
    ''' Holds the green or red Visma result text that is also shown in MessageLabel. Each Visma save
    ''' restarts SyncMessageTimer at 10000 ms, and its Elapsed handler empties this field and the
    ''' label and disables the timer.
    ''' </summary>
    Private mySyncMessage As String

    Private myUndoDataRow As DataRow

    ''' <summary>
    ''' Both are zero until assigned.
    ''' </summary>
    Private myVatAddProcent As Decimal
    ''' <summary>
    ''' Used as a fraction of the inclusive price when an article is sent to Visma: the exclusive
    ''' price is the inclusive price minus that price times this value. While it is still zero, the
    ''' exclusive price equals the inclusive one.
    ''' </summary>
    Private myVatSubstractProcent As Decimal

    ''' <summary>
    ''' Typed Object and focused late-bound when the pointer leaves the filter grid. When it is
    ''' Nothing, focus stays where it is.
    ''' </summary>
    Public myLastFocuesControl As Object

#Region " Initialize "

    ''' <summary>
    ''' Rebuilt when a selection finds no row, NAV2015 is licensed and the Identifier tab is open.
    ''' It holds the rows whose Code equals the filter text, with quotes doubled. Only the first
    ''' row's ArticleNumber is used to filter the grid.
    ''' </summary>
    Private myIdentifierTable As SqlTable
    Private myVariantTable As SqlTable

#End Region

#Region " Properties "
    ''' <summary>
    ''' This is 0 until assigned.
    ''' </summary>
    Public Property ID() As Integer
    Private myImagePath As String
    Private myImageFileName As String = ""
    Private myUltraToolTipManager As UltraToolTipManager

#End Region

#Region " Common Functions "


#End Region

    Private myOldPackageArticleNumber As String

#Region " Combi Code "

    ''' <summary>
    ''' Created from myCombiArticlesSqlString during filter grid setup and bound to CombiFilterGrid.
    ''' It stays Nothing when COMBIDISCOUNT is not licensed.
    ''' </summary>
    Private myCombiArticlesView As SqlTable

    ''' <summary>
    ''' Raised at the end of every RefreshGrid that myIsInProgress does not skip, whether or not a
    ''' row was selected.
    ''' </summary>
    Public Event CombiArticles_HasChanged As CombiArticles_HasChangedEventHandler
    Private myCombiHasInitilizeGrid As Boolean
    ' The articles linked to a combination (ArticlesCombiID): CombiID is the link's row, which Remove deletes.
    Private myCombiArticlesSqlString As String = "SELECT CombiArticlesTable.ID AS CombiID, CombiArticlesTable.ArticlesCombiID, CombiArticlesTable.ArticleID, ArticlesTable.Number, ArticlesTable.Description " &
        "FROM CombiArticlesTable INNER JOIN ArticlesTable ON CombiArticlesTable.ArticleID = ArticlesTable.ID"

    Private myMainFormBarCodeReaderSerialPort As BarCodeReaderSerialPort

#End Region

#Region " Identifier "

    Private UnitValueList As ValueList

#End Region

#Region " Variant "


#End Region

End Class
