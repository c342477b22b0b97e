Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' https://www.codeproject.com/Articles/3532/Creating-a-class-Part
''' </summary>
Public Class NetLib
    ''' <summary>
    ''' Get the page source from an homepage
    ''' </summary>
    ''' <param name="url">The address of the page</param>
    ''' <param name="encodingType">The encoding used to read the page</param>
    ''' <returns>The page source</returns>
    Public Function ReadPage(ByVal url As String, ByVal encodingType As System.Text.Encoding) As String
        Try
            ' Any failure, including an HTTP error status, surfaces as a NetLibException.
            Dim oWebRequest As WebRequest = WebRequest.Create(url)
            Using oWebResponse As WebResponse = oWebRequest.GetResponse()
                Dim oStream As IO.Stream = oWebResponse.GetResponseStream()
                ' encodingType decides the decoding, but a byte order mark in the response can still
                ' override it.
                Using oStreamReader As New IO.StreamReader(oStream, encodingType)
                    Dim sTemp As String = oStreamReader.ReadToEnd()
                    oStreamReader.Close()
                    oWebResponse.Close()
                    Return sTemp
                End Using
            End Using
        Catch ex As Exception
            Throw New NetLibException("An error occured while trying to send an HTTP-request!", ex)
        End Try
    End Function

    ''' <summary>
    ''' Removes the tags from HTML string
    ''' </summary>
    ''' <param name="html">The html string to strip tags from.</param>
    ''' <returns>html without tags</returns>
    Public Shared Function StripHtmlTags(html As String) As String
        ' The lazy match stops at the first '>', and (.|\n) lets a tag span lines. For example,
        ' "a<b>c</b>" becomes "ac". A '>' inside an attribute value ends the match early.
        Return Regex.Replace(html, "<(.|\n)*?>", String.Empty)
    End Function

    Public Class NetLibException
        Inherits Exception
        Public Sub New(ByVal message As String, ByVal InnerException As Exception)
            MyBase.New(message, InnerException)
        End Sub
    End Class
End Class
