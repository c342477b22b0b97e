Imports System.Data.SqlClient
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.ComponentModel.DataAnnotations
Imports Dapper.FastCrud
Imports Dapper


''' <summary>
''' Reads and writes rows of the TransferTable SQL table, each row mapped to the nested Model with
''' an ID, a Data string and a Type number. Each call opens and disposes its own connection through
''' OpenConnection. Dapper runs the text queries and deletes, while Dapper.FastCrud handles inserts
''' and updates.
''' </summary>
Public Class TransferTable
    Inherits TableBase

    Public Function [Get](Optional filter As String = Nothing) As IEnumerable(Of Model)
        Using con = OpenConnection()
            ' An empty filter selects all rows. A non-empty one is appended after WHERE verbatim.
            If Not String.IsNullOrEmpty(filter) Then Return con.Query(Of Model)("SELECT * FROM TransferTable WHERE " & filter.ToString())
            Return con.Query(Of Model)("SELECT * FROM TransferTable")
        End Using
    End Function

    Public Function [Get](id As Long) As Model
        Using con = OpenConnection()
            ' Returns Nothing when no row matches.
            Return con.Query(Of Model)("SELECT * FROM TransferTable WHERE ID = " & id).FirstOrDefault()
        End Using
    End Function

    Public Function Insert(row As Model) As Model
        Using con = OpenConnection()
            ' Because ID is an identity column, FastCrud omits it from the INSERT and fills row.ID
            ' with the generated value.
            con.Insert(Of Model)(row)
            Return row
        End Using
    End Function

    Public Function Insert(rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using con = OpenConnection()
            ' Inserts run one by one without a transaction, and the same sequence is returned.
            For Each row In rows : con.Insert(Of Model)(row) : Next
            Return rows
        End Using
    End Function

    Public Function Update(row As Model) As Model
        Using con = OpenConnection()
            con.Update(row)
            Return row
        End Using
    End Function

    Public Sub Delete(id As Long)
        Using con = OpenConnection()
            con.Execute("DELETE FROM TransferTable WHERE ID = " & id)
        End Using
    End Sub

    Public Sub Delete(filter As String)
        Using con = OpenConnection()
            ' An empty filter makes the statement end at WHERE, so it fails instead of clearing
            ' the table.
            con.Execute("DELETE FROM TransferTable WHERE " & filter)
        End Using
    End Sub

    <System.Serializable>
    <Table("TransferTable")>
    Public Class Model
        Implements ICloneable

        <Key>
        <DatabaseGeneratedAttribute(DatabaseGeneratedOption.Identity)>
        Public Property ID As Long
        Public Property Data As String
        Public Property Type As Integer?

        Public Function Clone() As Object Implements ICloneable.Clone
            ' All properties are values or strings, so a shallow copy fully separates the clone.
            Return MemberwiseClone()
        End Function
    End Class
End Class
