Imports System.Net
Imports System.Web.Script.Serialization

Namespace iPhone

    ''' <summary>
    ''' Sends a push notification to a guest's iPhone through the push service (its address from the program's
    ''' settings, BelvoDex_iPhone_Push): one JSON POST with the API key, the device token, the message and the sound.
    ''' The certificate (a .pfx beside the program) is sent as the client certificate where it exists.
    ''' </summary>
    Public Class Push

        Public Property Url As String = Global.BelvoDex.My.MySettings.Default.BelvoDex_iPhone_Push
        Public Property Timeout As Integer = 10000

        ''' <summary>Returns True when the push service took the message.</summary>
        Public Function Send(apiKey As String, certificateFile As String, certificatePassword As String, deviceToken As String, message As String, production As Boolean, sound As String) As Boolean
            Dim body As String = New JavaScriptSerializer().Serialize(New Dictionary(Of String, Object) From {
                {"deviceToken", deviceToken},
                {"production", production},
                {"aps", New Dictionary(Of String, Object) From {{"alert", message}, {"sound", sound}}}})
            Dim request As HttpWebRequest = CType(WebRequest.Create(Url), HttpWebRequest)
            request.Method = "POST"
            request.ContentType = "application/json; charset=utf-8"
            request.Timeout = Timeout
            request.Headers.Add("X-Api-Key", apiKey)
            Dim certificatePath As String = IO.Path.Combine(My.Application.Info.DirectoryPath, certificateFile)
            If IO.File.Exists(certificatePath) Then
                request.ClientCertificates.Add(New System.Security.Cryptography.X509Certificates.X509Certificate2(certificatePath, certificatePassword))
            End If
            Dim content As Byte() = Text.Encoding.UTF8.GetBytes(body)
            request.ContentLength = content.Length
            Using stream As IO.Stream = request.GetRequestStream()
                stream.Write(content, 0, content.Length)
            End Using
            Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
                Return response.StatusCode = HttpStatusCode.OK
            End Using
        End Function

    End Class

End Namespace
