' Signs in to the receipt service over HTTP and uploads receipt XML, given either as a string or
' read from a file, by POST to the /receipt path. Every request is built by GetWebRequest, which
' attaches the one shared CookieContainer, so cookies set by the sign-in reply go out with later
' uploads from the same instance. Login hands the sign-in reply text to XmlParser to decide
' success. Uploads return 201 for Created, the server's status code when it answers with an error,
' and 0 for any other success status.
Imports System.Text
Imports System.IO
Imports System.Net
Public Class Connection

    ''' <summary>
    ''' Each request URL is this value with a path appended that starts with a slash, so a trailing
    ''' slash here would double it.
    ''' </summary>
    Private baseUrl As String = BelvoDex.Core.Tools.GetRegistryValue("BaseUrl", "https://www.sparakvittot.se/re-gateway", "Sparakvittot", "BelvoDex")
    Private user As String = "YOUR_USERNAME"
    Private password As String = "YOUR_PASSWORD"
    ''' <summary>
    ''' Shared by all requests from this instance, so cookies persist between sign-in and uploads.
    ''' </summary>
    Private cookieContainer As CookieContainer = New CookieContainer()

    ' Retreive a WebRequest to an address
    Private Function GetWebRequest(address As String) As WebRequest
        Try
            ' Create the web request  
            Dim client As WebRequest = WebRequest.Create(address)
            ' WebRequest.Create can return non-HTTP request types for other URI schemes; only HTTP
            ' requests can carry cookies.
            If TypeOf client Is HttpWebRequest Then
                TryCast(client, HttpWebRequest).CookieContainer = cookieContainer
            End If
            Return client
        Catch ex As Exception
            Throw New Exception("Error while trying to get a web request to Sparakvittot!", ex)
        End Try
    End Function

    ' Connect to Sparakvittot
    Public Function Connect() As Boolean
        Try
            Dim client As WebRequest = GetWebRequest(baseUrl & "/auth/apiSignIn?username=" & user & "&password=" & password)
            Return Login(client)
        Catch ex As Exception
            Throw New Exception("Error while trying to connect to Sparakvittot!", ex)
        End Try
    End Function

    ' Handels login to Sparakvittot
    Private Function Login(ByVal client As WebRequest) As Boolean
        Dim response As WebResponse = Nothing
        Try
            ' An error status such as 401 makes GetResponse throw WebException, so a refused
            ' sign-in surfaces as the wrapped exception rather than False.
            response = client.GetResponse()
            Dim reader As StreamReader = New StreamReader(response.GetResponseStream())
            Dim responseString As String = reader.ReadToEnd()
            If IsLoginSuccess(responseString) Then
                Return True
            End If
        Catch ex As Exception
            Throw New Exception("Error occurd while we tried to login to Sparakvittot!", ex)
        Finally
            If response IsNot Nothing Then
                response.Close()
            End If
        End Try
        ' Reached only when the reply was read but did not report success.
        Return False
    End Function

    ' Post Xml to Sparakvittot
    Public Function PostXml(xml As String) As Integer
        Try
            Dim request As HttpWebRequest = DirectCast(GetWebRequest(baseUrl & "/receipt"), HttpWebRequest)
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(xml)
            request.Method = "POST"
            ' ContentLength is the UTF-8 byte count, not the character count: a 10-character
            ' string with one "å" is 11 bytes.
            request.ContentLength = byteArray.Length
            request.ContentType = "text/xml; charset=UTF-8"

            ' The body must be written and its stream closed before GetResponse is called.
            Dim dataStream As Stream = (request.GetRequestStream())
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()

            Dim response As HttpWebResponse = Nothing
            Try
                response = (DirectCast(request.GetResponse(), HttpWebResponse))
            Catch ex As WebException
                ' Error statuses such as 400 come back as a WebException carrying the response. If
                ' no response exists, for example on a failed DNS lookup, ex.Response is Nothing
                ' and reading StatusCode throws, which the outer Catch wraps.
                Return (DirectCast(ex.Response, HttpWebResponse)).StatusCode
            End Try
            Try
                Console.WriteLine("Response status code: " + response.StatusCode.ToString())
                If (response.StatusCode = HttpStatusCode.Created) Then
                    Return HttpStatusCode.Created
                End If
                ' Any other success code, such as 200, is reported as 0 rather than its own
                ' number.
                Return 0
            Finally
                response.Close()
            End Try
        Catch ex As Exception
            Throw New Exception("Error while trying to send xml file to Sparakvittot!", ex)
        End Try
    End Function

    ' Put file to Sparakvittot
    Public Function PutFile(receiptFile As FileInfo) As Integer
        Try
            Dim request As HttpWebRequest = DirectCast(GetWebRequest(baseUrl & "/receipt"), HttpWebRequest)
            ' The file is read as text and re-encoded as UTF-8 so the body matches the declared
            ' charset.
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(File.ReadAllText(receiptFile.FullName))
            request.Method = "POST"
            request.ContentLength = byteArray.Length
            request.ContentType = "text/xml; charset=UTF-8"

            Dim dataStream As Stream = (request.GetRequestStream())
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()

            Dim response As HttpWebResponse = Nothing
            Try
                response = (DirectCast(request.GetResponse(), HttpWebResponse))
            Catch ex As WebException
                Return (DirectCast(ex.Response, HttpWebResponse)).StatusCode
            End Try
            Try
                Console.WriteLine("Response status code: " + response.StatusCode.ToString())
                If (response.StatusCode = HttpStatusCode.Created) Then
                    Return HttpStatusCode.Created
                End If
                Return 0
            Finally
                response.Close()
            End Try
        Catch ex As Exception
            Throw New Exception("Error while trying to send xml file to Sparakvittot!", ex)
        End Try
    End Function

    ' is login success?
    Private Function IsLoginSuccess(responseString As String) As Boolean
        Dim parser As New XmlParser
        Return parser.IsConnected(responseString)
    End Function

End Class
