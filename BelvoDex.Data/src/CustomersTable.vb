Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Dapper
Imports Dapper.FastCrud

#Region " Table class "
Public Class CustomersTable
Inherits TableBase

	''' <summary>
	''' Gets the rows from the table matching the specified filter.
	''' </summary>
	''' <param name="filter">SQL WHERE clause</param>
	''' <returns>IEnumerable(Of Model)</returns>
	Public Function [Get](Optional ByVal filter As String = Nothing) As IEnumerable(Of Model)
		Using cn = OpenConnection()
			If Not String.IsNullOrEmpty(filter) Then
				Return cn.Query(Of Model)("SELECT * FROM CustomersTable WHERE " & filter.ToString())
			Else
				Return cn.Query(Of Model)("SELECT * FROM CustomersTable")
			End If
		End Using
	End Function
	''' <summary>
	''' Gets the row from the table with the specified id.
	''' </summary>
	''' <param name="id">the id value</param>
	''' <returns>Model</returns>
	Public Function [Get](ByVal id As Long) As Model
		Using cn = OpenConnection()
			Return cn.Query(Of Model)("SELECT * FROM CustomersTable WHERE ID = " & id.ToString()).FirstOrDefault()
		End Using
	End Function

	''' <summary>
	''' Insert  the posted row.
	''' </summary>
	''' <param name="row">Model</param>
	''' <returns>Model</returns>
	Public Function Insert(ByVal row As Model) As Model
		Using cn = OpenConnection()
			cn.Insert(row)
		End Using
		Return row
	End Function

	''' <summary>
	''' Insert the posted rows.
	''' </summary>
	''' <param name="rows">IEnumerable(Of Model)</param>
	''' <returns>IEnumerable(Of Model)</returns>
	Public Function Insert(ByVal rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
		Using cn = OpenConnection()
			For Each row In rows
				cn.Insert(row)
			Next
		End Using
		Return rows
	End Function

	''' <summary>
	''' Update the posted row.
	''' </summary>
	''' <param name="row">Model</param>
	''' <returns>Model</returns>
	Public Function Update(ByVal row As Model) As Model
		Using cn = OpenConnection()
			cn.Update(row)
		End Using
		Return row
	End Function

	''' <summary>
	''' Deletes the row with the specified id.
	''' </summary>
	''' <param name="id">the id of the row to be deleted</param>
	Public Sub Delete(ByVal id As Long)
		Using cn = OpenConnection()
			cn.Execute("DELETE FROM CustomersTable WHERE ID = " & id.ToString())
		End Using
	End Sub

	''' <summary>
	''' Deletes the row(s) matching the specified filter.
	''' </summary>
	''' <param name="filter">A WHERE clause</param>
	Public Sub Delete(ByVal filter As String)
		Using cn = OpenConnection()
			cn.Execute("DELETE FROM CustomersTable WHERE " & filter)
		End Using
	End Sub

#Region " Table "
<Serializable, Table("CustomersTable")>
Public Class Model
			Implements ICloneable

		<Key, DatabaseGeneratedAttribute(DatabaseGeneratedOption.Identity)>
		Public Property ID As Long
		Public Property Name As String
		Public Property Address As String
		Public Property ZipCode As String
		Public Property City As String
		Public Property CreatedDateTime As Date?
		Public Property CreatedBy As String
		Public Property ModifiedDateTime As Date?
		Public Property ModifiedBy As String
		Public Property Number As String
		Public Property CorporateNumber As String
		Public Property Reference As String
		Public Property Mobile As String
		Public Property Email As String
		Public Property Photo As Byte()
		Public Property Notes As String
		Public Property Phone As String
		Public Property Sex As String
		Public Property BankAccount As String
		Public Property BankName As String
		Public Property MemberStart As String
		Public Property MemberEnd As String
		Public Property DirectDebit As String
		Public Property NotWantSms As Boolean?
		Public Property Country As String


	Public Function Clone() As Object Implements ICloneable.Clone
		Dim copy As Model = DirectCast(MemberwiseClone(), Model)
		If Photo IsNot Nothing Then copy.Photo = DirectCast(Photo.Clone(), Byte())
		Return copy
	End Function

End Class
#End Region

End Class
#End Region
