Imports Dapper
Imports Dapper.FastCrud
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

''' <summary>
''' Each method opens its own connection through OpenConnection and disposes it when its Using block
''' ends.
''' </summary>
Public Class ClientTable
    Inherits TableBase

#Region " Constructor "

    Public Sub New()
        MyBase.New()

    End Sub

#End Region


#Region " Fetch rows"

    ''' <summary>
    ''' A non-empty filter is pasted after WHERE as raw SQL, so "Name = 'X'" selects the matching
    ''' rows, while Nothing or "" returns all rows; buffered:=True loads every row before the
    ''' connection is disposed.
    ''' </summary>
    Public Function [Get](Optional filter As String = Nothing) As IEnumerable(Of Model)
        Using cnn As IDbConnection = OpenConnection()

            If Not String.IsNullOrEmpty(filter) Then
                Return cnn.Query(Of Model)("SELECT * FROM ClientTable WHERE " & filter.ToString(), buffered:= True)
            Else
                Return cnn.Query(Of Model)("SELECT * FROM ClientTable", buffered:= True)
            End If

        End Using
    End Function

    Public Function [Get](id As Integer) As Model
        Using cnn As IDbConnection = OpenConnection()

            ' Returns Nothing when no row has this ID.
            Return cnn.Query(Of Model)("SELECT * FROM ClientTable WHERE ID = " & id, buffered:= True).FirstOrDefault

        End Using
    End Function


#End Region

#Region " Insert "

    Function Insert(row As Model) As Model
        Using cnn As IDbConnection = OpenConnection()

            ' Because ID is marked as an identity, FastCrud omits it from the INSERT and writes
            ' the generated value back into row.
            cnn.Insert(Of Model)(row)

            Return row

        End Using
    End Function

    Function Insert(rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
        Using cnn As IDbConnection = OpenConnection()

            ' Rows are inserted one by one without a transaction, so a failure leaves the earlier
            ' rows stored.
            For Each row In rows
                cnn.Insert(Of Model)(row)
            Next

            Return rows

        End Using
    End Function

#End Region


#Region " Update "

    Function Update(row As Model) As Model
        Using cnn As IDbConnection = OpenConnection()

            ' FastCrud locates the record by ID and overwrites all other columns; its result is
            ' ignored, so row comes back even if nothing matched.
            cnn.Update(Of Model)(row)

            Return row

        End Using
    End Function

#End Region


#Region " Delete "

    Public Sub Delete(id As Long)
        Using cnn As IDbConnection = OpenConnection()

            cnn.Execute("DELETE FROM ClientTable WHERE ID = " & id)

        End Using
    End Sub

    Public Sub Delete(filter As String)
        Using cnn As IDbConnection = OpenConnection()

            ' An empty filter leaves a bare WHERE, which the database rejects.
            cnn.Execute("DELETE FROM ClientTable WHERE " & filter)

        End Using
    End Sub

#End Region

    ''' <summary>
    ''' Table gives FastCrud the table name; Dapper's SELECT * maps columns onto these properties by
    ''' name.
    ''' </summary>
    <Serializable()> <Table("ClientTable")>
    Public Class Model
        Implements ICloneable


		<Key()> <DatabaseGenerated(DatabaseGeneratedOption.Identity)>
		Public Property ID As Integer
		Public Property Name As String
		Public Property PostalAddress1 As String
		Public Property PostalAddress2 As String
		Public Property PostalZipCode As String
		Public Property PostalCity As String
		Public Property PostalCountry As String
		Public Property Phone As String
		Public Property Fax As String
		Public Property OrgNumber As String
		Public Property FullName As String
		Public Property VATNumber As String
		Public Property SeatLocation As String
		Public Property BankGiro As String
		Public Property PlusGiro As String
		Public Property CreatedBy As String
		Public Property CreatedDateTime As Nullable(Of Date)
		Public Property ModifiedBy As String
		Public Property ModifiedDateTime As Nullable(Of Date)
		Public Property XentaActive As Nullable(Of Boolean)
		Public Property XentaIP As String
		Public Property XentaExtraSlip As Nullable(Of Boolean)
		Public Property XentaSetEnglish As Nullable(Of Boolean)
		Public Property XentaLogPath As String
		Public Property OrgName As String

		''' <summary>
		''' The shallow copy is still independent, since every property is a String or a Nullable
		''' value type.
		''' </summary>
		Public Function Clone() As Object Implements ICloneable.Clone
			Return Me.MemberwiseClone()
		End Function


    End Class

End Class
