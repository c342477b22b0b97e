' Stands in for Visma eEkonomi (eAccounting), its REST API and its identity server's token endpoint (a remote service,
' not to be had here), on 127.0.0.1, for BelvoDex Sync Center's Visma_eAccounting client.
' - POST .../token with grant_type=refresh_token: a refresh token that is the current one gets a new access and refresh
'   token (the old refresh token is spent); any other is refused with 400 invalid_grant.
' - /v1/... and /v2/... need "Authorization: Bearer <access token>" (the one given at start or one handed out since).
'   The data are one JSON array per resource in the data folder (fiscalyears.json, accounts.json, articles.json,
'   articleaccountcodings.json, ...). GET <resource> lists it in the form the client reads (a plain array at v1 for
'   PlainAtV1, else {Meta, Data}; "$filter=Field eq 'value'" filters), GET <resource>/<Id or Number> gives one record,
'   GET accounts/<fiscal year id> the chart of accounts of a fiscal year that exists. POST vouchers keeps a voucher
'   whose rows balance and whose accounts are in the chart, numbered A1, A2, ...; another POST keeps what is
'   posted. PUT <resource>/<Id> changes that record.
' Usage: VismaEEkonomi.exe <port> <data folder> <access token> <refresh token>; point
' HKCU\Software\BelvoDex\Integration\Visma eEkonomi\Connection BaseUrl at http://127.0.0.1:<port>/v1/ (or v2) and
' TokenUrl at http://127.0.0.1:<port>/connect/token.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web.Script.Serialization

Public Class Server
    Inherits HttpStandIn
    ' The lists the client reads as a plain array at v1; it reads the others (bankaccounts, costcenters, customerinvoices,
    ' customerledgeritems, vouchers) as {Meta, Data} there too.
    Private Shared ReadOnly PlainAtV1 As String() = {"fiscalyears", "accounts", "articles", "articleaccountcodings", "customerlistitems", "customers"}
    Private ReadOnly accessTokens As New HashSet(Of String)
    Private refreshToken As String

    Public Sub New(port As Integer, folder As String, accessToken As String, refreshToken As String)
        MyBase.New(port, folder)
        accessTokens.Add(accessToken)
        Me.refreshToken = refreshToken
    End Sub

    Protected Overrides Function Answer(request As HttpListenerRequest, text As String, response As HttpListenerResponse) As Byte()
        Dim status As Integer = 200, body As Object
        Try
            body = Handle(request, text, status)
        Catch ex As Exception
            status = 400
            body = Failure(4000, ex.Message)
        End Try
        Return JsonAnswer(response, status, body)
    End Function

    Private Function Handle(request As HttpListenerRequest, text As String, ByRef status As Integer) As Object
        Dim parts = request.Url.AbsolutePath.Trim("/"c).Split("/"c).Select(AddressOf Uri.UnescapeDataString).ToList
        If parts.Last = "token" AndAlso request.HttpMethod = "POST" Then Return Token(Web.HttpUtility.ParseQueryString(text), request, status)
        If Not accessTokens.Contains(If(request.Headers("Authorization"), "").Replace("Bearer ", "")) Then
            status = 401 : Return Failure(4001, "Authorization has been denied for this request.")
        End If
        Dim version = parts(0)
        parts.RemoveAt(0)
        If parts.Count = 0 Then status = 404 : Return Failure(4004, "Not found")
        Dim resource = parts(0).ToLowerInvariant
        Dim records = Load(resource)
        Select Case request.HttpMethod
            Case "GET"
                If resource = "accounts" AndAlso parts.Count = 2 Then
                    If Find(Load("fiscalyears"), parts(1)) Is Nothing Then status = 404 : Return Failure(4004, "Fiscal year not found")
                    parts.RemoveAt(1)
                End If
                If parts.Count = 1 Then
                    Dim filter = If(request.QueryString("$filter"), "").Split({" eq "}, StringSplitOptions.None)
                    If filter.Length = 2 Then records = records.Where(Function(r) String.Equals(CStr(Member(r, filter(0))), filter(1).Trim("'"c), StringComparison.OrdinalIgnoreCase)).ToList
                    If (If(request.QueryString("$page"), "1")) <> "1" Then records.Clear()
                    If version = "v1" AndAlso PlainAtV1.Contains(resource) Then Return records
                    Return New Dictionary(Of String, Object) From {
                        {"Meta", New Dictionary(Of String, Object) From {{"CurrentPage", 1}, {"PageSize", 1000}, {"TotalNumberOfPages", 1}, {"TotalNumberOfResults", records.Count}}},
                        {"Data", records}}
                End If
                Dim found = Find(records, parts(1))
                If found Is Nothing Then status = 404 : Return Failure(4004, resource & " " & parts(1) & " not found")
                Return found
            Case "POST"
                Dim posted = json.Deserialize(Of Dictionary(Of String, Object))(text)
                If resource = "vouchers" Then CheckVoucher(posted)
                If parts.Count > 1 Then resource = String.Join("_", parts) : records = Load(resource)
                If Not posted.ContainsKey("Id") Then posted("Id") = Guid.NewGuid.ToString
                If resource = "vouchers" Then posted("NumberAndNumberSeries") = "A" & (records.Count + 1)
                records.Add(posted)
                Save(resource, records)
                status = 201
                Return posted
            Case "PUT"
                Dim found = If(parts.Count = 2, Find(records, parts(1)), Nothing)
                If found Is Nothing Then status = 404 : Return Failure(4004, resource & " not found")
                For Each pair In json.Deserialize(Of Dictionary(Of String, Object))(text)
                    If pair.Key <> "Id" Then found(pair.Key) = pair.Value
                Next
                Save(resource, records)
                Return found
        End Select
        status = 405
        Return Failure(4005, request.HttpMethod & " is not supported")
    End Function

    Private Function Token(form As Specialized.NameValueCollection, request As HttpListenerRequest, ByRef status As Integer) As Object
        If form("grant_type") <> "refresh_token" OrElse form("refresh_token") <> refreshToken OrElse Not If(request.Headers("Authorization"), "").StartsWith("Basic ") Then
            status = 400 : Return New Dictionary(Of String, Object) From {{"error", "invalid_grant"}}
        End If
        Dim access = Guid.NewGuid.ToString("N")
        accessTokens.Add(access)
        refreshToken = Guid.NewGuid.ToString("N")
        Return New Dictionary(Of String, Object) From {{"access_token", access}, {"refresh_token", refreshToken}, {"expires_in", 3600}, {"token_type", "Bearer"}}
    End Function

    ''' <summary>A voucher must have rows, debit and credit must balance, and every account must be in the chart.</summary>
    Private Sub CheckVoucher(voucher As Dictionary(Of String, Object))
        Dim rows = CType(If(Member(voucher, "Rows"), New ArrayList), ArrayList).Cast(Of Dictionary(Of String, Object)).ToList
        If rows.Count = 0 Then Throw New Exception("A voucher needs rows")
        Dim accounts = Load("accounts")
        For Each row In rows
            If Find(accounts, CStr(Member(row, "AccountNumber"))) Is Nothing Then Throw New Exception("Account " & CStr(Member(row, "AccountNumber")) & " does not exist")
        Next
        If rows.Sum(Function(r) CDec(If(Member(r, "DebitAmount"), 0))) <> rows.Sum(Function(r) CDec(If(Member(r, "CreditAmount"), 0))) Then Throw New Exception("The voucher is not balanced")
    End Sub

    Private Shared Function Failure(code As Integer, message As String) As Object
        Return New Dictionary(Of String, Object) From {{"ErrorCode", code}, {"DeveloperErrorMessage", message}, {"ErrorId", Guid.NewGuid.ToString}}
    End Function

    Private Shared Function Find(records As List(Of Dictionary(Of String, Object)), key As String) As Dictionary(Of String, Object)
        Return records.FirstOrDefault(Function(r) String.Equals(CStr(Member(r, "Id")), key, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(CStr(Member(r, "Number")), key, StringComparison.OrdinalIgnoreCase))
    End Function

End Class

Public Module Program
    Public Sub Main(args As String())
        If args.Length < 4 Then Console.WriteLine("Usage: VismaEEkonomi.exe <port> <data folder> <access token> <refresh token>") : Return
        HttpStandIn.Run(New Server(CInt(args(0)), args(1), args(2), args(3)), "Visma eEkonomi", $"http://127.0.0.1:{args(0)}/v1/ (token: /connect/token)")
    End Sub
End Module
