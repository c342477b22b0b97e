Imports System.IO

''' <summary>
''' Reads values from an INI file (the .belvodex company files, the Settings.ini of a backup,
''' Visma's Ftg.ini and SpcsAdm.ini). Section and key names are matched without regard to case,
''' values are trimmed, and a missing file, section or key gives the default.
''' </summary>
Public Class INIReader
    Private myFileName As String = ""

    Public Sub New(ByVal fileName As String)
        myFileName = fileName
    End Sub

    Public Function ReadString(ByVal section As String, ByVal key As String, Optional ByVal defaultValue As String = "") As String
        If Not File.Exists(myFileName) Then Return defaultValue

        Dim currentSection As String = ""
        For Each line As String In File.ReadAllLines(myFileName, System.Text.Encoding.Default)
            Dim text As String = line.Trim
            If text.Length = 0 OrElse text.StartsWith(";") Then Continue For

            If text.StartsWith("[") And text.EndsWith("]") Then
                currentSection = text.Substring(1, text.Length - 2).Trim
            ElseIf String.Compare(currentSection, section, True) = 0 Then
                Dim pos As Integer = text.IndexOf("=")
                If pos > 0 AndAlso String.Compare(text.Substring(0, pos).Trim, key, True) = 0 Then
                    Return text.Substring(pos + 1).Trim
                End If
            End If
        Next

        Return defaultValue
    End Function
End Class
