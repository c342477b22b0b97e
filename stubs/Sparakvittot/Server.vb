' Stands in for Sparakvittot, the digital-receipt service (a remote service, not to be had here), on
' 127.0.0.1. GET {base}/auth/apiSignIn?username=&password= signs an account in and sets a session
' cookie; POST {base}/receipt takes an ARTS receipt (XML) from a signed-in session and keeps it as a file
' named after its TransactionID in the store folder: 201 when stored, 409 when that receipt is already
' there, 400 when it is no ARTS receipt, 401 without a session.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Xml

Public Class Server

    Private Const ArtsNamespace As String = "http://www.nrf-arts.org/IXRetail/namespace"

    Private ReadOnly myListener As New HttpListener
    Private ReadOnly myBasePath As String
    Private ReadOnly myStore As String
    Private ReadOnly myUser As String
    Private ReadOnly myPassword As String
    Private ReadOnly mySessions As New HashSet(Of String)
    Private myThread As Thread

    ''' <param name="baseUrl">For example http://127.0.0.1:8099/re-gateway</param>
    Public Sub New(baseUrl As String, storeFolder As String, user As String, password As String)
        Dim prefix As String = baseUrl.TrimEnd("/"c) & "/"
        myBasePath = New Uri(prefix).AbsolutePath.TrimEnd("/"c)
        myListener.Prefixes.Add(prefix)
        myStore = storeFolder
        myUser = user
        myPassword = password
        Directory.CreateDirectory(myStore)
    End Sub

    Public Sub Start()
        myListener.Start()
        myThread = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "Sparakvittot"}
        myThread.Start()
    End Sub

    Public Sub [Stop]()
        myListener.Stop()
        myListener.Close()
    End Sub

    Private Sub Run()
        While myListener.IsListening
            Dim context As HttpListenerContext
            Try
                context = myListener.GetContext()
            Catch ex As Exception
                Return
            End Try
            Try
                Handle(context)
            Catch ex As Exception
                Reply(context, 500, ex.Message)
            End Try
        End While
    End Sub

    Private Shared Sub Reply(context As HttpListenerContext, status As Integer, body As String, Optional contentType As String = "text/plain; charset=UTF-8")
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
        context.Response.StatusCode = status
        context.Response.KeepAlive = False
        context.Response.ContentType = contentType
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    Private Sub Handle(context As HttpListenerContext)
        Dim request As HttpListenerRequest = context.Request
        Dim path As String = request.Url.AbsolutePath.TrimEnd("/"c)
        If request.HttpMethod = "GET" AndAlso path = myBasePath & "/auth/apiSignIn" Then
            SignIn(context)
        ElseIf request.HttpMethod = "POST" AndAlso path = myBasePath & "/receipt" Then
            StoreReceipt(context)
        Else
            Reply(context, 404, "Not found")
        End If
    End Sub

    Private Sub SignIn(context As HttpListenerContext)
        Dim user As String = context.Request.QueryString("username")
        Dim password As String = context.Request.QueryString("password")
        If String.IsNullOrEmpty(user) OrElse password Is Nothing Then
            Reply(context, 400, "username and password are required")
            Return
        End If
        Dim ok As Boolean = user = myUser AndAlso password = myPassword
        Dim token As String = ""
        If ok Then
            token = Guid.NewGuid().ToString("N")
            SyncLock mySessions
                mySessions.Add(token)
            End SyncLock
            context.Response.SetCookie(New Cookie("SESSION", token, "/"))
        End If
        Reply(context, 200, String.Format("<apiSignInResponse><connected>{0}</connected><token>{1}</token></apiSignInResponse>", If(ok, "true", "false"), token), "text/xml; charset=UTF-8")
    End Sub

    Private Sub StoreReceipt(context As HttpListenerContext)
        Dim session As Cookie = context.Request.Cookies("SESSION")
        Dim signedIn As Boolean
        SyncLock mySessions
            signedIn = session IsNot Nothing AndAlso mySessions.Contains(session.Value)
        End SyncLock
        If Not signedIn Then
            Reply(context, 401, "Sign in first")
            Return
        End If

        Dim xml As String
        Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
            xml = reader.ReadToEnd()
        End Using
        Dim document As New XmlDocument
        Dim names As XmlNamespaceManager
        Dim transactionId As String, account As String
        Try
            document.LoadXml(xml)
            names = New XmlNamespaceManager(document.NameTable)
            names.AddNamespace("a", ArtsNamespace)
            transactionId = document.SelectSingleNode("/a:Receipt/a:TransactionID", names)?.InnerText
            account = document.SelectSingleNode("/a:Receipt/a:Recipient/a:PartyID", names)?.InnerText
        Catch ex As XmlException
            Reply(context, 400, "Not well-formed: " & ex.Message)
            Return
        End Try
        If String.IsNullOrEmpty(transactionId) OrElse String.IsNullOrEmpty(account) Then
            Reply(context, 400, "An ARTS receipt with TransactionID and Recipient is required")
            Return
        End If

        Dim file As String = System.IO.Path.Combine(myStore, String.Join("_", transactionId.Split(System.IO.Path.GetInvalidFileNameChars())) & ".xml")
        SyncLock mySessions
            If IO.File.Exists(file) Then
                Reply(context, 409, "Receipt " & transactionId & " is already stored")
                Return
            End If
            IO.File.WriteAllText(file, xml, New UTF8Encoding(False))
        End SyncLock
        Reply(context, 201, transactionId)
    End Sub

End Class

Public Module Program

    ''' <summary>Sparakvittot.exe [base URL] [store folder] [user] [password]</summary>
    Public Sub Main(args As String())
        Dim baseUrl As String = If(args.Length > 0, args(0), "http://127.0.0.1:8099/re-gateway")
        Dim store As String = If(args.Length > 1, args(1), IO.Path.Combine(IO.Path.GetTempPath(), "sparakvittot-standin"))
        Dim user As String = If(args.Length > 2, args(2), "YOUR_USERNAME")
        Dim password As String = If(args.Length > 3, args(3), "YOUR_PASSWORD")
        Dim server As New Server(baseUrl, store, user, password)
        server.Start()
        Console.WriteLine("Sparakvittot stand-in at {0}, receipts in {1}", baseUrl, store)
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
