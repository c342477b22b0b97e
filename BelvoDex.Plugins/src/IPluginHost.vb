' Contract a plugin uses to work with its host: adding receipt rows and payments, saving and
' printing receipts, adding and removing toolbar groups and buttons, setting the cursor, showing
' messages, and reading connection, printer and client settings. Plugins call these members but do
' not implement them.
Imports BelvoDex.Core

Public Interface IPluginHost
    ''' <summary>
    ''' Font size 8, alignment 0 and non-bold apply when the caller leaves out the layout arguments.
    ''' </summary>
    Function AddReceiptRow(articleNumber As String, quantity As Decimal, price As Decimal, description As String, Optional fontSize As Int32 = 8, Optional align As Int32 = 0, Optional fontBold As Boolean = False) As Integer
    Function AddReceiptPayment(description As String, amount As Decimal) As Boolean
    Function SaveAndPrintReceipt() As Int64
    Function MessageBox(text As String) As Object
    Property MainTab As TabControl
    Function AddToolbarGroup(groupKey As String, groupCaption As String) As Boolean
    Function AddToolbarButton(addToGroupKey As String, buttonKey As String, buttonCaption As String, buttonImage As System.Drawing.Image, buttonTooltip As String) As Boolean
    ''' <summary>
    ''' Takes the same arguments as AddToolbarButton, plus the key of the tab that holds the target
    ''' group.
    ''' </summary>
    Function AddToolbarButton2(addToTabKey As String, addToGroupKey As String, buttonKey As String, buttonCaption As String, buttonImage As System.Drawing.Image, buttonTooltip As String) As Boolean
    Function RemoveToolbarButton(buttonKey As String) As Boolean
    Function RemoveToolbarGroup(groupKey As String) As Boolean
    ''' <summary>
    ''' Write-only, so a plugin can set the host's cursor but cannot read it back.
    ''' </summary>
    WriteOnly Property MainCursor As Cursor
    ReadOnly Property ConnectionString As String
    Sub ShowDataStatusbar(Optional ByVal visible As Boolean = False)
    ''' <summary>
    ''' Table is ByRef, so the host may assign a SqlTable back into the caller's variable, not only
    ''' read the one passed in.
    ''' </summary>
    Function AddReceiptDatRow(
            ByVal articleID As Integer,
            ByVal number As String,
            ByVal description As String,
            ByVal sellPriceInclVat As Decimal,
            ByVal purchasePriceExclVat As Decimal,
            ByVal quantity As Decimal,
            ByVal discount As Decimal,
            ByVal groupID As Integer,
            Optional ByVal unitIdOrString As Object = "",
            Optional ByVal refund As Boolean = False,
            Optional ByVal salesAccountNumber As Integer = 0,
            Optional ByVal sellPriceExclVat As Decimal = 0,
            Optional ByVal fontSize As Int32 = 8,
            Optional ByVal fontAlign As Int32 = 0,
            Optional ByVal fontBold As Boolean = False,
            Optional ByRef table As SqlTable = Nothing,
            Optional isCombiDiscount As Boolean = False
            ) As DataRow
    Function CreateBongs(cashID As Long,
                         Optional ByVal deviceToken As String = "",
                         Optional ByVal category As String = "") As Boolean
    ReadOnly Property ReceiptPrinterName As String
    ReadOnly Property ClientCorporateNumber As String
End Interface
