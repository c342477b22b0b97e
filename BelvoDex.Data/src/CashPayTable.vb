' Stores and loads payment records in CashPayTable, one row per payment. The code follows the
' per-call pattern: each method opens a connection, runs one Dapper query or FastCrud operation,
' and disposes the connection. The Model carries cash, currency and card-terminal receipt fields,
' and its PayType takes values from the nested PayTypes enum.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Transactions
Imports Dapper
Imports Dapper.FastCrud

Public Class CashPayTable
    Inherits TableBase

    <Serializable>
    <Table("CashPayTable")>
    Public Class Model
        Implements ICloneable

        <Key>
        <DatabaseGenerated(DatabaseGeneratedOption.Identity)>
        Public Property ID As Long = 0
        Public Property CashID As Long? = 0
        Public Property PayType As PayTypes? = PayTypes.None 'Kontant,kort eller gavekort?
        Public Property Payway As String = ""   'Maskin namnet för betalmaskinen ###,Kort etc...
        Public Property Amount As Decimal? = 0
        Public Property CreatedBy As String = Environment.MachineName & "\" & Environment.UserName
        Public Property CreatedDateTime As Date? = DateTime.Now
        Public Property AccountNumber As Integer? = 0
        Public Property Currency As String = "SEK"
        Public Property CurrencyExchange As Decimal? = 1 'Kursbyte att vara säkervid omräkning från valuta - normalkurs
        Public Property CurrencyAmount As Decimal? = 0 'Valuta innan växling för återbetalning sker

        Public Property CardAcquirer As String = "" 'Mastercard, Amex, SEB_Kort etc...
        Public Property CardStoreNumber As String = "" 'Återförsäljare
        Public Property CardTermId As String = "" 'Betalterminal ID
        ''' <summary>
        ''' Also takes its value at construction, so it holds the Model's creation time unless it is
        ''' assigned.
        ''' </summary>
        Public Property CardCreatedDateTime As Date? = DateTime.Now 'När kvitto skapades
        Public Property CardPurchaseType As String = "" 'Sold Goods or Services
        Public Property CardAmount As Decimal? = 0 'Förmedlingsavgift och moms
        Public Property CardVat As Decimal? = 0 'Förmedlingsavgift Moms
        Public Property CardTotal As Decimal? = 0 'Förmedlingsavgift och moms
        Public Property CardMaskedNumber As String = ""
        Public Property CardType As String = "" 'VISA DEBIT
        Public Property CardPaymentInfo As String = ""
        Public Property CardRRN As String = "" '(Referens nummer)
        Public Property CardAID As String = ""
        Public Property CardTVR As String = ""
        Public Property CardTSI As String = ""
        ''' <summary>
        ''' Defaults to -1, unlike the 0 used by the other numeric fields.
        ''' </summary>
        Public Property CardVerificationMethod As Integer? = -1

        Public Property MeetingId As Long? = 0 'FK
        Public Property CardMerchantId As String = ""
        Public Property CardTransactionId As String = ""

        Public Property GiftCardData As String = ""
        Public Property CardNumberAlias As String = ""
        Public Property CardMaskedPAN As String = ""

        ''' <summary>
        ''' A shallow copy is enough because every property is a value type, a nullable value type
        ''' or an immutable String.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone()
        End Function

    End Class

    Public Function [Get](Optional ByVal filter As String = Nothing) As IEnumerable(Of Model)
        Using db As IDbConnection = OpenConnection()
            ' An empty string is treated like Nothing and returns every row. Otherwise the filter
            ' is appended verbatim after WHERE and must be a complete SQL condition, e.g. "CashID
            ' = 12".
            If String.IsNullOrEmpty(filter) Then
                Return db.Query(Of Model)("SELECT * FROM CashPayTable")
            Else
                Return db.Query(Of Model)("SELECT * FROM CashPayTable WHERE " & filter.ToString)
            End If
        End Using
    End Function

    Public Function [Get](ByVal id As Long) As Model
        Using db As IDbConnection = OpenConnection()
            ' Returns Nothing when no row has that ID.
            Return db.Query(Of Model)("SELECT * FROM CashPayTable WHERE ID = @id", New With {.id = id}).FirstOrDefault()
        End Using
    End Function

    Public Function Insert(ByVal row As Model) As Model
        Using db As IDbConnection = OpenConnection()
            db.Insert(row)
            Return row
        End Using
    End Function

    Public Function Insert(ByVal rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using db As IDbConnection = OpenConnection()
            ' Each insert is a separate statement with no transaction here. Pass a materialized
            ' collection: FastCrud writes the new IDs into these same objects, and a lazily built
            ' sequence would yield fresh objects without IDs when the caller enumerates the
            ' returned value.
            For Each row As Model In rows
                db.Insert(row)
            Next
            Return rows
        End Using
    End Function

    Public Function Update(ByVal row As Model) As Model
        Using db As IDbConnection = OpenConnection()
            ' FastCrud matches the row by the ID key and writes the other properties, so ID must
            ' already hold a stored value.
            db.Update(row)
            Return row
        End Using
    End Function

    Public Sub Delete(ByVal id As Long)
        Using db As IDbConnection = OpenConnection()
            ' An ID with no matching row deletes nothing and raises no error.
            db.Execute("DELETE FROM CashPayTable WHERE ID = @id", New With {.id = id})
        End Using
    End Sub

    Public Sub Delete(ByVal filter As String)
        Using db As IDbConnection = OpenConnection()
            db.Execute("DELETE FROM CashPayTable WHERE " & filter)
        End Using
    End Sub

    ''' <summary>
    ''' PayType is stored as the member's integer value, so each number's meaning must stay fixed
    ''' for existing rows. A new kind needs a new number, e.g. 27 after FortnoxOrder.
    ''' </summary>
    Public Enum PayTypes
        None = 0
        Cash = 1
        Card = 2
        GiftCard = 3
        CashRefund = 4
        Invoice = 5
        Autogiro = 6
        Coupon = 7
        Seqr = 8
        Withdrawl = 9
        ExternalOrder = 10
        ExternalInvoice = 11
        VismaOrder = 12
        VismaInvoice = 13
        Free = 14
        VismaBusiness = 15
        DynamicsNAVOrder = 16
        PaynovaCreditcard = 17
        Klarna = 18
        Tip = 19
        Exchange = 20
        Paypal = 21
        PaynovaInvoice = 22
        Swish = 23
        VismaNetOrder = 24
        Vipps = 25
        FortnoxOrder = 26
    End Enum

End Class
