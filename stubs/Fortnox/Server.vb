' Stands in for the Fortnox REST API (a remote service, not to be had here) on 127.0.0.1, for BelvoDex Sync Center's
' Fortnox client.
' - GET / with the headers Authorization-Code (the code given at start, good once) and Client-Secret answers
'   {"Authorization":{"AccessToken":...}}; any other code is refused.
' - Every other call needs the header Access-Token: the token given at start or one handed out since. The data are one
'   JSON array per resource in the data folder (customers.json, articles.json, accounts.json, costcenters.json,
'   voucherseries.json, predefinedaccounts.json, ...). GET <resource>?limit=&page= lists a page of it as
'   {"MetaInformation":{"@TotalResources","@TotalPages","@CurrentPage"},"<Resources>":[...]} (filter=active leaves out
'   records whose Active is false); GET <resource>/<key> gives {"<Resource>":{...}}; PUT <resource>/<key> changes the
'   members sent; POST <resource> keeps a new record under the next number (a voucher only when its rows balance and
'   its accounts exist). Errors answer {"ErrorInformation":{"Error":1,"Message":...,"Code":...}} (codes are the
'   stand-in's own).
' Usage: Fortnox.exe <port> <data folder> <authorization code> <access token>; point
' HKCU\Software\BelvoDex\Integration\Fortnox\Connection\BaseUrl at http://127.0.0.1:<port>/3/.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web.Script.Serialization

Public Class Server
    Inherits HttpStandIn
    ''' <summary>Per resource: the member a record is found by, its name in one record's answer and in a list's.</summary>
    Private Shared ReadOnly Resources As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase) From {
        {"customers", {"CustomerNumber", "Customer", "Customers"}}, {"articles", {"ArticleNumber", "Article", "Articles"}},
        {"accounts", {"Number", "Account", "Accounts"}}, {"costcenters", {"Code", "CostCenter", "CostCenters"}},
        {"voucherseries", {"Code", "VoucherSeries", "VoucherSeriesCollection"}},
        {"predefinedaccounts", {"Name", "PreDefinedAccount", "PreDefinedAccounts"}},
        {"vouchers", {"VoucherNumber", "Voucher", "Vouchers"}}, {"orders", {"DocumentNumber", "Order", "Orders"}},
        {"invoices", {"DocumentNumber", "Invoice", "Invoices"}}, {"invoicepayments", {"Number", "InvoicePayment", "InvoicePayments"}}}

    Private authorizationCode As String
    Private ReadOnly accessTokens As New HashSet(Of String)

    Public Sub New(port As Integer, folder As String, authorizationCode As String, accessToken As String)
        MyBase.New(port, folder)
        Me.authorizationCode = authorizationCode
        accessTokens.Add(accessToken)
    End Sub

    Protected Overrides Function Answer(request As HttpListenerRequest, text As String, response As HttpListenerResponse) As Byte()
        Dim status As Integer = 200, body As Object
        Try
            body = Handle(request, text, status)
        Catch ex As Exception
            status = 400
            body = Failure(2000000, ex.Message)
        End Try
        Return JsonAnswer(response, status, body)
    End Function

    Private Function Handle(request As HttpListenerRequest, text As String, ByRef status As Integer) As Object
        ' The path is read raw: an encoded slash ("%2f") stays inside an article number.
        Dim raw = request.RawUrl.Split("?"c)(0).Trim("/"c).Split("/"c).Select(Function(p) Web.HttpUtility.UrlDecode(p)).ToList
        If raw.Count > 0 AndAlso raw(0) = "3" Then raw.RemoveAt(0)
        If raw.Count = 0 Then
            If request.Headers("Authorization-Code") Is Nothing OrElse request.Headers("Authorization-Code") <> authorizationCode OrElse String.IsNullOrEmpty(request.Headers("Client-Secret")) Then
                status = 400 : Return Failure(2000663, "Invalid authorization code")
            End If
            authorizationCode = Nothing
            Dim token = Guid.NewGuid.ToString
            accessTokens.Add(token)
            Return New Dictionary(Of String, Object) From {{"Authorization", New Dictionary(Of String, Object) From {{"AccessToken", token}}}}
        End If
        If Not accessTokens.Contains(If(request.Headers("Access-Token"), "")) Then status = 401 : Return Failure(2000311, "Invalid access token")
        Dim names As String() = Nothing
        If Not Resources.TryGetValue(raw(0), names) Then status = 404 : Return Failure(2000428, "Unknown resource " & raw(0))
        Dim records = Load(raw(0))
        Dim found = If(raw.Count > 1, records.FirstOrDefault(Function(r) String.Equals(CStr(Member(r, names(0))), raw(1), StringComparison.OrdinalIgnoreCase)), Nothing)
        Select Case request.HttpMethod
            Case "GET"
                If raw.Count > 1 Then
                    If found Is Nothing Then status = 404 : Return Failure(2000428, raw(1) & " not found in " & raw(0))
                    Return New Dictionary(Of String, Object) From {{names(1), found}}
                End If
                If request.QueryString("filter") = "active" Then records = records.Where(Function(r) Member(r, "Active") Is Nothing OrElse CBool(Member(r, "Active"))).ToList
                Dim limit = CInt(If(request.QueryString("limit"), "100")), page = CInt(If(request.QueryString("page"), "1"))
                Dim pages = Math.Max(1, CInt(Math.Ceiling(records.Count / limit)))
                Return New Dictionary(Of String, Object) From {
                    {"MetaInformation", New Dictionary(Of String, Object) From {{"@TotalResources", records.Count}, {"@TotalPages", pages}, {"@CurrentPage", page}}},
                    {names(2), records.Skip((page - 1) * limit).Take(limit).ToList}}
            Case "PUT"
                If found Is Nothing Then status = 404 : Return Failure(2000428, "not found in " & raw(0))
                For Each pair In CType(json.Deserialize(Of Dictionary(Of String, Object))(text)(names(1)), Dictionary(Of String, Object))
                    If pair.Key <> names(0) Then found(pair.Key) = pair.Value
                Next
                Save(raw(0), records)
                Return New Dictionary(Of String, Object) From {{names(1), found}}
            Case "POST"
                Dim posted = CType(json.Deserialize(Of Dictionary(Of String, Object))(text)(names(1)), Dictionary(Of String, Object))
                If raw(0) = "vouchers" Then CheckVoucher(posted)
                If Member(posted, names(0)) Is Nothing OrElse CStr(Member(posted, names(0))) = "" Then posted(names(0)) = (records.Count + 1).ToString
                If records.Any(Function(r) CStr(Member(r, names(0))) = CStr(posted(names(0)))) Then Throw New Exception(CStr(posted(names(0))) & " is already in use")
                records.Add(posted)
                Save(raw(0), records)
                status = 201
                Return New Dictionary(Of String, Object) From {{names(1), posted}}
        End Select
        status = 405
        Return Failure(2000000, request.HttpMethod & " is not supported")
    End Function

    Private Sub CheckVoucher(voucher As Dictionary(Of String, Object))
        Dim rows = CType(If(Member(voucher, "VoucherRows"), New ArrayList), ArrayList).Cast(Of Dictionary(Of String, Object)).ToList
        If rows.Count = 0 Then Throw New Exception("A voucher needs rows")
        Dim accounts = Load("accounts")
        For Each row In rows
            If Not accounts.Any(Function(a) CStr(Member(a, "Number")) = CStr(Member(row, "Account"))) Then Throw New Exception("Account " & CStr(Member(row, "Account")) & " does not exist")
        Next
        Dim amount = Function(row As Dictionary(Of String, Object), side As String) Decimal.Parse(CStr(If(Member(row, side), "0")), Globalization.CultureInfo.InvariantCulture)
        If rows.Sum(Function(r) amount(r, "Debit")) <> rows.Sum(Function(r) amount(r, "Credit")) Then Throw New Exception("The voucher is not balanced")
    End Sub

    Private Shared Function Failure(code As Integer, message As String) As Object
        Return New Dictionary(Of String, Object) From {{"ErrorInformation", New Dictionary(Of String, Object) From {{"Error", 1}, {"Message", message}, {"Code", code}}}}
    End Function

End Class

Public Module Program
    Public Sub Main(args As String())
        If args.Length < 4 Then Console.WriteLine("Usage: Fortnox.exe <port> <data folder> <authorization code> <access token>") : Return
        HttpStandIn.Run(New Server(CInt(args(0)), args(1), args(2), args(3)), "Fortnox", $"http://127.0.0.1:{args(0)}/3/")
    End Sub
End Module
