' Builds bidirectional lookups between the Swedish and US English names stored in
' DatabaseTranslationTable, then uses them to relabel combo box entries. GetTranslationCollection
' fills the Collection that Translate then reads, so it must be called first.
Imports BelvoDex.Data
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class TranslateObject

#Region "Enums"
	Public Enum TranslationType
		Table
		Field
	End Enum
#End Region

#Region "Public Shared Methods"
	Public Shared Function GetTranslationCollection(ByVal connectionString As String,
																									ByVal type As TranslationType) As Collection


		Try
			Dim resultColl As New Collection
			Dim dt As New SqlTable(connectionString, "DatabaseTranslationTable", True, "*", "Type='" & type.ToString.ToLower & "'", "", False)
			For Each dr As DataRow In dt.Rows
				' Collection.Add takes the item first and the key second, so this maps the Swedish
				' name to the English one; the next step adds the reverse. For a row sv "Namn",
				' en-us "Name", looking up "Namn" gives "Name" and "Name" gives "Namn".
				resultColl.Add(dr("en-us"), dr("sv"))
				' The reverse entry is skipped when both names differ only by case, because
				' Collection keys ignore case and a second Add would throw on the duplicate key.
				If String.Compare(CStr(dr("sv")), CStr(dr("en-us")), True) <> 0 Then
					resultColl.Add(dr("sv"), dr("en-us"))
				End If
			Next
			Return resultColl
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	Public Shared Sub Translate(ByVal translationCollection As Collection, ByRef comboBox As ComboBox)
		Try
			For i = 0 To comboBox.Items.Count - 1
				Try
					' An item with no matching key throws, and the empty Catch keeps that item's
					' text unchanged.
					comboBox.Items(i) = translationCollection(comboBox.Items(i))
				Catch ex As Exception
				End Try
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
#End Region
End Class
