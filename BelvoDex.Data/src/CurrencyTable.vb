Imports System.Data.SqlClient
Imports Dapper
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Dapper.FastCrud

Public Class CurrencyTable
    Inherits TableBase

    ''' <summary>
    ''' Maps Model to CurrencyTable for FastCrud, with an Integer identity ID that the database
    ''' assigns on insert.
    ''' </summary>
    <Table("CurrencyTable")>
    <Serializable()>
    Public Class Model
        Implements ICloneable

        <Key()>
        <DatabaseGeneratedAttribute(DatabaseGeneratedOption.Identity)>
        Public Property ID As Integer
        Public Property Code As String
        Public Property Symbol As String
        Public Property Exchange As Decimal?
        Public Property CreatedDateTime As Date?
        Public Property ModifiedDateTime As Date?
        Public Property ModifiedBy As String
        Public Property ProfitProcent As Decimal?
        Public Property ExchangeOriginal As Decimal?

        ''' <summary>
        ''' This is a shallow copy, but all properties are value types, nullables or Strings, so
        ''' edits to the clone don't touch the original.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone()
        End Function
    End Class

    ''' <summary>
    ''' With no filter, every row is returned. A non-empty filter is appended after WHERE as raw SQL
    ''' text.
    ''' </summary>
    Public Function [Get](Optional ByVal filter As String = Nothing) As IEnumerable(Of Model)
        Using cn = OpenConnection()
            If Not String.IsNullOrEmpty(filter) Then
                Return cn.Query(Of Model)("SELECT * FROM CurrencyTable WHERE " + filter.ToString())
            Else
                Return cn.Query(Of Model)("SELECT * FROM CurrencyTable")
            End If
        End Using
    End Function

    Public Function [Get](ByVal id As Integer) As Model
        Using cn = OpenConnection()
            ' FirstOrDefault yields Nothing if the ID is absent.
            Return cn.Query(Of Model)("SELECT * FROM CurrencyTable WHERE ID = " & id).FirstOrDefault
        End Using
    End Function

    Public Function Insert(ByVal row As Model) As Model
        Using cn = OpenConnection()
            ' After this call, row.ID holds the identity value the database generated.
            cn.Insert(Of Model)(row)
            Return row
        End Using
    End Function

    Public Function Insert(ByVal rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using cn = OpenConnection()
            ' Rows go in one at a time, and if one fails, the ones before it stay inserted.
            For Each row In rows
                cn.Insert(Of Model)(row)
            Next
            Return rows
        End Using
    End Function

    Public Function Update(ByVal row As Model) As Model
        Using cn = OpenConnection()
            cn.Update(Of Model)(row)
            Return row
        End Using
    End Function

    ''' <summary>
    ''' This takes a Long while the key is Integer, and an Integer argument widens to it implicitly.
    ''' </summary>
    Public Sub Delete(ByVal id As Long)
        Using cn = OpenConnection()
            cn.Execute("DELETE FROM CurrencyTable WHERE ID = " & id)
        End Using
    End Sub

    Public Sub Delete(ByVal filter As String)
        Using cn = OpenConnection()
            ' Removes every row matching the filter text, which must be a valid SQL condition.
            cn.Execute("DELETE FROM CurrencyTable WHERE " + filter)
        End Using
    End Sub

End Class
