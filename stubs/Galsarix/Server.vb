' Stands in for the Galsarix newspaper sales service (a remote service, not to be had here) on 127.0.0.1, for the till's
' Galsarix client. POST oauth/token (grant_type=password with the account's username and password) answers a bearer
' token; with it, GET products, GET issues and GET sellers/rfid/<card> answer the records of products.json, issues.json
' and sellers.json in the data folder (a seller by its "rfid"), and POST sales keeps a sale in sales.json when its seller,
' office, products and issues are known (empty 200 answer), else 400 with the reason. No or an unknown token is 401.
' Usage: Galsarix.exe <port> <data folder> <username> <password>;
' point HKCU\Software\BelvoDex\Integration\Galsarix\BaseUrl at http://127.0.0.1:<port>/.
Imports System.Collections.Concurrent
Imports System.Net
Imports System.Text

Public Class Server
    Inherits HttpStandIn

    Private ReadOnly myUsername As String
    Private ReadOnly myPassword As String
    Private ReadOnly myTokens As New ConcurrentDictionary(Of String, Boolean)

    Public Sub New(port As Integer, folder As String, username As String, password As String)
        MyBase.New(port, folder)
        myUsername = username
        myPassword = password
    End Sub

    ''' <summary>The sales kept (sales.json).</summary>
    Public Function Sales() As List(Of Dictionary(Of String, Object))
        Return Load("sales")
    End Function

    Protected Overrides Function Answer(request As HttpListenerRequest, text As String, response As HttpListenerResponse) As Byte()
        Dim parts = request.Url.AbsolutePath.Trim("/"c).Split("/"c).Select(AddressOf Uri.UnescapeDataString).ToArray
        If request.HttpMethod = "POST" AndAlso String.Join("/", parts) = "oauth/token" Then Return Token(Web.HttpUtility.ParseQueryString(text), response)
        Dim auth As String = If(request.Headers("authorization"), "")
        If Not auth.StartsWith("bearer ", StringComparison.OrdinalIgnoreCase) OrElse Not myTokens.ContainsKey(auth.Substring(7).Trim) Then
            Return JsonAnswer(response, 401, New Dictionary(Of String, Object) From {{"message", "Authorization has been denied for this request."}})
        End If
        Select Case request.HttpMethod & " " & parts(0)
            Case "GET products", "GET issues"
                If parts.Length = 1 Then Return JsonAnswer(response, 200, Load(parts(0)))
            Case "GET sellers"
                If parts.Length = 3 AndAlso parts(1) = "rfid" Then
                    Dim seller = Load("sellers").FirstOrDefault(Function(s) CStr(Member(s, "rfid")) = parts(2))
                    If seller IsNot Nothing Then Return JsonAnswer(response, 200, seller)
                End If
            Case "POST sales"
                Return KeepSale(text, response)
        End Select
        response.StatusCode = 404
        Return New Byte() {}
    End Function

    Private Function Token(form As Specialized.NameValueCollection, response As HttpListenerResponse) As Byte()
        If form("grant_type") <> "password" OrElse form("username") <> myUsername OrElse form("password") <> myPassword Then
            Return JsonAnswer(response, 400, New Dictionary(Of String, Object) From {{"error", "invalid_grant"}})
        End If
        Dim accessToken As String = Guid.NewGuid.ToString("N")
        myTokens(accessToken) = True
        Return JsonAnswer(response, 200, New Dictionary(Of String, Object) From {{"access_token", accessToken}, {"token_type", "bearer"}, {"expires", 86400}})
    End Function

    Private Function KeepSale(text As String, response As HttpListenerResponse) As Byte()
        Dim sale = json.Deserialize(Of Dictionary(Of String, Object))(text)
        Dim seller = Load("sellers").FirstOrDefault(Function(s) CStr(Member(s, "id")) = CStr(Member(sale, "sellerId")))
        Dim reason As String = Nothing
        If seller Is Nothing Then
            reason = "Unknown seller"
        ElseIf CStr(Member(seller, "officeId")) <> CStr(Member(sale, "officeId")) Then
            reason = "The seller is not of this office"
        ElseIf Not Known(sale, "products", "productId", "products") OrElse Not Known(sale, "issues", "issueId", "issues") Then
            reason = "Unknown product or issue"
        End If
        If reason IsNot Nothing Then
            response.StatusCode = 400
            Return Encoding.UTF8.GetBytes(reason)
        End If
        Dim sales = Load("sales")
        sales.Add(sale)
        Save("sales", sales)
        Return New Byte() {}
    End Function

    ''' <summary>Every line of the sale's list names a record of the resource, with a quantity above zero.</summary>
    Private Function Known(sale As Dictionary(Of String, Object), list As String, key As String, resource As String) As Boolean
        Dim ids = Load(resource).Select(Function(r) CStr(Member(r, "id"))).ToList
        Dim lines = TryCast(Member(sale, list), ArrayList)
        If lines Is Nothing Then Return True
        Return lines.Cast(Of Object).All(Function(l) ids.Contains(CStr(Member(l, key))) AndAlso CDec(Member(l, "quantity")) > 0)
    End Function
End Class

Public Module Program
    Public Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8734)
        Dim folder As String = If(args.Length > 1, args(1), IO.Path.Combine(Environment.CurrentDirectory, "galsarix"))
        HttpStandIn.Run(New Server(port, folder, If(args.Length > 2, args(2), "kiosk"), If(args.Length > 3, args(3), "hemligt")), "Galsarix", $"http://127.0.0.1:{port}/")
    End Sub
End Module
