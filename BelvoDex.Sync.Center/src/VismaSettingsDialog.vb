' Partial form class holding the designer-managed controls and per-instance state of a settings
' dialog. The constructor runs InitializeComponent, which creates the labels, required combo
' boxes, required text editors and Infragistics editors that the fields declare, so any setup code
' must come after that call. Private fields keep connection strings, a company folder path, a VAT
' flag and version details for the rest of the class to read and set.
Imports System.Data.SqlClient
Imports System.Resources
Imports BelvoDex.Core
Imports BelvoDex.Core.Extensions
Imports BelvoDex.Integration
Imports BelvoDex.Integration.Common

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class VismaSettingsDialog
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the class bind to these controls, and assigning a new
    ''' instance to a field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents UltraExpandableGroupBoxPanel2 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents KlarnaLabel As System.Windows.Forms.Label
    Friend WithEvents CouponLabel As System.Windows.Forms.Label
    Friend WithEvents PaywayAutogiroLabel As System.Windows.Forms.Label
    Friend WithEvents PaywayKlarnaRequiredComboBox As RequiredComboBox
    Friend WithEvents PaywayCouponRequiredComboBox As RequiredComboBox
    Friend WithEvents PaywayAutogiroRequiredComboBox As RequiredComboBox
    Friend WithEvents PaywayGiftcardRequiredComboBox As RequiredComboBox
    Friend WithEvents PaywayCardRequiredComboBox As RequiredComboBox
    Friend WithEvents PaywayCashRequiredComboBox As RequiredComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CompanyRootLabel As System.Windows.Forms.Label
    Friend WithEvents GiftcardAccountRequiredTextEditor As RequiredTextEditor
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PaymentSeqrRequiredComboBox As RequiredComboBox
    Friend WithEvents SeqrLabel As System.Windows.Forms.Label
    Friend WithEvents AbstractionAccountRequiredTextEditor As RequiredTextEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RoundOffRequiredComboBox As RequiredComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ShowArtNoOnReceiptUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents HowToInvoiceUltraOptionSet As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents SwishRequiredComboBox As RequiredComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents PasswordUltraTextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UserIDUltraTextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ServerUltraTextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UserNameLabel As System.Windows.Forms.Label
    Friend WithEvents ServerIPLabel As System.Windows.Forms.Label
    Friend WithEvents HidePasswordUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents PrintStockPlaceOnDeliveryNoteUltraCheckEditor As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label15 As System.Windows.Forms.Label

    ''' <summary>
    ''' Any setup added here must follow InitializeComponent, because until it runs every WithEvents
    ''' control field is Nothing.
    ''' </summary>
    Public Sub New()
      ' This call is required by the designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Dim at class level makes these fields Private, and their initializers run after the base
    ''' Form constructor but before InitializeComponent, so none of them may refer to a control.
    ''' </summary>
    Dim MyDocumentsCompanyFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\BelvoDex\Företag"
    Dim myConnectionString As String = ""
    Dim myPriceListIsInclVat As Boolean = False
    ''' <summary>
    ''' Typed Object with no initializer, so it starts as Nothing, while the fields around it start
    ''' as empty strings or False.
    ''' </summary>
    Dim myAdkVersion As Object
    Dim myAdkFriendlyName As String = ""
    Dim vismaConnectionString As String = ""

  End Class
