' Stands for a Microsoft Dynamics NAV / Business Central server's SOAP web services (the host program
' that BelvoDex.Sync.Dynamics.NAV and BelvoDex.Sync.Dynamics.NAV.ShopItem talk to). It answers on 127.0.0.1 the page operations ReadMultiple, Create, Update
' and Delete, and the Post_Sales_Doc codeunit's PostSalesInvoice and PostSalesOrder, over
'   http://127.0.0.1:<port>/<instance>/WS/<company>/Page/<name>  and  .../Codeunit/<name>
' and the SystemService's Companies (http://127.0.0.1:<port>/<instance>/WS/SystemService): its company.
' Records live in NavStore (in memory, and in the data file when one is given).
'
' Start: NavServer.exe <port> [<data file>] [<user> <password>]
' The company is the data file's <NavData company="...">, else CRONUS Sverige AB.
' With a user and password every call must sign in with them (Basic); without, any sign-in passes.
' POST /_fault?page=<name>&op=<operation>&count=<n> with the message as body makes the next n calls
' of that operation on that page answer with that fault, as NAV does on a deadlock or a locked table.
Imports System.IO
Imports System.Net
Imports System.Text

Module Program

    Private ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Store As NavStore
    Private User As String
    Private Password As String

    Function Main(args() As String) As Integer
        If args.Length < 1 Then
            Console.Error.WriteLine("NavServer <port> [<data file>] [<user> <password>]")
            Return 1
        End If
        Store = New NavStore(If(args.Length > 1 AndAlso args(1).Length > 0, args(1), Nothing))
        If args.Length > 3 Then
            User = args(2)
            Password = args(3)
        End If
        Dim listener As New HttpListener()
        listener.Prefixes.Add($"http://127.0.0.1:{args(0)}/")
        listener.Start()
        Console.WriteLine($"NavServer listening on 127.0.0.1:{args(0)}")
        Do
            Dim context = listener.GetContext()
            Try
                Handle(context)
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString())
            End Try
        Loop
    End Function

    Private Sub Handle(context As HttpListenerContext)
        Dim request = context.Request
        Dim path = request.Url.AbsolutePath
        If path.StartsWith("/_fault", StringComparison.OrdinalIgnoreCase) Then
            Using reader As New StreamReader(request.InputStream, Encoding.UTF8)
                Store.AddFault(request.QueryString("page"), request.QueryString("op"), CInt(If(request.QueryString("count"), "1")), reader.ReadToEnd())
            End Using
            Send(context, 200, "text/plain", "ok")
            Return
        End If
        If Not SignedIn(request) Then
            context.Response.AddHeader("WWW-Authenticate", "Basic realm=""NAV""")
            Send(context, 401, "text/plain", "Unauthorized")
            Return
        End If

        ' /<instance>/WS/<company>/<Page|Codeunit>/<name>, or /<instance>/WS/SystemService
        Dim parts = path.Trim("/"c).Split("/"c)
        Dim ws = Array.FindIndex(parts, Function(p) p.Equals("WS", StringComparison.OrdinalIgnoreCase))
        Dim system = ws >= 0 AndAlso parts.Length = ws + 2 AndAlso parts(ws + 1).Equals("SystemService", StringComparison.OrdinalIgnoreCase)
        If request.HttpMethod <> "POST" OrElse ws < 0 OrElse (parts.Length <> ws + 4 AndAlso Not system) Then
            Send(context, 404, "text/plain", "Not found")
            Return
        End If
        Dim kind = If(system, "SystemService", parts(ws + 2))
        Dim name = If(system, "SystemService", Uri.UnescapeDataString(parts(ws + 3)))

        Dim body As XElement
        Using reader As New StreamReader(request.InputStream, Encoding.UTF8)
            body = XDocument.Parse(reader.ReadToEnd()).Root.Element(Soap + "Body").Elements().First()
        End Using
        Dim ns = body.Name.Namespace
        Dim op = body.Name.LocalName
        Try
            Dim fault = Store.TakeFault(name, op)
            If fault IsNot Nothing Then Throw New NavException(fault)
            Dim result As XElement
            If system Then
                If op <> "Companies" Then Throw New NavException($"The operation {op} is not supported on the system service.")
                result = New XElement(ns + "Companies_Result", New XElement(ns + "return_value", Store.Company))
            ElseIf kind.Equals("Codeunit", StringComparison.OrdinalIgnoreCase) Then
                result = Codeunit(name, op, body, ns)
            Else
                result = Page(name, op, body, ns)
            End If
            Send(context, 200, "text/xml; charset=utf-8", Envelope(result))
        Catch ex As NavException
            Send(context, 500, "text/xml; charset=utf-8", Envelope(New XElement(Soap + "Fault",
                New XElement("faultcode", "soap:Server"),
                New XElement("faultstring", New XAttribute(XNamespace.Xml + "lang", "en-US"), ex.Message),
                New XElement("detail", New XElement(XName.Get("string", "http://schemas.microsoft.com/2003/10/Serialization/"), ex.Message)))))
        End Try
    End Sub

    Private Function Page(name As String, op As String, body As XElement, ns As XNamespace) As XElement
        Dim result As New XElement(ns + (op & "_Result"))
        Select Case op
            Case "ReadMultiple"
                Dim filters = body.Elements(ns + "filter").Select(Function(f) New KeyValuePair(Of String, String)(
                                                                      CStr(f.Element(ns + "Field")), If(CStr(f.Element(ns + "Criteria")), "")))
                Dim size = CInt(If(CStr(body.Element(ns + "setSize")), "0"))
                ' The inner element is always written, so an empty page is an empty array for the client.
                result.Add(New XElement(ns + "ReadMultiple_Result",
                                        Store.ReadMultiple(name, filters.ToList(), CStr(body.Element(ns + "bookmarkKey")), size).Select(Function(r) ToXml(r, name, ns))))
            Case "Create", "Update"
                Dim record = body.Elements().First()
                Dim saved = If(op = "Create", Store.Create(name, ns.NamespaceName, record), Store.Update(name, record))
                result.Add(ToXml(saved, record.Name.LocalName, ns))
            Case "Delete"
                result.Add(New XElement(ns + "Delete_Result", Store.Delete(name, CStr(body.Element(ns + "Key")))))
            Case Else
                Throw New NavException($"The operation {op} is not supported on page {name}.")
        End Select
        Return result
    End Function

    Private Function Codeunit(name As String, op As String, body As XElement, ns As XNamespace) As XElement
        Dim kind As String
        Select Case op
            Case "PostSalesInvoice" : kind = "sales_invoice"
            Case "PostSalesOrder" : kind = "sales_order"
            Case Else : Throw New NavException($"The operation {op} is not supported on codeunit {name}.")
        End Select
        Dim number = CStr(body.Element(ns + "salesInvoiceNo"))
        Dim message As String = ""
        Dim posted = Store.Post(kind, number, message)
        Return New XElement(ns + (op & "_Result"),
                            New XElement(ns + "salesInvoiceNo", If(posted, number)),
                            New XElement(ns + "success", posted IsNot Nothing),
                            New XElement(ns + "errorMessage", message))
    End Function

    ''' <summary>A stored record as the page sends it: named elementName, every element in the page's namespace.</summary>
    Private Function ToXml(record As XElement, elementName As String, ns As XNamespace) As XElement
        Dim copy As New XElement(record)
        copy.Name = ns + elementName
        For Each e In copy.Descendants().ToList()
            e.Name = ns + e.Name.LocalName
        Next
        Return copy
    End Function

    Private Function Envelope(content As XElement) As String
        Return New XElement(Soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", Soap.NamespaceName),
                            New XElement(Soap + "Body", content)).ToString(SaveOptions.DisableFormatting)
    End Function

    Private Function SignedIn(request As HttpListenerRequest) As Boolean
        If User Is Nothing Then Return True
        Dim header = request.Headers("Authorization")
        If header Is Nothing OrElse Not header.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase) Then Return False
        Dim pair = Encoding.UTF8.GetString(Convert.FromBase64String(header.Substring(6).Trim()))
        Dim colon = pair.IndexOf(":"c)
        If colon < 0 Then Return False
        ' A domain given with the credential comes as DOMAIN\user.
        Dim name = pair.Substring(0, colon)
        name = name.Substring(name.LastIndexOf("\"c) + 1)
        Return name.Equals(User, StringComparison.OrdinalIgnoreCase) AndAlso pair.Substring(colon + 1) = Password
    End Function

    Private Sub Send(context As HttpListenerContext, status As Integer, contentType As String, text As String)
        Dim bytes = Encoding.UTF8.GetBytes(text)
        context.Response.StatusCode = status
        context.Response.ContentType = contentType
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

End Module

''' <summary>An error NAV reports to the caller as a SOAP fault.</summary>
Public Class NavException
    Inherits Exception
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class
