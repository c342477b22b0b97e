Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Dapper
Imports Dapper.FastCrud

''' <summary>
''' Data access object (DAO) class for the table BarLabelPrintersTable.
''' </summary>
''' <remarks>
''' This class contains the data model of the table and access methods to get and modify data.
''' If table related data manipulation is needed, add methods to this class.
''' </remarks>
Public Class BarLabelPrintersTable
	Inherits TableBase
	''' <summary>
	''' Creates a new instance of BarLabelPrintersTable.
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' Gets rows.
	''' </summary>
	''' <param name="filter">Optional filter string. If omitted or empty, then all rows are returned.</param>
	''' <returns>Rows.</returns>
	Public Function [Get](Optional filter As String = Nothing) As IEnumerable(Of Model)
		' Dapper's Query buffers rows by default, so the returned list is still readable after End
		' Using closes the connection.
		Using conn As IDbConnection = OpenConnection()
			' An empty filter counts as no filter. A non-empty one is placed after WHERE as
			' written, so it must be a complete SQL condition.
			If Not String.IsNullOrEmpty(filter) Then
				Return conn.Query(Of Model)("SELECT * FROM BarLabelPrintersTable WHERE " + filter.ToString())
			End If
			Return conn.Query(Of Model)("SELECT * FROM BarLabelPrintersTable")
		End Using
	End Function

	''' <summary>
	''' Gets single row.
	''' </summary>
	''' <param name="id">Row id.</param>
	''' <returns>Returns row if found, otherwise null.</returns>
	Public Function [Get](id As Long) As Model
		Using conn As IDbConnection = OpenConnection()
			' ID is numeric, so the appended text holds only digits. No match gives Nothing.
			Return conn.Query(Of Model)("SELECT * FROM BarLabelPrintersTable WHERE ID = " & id).FirstOrDefault()
		End Using
	End Function

	''' <summary>
	''' Inserts row to table.
	''' </summary>
	''' <param name="row">Row</param>
	''' <returns>Row with primary key set, if applicable.</returns>
	Public Function Insert(row As Model) As Model
		Using conn As IDbConnection = OpenConnection()
			' FastCrud writes the generated identity back into row.ID, so the caller's own
			' instance gets the new key.
			conn.Insert(row)
			Return row
		End Using
	End Function

	''' <summary>
	''' Inserts rows to table.
	''' </summary>
	''' <param name="rows">Rows.</param>
	''' <returns>Rows with primary key set, if applicable.</returns>
	Public Function Insert(rows As IEnumerable(Of Model)) As IEnumerable(Of Model)
		Using conn As IDbConnection = OpenConnection()
			' Rows are inserted one by one without a transaction. If one fails, rows already
			' inserted stay in the table.
			For Each row As Model In rows
				conn.Insert(row)
			Next
			Return rows
		End Using
	End Function

	''' <summary>
	''' Updates row.
	''' </summary>
	''' <param name="row">Row.</param>
	''' <returns>The updated row.</returns>
	Public Function Update(row As Model) As Model
		Using conn As IDbConnection = OpenConnection()
			' The row is matched on its Key property, ID. The result is not checked, so an ID that
			' matches nothing raises no error.
			conn.Update(row)
			Return row
		End Using
	End Function

	''' <summary>
	''' Deletes row.
	''' </summary>
	''' <param name="id">Row id.</param>
	Public Sub Delete(id As Long)
		Using conn As IDbConnection = OpenConnection()
			conn.Execute("DELETE FROM BarLabelPrintersTable WHERE ID = " & id)
		End Using
	End Sub

	''' <summary>
	''' Deletes row(s).
	''' </summary>
	''' <param name="filter">Filter string.</param>
	Public Sub Delete(filter As String)
		Using conn As IDbConnection = OpenConnection()
			' An empty filter leaves a bare WHERE, so the statement fails instead of deleting
			' every row.
			conn.Execute("DELETE FROM BarLabelPrintersTable WHERE " & filter)
		End Using
	End Sub


	''' <summary>
	''' Represents data model of table.
	''' </summary>
	<Serializable>
	<Table("BarLabelPrintersTable")>
	Public Class Model
		Implements ICloneable

		''' <summary>
		''' Gets or sets ID.
		''' </summary>
		<Key>
		<DatabaseGeneratedAttribute(DatabaseGeneratedOption.Identity)>
		Public Property ID As Long

		''' <summary>
		''' Gets or sets Description.
		''' </summary>
		Public Property Description As String

		''' <summary>
		''' Gets or sets IpNumber.
		''' </summary>
		Public Property IpNumber As String


		Public Function Clone() As Object Implements ICloneable.Clone
			' A shallow copy is enough here because every field is a Long or an immutable String.
			Return MemberwiseClone()
		End Function

	End Class

End Class
