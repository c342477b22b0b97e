' The operations of the maker's wsZalneRia SOAP client that the till calls (the constructor is in ZalneRia.vb),
' and the data types they send and return.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsZalneRia

    Partial Public Class ZalneRia

        ''' <summary>The member companies the service serves.</summary>
        <SoapDocumentMethodAttribute("https://service.example/GetClients", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetClients(ByVal key As String) As Client()
            ' The key is the only value sent; XmlSerializer rebuilds the reply's Client elements
            ' into the array that the cast returns.
            Dim results() As Object = Me.Invoke("GetClients", New Object() {key})
            Return CType(results(0), Client())
        End Function

        ''' <summary>When the service's articles last changed (UTC).</summary>
        <SoapDocumentMethodAttribute("https://service.example/GetArticlesLatestUtcDateTime", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetArticlesLatestUtcDateTime(ByVal key As String) As Date
            ' A single Date comes back instead of GetArticles' whole list; a missing value
            ' converts to Date's default rather than throwing.
            Dim results() As Object = Me.Invoke("GetArticlesLatestUtcDateTime", New Object() {key})
            Return CType(results(0), Date)
        End Function

        ''' <summary>All articles.</summary>
        <SoapDocumentMethodAttribute("https://service.example/GetArticles", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetArticles(ByVal key As String) As Article()
            ' Every article comes back in one reply, each with sixteen elements, so the reply
            ' grows with the number of articles.
            Dim results() As Object = Me.Invoke("GetArticles", New Object() {key})
            Return CType(results(0), Article())
        End Function

        ''' <summary>The articles that make up each combination article.</summary>
        <SoapDocumentMethodAttribute("https://service.example/GetCombiArticles", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetCombiArticles(ByVal key As String) As CombiArticles()
            ' Each CombiArticles instance is one pairing, so a combination built from three
            ' articles arrives as three instances that share the same ArticleCombiNumber.
            Dim results() As Object = Me.Invoke("GetCombiArticles", New Object() {key})
            Return CType(results(0), CombiArticles())
        End Function

        ''' <summary>When the service's cash buttons last changed (UTC).</summary>
        <SoapDocumentMethodAttribute("https://service.example/GetButtonsLatestUtcDateTime", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetButtonsLatestUtcDateTime(ByVal key As String) As Date
            ' Works like GetArticlesLatestUtcDateTime, but for the buttons: one Date, with Date's
            ' default when the reply holds none.
            Dim results() As Object = Me.Invoke("GetButtonsLatestUtcDateTime", New Object() {key})
            Return CType(results(0), Date)
        End Function

        ''' <summary>All cash buttons.</summary>
        <SoapDocumentMethodAttribute("https://service.example/GetButtons", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetButtons(ByVal key As String) As Buttons()
            ' Every button carries its image inline as base64 text, so this reply can be large.
            Dim results() As Object = Me.Invoke("GetButtons", New Object() {key})
            Return CType(results(0), Buttons())
        End Function

        ''' <summary>Stores a receipt with its rows and payments; True when stored.</summary>
        <SoapDocumentMethodAttribute("https://service.example/SaveReceipt2", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function SaveReceipt2(ByVal key As String, ByVal receipt As CashReceipt) As Boolean
            ' The receipt goes out as one nested element holding the head, then Rows and Payments
            ' as lists; an error reply or network failure throws instead of returning False.
            Dim results() As Object = Me.Invoke("SaveReceipt2", New Object() {key, receipt})
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>Stores a meeting's day report (data: the report as JSON).</summary>
        <SoapDocumentMethodAttribute("https://service.example/InsertReport", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function InsertReport(ByVal key As String, ByVal no As Long, ByVal meetingId As Long, ByVal meetingNumber As Long, ByVal meetingDate As String, ByVal coachNumber As Long, ByVal fromDateTime As String, ByVal toDateTime As String, ByVal data As String) As Boolean
            ' Nine values go by position. meetingDate, fromDateTime and toDateTime are Strings, so
            ' no date format is applied and they are sent exactly as given. no, meetingId,
            ' meetingNumber and coachNumber are Longs next to each other, so a swap in this array
            ' still compiles and is sent without complaint.
            Dim results() As Object = Me.Invoke("InsertReport", New Object() {key, no, meetingId, meetingNumber, meetingDate, coachNumber, fromDateTime, toDateTime, data})
            Return CType(results(0), Boolean)
        End Function

    End Class

    ''' <summary>A member company (number: its corporate number).</summary>
    <XmlType([Namespace]:="https://service.example/")>
    Public Class Client
        ''' <summary>
        ''' The lower-case name is the element name on the wire, and XML is case-sensitive, so
        ''' Number would not match.
        ''' </summary>
        Public Property number As String
    End Class

    ''' <summary>An article (price including VAT).</summary>
    <XmlType([Namespace]:="https://service.example/")>
    Public Class Article
        ''' <summary>
        ''' When the reply lacks an element, the property keeps its default: Nothing for Strings, 0
        ''' for Decimals, False for active and Date's default for the dates.
        ''' </summary>
        Public Property number As String
        Public Property barCode As String
        Public Property description As String
        Public Property active As Boolean
        Public Property price As Decimal
        Public Property unit As String
        Public Property groupNumber As String
        Public Property groupName As String
        Public Property groupVatProcent As Decimal
        ''' <summary>
        ''' Date cannot be Nothing, so an article sent without a campaign or combi period ends up
        ''' with Date's default in these fields rather than an empty value.
        ''' </summary>
        Public Property campaignStartDate As Date
        Public Property campaignEndDate As Date
        Public Property campaignPrice As Decimal
        Public Property combiStartDate As Date
        Public Property combiEndDate As Date
        Public Property combiQuantity As Decimal
        Public Property combiDiscountAmount As Decimal
    End Class

    ''' <summary>One article of a combination article.</summary>
    <XmlType([Namespace]:="https://service.example/")>
    Public Class CombiArticles
        ''' <summary>
        ''' The mixed casing of ArticleCombiNumber and articlenumber must stay as it is, because
        ''' each name is matched exactly against the reply's elements.
        ''' </summary>
        Public Property ArticleCombiNumber As String
        Public Property articlenumber As String
    End Class

    ''' <summary>A cash button (image as base64).</summary>
    <XmlType([Namespace]:="https://service.example/")>
    Public Class Buttons
        ''' <summary>
        ''' layerId and layerParentId are Integers, so a missing parent element reads as 0.
        ''' </summary>
        Public Property layerId As Integer
        Public Property layerParentId As Integer
        Public Property type As Integer
        Public Property enabled As Boolean
        Public Property name As String
        Public Property text As String
        Public Property description As String
        ''' <summary>
        ''' position, size, layerSize and the colours are plain Strings. The serializer does not
        ''' parse them, so their text format is whatever the service sends.
        ''' </summary>
        Public Property position As String
        Public Property size As String
        Public Property layerSize As String
        Public Property font As String
        Public Property foreColor As String
        Public Property backColor As String
        Public Property backColor2 As String
        Public Property command As String
        Public Property macroCode As String
        ''' <summary>
        ''' base64image is a String, not a Byte(): the serializer passes the text through unchanged,
        ''' and decoding it is left to the code that uses it.
        ''' </summary>
        Public Property base64image As String
    End Class

    ''' <summary>A receipt's head (CashTable).</summary>
    <XmlType([Namespace]:="https://service.example/")>
    Public Class Cash
        ''' <summary>
        ''' OrginID and MeetingId also appear on each row and payment, and nothing in these types
        ''' ties those copies to the head's values.
        ''' </summary>
        Public Property OrginID As Long
        Public Property MeetingId As Long
        Public Property MeetingNumber As Long
        Public Property MeetingDate As Date
        Public Property CoachNumber As Long
        Public Property Meeting As String
        Public Property Number As Long
        Public Property JournalNumber As Integer
        Public Property CashierID As Integer
        Public Property Refund As Boolean
        Public Property IncludingVAT As Boolean
        ''' <summary>
        ''' Every money field is a Decimal and always serialized, so an unused payment kind goes out
        ''' as 0 rather than being left out.
        ''' </summary>
        Public Property ValueExclVAT As Decimal
        Public Property VAT As Decimal
        Public Property RoundOff As Decimal
        Public Property Total As Decimal
        Public Property CashAmount As Decimal
        Public Property CardAmount As Decimal
        Public Property InvoiceAmount As Decimal
        Public Property AutoGiroAmount As Decimal
        Public Property CouponAmount As Decimal
        Public Property GiftCardAmount As Decimal
        Public Property CardCashBackAmount As Decimal
        Public Property BackToCustomerAmount As Decimal
        Public Property Quantity As Decimal
        Public Property DiscountAmount As Decimal
        ''' <summary>
        ''' These control-box Strings are left out of the request when Nothing.
        ''' </summary>
        Public Property ControlBoxID As String
        Public Property ControlBoxCode As String
        Public Property ControlBoxCodeCopy As String
        Public Property UserID As Integer
        Public Property UserName As String
        Public Property Correction As Boolean
        Public Property State As Integer
        Public Property SlipInfo As String
        Public Property SyncBy As String
        ''' <summary>
        ''' Each Date is written as an xs:dateTime, and one never set is sent as Date's default
        ''' value.
        ''' </summary>
        Public Property SyncDateTime As Date
        Public Property CreatedBy As String
        Public Property CreatedDate As Date
        Public Property CreatedDateTime As Date
        Public Property ModifiedDateTime As Date
    End Class

    ''' <summary>A receipt row (CashRowsTable).</summary>
    <XmlType([Namespace]:="https://service.example/")>
    Public Class CashRows
        Public Property OrginID As Long
        Public Property MeetingId As Long
        Public Property Meeting As String
        ''' <summary>
        ''' RowID is an Integer kept per row inside CashReceipt's Rows array.
        ''' </summary>
        Public Property RowID As Integer
        Public Property Quantity As Decimal
        Public Property Number As String
        Public Property Description As String
        Public Property PriceInclVat As Decimal
        Public Property TotalInclVat As Decimal
        Public Property Price As Decimal
        Public Property Discount As Decimal
        Public Property Vat As Decimal
        Public Property Total As Decimal
        Public Property SellPrice As Decimal
        Public Property PurchasePrice As Decimal
        Public Property CurrencyPrice As Decimal
        Public Property CurrencyTotal As Decimal
        Public Property VatID As Integer
        Public Property VatAddProcent As Decimal
        Public Property VatSubtractProcent As Decimal
        Public Property VatAccountNumber As Integer
        Public Property SalesAccountNumber As Integer
        Public Property CostAccountNumber As Integer
        ''' <summary>
        ''' The spellings IncludeInStatitics and CampainCount are the element names themselves;
        ''' correcting them here would change what the service receives.
        ''' </summary>
        Public Property IncludeInStatitics As Boolean
        Public Property CombiDiscount As Boolean
        Public Property RegularCount As Decimal
        Public Property CampainCount As Decimal
        Public Property FreeCount As Decimal
        Public Property SyncBy As String
        Public Property SyncDateTime As Date
        Public Property CreatedBy As String
        Public Property CreatedDateTime As Date
        Public Property MemberCardNumber As String
    End Class

    ''' <summary>A receipt's payment (CashPayTable).</summary>
    <XmlType([Namespace]:="https://service.example/")>
    Public Class CashPayments
        Public Property OrginID As Long
        Public Property MeetingId As Long
        Public Property Meeting As String
        ''' <summary>
        ''' PayType is an Integer code and Payway a String; both go out as they are, with no mapping
        ''' here.
        ''' </summary>
        Public Property PayType As Integer
        Public Property Payway As String
        Public Property Amount As Decimal
        Public Property AccountNumber As Integer
        Public Property Currency As String
        Public Property CurrencyExchange As Decimal
        Public Property CurrencyAmount As Decimal
        Public Property CardAcquirer As String
        Public Property CardStoreNumber As String
        Public Property CardTermId As String
        Public Property CardCreatedDateTime As Date
        Public Property CardPurchaseType As String
        Public Property CardAmount As Decimal
        Public Property CardVat As Decimal
        Public Property CardTotal As Decimal
        Public Property CardMaskedNumber As String
        Public Property CardType As String
        Public Property CardPaymentInfo As String
        Public Property CardRRN As String
        Public Property CardAID As String
        Public Property CardTVR As String
        Public Property CardTSI As String
        ''' <summary>
        ''' CardVerificationMethod is an Integer while the other card details are Strings, so it is
        ''' sent as 0 on a payment without a card, while those Strings are left out.
        ''' </summary>
        Public Property CardVerificationMethod As Integer
        Public Property CardMerchantId As String
        Public Property CardTransactionId As String
        Public Property SyncBy As String
        Public Property SyncDateTime As Date
        Public Property CreatedBy As String
        Public Property CreatedDateTime As Date
    End Class

    ''' <summary>A whole receipt as SaveReceipt2 sends it.</summary>
    <XmlType([Namespace]:="https://service.example/")>
    Public Class CashReceipt
        ''' <summary>
        ''' Cash is written as one child element, and Rows and Payments as wrapped lists of CashRows
        ''' and CashPayments. An array left Nothing is omitted, while an empty array still writes
        ''' its wrapper element.
        ''' </summary>
        Public Property Cash As Cash
        Public Property Rows As CashRows()
        Public Property Payments As CashPayments()
    End Class

End Namespace
