' Declares the fields behind a Windows Forms dialog made of standard and Infragistics controls:
' labels, text editors, check editors, an option set, grid-backed combos and buttons, laid out in
' table layout panels inside expandable group boxes. Every control field is Friend WithEvents, so
' methods of this class can bind handlers with Handles clauses, and assigning a new control to a
' field moves those handlers to it. The DesignerGenerated attribute marks the class as maintained
' by the Windows Forms designer, which rewrites these declarations whenever the layout is edited,
' so hand edits here may be overwritten. Two private strings hold text state next to the controls.
Imports System.Security.Cryptography
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports BelvoDex.Integration
Imports BelvoDex.Sync.ISync
Imports BelvoDex.Sync.Dynamics.NAV
Imports BelvoDex.Sync.Dynamics.NAV.TinyItemCard
Imports BelvoDex.Sync.Dynamics.NAV.ShopItem
Imports BelvoDex.Core

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class VbsSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds non-control components. Disposing the container disposes every component added to it,
    ''' so components registered here need no separate disposal.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend makes each control reachable from any code in the same assembly, not only from this
    ''' form. WithEvents turns the field into a property, so replacing the control detaches
    ''' Handles-bound handlers from the old instance and attaches them to the new one.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ConnectionUseSslUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' Each expandable group box holds one panel, and that panel holds one table layout. Collapsing
    ''' a box hides its whole nested table of settings without changing the controls' values.
    ''' </summary>
    Friend WithEvents OtherUltraExpandableGroupBox As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel1 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents ConnectionUltraExpandableGroupBox As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel3 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    ''' <summary>
    ''' A LinkLabel raises LinkClicked when its link text is clicked, not Click like a button. A
    ''' handler written for a button event would not fire on it.
    ''' </summary>
    Friend WithEvents PasswordLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents PriceUltraExpandableGroupBox As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel4 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label73 As System.Windows.Forms.Label
    ''' <summary>
    ''' UltraOptionSet shows a fixed list of items and allows only one selection at a time. It
    ''' therefore holds a single choice, where a check editor holds only true or false.
    ''' </summary>
    Friend WithEvents ItemUnitPriceInclVatUltraOptionSet As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' The Global. prefix resolves the type from the root namespace. Because of it, the BelvoDex
    ''' namespaces imported above cannot make BelvoDex.Sync.Center bind to a nested namespace of the
    ''' same name.
    ''' </summary>
    Friend WithEvents ConnectionServerTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents ConnectionUsernameTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents ConnectionPortTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents ConnectionPasswordTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents ConnectionSoapVersionTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents CustomerNoRequiredTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents BelvoDexUltraExpandableGroupBox As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel5 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents ScheduleUltraExpandableGroupBox As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel6 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ScheduleActiveUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BelvoDexCompayRequiredTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents BelvoDexCompanyUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LogUltraExpandableGroupBox As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel7 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LogPathUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents LogPathRequiredTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents PaymentsUltraExpandableGroupBox As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel8 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents PaymentGiftcardRequiredTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents PaymentCashRequiredTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents PaymentCardRequiredTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents PaymentAutogiroRequiredTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PaymentRoundingRequiredTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    ''' <summary>
    ''' UltraCombo is a dropdown backed by a grid. Its list comes from a data source with rows and
    ''' columns, and the chosen entry is read through its Value or selected row rather than its
    ''' display text.
    ''' </summary>
    Friend WithEvents ScheduleFromTimeUltraCombo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents ScheduleToTimeUltraCombo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents ScheduleIntervalUltraCombo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents WarehouseRequiredTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents EmailRequiredTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents ConnectionTimeoutTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents ConnectionCompanyNoRequiredTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared as a plain UltraTextEditor, unlike the RequiredTextEditor fields around it, so code
    ''' expecting a RequiredTextEditor cannot take this field without a conversion.
    ''' </summary>
    Friend WithEvents R1UltraTextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents OrderUltraExpandableGroupBox As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel2 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' Each order option is its own UltraCheckEditor, so these settings are independent flags.
    ''' Nothing in these declarations makes them mutually exclusive, unlike the single-choice option
    ''' set used for prices.
    ''' </summary>
    Friend WithEvents OrderCopiesAllowedUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents OrderTypeUltraCombo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' Batch date and batch size are entered in text editors, not in a date picker or numeric
    ''' editor. Their values arrive as text and must be parsed into a date or number by whatever
    ''' reads them.
    ''' </summary>
    Friend WithEvents OrderBatchDateRequiredTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents OrderBatchSizeRequiredTextEditor As Global.BelvoDex.Sync.Center.RequiredTextEditor
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents OrderAccountingUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents OrderInvoiceUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents OrderReleaseUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents OrderPickNowUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents OrderTransferUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' The two buttons are separate fields. These declarations alone do not set either one as the
    ''' form's AcceptButton or CancelButton.
    ''' </summary>
    Friend WithEvents OkUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CloseUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents InfoUltraLabel As Infragistics.Win.Misc.UltraLabel

    ''' <summary>
    ''' Private String fields start as Nothing, so code that reads either one before it is assigned
    ''' gets Nothing rather than an empty string.
    ''' </summary>
    Private MyDocumentsCompanyFolder As String
    Private myConnectionString As String

End Class
