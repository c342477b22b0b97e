' What the HTTP stand-ins in stubs/ share (linked into each one's project): a listener on a 127.0.0.1 address that serves
' one request at a time, by default handing its body, read as text, to the stand-in's Answer and writing back the bytes it
' gives; the replies; records kept as JSON arrays in its folder; and the Main that starts a stand-in from its command line and keeps it running.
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
        Me.New($"http://127.0.0.1:{port}/", folder)
    End Sub

    ''' <param name="baseUrl">The address served, for example http://127.0.0.1:8733/api/v1/.</param>
    Protected Sub New(baseUrl As String, Optional folder As String = Nothing)
        Me.folder = folder
        listener.Prefixes.Add(baseUrl.TrimEnd("/"c) & "/")
    End Sub

    Public Sub Start()
        If folder IsNot Nothing Then Directory.CreateDirectory(folder)
        listener.Start()
        listener.BeginGetContext(AddressOf OnRequest, Nothing)
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    ''' <summary>The answer to a request: sets the response's status and content type and gives its body.</summary>
    Protected Overridable Function Answer(request As HttpListenerRequest, text As String, response As HttpListenerResponse) As Byte()
        response.StatusCode = 404
        Return New Byte() {}
    End Function

    ''' <summary>Serves one request; by default through Answer.</summary>
    Protected Overridable Sub Serve(context As HttpListenerContext)
        Dim text As String
        Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
            text = reader.ReadToEnd()
        End Using
        Write(context.Response, Answer(context.Request, text, context.Response))
    End Sub

    ''' <summary>A reply of the status and content type given.</summary>
    Protected Shared Sub Reply(context As HttpListenerContext, status As Integer, contentType As String, text As String)
        context.Response.StatusCode = status
        context.Response.ContentType = contentType
        Write(context.Response, Encoding.UTF8.GetBytes(text))
    End Sub

    ''' <summary>A JSON reply.</summary>
    Protected Sub Reply(context As HttpListenerContext, status As Integer, body As Object)
        Reply(context, status, "application/json", json.Serialize(body))
    End Sub

    Private Shared Sub Write(response As HttpListenerResponse, bytes As Byte())
        response.ContentLength64 = bytes.Length
        response.OutputStream.Write(bytes, 0, bytes.Length)
        response.Close()
    End Sub

    ''' <summary>A JSON body with its status.</summary>
    Protected Function JsonAnswer(response As HttpListenerResponse, status As Integer, body As Object) As Byte()
        response.StatusCode = status
        response.ContentType = "application/json"
        Return Encoding.UTF8.GetBytes(json.Serialize(body))
    End Function

    ''' <summary>A member of a JSON record (a dictionary); Nothing when it has none.</summary>
    Protected Shared Function Member(record As Object, name As String) As Object
        Dim d = TryCast(record, Dictionary(Of String, Object))
        Dim value As Object = Nothing
        If d IsNot Nothing Then d.TryGetValue(name, value)
        Return value
    End Function

    ''' <summary>The records of a resource: the JSON array in &lt;folder&gt;\&lt;resource&gt;.json, empty when there is none.</summary>
    Protected Function Load(resource As String) As List(Of Dictionary(Of String, Object))
        Dim file = Path.Combine(folder, resource.ToLowerInvariant & ".json")
        If Not IO.File.Exists(file) Then Return New List(Of Dictionary(Of String, Object))
        Return json.Deserialize(Of List(Of Dictionary(Of String, Object)))(IO.File.ReadAllText(file, Encoding.UTF8))
    End Function

    Protected Sub Save(resource As String, records As List(Of Dictionary(Of String, Object)))
        IO.File.WriteAllText(Path.Combine(folder, resource.ToLowerInvariant & ".json"), json.Serialize(records), Encoding.UTF8)
    End Sub

    Private Sub OnRequest(result As IAsyncResult)
        Dim context As HttpListenerContext
        Try
            context = listener.EndGetContext(result)
            listener.BeginGetContext(AddressOf OnRequest, Nothing)
        Catch
            Return ' stopped
        End Try
        SyncLock lock
            Serve(context)
        End SyncLock
    End Sub

    ''' <summary>Starts the stand-in made from the command line's arguments and keeps the process running.</summary>
    Public Shared Sub Run(server As HttpStandIn, name As String, address As String)
        server.Start()
        Console.WriteLine("{0} stand-in on {1}", name, address)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Class
