Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports Dapper
Imports Dapper.FastCrud

Public Class CashDrawerTable
    Inherits TableBase

    ''' <summary>
    ''' Attributes map Model to the CashDrawerTable table for Dapper.FastCrud, with ID as the key
    ''' that the database's identity column fills.
    ''' </summary>
    <Table("CashDrawerTable")>
    <Serializable()>
    Public Class Model
        Implements ICloneable

        <Key()>
        <DatabaseGeneratedAttribute(DatabaseGeneratedOption.Identity)>
        Public Property ID As Long
        Public Property JournalNumber As Integer?
        Public Property CashierID As Integer?
        Public Property CreatedDateTime As Date?
        Public Property UserName As String
        Public Property CashID As Long?

        ''' <summary>
        ''' MemberwiseClone makes a shallow copy, which is still independent because every property
        ''' is a value type, a nullable value type or an immutable String.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone()
        End Function
    End Class

    ''' <summary>
    ''' Calling [Get]() with no argument picks this overload and returns every row. Dapper buffers
    ''' results by default, so rows are read before the connection is disposed.
    ''' </summary>
    Public Function [Get](Optional ByVal filter As String = Nothing) As IEnumerable(Of Model)
        Using cn = OpenConnection()
            If Not String.IsNullOrEmpty(filter) Then
                Return cn.Query(Of Model)("SELECT * FROM CashDrawerTable WHERE " + filter.ToString())
            Else
                Return cn.Query(Of Model)("SELECT * FROM CashDrawerTable")
            End If
        End Using
    End Function

    Public Function [Get](ByVal id As Long) As Model
        Using cn = OpenConnection()
            ' Returns Nothing when no row has this ID.
            Return cn.Query(Of Model)("SELECT * FROM CashDrawerTable WHERE ID = " & id).FirstOrDefault
        End Using
    End Function

    ''' <summary>
    ''' FastCrud writes the generated identity back into row.ID, so the returned row carries its new
    ''' key.
    ''' </summary>
    Public Function Insert(ByVal row As Model) As Model
        Using cn = OpenConnection()
            cn.Insert(Of Model)(row)
            Return row
        End Using
    End Function

    Public Function Insert(ByVal rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using cn = OpenConnection()
            ' Each row is inserted on its own with no enclosing transaction, so a failure partway
            ' leaves the earlier rows in the table.
            For Each row In rows
                cn.Insert(Of Model)(row)
            Next
            Return rows
        End Using
    End Function

    Public Function Update(ByVal row As Model) As Model
        Using cn = OpenConnection()
            ' FastCrud finds the row by its ID key and writes the other columns.
            cn.Update(Of Model)(row)
            Return row
        End Using
    End Function

    Public Sub Delete(ByVal id As Long)
        Using cn = OpenConnection()
            cn.Execute("DELETE FROM CashDrawerTable WHERE ID = " & id)
        End Using
    End Sub

    Public Sub Delete(ByVal filter As String)
        Using cn = OpenConnection()
            cn.Execute("DELETE FROM CashDrawerTable WHERE " + filter)
        End Using
    End Sub

End Class
