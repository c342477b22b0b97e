Imports System.Data.SqlClient
Imports System.IO
Imports BelvoDex.Core
Imports Xunit

''' <summary>
''' A company database made with SqlDatabase.Create on the SQL Server stand-in (stubs/SqlServer,
''' 127.0.0.1:1433), with a bar category (drinks, printer "Bar") and a kitchen category (food,
''' printer "Kok") and one article of each, plus a hot dish.
''' </summary>
Public Class TicketDatabase
    Implements IDisposable

    ''' <summary>
    ''' The same server and login serve Create in the constructor and Remove in Dispose.
    ''' </summary>
    Public Const DataSource As String = "127.0.0.1", UserID As String = "sa", Password As String = "BelvoDex1"
    Public ReadOnly Name As String
    Public ReadOnly ConnectionString As String
    ''' <summary>
    ''' Identity IDs of the three articles, which the tests pass as the article of each cash row.
    ''' </summary>
    Public ReadOnly Coffee As Integer, Burger As Integer, Steak As Integer
    ''' <summary>
    ''' Holds the new database's files. Dispose deletes it after the database is removed.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "BelvoDexValnoniaTests", Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(folder)
        Dim db As New SqlDatabase
        ' A random eight-hex-digit suffix keeps repeated runs apart. The name Create returns is
        ' kept because Remove needs it.
        Name = db.Create(DataSource, folder, "Tickets " & Guid.NewGuid.ToString("N").Substring(0, 8), UserID, Password)
        ConnectionString = db.ConnectionString
        ' Categories carry the ticket printer, groups point at a category and articles at a group.
        ' An article therefore reaches Bar or Kok through its group.
        Dim bar As Integer = Insert("INSERT INTO ArticleGroupCategoryTable (Description, BongPrinterName) VALUES (@p0, @p1)", "Dryck", "Bar")
        Dim kitchen As Integer = Insert("INSERT INTO ArticleGroupCategoryTable (Description, BongPrinterName) VALUES (@p0, @p1)", "Mat", "Kok")
        Dim drinks As Integer = Insert("INSERT INTO ArticleGroupsTable (Description, CategoryID) VALUES (@p0, @p1)", "Varma drycker", bar)
        Dim food As Integer = Insert("INSERT INTO ArticleGroupsTable (Description, CategoryID) VALUES (@p0, @p1)", "Burgare", kitchen)
        Coffee = Insert("INSERT INTO ArticlesTable (Description, ArticleGroupID, BongHot) VALUES (@p0, @p1, @p2)", "Kaffe", drinks, False)
        Burger = Insert("INSERT INTO ArticlesTable (Description, ArticleGroupID, BongHot) VALUES (@p0, @p1, @p2)", "Burgare", food, False)
        ' Only the steak is hot, with HotValue 1, which is what yields a separate hot kitchen
        ' ticket in BongsTests.
        Steak = Insert("INSERT INTO ArticlesTable (Description, ArticleGroupID, BongHot, HotValue) VALUES (@p0, @p1, @p2, @p3)", "Biff", food, True, 1)
    End Sub

    ''' <summary>Runs an INSERT with its values as parameters and gives the new row's ID.</summary>
    Public Function Insert(sql As String, ParamArray values() As Object) As Integer
        Using cn As New SqlConnection(ConnectionString)
            cn.Open()
            ' The appended SELECT makes ExecuteScalar return the identity value that the INSERT
            ' just produced on this connection.
            Using cmd As New SqlCommand(sql & "; SELECT CAST(@@IDENTITY AS int)", cn)
                For i = 0 To values.Length - 1
                    ' AddWithValue with Nothing would leave the parameter without a value and the
                    ' command would fail, so Nothing is sent as DBNull.
                    cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
                Next
                Return CInt(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

    Public Function Query(sql As String, ParamArray values() As Object) As DataTable
        Using cn As New SqlConnection(ConnectionString)
            cn.Open()
            Using cmd As New SqlCommand(sql, cn)
                For i = 0 To values.Length - 1
                    ' Values bind to @p0, @p1 and so on in the order given, just as in Insert.
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Dim table As New DataTable
                ' Load reads every row before the Using closes the connection.
                table.Load(cmd.ExecuteReader())
                Return table
            End Using
        End Using
    End Function

    ''' <summary>A table's cash with rows waiting for their tickets: (article, description, quantity, device).</summary>
    Public Function NewCash(tableNumber As Integer, ParamArray rows() As Tuple(Of Integer, String, Decimal, String)) As Integer
        Dim cashID As Integer = Insert("INSERT INTO CashTable (TableNumber, TableCode, TableState, State) VALUES (@p0, @p1, @p2, @p3)", tableNumber, 1, 1, 0)
        For Each r In rows
            ' BongStatus 1 marks each row as waiting for its ticket, and BongsTests expects Create
            ' to change it to 2.
            Insert("INSERT INTO CashRowsTable (CashID, ArticleID, Description, Quantity, BongStatus, BongDeviceToken, CreatedBy) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)",
                   cashID, r.Item1, r.Item2, r.Item3, 1, r.Item4, "Anna")
        Next
        Return cashID
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Call is needed to invoke a method on a new instance as a statement. The database is
        ' dropped before its folder is deleted.
        Call New SqlDatabase().Remove(DataSource, Name, UserID, Password)
        Directory.Delete(folder, True)
    End Sub
End Class

''' <summary>
''' xUnit builds one TicketDatabase for every class marked Collection("Tickets") and disposes it
''' after their last test.
''' </summary>
<CollectionDefinition("Tickets")>
Public Class TicketCollection
    Implements ICollectionFixture(Of TicketDatabase)
End Class
