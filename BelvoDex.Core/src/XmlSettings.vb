' Keeps named settings as columns of a one-row DataTable saved to an XML file, with a matching XSD
' file beside it that holds the column definitions. The constructor creates or loads both files.
' The default Item property reads a column from row 0 and turns its text back into a typed value
' through CheckType. Writing a setting adds or removes its column, rewrites the schema when
' columns change, and always rewrites the XML, so every change goes to disk at once.
Imports System.Data
Imports System.Drawing
Imports System.IO

Public Class XmlSettings
	Dim mySettingsTable As DataTable = Nothing
	Dim mySettingsXmlFile As String = ""
	Dim mySettingsXsdFile As String = ""

	Public Sub New(ByVal SettingsXmlFile As String)
		mySettingsXmlFile = SettingsXmlFile
		' Only the extension becomes "xsd", so "settings.xml" pairs with "settings.xsd".
		mySettingsXsdFile = Path.ChangeExtension(SettingsXmlFile, ".xsd")
		If Not Directory.Exists(Path.GetDirectoryName(mySettingsXmlFile)) Then
			Directory.CreateDirectory(Path.GetDirectoryName(mySettingsXmlFile))
		End If
		' A new file starts with one "Created" row, and the Item property relies on that row
		' existing.
		If Not File.Exists(mySettingsXmlFile) Then
			mySettingsTable = New DataTable("Settings")
			mySettingsTable.Columns.Add(New DataColumn("Created", GetType(Date)))
			Dim r As DataRow = mySettingsTable.NewRow
			r("Created") = Date.Now
			mySettingsTable.Rows.Add(r)
			mySettingsTable.WriteXml(mySettingsXmlFile)
			mySettingsTable.WriteXmlSchema(mySettingsXsdFile)
		Else
			mySettingsTable = New DataTable
			' The schema is read before the data so that columns keep their types instead of all
			' loading as text.
			mySettingsTable.ReadXmlSchema(mySettingsXsdFile)
			mySettingsTable.ReadXml(mySettingsXmlFile)
		End If
	End Sub

	Default Public Property Item(ByVal Name As String) As Object
		Get
			Try
				' A missing column throws here, and the Catch turns that into an empty string as
				' well.
				If mySettingsTable.Rows(0).Item(Name) Is DBNull.Value Then
					Return String.Empty
				Else
					Return CheckType(mySettingsTable.Rows(0).Item(Name))
				End If
			Catch ex As Exception
				Return String.Empty
			End Try
		End Get
		Set(value As Object)
			Try
				' Assigning an empty value deletes the setting's column entirely rather than
				' storing an empty string.
				If value.ToString.Length = 0 Then
					Try
						mySettingsTable.Columns.Remove(Name)
						mySettingsTable.WriteXmlSchema(mySettingsXsdFile)
					Catch ex As Exception
					End Try
				Else
					Try
						mySettingsTable.Rows(0).Item(Name) = value
					Catch ex As Exception
						' Setting a missing column fails, so a String column is added, the schema
						' saved, and the assignment retried.
						mySettingsTable.Columns.Add(New DataColumn(Name, GetType(String)))
						mySettingsTable.WriteXmlSchema(mySettingsXsdFile)
						mySettingsTable.Rows(0).Item(Name) = value
					End Try
				End If
				mySettingsTable.WriteXml(mySettingsXmlFile)
			Catch ex As Exception
				Throw New SettingException(Name, ex)
			End Try
		End Set
	End Property

	Private Function CheckType(ByVal value As String) As Object
		Try
			' The text "{Width=100, Height=50}" loses its spaces and labels, leaving "100,50",
			' which becomes Size(100, 50). Point text "{X=10, Y=20}" is handled the same way
			' below.
			If value.ToLower.IndexOf("{width=") > -1 Then
				value = value.Replace(" ", "").Replace("{Width=", "").Replace("Height=", "").Replace("}", "")
				Return New Size(CType(value.Split(",")(0), Integer), CType(value.Split(",")(1), Integer))
			Else
				If value.ToLower.IndexOf("{x=") > -1 Then
					value = value.Replace(" ", "").Replace("{X=", "").Replace("Y=", "").Replace("}", "")
					Return New Point(CType(value.Split(",")(0), Integer), CType(value.Split(",")(1), Integer))
				Else
					If IsDate(value) Then
						Return CDate(value)
					Else
						If IsNumeric(value) Then
							' A comma or period is read as the decimal separator. If Single fails,
							' Double is used.
							If value.IndexOf(",") > -1 Or value.IndexOf(".") > -1 Then
								Try
									Return CSng(value)
								Catch ex As Exception
									Return CDbl(value)
								End Try
							Else
								' "3000000000" overflows CInt, so the Catch returns it as a
								' Double.
								Try
									Return CInt(value)
								Catch ex As Exception
									Return CDbl(value)
								End Try
							End If
						Else
							If value.ToLower = "false" Or value.ToLower = "true" Then
								Return CBool(value)
							Else
								Return value.ToString
							End If
						End If
					End If
				End If
			End If
		Catch ex As Exception
			Throw New SettingException(ex.Message, ex)
		End Try
	End Function

	Public Class SettingException
		Inherits Exception
		Public Sub New(ByVal message As String, ByVal InnerException As Exception)
			' The message is wrapped in double quotes, so the name Width gives the message "Width"
			' with quotes around it.
			MyBase.New("""" & message & """", InnerException)
		End Sub
	End Class

	''' <summary>
	''' Uses the same quoted-message form as SettingException, but without an inner exception.
	''' </summary>
	Public Class SettingNotFoundException
		Inherits Exception
		Public Sub New(ByVal message As String)
			MyBase.New("""" & message & """")
		End Sub
	End Class

End Class
