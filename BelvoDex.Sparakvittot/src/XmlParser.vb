' Decides whether a sign-in reply reports success by comparing the text of the first child of the
' document's first node with "true".
Imports System.Xml
Public Class XmlParser

    Public Overridable Function IsConnected(xmlResponse As String) As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim xmlDocument As New XmlDocument()
            xmlDocument.LoadXml(xmlResponse)
            Dim strConnected As String = xmlDocument.FirstChild.FirstChild.InnerText
            ' The comparison is case-sensitive, so "True" yields False.
            If strConnected = "true" Then
                bReturn = True
            End If
        Catch ex As Exception
            Throw New Exception("Error while trying to parse login information to Sparakvittot!")
        End Try
        Return bReturn
    End Function

End Class
