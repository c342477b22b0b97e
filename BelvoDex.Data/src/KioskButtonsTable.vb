Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Dapper
Imports Dapper.FastCrud

''' <summary>
''' Data access object (DAO) class for the table KioskButtonsTable.
''' </summary>
''' <remarks>
''' This class contains the data model of the table and access methods to get and modify data.
''' If table related data manipulation is needed, add methods to this class.
''' </remarks>
Public Class KioskButtonsTable
	Inherits TableBase
	''' <summary>
	''' Creates a new instance of KioskButtonsTable.
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' Gets rows.
	''' </summary>
	''' <param name="filter">Optional filter string. If omitted or empty, then all rows are returned.</param>
	''' <returns>Rows.</returns>
	Public Function [Get](Optional filter As String = Nothing) As IEnumerable(Of Model)
		' Dapper buffers the query result by default, so callers can enumerate it after the
		' connection is disposed.
		Using conn As IDbConnection = OpenConnection()
			' Null or empty means all rows. Anything else is appended after WHERE unchanged and
			' must be a full SQL condition, such as a comparison on LayerID.
			If Not String.IsNullOrEmpty(filter) Then
				Return conn.Query(Of Model)("SELECT * FROM KioskButtonsTable WHERE " + filter.ToString())
			End If
			Return conn.Query(Of Model)("SELECT * FROM KioskButtonsTable")
		End Using
	End Function

	''' <summary>
	''' Gets single row.
	''' </summary>
	''' <param name="id">Row id.</param>
	''' <returns>Returns row if found, otherwise null.</returns>
	Public Function [Get](id As Integer) As Model
		Using conn As IDbConnection = OpenConnection()
			' The Integer id becomes digits only. FirstOrDefault returns Nothing when no button
			' has this ID.
			Return conn.Query(Of Model)("SELECT * FROM KioskButtonsTable WHERE ID = " & id).FirstOrDefault()
		End Using
	End Function

	''' <summary>
	''' Inserts row to table.
	''' </summary>
	''' <param name="row">Row</param>
	''' <returns>Row with primary key set, if applicable.</returns>
	Public Function Insert(row As Model) As Model
		Using conn As IDbConnection = OpenConnection()
			' After this call row.ID holds the identity value the database assigned. The same
			' instance is returned, not a copy.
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
			' All inserts share one connection but no transaction. An exception stops the loop,
			' and the rows before it remain inserted.
			For Each row As Model In rows
				conn.Insert(row)
			Next
			' This returns the sequence that was passed in, and its items now carry their keys.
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
			' FastCrud updates every mapped column of the row whose ID matches, including null
			' values. If no row matches, no error is raised.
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
			conn.Execute("DELETE FROM KioskButtonsTable WHERE ID = " & id)
		End Using
	End Sub

	''' <summary>
	''' Deletes row(s).
	''' </summary>
	''' <param name="filter">Filter string.</param>
	Public Sub Delete(filter As String)
		Using conn As IDbConnection = OpenConnection()
			' There is no empty check. An empty filter produces "WHERE " with no condition, and
			' the database rejects it.
			conn.Execute("DELETE FROM KioskButtonsTable WHERE " & filter)
		End Using
	End Sub


	''' <summary>
	''' Represents data model of table.
	''' </summary>
	<Serializable>
	<Table("KioskButtonsTable")>
	Public Class Model
		Implements ICloneable

		''' <summary>
		''' Gets or sets ID.
		''' </summary>
		<Key>
		<DatabaseGeneratedAttribute(DatabaseGeneratedOption.Identity)>
		Public Property ID As Integer

		''' <summary>
		''' Gets or sets LayerID.
		''' </summary>
		Public Property LayerID As Nullable(Of Integer)

		''' <summary>
		''' Gets or sets LayerParentID.
		''' </summary>
		Public Property LayerParentID As Nullable(Of Integer)

		''' <summary>
		''' Gets or sets Type.
		''' </summary>
		Public Property Type As Nullable(Of Integer)

		''' <summary>
		''' Gets or sets Enabled.
		''' </summary>
		Public Property Enabled As Nullable(Of Boolean)

		''' <summary>
		''' Gets or sets Name.
		''' </summary>
		Public Property Name As String

		''' <summary>
		''' Gets or sets Text.
		''' </summary>
		Public Property Text As String

		''' <summary>
		''' Gets or sets Description.
		''' </summary>
		Public Property Description As String

		''' <summary>
		''' Gets or sets Position.
		''' </summary>
		Public Property Position As String

		''' <summary>
		''' Gets or sets Size.
		''' </summary>
		Public Property Size As String

		''' <summary>
		''' Gets or sets LayerSize.
		''' </summary>
		Public Property LayerSize As String

		''' <summary>
		''' Gets or sets Font.
		''' </summary>
		Public Property Font As String

		''' <summary>
		''' Gets or sets ForeColor.
		''' </summary>
		Public Property ForeColor As String

		''' <summary>
		''' Gets or sets Backcolor.
		''' </summary>
		Public Property Backcolor As String

		''' <summary>
		''' Gets or sets Backcolor2.
		''' </summary>
		Public Property Backcolor2 As String

		''' <summary>
		''' Gets or sets Command.
		''' </summary>
		Public Property Command As String

		''' <summary>
		''' Gets or sets CreatedBy.
		''' </summary>
		Public Property CreatedBy As String

		''' <summary>
		''' Gets or sets CreatedDateTime.
		''' </summary>
		Public Property CreatedDateTime As Nullable(Of Date)

		''' <summary>
		''' Gets or sets ModifiedBy.
		''' </summary>
		Public Property ModifiedBy As String

		''' <summary>
		''' Gets or sets ModifiedDateTime.
		''' </summary>
		Public Property ModifiedDateTime As Nullable(Of Date)

		''' <summary>
		''' Gets or sets MacroCode.
		''' </summary>
		Public Property MacroCode As String

		''' <summary>
		''' Gets or sets ImageFilename.
		''' </summary>
		Public Property ImageFilename As String

		''' <summary>
		''' Gets or sets Photo.
		''' </summary>
		Public Property Photo As Byte()

		''' <summary>
		''' Gets or sets PhotoScaling.
		''' </summary>
		Public Property PhotoScaling As Nullable(Of Integer)


		Public Function Clone() As Object Implements ICloneable.Clone
			' MemberwiseClone shares reference fields. Strings are immutable and nullable values
			' are copied, so only the Photo array would be shared.
			Dim copy As Model = DirectCast(MemberwiseClone(), Model)
			' The copy gets its own byte array, so changing bytes in one object leaves the other
			' unchanged. A null Photo stays null.
			If Photo IsNot Nothing Then copy.Photo = DirectCast(Photo.Clone(), Byte())
			Return copy
		End Function

	End Class

End Class
