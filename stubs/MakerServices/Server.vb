' Stands in for the maker's SOAP services (licence, apps, version, invoices, back office and its logs;
' remote services, not to be had here) on 127.0.0.1, at the addresses the till's settings name
' (http://127.0.0.1:8731/<Service>.asmx). A request is a SOAP 1.1 envelope whose body element names
' the operation. Licence, app, invoice and version operations are always refused with a SOAP fault:
' no licence is activated, fetched, moved, extended or changed, and no update token is refreshed.
' Log operations (the till's error and user logs) are appended to log.xml in the store folder and
' answered true. The PosPlus operations are answered by its PosPlus unit (PosPlusUnit.vb). Any other operation gets a
' fault saying the stand-in does not offer it. GET
' /download/<file> (the program's data files) serves that file from the store's download folder, 404
' when it is not there.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Xml

Public Class Server

    Private Const SoapNamespace As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Private Shared ReadOnly RefusedOperations As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "ActivateLicense", "GetLicense2", "ExtendLicense", "MoveLicense", "OpenLicense", "SetLicenseClosed",
        "ChangeLicenseType", "ChangeLicenseType2", "AddLicense", "UpdateLicense", "UpdateLicenseEmail",
        "AddApp", "DeleteApp", "SetAppEndDate", "Move", "UpdateEmail", "Disable", "Get2", "GetVersionInfo",
        "GetLatestVersion", "GetSoftwareVersion3", "GetSoftwareVersion4", "GetSoftwareVersion5", "GetSoftwareVersion6",
        "CheckIfCustomerHasOverduedInvoices", "CreateSubscriptionInvoice3", "SetPayment"}

    Private Shared ReadOnly LogOperations As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "LogUser", "LogUser2", "LogException", "Exception", "LogTerminalId", "Save", "Save2", "Add"}

    ''' <summary>The server-based PosPlus control unit that Service2011 offers.</summary>
    Public ReadOnly PosPlus As New PosPlusUnit

    Private ReadOnly myListener As New HttpListener
    Private ReadOnly myLogFile As String
    Private ReadOnly myDownloadFolder As String
    Private ReadOnly myLock As New Object
    Private myThread As Thread

    ''' <param name="baseUrl">For example http://127.0.0.1:8731/</param>
    Public Sub New(baseUrl As String, storeFolder As String)
        myListener.Prefixes.Add(baseUrl.TrimEnd("/"c) & "/")
        Directory.CreateDirectory(storeFolder)
        myLogFile = Path.Combine(storeFolder, "log.xml")
        myDownloadFolder = Path.Combine(storeFolder, "download")
    End Sub

    Public Sub Start()
        myListener.Start()
        myThread = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "MakerServices"}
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
                Reply(context, 500, Fault("soap:Server", ex.Message))
            End Try
        End While
    End Sub

    Private Sub Handle(context As HttpListenerContext)
        If context.Request.HttpMethod = "GET" AndAlso context.Request.Url.AbsolutePath.StartsWith("/download/") Then
            Dim file As String = Path.Combine(myDownloadFolder, Path.GetFileName(Uri.UnescapeDataString(context.Request.Url.AbsolutePath)))
            If IO.File.Exists(file) Then
                Dim bytes As Byte() = IO.File.ReadAllBytes(file)
                context.Response.ContentType = "application/octet-stream"
                context.Response.ContentLength64 = bytes.Length
                context.Response.OutputStream.Write(bytes, 0, bytes.Length)
                context.Response.OutputStream.Close()
            Else
                context.Response.StatusCode = 404
                context.Response.Close()
            End If
            Return
        End If
        If context.Request.HttpMethod <> "POST" Then
            Reply(context, 405, Fault("soap:Client", "A SOAP request is posted."))
            Return
        End If
        Dim body As String
        Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
            body = reader.ReadToEnd()
        End Using
        Dim operation As XmlElement = GetOperation(body)
        If operation Is Nothing Then
            Reply(context, 400, Fault("soap:Client", "No SOAP body element."))
            Return
        End If

        Dim name As String = operation.LocalName
        Dim service As String = Path.GetFileNameWithoutExtension(context.Request.Url.AbsolutePath)
        Console.WriteLine("{0} {1}.{2}", DateTime.Now.ToString("HH:mm:ss"), service, name)
        If RefusedOperations.Contains(name) Then
            Reply(context, 500, Fault("soap:Client", String.Format("{0} refused: this licence service does not grant licences.", name)))
        ElseIf LogOperations.Contains(name) Then
            SyncLock myLock
                File.AppendAllText(myLogFile, String.Format("<entry service=""{0}"" time=""{1:o}"">{2}</entry>{3}", service, DateTime.Now, operation.OuterXml, Environment.NewLine))
            End SyncLock
            Reply(context, 200, Envelope(String.Format("<{0}Response xmlns=""{1}""><{0}Result>true</{0}Result></{0}Response>", name, operation.NamespaceURI)))
        ElseIf name.StartsWith("PosPlus") Then
            Reply(context, 200, Envelope(PosPlus.Answer(operation)))
        Else
            Reply(context, 500, Fault("soap:Client", String.Format("{0} is not offered by this stand-in.", name)))
        End If
    End Sub

    Friend Shared Function GetOperation(body As String) As XmlElement
        Try
            Dim document As New XmlDocument
            document.LoadXml(body)
            Dim manager As New XmlNamespaceManager(document.NameTable)
            manager.AddNamespace("soap", SoapNamespace)
            Dim soapBody As XmlNode = document.SelectSingleNode("/soap:Envelope/soap:Body", manager)
            If soapBody Is Nothing Then Return Nothing
            For Each child As XmlNode In soapBody.ChildNodes
                If child.NodeType = XmlNodeType.Element Then Return CType(child, XmlElement)
            Next
            Return Nothing
        Catch ex As XmlException
            Return Nothing
        End Try
    End Function

    Private Shared Function Envelope(content As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""" & SoapNamespace & """><soap:Body>" & content & "</soap:Body></soap:Envelope>"
    End Function

    Private Shared Function Fault(code As String, message As String) As String
        Return Envelope("<soap:Fault><faultcode>" & code & "</faultcode><faultstring>" & SecurityElementEscape(message) & "</faultstring></soap:Fault>")
    End Function

    Private Shared Function SecurityElementEscape(text As String) As String
        Return System.Security.SecurityElement.Escape(text)
    End Function

    Private Shared Sub Reply(context As HttpListenerContext, status As Integer, xml As String)
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(xml)
        context.Response.StatusCode = status
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.OutputStream.Close()
    End Sub

End Class
