Imports System.Data.SqlClient
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.ComponentModel.DataAnnotations
Imports Dapper.FastCrud
Imports Dapper



''' <summary>
''' Reads and writes rows of the CashButtonsTable SQL table, each row mapped to the nested Model.
''' Every method opens its own connection through OpenConnection, and the Using block disposes it
''' when the method ends, so no connection or state carries over between calls. Reads and deletes
''' send SQL text through Dapper. Inserts and updates go through Dapper.FastCrud, which maps
''' properties to columns from the Model's attributes.
''' </summary>
Public Class CashButtonsTable
    Inherits TableBase

    Public Function [Get](Optional filter As String = Nothing) As IEnumerable(Of Model)
        Using con = OpenConnection()
            ' A null or empty filter falls through to the unfiltered query. Otherwise the text
            ' goes after WHERE unchanged, so the filter "Enabled = 1" gives SELECT * FROM
            ' CashButtonsTable WHERE Enabled = 1. Dapper buffers results by default, so the list
            ' is filled before the connection closes.
            If Not String.IsNullOrEmpty(filter) Then Return con.Query(Of Model)("SELECT * FROM CashButtonsTable WHERE " & filter.ToString())
            Return con.Query(Of Model)("SELECT * FROM CashButtonsTable")
        End Using
    End Function

    Public Function [Get](id As Integer) As Model
        Using con = OpenConnection()
            ' FirstOrDefault returns Nothing when no row has this ID.
            Return con.Query(Of Model)("SELECT * FROM CashButtonsTable WHERE ID = " & id).FirstOrDefault()
        End Using
    End Function

    Public Function Insert(row As Model) As Model
        Using con = OpenConnection()
            ' ID is marked as an identity column, so FastCrud leaves it out of the INSERT and
            ' writes the generated value back into row. The caller therefore gets its ID from the
            ' returned object.
            con.Insert(Of Model)(row)
            Return row
        End Using
    End Function

    Public Function Insert(rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using con = OpenConnection()
            ' Rows are inserted one at a time on a single connection. No transaction is opened
            ' here, so any rows inserted before a failing one stay in the table.
            For Each row In rows : con.Insert(Of Model)(row) : Next
            Return rows
        End Using
    End Function

    Public Function Update(row As Model) As Model
        Using con = OpenConnection()
            ' FastCrud finds the row by its Key property ID and writes every other mapped
            ' property, including ones left as Nothing.
            con.Update(row)
            Return row
        End Using
    End Function

    Public Sub Delete(id As Long)
        Using con = OpenConnection()
            con.Execute("DELETE FROM CashButtonsTable WHERE ID = " & id)
        End Using
    End Sub

    Public Sub Delete(filter As String)
        Using con = OpenConnection()
            ' An empty filter leaves nothing after WHERE, so the command fails instead of deleting
            ' every row.
            con.Execute("DELETE FROM CashButtonsTable WHERE " & filter)
        End Using
    End Sub

    <System.Serializable>
    <Table("CashButtonsTable")>
    Public Class Model
        Implements ICloneable

        <Key>
        <DatabaseGeneratedAttribute(DatabaseGeneratedOption.Identity)>
        Public Property ID As Integer
        Public Property LayerID As Integer?
        Public Property LayerParentID As Integer?
        Public Property Type As Integer?
        Public Property Enabled As Boolean?
        Public Property Name As String
        Public Property Text As String
        Public Property Description As String
        Public Property Position As String
        Public Property Size As String
        Public Property LayerSize As String
        Public Property Font As String
        Public Property ForeColor As String
        Public Property Backcolor As String
        Public Property Backcolor2 As String
        Public Property Command As String
        Public Property CreatedBy As String
        Public Property CreatedDateTime As DateTime?
        Public Property ModifiedBy As String
        Public Property ModifiedDateTime As DateTime?
        Public Property MacroCode As String
        Public Property ImageFilename As String
        Public Property Photo As Byte()
        Public Property PhotoScaling As Integer?

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim copy = DirectCast(MemberwiseClone(), Model)
            ' MemberwiseClone copies only the array reference, so Photo is cloned to let the
            ' copy's bytes change without touching the original. Strings are immutable and need no
            ' copy.
            If Photo IsNot Nothing Then copy.Photo = DirectCast(Photo.Clone(), Byte())
            Return copy
        End Function
    End Class
End Class
