' What the HTTP stand-ins in stubs/ share (linked into each one's project): a listener on 127.0.0.1:<port> that hands
' each request, one at a time and with its body read as text, to the stand-in's Answer and writes back the bytes it gives;
' and the Main that starts a stand-in from its command line and keeps it running.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web.Script.Serialization

Public MustInherit Class HttpStandIn
    Private ReadOnly listener As New HttpListener
    Private ReadOnly lock As New Object
    Protected ReadOnly folder As String
    Protected ReadOnly json As New JavaScriptSerializer With {.MaxJsonLength = Integer.MaxValue}

    Protected Sub New(port As Integer, folder As String)
        Me.folder = folder
        listener.Prefixes.Add($"http://127.0.0.1:{port}/")
    End Sub

    Public Sub Start()
        Directory.CreateDirectory(folder)
        listener.Start()
        listener.BeginGetContext(AddressOf OnRequest, Nothing)
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    ''' <summary>The answer to a request: sets the response's status and content type and gives its body.</summary>
    Protected MustOverride Function Answer(request As HttpListenerRequest, text As String, response As HttpListenerResponse) As Byte()

    ''' <summary>A JSON body with its status.</summary>
    Protected Function JsonAnswer(response As HttpListenerResponse, status As Integer, body As Object) As Byte()
        response.StatusCode = status
        response.ContentType = "application/json"
        Return Encoding.UTF8.GetBytes(json.Serialize(body))
    End Function

    Private Sub OnRequest(result As IAsyncResult)
        Dim context As HttpListenerContext
        Try
            context = listener.EndGetContext(result)
            listener.BeginGetContext(AddressOf OnRequest, Nothing)
        Catch
            Return ' stopped
        End Try
        Dim text As String
        Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
            text = reader.ReadToEnd()
        End Using
        Dim bytes As Byte()
        SyncLock lock
            bytes = Answer(context.Request, text, context.Response)
        End SyncLock
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    ''' <summary>Starts the stand-in made from the command line's arguments and keeps the process running.</summary>
    Public Shared Sub Run(server As HttpStandIn, name As String, port As Integer)
        server.Start()
        Console.WriteLine("{0} stand-in on http://127.0.0.1:{1}/", name, port)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Class
