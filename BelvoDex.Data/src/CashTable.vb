Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization.CultureInfo
Imports System.Linq
Imports Dapper
Imports Dapper.FastCrud

''' <summary>
''' Reads and writes rows of the CashTable database table, and each public method opens its own
''' connection through the inherited OpenConnection and disposes it before returning. Reads and
''' deletes build SQL text by appending an ID or a caller-supplied WHERE clause. Inserts and updates
''' go through Dapper.FastCrud, which maps the nested Model class by its Table, Key and identity
''' attributes. Model holds one receipt header, its States value and two in-memory lists for its
''' rows and payments, and its constructor fills defaults so a new receipt starts with zero amounts.
''' Clone makes a deep copy by a binary serialization round trip.
''' </summary>
Public Class CashTable
    Inherits TableBase


    ''' <summary>
    ''' Returns every row when filter is Nothing or empty. Otherwise the text is placed unchanged
    ''' after WHERE, so it must be valid SQL against the table's column names, for example
    ''' "Cancelled = 0 AND JournalNumber = 12". Dapper's Query buffers results by default, so the
    ''' list is complete before the Using block disposes the connection.
    ''' </summary>
    Public Function [Get](Optional ByVal filter As String = Nothing) As IEnumerable(Of Model)
        Using Connection As IDbConnection = OpenConnection()
            If Not String.IsNullOrEmpty(filter) Then
                Return Connection.Query(Of Model)("SELECT * FROM CashTable WHERE " & filter.ToString)
            Else
                Return Connection.Query(Of Model)("SELECT * FROM CashTable")
            End If
        End Using
    End Function

    ''' <summary>
    ''' Looks up one row by its identity key. FirstOrDefault yields Nothing when no row has that ID,
    ''' so callers must check for Nothing.
    ''' </summary>
    Public Function [Get](ByVal id As Long) As Model
        Using Connection As IDbConnection = OpenConnection()
            Return Connection.Query(Of Model)("SELECT * FROM CashTable WHERE ID = " & id).FirstOrDefault()
        End Using
    End Function

    ''' <summary>
    ''' FastCrud inserts the mapped properties except ID, which is marked database-generated. The
    ''' same instance that was passed in is returned, so callers keep working with it.
    ''' </summary>
    Public Function Insert(ByVal row As Model) As Model
        Using Connection As IDbConnection = OpenConnection()
            Connection.Insert(row)
            Return row
        End Using
    End Function

    ''' <summary>
    ''' Runs one insert statement per row over a single connection with no enclosing transaction. If
    ''' the third of five rows fails, the first two stay in the table and the exception stops the
    ''' loop. The input sequence is returned as given.
    ''' </summary>
    Public Function Insert(ByVal rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using Connection As IDbConnection = OpenConnection()
            For Each row In rows
                Connection.Insert(row)
            Next
            Return rows
        End Using
    End Function

    ''' <summary>
    ''' FastCrud finds the row by its Key property ID and writes the other mapped properties. The
    ''' Boolean result telling whether a row matched is not read, so a new Model with ID 0 returns
    ''' without an error.
    ''' </summary>
    Public Function Update(ByVal row As Model) As Model
        Using Connection As IDbConnection = OpenConnection()
            Connection.Update(row)
            Return row
        End Using
    End Function

    ''' <summary>
    ''' Removes the row with this ID. An ID that matches no row affects nothing and raises no error.
    ''' </summary>
    Public Sub Delete(ByVal id As Long)
        Using Connection As IDbConnection = OpenConnection()
            Connection.Execute("DELETE FROM CashTable WHERE ID = " & id)
        End Using
    End Sub

    ''' <summary>
    ''' Unlike Get, there is no check for an empty filter, so the text always follows WHERE and
    ''' every row matching it is deleted.
    ''' </summary>
    Public Sub Delete(ByVal filter As String)
        Using Connection As IDbConnection = OpenConnection()
            Connection.Execute("DELETE FROM CashTable WHERE " & filter)
        End Using
    End Sub

    ''' <summary>
    ''' Receipt lifecycle values stored in Model.State. Warning is the only negative value, and
    ''' Registration comes after it, so compare states by name rather than by position or numeric
    ''' range.
    ''' </summary>
    Public Enum States
        Normal = 0
        Cancelled = 1
        TestMode = 2
        Parked = 3
        Corrected = 4
        Invoiced = 5
        Warning = -1
        Registration = 6
    End Enum

    ''' <summary>
    ''' Serializable is required by the BinaryFormatter in Clone, and the Table attribute ties
    ''' FastCrud inserts and updates to CashTable.
    ''' </summary>
    <Serializable>
    <Table("CashTable")>
    Public Class Model
        Implements ICloneable

        ''' <summary>
        ''' With both Identity and Key set, FastCrud treats ID as the row key for Update and leaves
        ''' it out of INSERT column lists.
        ''' </summary>
        <DatabaseGeneratedAttribute(DatabaseGeneratedOption.Identity)>
        <Key()>
        Public Property ID As Long

        Public Property Number As Long?
        Public Property JournalNumber As Integer?
        Public Property Cancelled As Boolean?
        Public Property Testmode As Boolean?
        Public Property CashierID As Integer?

        Public Property IncludingVAT As Boolean?
        Public Property ValueExclVAT As Decimal?
        Public Property VAT As Decimal?
        Public Property RoundOff As Decimal?
        Public Property Total As Decimal?
        Public Property CashAmount As Decimal?
        Public Property CardAmount As Decimal?
        Public Property CardCashBackAmount As Decimal?
        Public Property BackToCustomerAmount As Decimal?
        Public Property Quantity As Decimal?
        Public Property DiscountAmount As Decimal?

        Public Property ControlBoxID As String
        Public Property ControlBoxCode As String
        Public Property ControlBoxCodeCopy As String
        Public Property CreatedBy As String
        Public Property CreatedDateTime As Date?
        Public Property GiftCardAmount As Decimal?
        Public Property CorrectionReceiptID As Long?
        Public Property UserID As Integer?
        Public Property UserName As String
        Public Property Correction As Boolean?
        Public Property Refund As Boolean?
        Public Property Currency As String
        Public Property CurrencyExchange As Decimal?
        Public Property SyncDateTime As Date?
        Public Property SyncBy As String
        Public Property InvoiceAmount As Decimal?
        Public Property AutoGiroAmount As Decimal?
        Public Property CouponAmount As Decimal?
        Public Property CreatedDate As Date?
        Public Property SlipInfo As String
        Public Property TableNumber As Decimal?
        Public Property TableState As Integer?
        Public Property TableCode As Integer?
        Public Property ModifiedDateTime As Date?
        Public Property AllakvittonDateTime As Date?
        Public Property AllakvittonGuid As String
        Public Property CustomerID As Integer?
        Public Property SparakvittotRecipientAccount As String
        Public Property SparakvittotCreatedDateTime As Date?
        Public Property SparakvittotResponseStatusCode As Integer?
        Public Property SeqrAmount As Decimal?
        Public Property SeqrInvoiceReference As String
        Public Property CustomerNumber As String
        Public Property CustomerName As String
        Public Property CustomerReference As String
        Public Property CustomerIdentification As String
        Public Property CustomerInvoiceNumber As String
        Public Property CustomerInvoiceSyncDateTime As Date?
        Public Property OfflineJournal As Integer?
        Public Property MeetingId As Long?
        Public Property MeetingNumber As Long?
        Public Property MeetingDate As Date?
        Public Property MeetingCoachNumber As Long?
        Public Property ExternalProfitCode As String
        Public Property SilentOrderAmount As Decimal?
        Public Property ExtraInfo As String
        Public Property KlarnaAmount As Decimal?
        Public Property PaynovaInvoiceAmount As Decimal?
        Public Property SwishAmount As Decimal?
        Public Property BongNo As Integer?
        Public Property VippsAmount As Decimal?
        Public Property SveaEkonomiAmount As Decimal?
        Public Property PersonalkollenSyncDateTime As Date?
        Public Property TipAmount As Decimal?
        ''' <summary>
        ''' Nullable, so the field can hold no state at all; the constructor sets Normal for new
        ''' receipts.
        ''' </summary>
        Public Property State As States?

        ''' <summary>
        ''' Serializes the whole object graph to memory and reads it back, so Rows, Payments and
        ''' every item in them are copied rather than shared. CashRowsTable.Model and
        ''' CashPayTable.Model must therefore be serializable, or Serialize throws. The stream is
        ''' rewound to position 0 before Deserialize because Serialize leaves it at the end.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim mem As New IO.MemoryStream()
            Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            bf.Serialize(mem, Me)
            mem.Seek(0, IO.SeekOrigin.Begin)
            Return bf.Deserialize(mem)
        End Function

        ''' <summary>
        ''' Line items and payments are held in memory with the receipt, and they are public fields,
        ''' not properties.
        ''' </summary>
        Public Rows As BindingList(Of CashRowsTable.Model)
        Public Payments As BindingList(Of CashPayTable.Model)

        ''' <summary>
        ''' Dapper calls this parameterless constructor when it materializes rows, so these defaults
        ''' apply before column values are set, as well as to receipts built in code.
        ''' </summary>
        Public Sub New()
            Me.AllakvittonDateTime = Nothing
            Me.AllakvittonGuid = Nothing
            Me.AutoGiroAmount = New Decimal?(0D)
            Me.BackToCustomerAmount = New Decimal?(0D)
            Me.BongNo = New Integer?(0)
            Me.CardAmount = New Decimal?(0D)
            Me.CardCashBackAmount = New Decimal?(0D)
            Me.CashAmount = New Decimal?(0D)
            Me.CashierID = New Integer?(0)
            Me.ControlBoxCode = Nothing
            Me.ControlBoxCodeCopy = Nothing
            Me.ControlBoxID = ""
            Me.Correction = New Boolean?(False)
            Me.CorrectionReceiptID = New Long?(0)
            Me.CouponAmount = New Decimal?(0D)
            ' Records the creator as the machine name and user name joined by a backslash, for
            ' example POS1\clerk.
            Me.CreatedBy = Environment.MachineName & "\" & Environment.UserName
            ' CreatedDate and CreatedDateTime read the clock separately, so a receipt made exactly
            ' at midnight can have a CreatedDate one day earlier than the date part of
            ' CreatedDateTime.
            Me.CreatedDate = New Date?(DateTime.Now.Date)
            Me.CreatedDateTime = New Date?(DateTime.Now)
            Me.Currency = "SEK"
            ' An exchange rate of 1 goes with the default currency, so the amounts on a new
            ' receipt need no conversion.
            Me.CurrencyExchange = New Decimal?(1D)
            Me.CustomerID = New Integer?(0)
            Me.CustomerIdentification = ""
            Me.CustomerInvoiceNumber = ""
            Me.CustomerInvoiceSyncDateTime = Nothing
            Me.CustomerName = ""
            Me.CustomerNumber = ""
            Me.CustomerReference = ""
            Me.DiscountAmount = New Decimal?(0D)
            Me.ExternalProfitCode = ""
            Me.ExtraInfo = ""
            Me.GiftCardAmount = New Decimal?(0D)
            Me.ID = 0
            Me.IncludingVAT = New Boolean?(True)
            Me.InvoiceAmount = New Decimal?(0D)
            Me.JournalNumber = Nothing
            Me.KlarnaAmount = New Decimal?(0D)
            Me.MeetingCoachNumber = New Long?(0)
            Me.MeetingDate = Nothing
            Me.MeetingId = New Long?(0)
            Me.MeetingNumber = New Long?(0)
            Me.ModifiedDateTime = Nothing
            Me.OfflineJournal = New Integer?(0)
            ' Created empty here so that code adding payments never finds Nothing on a new
            ' receipt.
            Me.Payments = New BindingList(Of CashPayTable.Model)()
            Me.PaynovaInvoiceAmount = New Decimal?(0D)
            Me.Quantity = New Decimal?(0D)
            Me.Refund = New Boolean?(False)
            Me.RoundOff = New Decimal?(0D)
            ' Created empty for the same reason as Payments, so that line items can be added
            ' straight away.
            Me.Rows = New BindingList(Of CashRowsTable.Model)()
            Me.SeqrAmount = New Decimal?(0D)
            Me.SeqrInvoiceReference = ""
            Me.SilentOrderAmount = New Decimal?(0D)
            Me.SlipInfo = ""
            Me.SparakvittotCreatedDateTime = Nothing
            Me.SparakvittotRecipientAccount = Nothing
            Me.SparakvittotResponseStatusCode = Nothing
            Me.State = States.Normal
            Me.SwishAmount = New Decimal?(0D)
            Me.SyncBy = Nothing
            Me.SyncDateTime = Nothing
            Me.TableCode = Nothing
            Me.TableNumber = Nothing
            Me.TableState = Nothing
            Me.TipAmount = New Decimal?(0D)
            Me.Total = New Decimal?(0D)
            ' A new receipt starts with UserID 1, unlike CashierID and CustomerID, which start at
            ' 0.
            Me.UserID = New Integer?(1)
            Me.UserName = ""
            Me.ValueExclVAT = New Decimal?(0D)
            Me.VAT = New Decimal?(0D)
            Me.VippsAmount = New Decimal?(0D)
        End Sub
    End Class

End Class
