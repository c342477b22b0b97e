' Stand-in for the Visma.net Financials REST service (integration.visma.net/API/controller/api/v1),
' a remote service that is not reached from here. It answers, on 127.0.0.1, the calls that
' BelvoDex.Sync.VismaNET.Api makes: GET account, customer, inventory[/no], vat, salesorder/no and
' subaccount/no, and POST of a document. Every call must carry "Authorization: Bearer <token>" and
' "ipp-company-id: <company>" as given at start. The data lives in a folder, one JSON array per
' resource (account.json, customer.json, ...). A posted sales order is stored in the form a GET
' returns it, with a new order number; other posted documents are stored as posted.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web.Script.Serialization

Public Class Server
    Inherits HttpStandIn

    ''' <summary>The member that a single record is fetched by, per resource.</summary>
    Private Shared ReadOnly Keys As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"account", "accountCD"}, {"customer", "number"}, {"inventory", "inventoryNumber"},
        {"vat", "vatId"}, {"salesorder", "orderNo"}, {"subaccount", "subaccountNumber"}}

    Private ReadOnly token As String
    Private ReadOnly companyId As String

    Public Sub New(port As Integer, folder As String, token As String, companyId As String)
        MyBase.New(port, folder)
        Me.token = token
        Me.companyId = companyId
    End Sub

    Protected Overrides Function Answer(request As HttpListenerRequest, text As String, response As HttpListenerResponse) As Byte()
        Dim status As Integer = 200, body As String = ""
        Try
            Handle(request, text, status, body, response)
        Catch ex As Exception
            status = 400
            body = json.Serialize(New Dictionary(Of String, Object) From {{"message", ex.Message}})
        End Try
        response.StatusCode = status
        response.ContentType = "application/json"
        Return Encoding.UTF8.GetBytes(body)
    End Function

    Private Sub Handle(request As HttpListenerRequest, text As String, ByRef status As Integer, ByRef body As String, response As HttpListenerResponse)
        If request.Headers("Authorization") <> "Bearer " & token Then
            status = 401 : body = "{""message"":""Authorization has been denied for this request.""}" : Return
        End If
        If request.Headers("ipp-company-id") <> companyId Then
            status = 403 : body = "{""message"":""Unknown company.""}" : Return
        End If
        Dim path = request.Url.AbsolutePath
        Dim at = path.IndexOf("/api/v1/", StringComparison.OrdinalIgnoreCase)
        Dim parts = If(at >= 0, path.Substring(at + 8), path.TrimStart("/"c)).Split({"/"c}, StringSplitOptions.RemoveEmptyEntries).Select(AddressOf Uri.UnescapeDataString).ToArray
        If parts.Length = 0 Then status = 404 : Return
        Dim resource = parts(0).ToLowerInvariant
        Dim records = Load(resource)

        If request.HttpMethod = "POST" Then
            Dim posted = json.Deserialize(Of Dictionary(Of String, Object))(text)
            Dim number = (records.Count + 1).ToString("000000")
            records.Add(If(resource = "salesorder", SalesOrder(posted, number), posted))
            Save(resource, records)
            status = 201
            response.AddHeader("Location", $"{request.Url.GetLeftPart(UriPartial.Authority)}{path}/{number}")
            Return
        End If

        If parts.Length = 1 Then
            body = json.Serialize(records)
            Return
        End If
        Dim key As String = Nothing
        Dim found = If(Keys.TryGetValue(resource, key), records.FirstOrDefault(Function(r) String.Equals(CStr(Member(r, key)), parts(1), StringComparison.OrdinalIgnoreCase)), Nothing)
        If found Is Nothing Then
            status = 404 : body = "{""message"":""Not found.""}"
        Else
            body = json.Serialize(found)
        End If
    End Sub

    ''' <summary>Turns a posted order ({"Value": ...} members) into the order as the service returns it.</summary>
    Private Function SalesOrder(posted As Dictionary(Of String, Object), number As String) As Dictionary(Of String, Object)
        Dim customerNumber = CStr(Member(Member(posted, "Customer"), "Value"))
        Dim customer = Load("customer").FirstOrDefault(Function(c) CStr(Member(c, "number")) = customerNumber)
        If customer Is Nothing Then Throw New Exception($"Customer '{customerNumber}' does not exist.")
        Dim items = Load("inventory")
        Dim lines As New List(Of Object)
        For Each line As Dictionary(Of String, Object) In If(CType(Member(posted, "Lines"), ArrayList), New ArrayList)
            Dim itemNumber = CStr(Member(Member(line, "InventoryNumber"), "Value"))
            Dim item = items.FirstOrDefault(Function(i) CStr(Member(i, "inventoryNumber")) = itemNumber)
            If item Is Nothing Then Throw New Exception($"Inventory item '{itemNumber}' does not exist.")
            lines.Add(New Dictionary(Of String, Object) From {
                {"Inventory", New Dictionary(Of String, Object) From {{"number", itemNumber}, {"description", Member(item, "description")}}},
                {"Quantity", If(Member(Member(line, "Quantity"), "Value"), 0)},
                {"UnitPrice", If(Member(Member(line, "UnitPrice"), "Value"), Member(item, "defaultPrice"))},
                {"DiscountPercent", If(Member(Member(line, "DiscountPercent"), "Value"), 0)}})
        Next
        Return New Dictionary(Of String, Object) From {
            {"orderNo", number}, {"status", "Open"}, {"hold", If(Member(Member(posted, "Hold"), "Value"), False)},
            {"customer", New Dictionary(Of String, Object) From {{"internalId", Member(customer, "internalId")}, {"number", customerNumber}, {"name", Member(customer, "name")}}},
            {"Lines", lines}}
    End Function


End Class

Public Module Program
    ''' <summary>VismaNET.exe port folder token companyId: serves until Enter is pressed or the process ends.</summary>
    Public Sub Main(args As String())
        If args.Length < 4 Then
            Console.Error.WriteLine("VismaNET.exe <port> <data folder> <token> <company id>")
            Environment.Exit(2)
        End If
        Dim server As New Server(CInt(args(0)), args(1), args(2), args(3))
        server.Start()
        Console.WriteLine($"Visma.net stand-in on http://127.0.0.1:{args(0)}/API/controller/api/v1/")
        If Console.ReadLine() Is Nothing Then Threading.Thread.Sleep(Threading.Timeout.Infinite)
        server.Stop()
    End Sub
End Module
