Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Data.SqlClient
Imports System.Transactions
Imports Dapper
Imports Dapper.FastCrud.DapperExtensions

''' <summary>
''' Represents the BongRows SQL table as a CLR object.
''' </summary>
Public Class BongRowsTable
    Inherits TableBase

#Region "Queries"

    ''' <summary>
    ''' Get the records that match the specified filter.
    ''' </summary>
    ''' <param name="filter">The SQL WHERE clause. If omitted then all records are returned.</param>
    Public Function [Get](Optional filter As String = Nothing) As IEnumerable(Of Model)
        ' Results are buffered by Dapper by default, so they outlive the connection closed by
        ' Using.
        Using cnx As IDbConnection = OpenConnection()
            If Not String.IsNullOrEmpty(filter) Then
                ' The filter is concatenated directly after WHERE and must be a valid SQL
                ' predicate over BongRowsTable columns.
                Return cnx.Query(Of Model)("SELECT * FROM BongRowsTable WHERE " + filter.ToString())
            End If

            Return cnx.Query(Of Model)("SELECT * FROM BongRowsTable")
        End Using
    End Function

    ''' <summary>
    ''' Gets a record according to the table's primary key. 
    ''' </summary>
    Public Function [Get](id As Integer) As Model
        Using cnx As IDbConnection = OpenConnection()
            ' Nothing is returned when no row has this ID.
            Return cnx.Query(Of Model)("SELECT * FROM BongRowsTable WHERE ID = " & id).FirstOrDefault()
        End Using
    End Function

    ''' <summary>
    ''' Creates the record in the table.
    ''' </summary>
    Public Function Insert(row As Model) As Model
        Using cnx As IDbConnection = OpenConnection()
            ' FastCrud omits the identity ID from the insert and writes the generated key back
            ' into row.
            cnx.Insert(row)
            Return row
        End Using
    End Function

    ''' <summary>
    ''' Create the record in the table.
    ''' </summary>
    Public Function Insert(rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using cnx As IDbConnection = OpenConnection()
            ' Rows are inserted separately with no transaction; if one insert throws, the rows
            ' already inserted remain.
            For Each row As Model In rows
                cnx.Insert(row)
            Next

            Return rows
        End Using
    End Function

    ''' <summary>
    ''' Update the record in the table.
    ''' </summary>
    ''' <remarks>The record's primary key must be set.</remarks>
    Public Function Update(row As Model) As Model
        Using cnx As IDbConnection = OpenConnection()
            ' The record is located by ID. When nothing matches, no row changes and no exception
            ' is raised here.
            cnx.Update(row)
            Return row
        End Using
    End Function

    ''' <summary>
    ''' Deletes a record from the table according to the table's primary key. No exception is thrown
    ''' if a record with the specified ID does not exist.
    ''' </summary>
    Public Sub Delete(id As Long)
        Using cnx As IDbConnection = OpenConnection()
            cnx.Execute("DELETE FROM BongRowsTable WHERE ID = " & id)
        End Using
    End Sub

    ''' <summary>
    ''' Deletes the records that match the specified filter.
    ''' </summary>
    ''' <param name="filter">This SQL WHERE clause selects the records to be deleted.</param>
    Public Sub Delete(filter As String)
        Using cnx As IDbConnection = OpenConnection()
            ' An empty or Nothing filter produces a statement ending in WHERE, which fails, so
            ' nothing is deleted.
            cnx.Execute("DELETE FROM BongRowsTable WHERE " + filter)
        End Using
    End Sub

#End Region

#Region "Model object"

    ''' <summary>
    ''' Represents a record in the BongRows table.
    ''' </summary>
    <Serializable>
    <Table("BongRowsTable")>
    Public Class Model
        Implements ICloneable

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The database assigns this on insert, and Update locates the record by it.
        ''' </summary>
        <Key>
        <DatabaseGenerated(DatabaseGeneratedOption.Identity)>
        Public Property ID As Integer

        ''' <summary>
        ''' Properties must keep their column names, since Dapper maps SELECT * results by name.
        ''' </summary>
        Public Property BongID As Integer?

        Public Property Description As String

        Public Property Quantity As Decimal?

        Public Property CashID As Integer?

        Public Property RowID As Integer?

        Public Property ArticleID As Integer?

        Public Property TableNumber As Integer?

        Public Property Status As Integer?

        Public Property Advertisement As String

        Public Property Hot As Boolean?

        Public Property HotValue As Integer?

        Public Function Clone() As Object Implements ICloneable.Clone
            ' All members are value types or immutable strings, so the shallow copy shares nothing
            ' mutable. It keeps the same ID.
            Return MemberwiseClone()
        End Function
    End Class

#End Region
End Class
