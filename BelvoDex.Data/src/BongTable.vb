Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Data.SqlClient
Imports System.Transactions
Imports Dapper
Imports Dapper.FastCrud.DapperExtensions

''' <summary>
''' Represents the Bong SQL table as a CLR object.
''' </summary>
Public Class BongTable
    Inherits TableBase

#Region "Queries"

    ''' <summary>
    ''' Get the records that match the specified filter.
    ''' </summary>
    ''' <param name="filter">The SQL WHERE clause. If omitted then all records are returned.</param>
    Public Function [Get](Optional filter As String = Nothing) As IEnumerable(Of Model)
        ' Dapper buffers query results by default, so the returned rows stay readable after the
        ' connection is disposed.
        Using cnx As IDbConnection = OpenConnection()
            If Not String.IsNullOrEmpty(filter) Then
                ' The filter is appended verbatim after WHERE, so it must be a complete SQL
                ' predicate on BongTable columns.
                Return cnx.Query(Of Model)("SELECT * FROM BongTable WHERE " + filter.ToString())
            End If

            Return cnx.Query(Of Model)("SELECT * FROM BongTable")
        End Using
    End Function

    ''' <summary>
    ''' Gets a record according to the table's primary key. 
    ''' </summary>
    Public Function [Get](id As Integer) As Model
        Using cnx As IDbConnection = OpenConnection()
            ' FirstOrDefault yields Nothing when no row has this ID.
            Return cnx.Query(Of Model)("SELECT * FROM BongTable WHERE ID = " & id).FirstOrDefault()
        End Using
    End Function

    ''' <summary>
    ''' Creates the record in the table.
    ''' </summary>
    Public Function Insert(row As Model) As Model
        Using cnx As IDbConnection = OpenConnection()
            ' FastCrud leaves the identity ID out of the insert and writes the generated value
            ' back into row, so the returned object carries its new ID.
            cnx.Insert(row)
            Return row
        End Using
    End Function

    ''' <summary>
    ''' Create the record in the table.
    ''' </summary>
    Public Function Insert(rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using cnx As IDbConnection = OpenConnection()
            ' Each row is inserted on its own with no transaction, so if one fails the rows before
            ' it stay in the table.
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
            ' The record is matched by ID; if no row has that ID, nothing changes and no exception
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
            cnx.Execute("DELETE FROM BongTable WHERE ID = " & id)
        End Using
    End Sub

    ''' <summary>
    ''' Deletes the records that match the specified filter.
    ''' </summary>
    ''' <param name="filter">This SQL WHERE clause selects the records to be deleted.</param>
    Public Sub Delete(filter As String)
        Using cnx As IDbConnection = OpenConnection()
            ' An empty or Nothing filter leaves WHERE with no predicate, which the server rejects,
            ' so nothing is deleted.
            cnx.Execute("DELETE FROM BongTable WHERE " + filter)
        End Using
    End Sub

#End Region

#Region "Model object"

    ''' <summary>
    ''' Represents a record in the Bong table.
    ''' </summary>
    <Serializable>
    <Table("BongTable")>
    Public Class Model
        Implements ICloneable

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The database assigns this value, and Update uses it to find the record.
        ''' </summary>
        <Key>
        <DatabaseGenerated(DatabaseGeneratedOption.Identity)>
        Public Property ID As Integer

        ''' <summary>
        ''' Columns from SELECT * are matched to properties by name, so renaming a property stops
        ''' that column from loading.
        ''' </summary>
        Public Property CashID As Integer?

        Public Property PrinterWord As String

        Public Property Status As Integer?

        Public Property CreatedDateTime As DateTime?

        Public Property CreatedBy As String

        Public Property TableNumber As Decimal?

        Public Property ICCID As String

        Public Property DeviceToken As String

        Public Property Category As String

        Public Property Advertisement As String

        Public Property TableState As Integer?

        Public Property ReadyStatus As Integer?

        Public Property Hot As Boolean?

        Public Property TableCode As Integer?

        Public Property ReadyDateTime As DateTime?

        Public Property SessionId As Guid?

        Public Property Quantity As Integer?

        ''' <summary>
        ''' Every property is a value type or an immutable string, so this shallow copy shares no
        ''' mutable state. The copy keeps the same ID.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class

#End Region
End Class
