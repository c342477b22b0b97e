' Reads and writes rows of ArticleGroupCategoryTable, with the nested Model mapping one row.
' Queries go through Dapper, and inserts and updates go through FastCrud entity methods. Every
' method opens its own connection from the inherited OpenConnection and disposes it before
' returning, so no connection or transaction is shared between calls.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Transactions
Imports Dapper
Imports Dapper.FastCrud

Public Class ArticleGroupCategoryTable
    Inherits TableBase

    <Serializable>
    <Table("ArticleGroupCategoryTable")>
    Public Class Model
        Implements ICloneable

        ''' <summary>
        ''' Identity marks ID as database-generated, so FastCrud leaves it out of the INSERT and
        ''' writes the new value back into the Model.
        ''' </summary>
        <Key>
        <DatabaseGenerated(DatabaseGeneratedOption.Identity)>
        Public Property ID As Integer
        Public Property Description As String
        Public Property BongPrinterName As String

        ''' <summary>
        ''' A shallow member copy is enough here because every property is an Integer or an
        ''' immutable String.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone()
        End Function

    End Class

    Public Function [Get](Optional ByVal filter As String = Nothing) As IEnumerable(Of Model)
        Using db As IDbConnection = OpenConnection()
            ' An empty string is treated like Nothing and returns every row. Otherwise the filter
            ' is appended verbatim after WHERE, so it must be a complete SQL condition such as "ID
            ' > 5".
            If String.IsNullOrEmpty(filter) Then
                Return db.Query(Of Model)("SELECT * FROM ArticleGroupCategoryTable")
            Else
                Return db.Query(Of Model)("SELECT * FROM ArticleGroupCategoryTable WHERE " & filter.ToString)
            End If
        End Using
    End Function

    Public Function [Get](ByVal id As Integer) As Model
        Using db As IDbConnection = OpenConnection()
            ' Returns Nothing when no row has that ID.
            Return db.Query(Of Model)("SELECT * FROM ArticleGroupCategoryTable WHERE ID = @id", New With {.id = id}).FirstOrDefault()
        End Using
    End Function

    Public Function Insert(ByVal row As Model) As Model
        Using db As IDbConnection = OpenConnection()
            db.Insert(row)
            Return row
        End Using
    End Function

    Public Function Insert(ByVal rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using db As IDbConnection = OpenConnection()
            ' Each row is inserted as its own statement on one connection with no transaction
            ' here, so a failure partway leaves the earlier rows stored.
            For Each row As Model In rows
                db.Insert(row)
            Next
            Return rows
        End Using
    End Function

    Public Function Update(ByVal row As Model) As Model
        Using db As IDbConnection = OpenConnection()
            db.Update(row)
            Return row
        End Using
    End Function

    Public Sub Delete(ByVal id As Long)
        Using db As IDbConnection = OpenConnection()
            db.Execute("DELETE FROM ArticleGroupCategoryTable WHERE ID = @id", New With {.id = id})
        End Using
    End Sub

    Public Sub Delete(ByVal filter As String)
        Using db As IDbConnection = OpenConnection()
            db.Execute("DELETE FROM ArticleGroupCategoryTable WHERE " & filter)
        End Using
    End Sub

End Class
