Imports Dapper
Imports Dapper.FastCrud
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.ComponentModel.DataAnnotations
Imports System.Linq
''' <summary>
''' Maps CombiArticlesTable, whose rows link a combination ID to an article by ID and article
''' number, to the nested Model class. Reads and deletes send SQL text built by string concatenation
''' through Dapper. Inserts and updates pass the Model to Dapper.FastCrud, which takes the table
''' name and identity key from the attributes. Each method works on a fresh connection from
''' OpenConnection that is disposed before the method returns.
''' </summary>
Public Class CombiArticlesTable
    Inherits TableBase

            <Table("CombiArticlesTable")>
    <System.Serializable()>
    Public class Model
        Implements ICloneable

        ''' <summary>
        ''' The identity key here is Integer, while the article reference is Long.
        ''' </summary>
        <Key>
        <DatabaseGenerated(DatabaseGeneratedOption.Identity)>
        Public Property ID As Integer
        ''' <summary>
        ''' The two link columns are nullable, so a NULL in the database comes back as Nothing
        ''' rather than zero.
        ''' </summary>
        Public Property ArticlesCombiID As Integer?
        Public Property ArticleID As Long?
        Public Property ArticleNumber As String

        ''' <summary>
        ''' This is a shallow copy, and since it holds only nullable numbers and a string, no part
        ''' of it is shared in a way that can change.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone()
        End Function
    End Class


    ''' <summary>
    ''' Without a filter every row is returned. With one, the text goes straight after WHERE, for
    ''' example "ArticleID = 5".
    ''' </summary>
    Public Function [Get](Optional ByVal filter As String = Nothing) As IEnumerable(Of Model)
        Using db = OpenConnection()

            If Not String.IsNullOrEmpty(filter) Then
                Return db.Query(Of Model)("SELECT * FROM CombiArticlesTable WHERE " & filter.ToString())
            Else
                Return db.Query(Of Model)("SELECT * FROM CombiArticlesTable")
            End If
        End Using
    End Function

    Public Function [Get](ByVal id As Integer) As Model
        Using db = OpenConnection()
            ' For example, an id of 3 builds WHERE ID = 3. FirstOrDefault gives Nothing when
            ' nothing matches.
            Return db.Query(Of Model)("SELECT * FROM CombiArticlesTable WHERE ID = " & id).FirstOrDefault()
        End Using
    End Function

    Public Function Insert(ByVal row As Model) As Model
        Using db = OpenConnection()
            ' FastCrud fills the generated ID into the row object that is returned.
            db.Insert(row)
            Return row
        End Using
    End Function


    Public Function Insert(ByVal rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using db = OpenConnection()
            ' The inserts are separate statements on one open connection, so an error partway
            ' keeps the earlier rows.
            For Each row As Model In rows
                db.Insert(row)
            Next
            Return rows
        End Using
    End Function

    Public Function Update(ByVal row As Model) As Model
        Using db = OpenConnection()
            db.Update(row)
            Return row
        End Using
    End Function

    ''' <summary>
    ''' This takes a Long although ID is Integer. The value is only turned into text, so 12 gives
    ''' DELETE ... WHERE ID = 12.
    ''' </summary>
    Public Sub Delete(ByVal id As Long)
        Using db = OpenConnection()
            db.Execute("DELETE FROM CombiArticlesTable WHERE ID = " & id)
        End Using
    End Sub

    Public Sub Delete(ByVal filter As String)
        Using db = OpenConnection()
            ' Every row matching the raw condition is removed.
            db.Execute("DELETE FROM CombiArticlesTable WHERE " & filter)
        End Using
    End Sub

End Class
