Imports Dapper
Imports Dapper.FastCrud
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

''' <summary>
''' Every method opens a fresh connection from OpenConnection and releases it on exit.
''' </summary>
Public Class UserFunctionsTable
    Inherits TableBase

#Region " Constructor "

    Public Sub New()
        MyBase.New()

    End Sub

#End Region


#Region " Fetch rows"

    ''' <summary>
    ''' Buffered Dapper results are fully read before the Using disposes the connection; an empty or
    ''' Nothing filter drops the WHERE clause and returns the whole table.
    ''' </summary>
    Public Function [Get](Optional filter As String = Nothing) As IEnumerable(Of Model)
        Using cnn As IDbConnection = OpenConnection()

            If Not String.IsNullOrEmpty(filter) Then
                Return cnn.Query(Of Model)("SELECT * FROM UserFunctionsTable WHERE " & filter.ToString(), buffered:= True)
            Else
                Return cnn.Query(Of Model)("SELECT * FROM UserFunctionsTable", buffered:= True)
            End If

        End Using
    End Function

    Public Function [Get](id As Integer) As Model
        Using cnn As IDbConnection = OpenConnection()

            ' The id is concatenated as a number, e.g. 7 gives "WHERE ID = 7"; FirstOrDefault
            ' yields Nothing if no row matches.
            Return cnn.Query(Of Model)("SELECT * FROM UserFunctionsTable WHERE ID = " & id, buffered:= True).FirstOrDefault

        End Using
    End Function


#End Region

#Region " Insert "

    Function Insert(row As Model) As Model
        Using cnn As IDbConnection = OpenConnection()

            ' The database-generated ID is copied back into row by FastCrud, so callers can read
            ' it from the returned object.
            cnn.Insert(Of Model)(row)

            Return row

        End Using
    End Function

    Function Insert(rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using cnn As IDbConnection = OpenConnection()

            For Each row In rows
                ' Each row goes through its own INSERT; an exception part way through leaves prior
                ' rows inserted and the rest untouched.
                cnn.Insert(Of Model)(row)
            Next

            Return rows

        End Using
    End Function

#End Region


#Region " Update "

    Function Update(row As Model) As Model
        Using cnn As IDbConnection = OpenConnection()

            ' The boolean that FastCrud's Update returns is discarded, so callers cannot tell
            ' whether a record with this ID existed.
            cnn.Update(Of Model)(row)

            Return row

        End Using
    End Function

#End Region


#Region " Delete "

    Public Sub Delete(id As Long)
        Using cnn As IDbConnection = OpenConnection()

            ' Takes a Long while Get takes an Integer; either way the value is rendered as a
            ' number in the SQL text.
            cnn.Execute("DELETE FROM UserFunctionsTable WHERE ID = " & id)

        End Using
    End Sub

    Public Sub Delete(filter As String)
        Using cnn As IDbConnection = OpenConnection()

            cnn.Execute("DELETE FROM UserFunctionsTable WHERE " & filter)

        End Using
    End Sub

#End Region

    <Serializable()> <Table("UserFunctionsTable")>
    Public Class Model
        Implements ICloneable


		<Key()> <DatabaseGenerated(DatabaseGeneratedOption.Identity)>
		Public Property ID As Integer
		Public Property UserGroupID As Nullable(Of Integer)
		Public Property Level As Nullable(Of Integer)
		Public Property FunctionName As String
		Public Property Access As Nullable(Of Boolean)

		Public Function Clone() As Object Implements ICloneable.Clone
			Return Me.MemberwiseClone()
		End Function


    End Class

End Class
