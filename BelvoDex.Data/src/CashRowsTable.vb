' Reads and writes rows of the CashRowsTable database table through Dapper and Dapper.FastCrud.
' The nested Model class mirrors one row, and its constructor gives every column a starting value
' before any insert. Each data method opens its own connection through the inherited
' OpenConnection and disposes it before returning. Reads and deletes build SQL text directly,
' while inserts and updates let FastCrud generate the statement from the Model's attributes.
Imports System.Collections.Generic
Imports Dapper
Imports Dapper.FastCrud
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.ComponentModel.DataAnnotations

Public Class CashRowsTable
    Inherits TableBase

    ''' <summary>
    ''' Tracks a row's edit status in memory; the values are 0, 1 and 3, so no member has the value
    ''' 2.
    ''' </summary>
    Public Enum States As Integer
        Unchanged = 0
        Modified = 1
        Added = 3
    End Enum

    ''' <summary>
    ''' The Table and Key attributes tell FastCrud which table to use and which column identifies a
    ''' row. Because ID is an identity column, the database assigns it on insert.
    ''' </summary>
    <Table("CashRowsTable")>
    <Serializable>
    Public Class Model
        Implements ICloneable
        <Key()>
        <DatabaseGenerated(DatabaseGeneratedOption.Identity)>
        Public Property ID As Long
        Public Property CashID As Long?
        Public Property RowID As Integer?
        Public Property Quantity As Decimal?
        Public Property ArticleID As Integer?
        Public Property Number As String
        Public Property Description As String
        Public Property Price As Decimal?
        Public Property Discount As Decimal?
        Public Property Vat As Decimal?
        Public Property Total As Decimal?
        Public Property Unit As String
        Public Property SellPrice As Decimal?
        Public Property PurchasePrice As Decimal?
        Public Property VatID As Integer?
        Public Property VatAddProcent As Decimal?
        Public Property CreatedBy As String
        Public Property CreatedDateTime As Date?
        Public Property SalesAccountNumber As Integer?
        Public Property CostAccountNumber As Integer?
        Public Property PriceInclVat As Decimal?
        Public Property TotalInclVat As Decimal?
        Public Property VatAccountNumber As Integer?
        Public Property CreatedDate As Date?
        Public Property IncludeInStatitics As Boolean?
        Public Property CurrencyPrice As Decimal?
        Public Property CurrencyTotal As Decimal?
        Public Property SyncDateTime As Date?
        Public Property SyncBy As String
        Public Property FontSize As Integer?
        Public Property FontAlign As Integer?
        Public Property FontBold As Boolean?
        Public Property BongPrinterWord As String
        Public Property SplittedFromID As Integer?
        Public Property BongStatus As Integer?
        Public Property CustomerID As Integer?
        Public Property VatSubtractProcent As Decimal?
        Public Property BongDeviceToken As String
        Public Property PrintLunchBong As Boolean?
        Public Property MeetingId As Long?
        Public Property Imported As Boolean?
        Public Property CombiDiscount As Boolean?
        Public Property HotBong As Boolean?
        Public Property GiftCardData As String
        Public Property MemberCardNumber As String
        Public Property SessionId As Guid?
        Public Property BonusAmount As Decimal?
        Public Property ArticleTags As String
        Public Property CombiID As Long?
        Public Property CombiQuantity As Decimal?
        Public Property IsCombiDiscount As Boolean?
        Public Property RegularCount As Decimal?
        Public Property CampainCount As Decimal?
        Public Property FreeCount As Decimal?

        ''' <summary>
        ''' MemberwiseClone makes a shallow copy. Every property is a value type, a nullable value
        ''' type or an immutable string, so changing the copy does not change the original.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function

        ''' <summary>
        ''' A new Model is ready to insert with zeros, empty strings and False in most columns.
        ''' ArticleID starts at -1 rather than 0, FontSize starts at 8, and IncludeInStatitics
        ''' starts at True.
        ''' </summary>
        Public Sub New()
            ArticleID = -1
            ArticleTags = ""
            BongDeviceToken = ""
            BongPrinterWord = ""
            BongStatus = 0
            BonusAmount = 0
            CashID = 0
            CombiDiscount = False
            CombiID = 0
            CombiQuantity = 0
            CostAccountNumber = 0
            ' Records the creating machine and account, for example "TILL1\anna".
            CreatedBy = Environment.MachineName & "\" & Environment.UserName
            ' CreatedDate keeps only the date part, while CreatedDateTime on the next line keeps
            ' the full time.
            CreatedDate = DateTime.Now.Date
            CreatedDateTime = Date.Now
            CurrencyPrice = 0
            CurrencyTotal = 0
            CustomerID = 0
            Description = ""
            Discount = 0
            FontAlign = 0
            FontBold = False
            FontSize = 8
            GiftCardData = ""
            HotBong = False
            ID = 0
            Imported = False
            IncludeInStatitics = True
            IsCombiDiscount = False
            MeetingId = 0
            MemberCardNumber = ""
            Number = ""
            Price = 0
            PriceInclVat = 0
            PrintLunchBong = False
            PurchasePrice = 0
            Quantity = 0
            RegularCount = 0
            CampainCount = 0
            FreeCount = 0
            RowID = 0
            SalesAccountNumber = 0
            SellPrice = 0
            SessionId = Nothing
            SplittedFromID = Nothing
            ' Marks every newly constructed row as Added until other code changes State.
            State = States.Added
            SyncBy = Nothing
            SyncDateTime = Nothing
            Total = 0
            TotalInclVat = 0
            Unit = ""
            Vat = 0
            VatAccountNumber = 0
            ' 25 % added to a net price and 20 % taken from the gross price are the same VAT
            ' amount. For example, 100 net plus 25 % gives 125, and 20 % of 125 is 25, so both
            ' defaults must be changed together. The 20 % is kept as the fraction 0.2, as the till
            ' stores it.
            VatAddProcent = 25
            VatID = 1
            VatSubtractProcent = 0.2
        End Sub

        Public Property State As States?
    End Class

    ''' <summary>
    ''' The filter is appended unchanged after WHERE. For example, "CashID = 5" produces "SELECT *
    ''' FROM CashRowsTable WHERE CashID = 5", and a null or empty filter returns every row. Dapper
    ''' buffers query results by default, so the rows are already read before the connection is
    ''' disposed.
    ''' </summary>
    Public Function [Get](Optional filter As String = Nothing) As IEnumerable(Of Model)
        Using connection = OpenConnection()
            If Not String.IsNullOrEmpty(filter) Then
                Return connection.Query(Of Model)("SELECT * FROM CashRowsTable WHERE " + filter.ToString)
            Else
                Return connection.Query(Of Model)("SELECT * FROM CashRowsTable")
            End If
        End Using
    End Function

    ''' <summary>
    ''' Builds the WHERE clause from the numeric id. For id 42 the query is "... WHERE ID = 42", and
    ''' FirstOrDefault returns Nothing when no row matches.
    ''' </summary>
    Public Function [Get](id As Long) As CashRowsTable.Model
        Using connection = OpenConnection()
            Return connection.Query(Of Model)("SELECT * FROM CashRowsTable WHERE ID = " & id).FirstOrDefault
        End Using
    End Function

    ''' <summary>
    ''' Returns the same object that was passed in, so the caller sees any values FastCrud writes
    ''' back, such as the generated ID.
    ''' </summary>
    Public Function Insert(row As Model) As Model
        Using connection = OpenConnection()
            connection.Insert(row)
            Return row
        End Using
    End Function

    ''' <summary>
    ''' Inserts each row separately over one shared connection, without a transaction. If a later
    ''' insert fails, the rows already inserted stay in the table.
    ''' </summary>
    Public Function Insert(rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using connection = OpenConnection()
            For Each row In rows
                connection.Insert(row)
            Next
            Return rows
        End Using
    End Function

    ''' <summary>
    ''' FastCrud finds the row to update by the Key property ID and writes the other mapped
    ''' properties into it.
    ''' </summary>
    Public Function Update(row As Model) As Model
        Using connection = OpenConnection()
            connection.Update(row)
            Return row
        End Using
    End Function

    ''' <summary>
    ''' Deletes at most the one row with this ID; if no row has that ID, nothing is deleted.
    ''' </summary>
    Public Sub Delete(id As Long)
        Using connection = OpenConnection()
            connection.Execute("DELETE FROM CashRowsTable WHERE ID = " & id)
        End Using
    End Sub

    ''' <summary>
    ''' The filter is appended unchanged after WHERE, so "CashID = 5" deletes every row of that cash
    ''' record.
    ''' </summary>
    Public Sub Delete(filter As String)
        Using connection = OpenConnection()
            connection.Execute("DELETE FROM CashRowsTable WHERE " & filter)
        End Using
    End Sub


End Class
