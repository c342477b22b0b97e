' Reads and writes rows of the SettingsTable settings table. Each method opens its own connection
' through OpenConnection from the base class, runs one query or command, and disposes the
' connection when its Using block ends. Reads and deletes send SQL text through Dapper, while
' inserts and updates go through FastCrud, which maps the nested Model class by its Table, Key and
' DatabaseGenerated attributes. No state is kept between calls, so the methods can be called in
' any order.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Dapper
Imports Dapper.FastCrud

Public Class SettingsTable : Inherits TableBase
    ''' <summary>
    ''' A Nothing or empty filter returns every row. Any other filter is appended as-is after WHERE,
    ''' so it must be a complete SQL condition such as "DatabaseVersion &gt; 3". Dapper's Query
    ''' buffers its results by default, so the rows are still readable after the connection is
    ''' disposed.
    ''' </summary>
    Public Function [Get](Optional filter As String = Nothing) As IEnumerable(Of Model)
        Using db As IDbConnection = OpenConnection()
            If Not String.IsNullOrEmpty(filter) Then Return db.Query(Of Model)("SELECT * FROM SettingsTable WHERE " & filter.ToString)
            Return db.Query(Of Model)("SELECT * FROM SettingsTable")
        End Using
    End Function
    Public Function [Get](id As Integer) As Model
        Using db As IDbConnection = OpenConnection()
            ' FirstOrDefault returns Nothing when no row has this ID, so callers must check for
            ' Nothing.
            Return db.Query(Of Model)("SELECT * FROM SettingsTable WHERE ID = " & id).FirstOrDefault
        End Using
    End Function
    Public Function Insert(row As Model) As Model
        Using db As IDbConnection = OpenConnection()
            ' FastCrud builds the INSERT from Model's mapped properties. The same row instance is
            ' returned, so the caller sees any values the insert set on it.
            db.Insert(Of Model)(row)
            Return row
        End Using
    End Function
    Public Function Insert(rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using db As IDbConnection = OpenConnection()
            ' Each row is inserted on its own over one shared connection with no enclosing
            ' transaction. If one insert fails partway through, the rows before it remain
            ' inserted.
            For Each row As Model In rows
                db.Insert(Of Model)(row)
            Next
            ' The same sequence that was passed in is returned. If it is a deferred query,
            ' enumerating it again re-runs that query.
            Return rows
        End Using
    End Function
    Public Function Update(row As Model) As Model
        Using db As IDbConnection = OpenConnection()
            ' FastCrud finds the row by its Key property ID and writes the other mapped columns
            ' from this object, including properties that are Nothing.
            db.Update(Of Model)(row)
            Return row
        End Using
    End Function
    Public Sub Delete(id As Long)
        Using db As IDbConnection = OpenConnection()
            ' The Long id is converted to its decimal text. For example, 7 produces "DELETE FROM
            ' SettingsTable WHERE ID = 7".
            db.Execute("DELETE FROM SettingsTable WHERE ID = " & id)
        End Using
    End Sub
    Public Sub Delete(filter As String)
        Using db As IDbConnection = OpenConnection()
            ' The filter is appended as-is after WHERE, so one condition can delete many rows. An
            ' empty filter leaves a bare WHERE, and the command fails.
            db.Execute("DELETE FROM SettingsTable WHERE " & filter)
        End Using
    End Sub
    ''' <summary>
    ''' A single settings row. The nullable properties let columns that hold NULL read back as
    ''' Nothing instead of a default value.
    ''' </summary>
    <Serializable()> <Table("SettingsTable")> Public Class Model : Implements ICloneable
        <Key> <DatabaseGenerated(DatabaseGeneratedOption.Identity)> Public Property ID As Integer
        Public Property DatabaseVersion As Integer?
        Public Property CashSalesInclVAT As Boolean?
        Public Property CashWelcomeMessage As String
        Public Property CashReceiptAdvertisingTextOnTop As String
        Public Property CashReceiptAdvertisingTextOnBottom As String
        Public Property CustomerOrderOurReference As String
        Public Property CashAccountNumber As Integer?
        Public Property CardAccountNumber As Integer?
        Public Property GiftCertificateAccountNumber As Integer?
        Public Property AbstractionAccountNumber As Integer?
        Public Property RoundOffAccountNumber As Integer?
        Public Property Vat1AccountNumber As Integer?
        Public Property Vat2AccountNumber As Integer?
        Public Property Vat3AccountNumber As Integer?
        Public Property ReceiptLogoFontSize As Decimal?
        Public Property UseGiftCards As Boolean?
        Public Property StockAccountNumber As Integer?
        Public Property DiffAccountNumber As Integer?
        Public Property SyncLastDateTime As Date?
        Public Property SyncBy As String
        Public Property PrintStockCostAtDayslip As Boolean?
        Public Property InvoiceAccountNumber As Integer?
        Public Property AutogiroAccountNumber As Integer?
        Public Property CouponAccountNumber As Integer?
        Public Property BalanceEmail As String
        Public Property BalancePassword As String
        Public Property ReceiptLogoFontName As String
        Public Property ReceiptLogoFontStyle As Integer?
        Public Property CashShowAmount As Boolean?
        Public Property AllakvittonUsername As String
        Public Property AllakvittonPassword As String
        Public Property AllakvittonTest As Boolean?
        Public Property SeqrId As String
        Public Property SeqrUser As String
        Public Property SeqrPassword As String
        Public Property SeqrAccountNumber As Integer?
        Public Property BongHotPrinterName As String
        Public Property SamportIp As String
        Public Property SamportComPort As Integer?
        Public Property SamportByCom As Boolean?
        Public Property SamportActivate As Boolean?
        Public Property HeadWaiterPrinter As String
        Public Property UseTwoBars As Boolean?
        Public Property Bar2PrinterName As String
        Public Property SilentOrderAccountNumber As Integer?
        Public Property WeDontUseCashMoney As Boolean?
        Public Property WeDontUseGiftCard As Boolean?
        Public Property RoundCardPayments As Boolean?
        Public Property ProfitUnit As String
        Public Property GiftcardPurchaseAccountNumber As Integer?
        Public Property PrintArticleGroupStatisticsOnReport As Boolean?
        Public Property SilentOrderTipAccountNumber As Integer?
        Public Property SilentOrderTipSleetAccountNumber As Integer?
        Public Property PrintUserStatisticsOnReport As Boolean?
        Public Property KlarnaMerchantId As String
        Public Property KlarnaMerchantPassword As String
        Public Property KlarnaAccountNumber As Integer?
        Public Property UseTwoKitchen As Boolean?
        Public Property KitchenTwoPrinterName As String
        Public Property Integration As String
        Public Property KioskLogo As Byte()
        Public Property PaynovaInvoiceAccountNumber As Integer?
        Public Property PaynovaInvoiceNextDayAccountNumber As Integer?
        Public Property SwishAccountNumber As Integer?
        Public Property SwishNumber As Integer?
        Public Property BongNo As Integer?
        Public Property BongDate As Date?
        Public Property SveaEkonomiAccountNumber As Integer?
        Public Property SveaEkonomiMerchantId As String
        Public Property SveaEkonomiMerchantPassword As String
        Public Property DigitalGiftcardSaleAccountNumber As Integer?
        Public Property PersonalkollenToken As String
        Public Function Clone() As Object Implements ICloneable.Clone
            ' MemberwiseClone copies each property value. Strings are immutable and nullable
            ' values are copied by value, so only the KioskLogo array would stay shared between
            ' the original and the copy.
            Dim copy As Model = DirectCast(MemberwiseClone(), Model)
            ' Array.Clone makes a new array with the same bytes, so changing the copy's logo
            ' leaves the original's logo unchanged.
            If KioskLogo IsNot Nothing Then copy.KioskLogo = DirectCast(KioskLogo.Clone(), Byte())
            Return copy
        End Function
    End Class
End Class
