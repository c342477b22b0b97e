' Stands in for Svea Ekonomi's in-store payment API (webpayinstoreapi, a remote service, not to be had here) on
' 127.0.0.1. POST <base>orders takes an order (Basic authorization, merchantOrderNumber, mobilePhoneNumber, orderItems)
' and sends the customer the payment link: 201 with orderStatus Active, 400 when a field is wrong, 409 when the number
' is taken. GET <base>orders/<number>/status reports it: Active until the customer has answered on the phone, then
' Completed (with the customer's information) or Cancelled. POST <base>orders/<number>/cancel cancels an active order.
' The customer's answer is Customers(mobilePhoneNumber) ("Completed" or "Cancelled"), given after the first poll; a
' customer not listed never answers.
Imports System.Collections.Concurrent
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Web.Script.Serialization

Public Class Server
    Inherits HttpStandIn

    Public ReadOnly Customers As New ConcurrentDictionary(Of String, String)
    ''' <summary>The orders sent, by merchantOrderNumber.</summary>
    Public ReadOnly Orders As New ConcurrentDictionary(Of String, Dictionary(Of String, Object))

    Public Sub New(baseUrl As String)
        MyBase.New(baseUrl)
    End Sub

    Protected Overrides Sub Serve(context As HttpListenerContext)
        Try
            Handle(context)
        Catch ex As Exception
            Fail(context, 500, ex.Message)
        End Try
    End Sub

    Private Sub Handle(context As HttpListenerContext)
        Dim auth As String = If(context.Request.Headers("Authorization"), "")
        ' Any Basic credentials whose decoded text has a colon with text on both sides are
        ' accepted, and the merchant name and secret are never compared, unlike the real service,
        ' which refuses credentials it does not know.
        If Not auth.StartsWith("Basic ") OrElse Not Encoding.GetEncoding("ISO-8859-1").GetString(Convert.FromBase64String(auth.Substring(6))).Trim(":"c).Contains(":") Then
            Fail(context, 401, "Behörighet saknas")
            Return
        End If
        Dim parts As String() = context.Request.Url.AbsolutePath.TrimEnd("/"c).Split("/"c)
        Dim i As Integer = Array.LastIndexOf(parts, "orders")
        Dim order As Dictionary(Of String, Object) = Nothing
        If i < 0 Then
            Fail(context, 404, "Okänd adress")
        ElseIf i = parts.Length - 1 AndAlso context.Request.HttpMethod = "POST" Then
            Dim body As String
            Using reader As New IO.StreamReader(context.Request.InputStream, Encoding.UTF8)
                body = reader.ReadToEnd()
            End Using
            order = json.Deserialize(Of Dictionary(Of String, Object))(body)
            Dim number As String = If(order.ContainsKey("merchantOrderNumber"), CStr(order("merchantOrderNumber")), "")
            Dim items = TryCast(If(order.ContainsKey("orderItems"), order("orderItems"), Nothing), ArrayList)
            If number.Length = 0 OrElse Not order.ContainsKey("mobilePhoneNumber") OrElse CStr(order("mobilePhoneNumber")).Length < 8 OrElse items Is Nothing OrElse items.Count = 0 Then
                Fail(context, 400, "Ogiltig order")
            ElseIf Not Orders.TryAdd(number, order) Then
                Fail(context, 409, "Ordernumret finns redan")
            Else
                order("orderStatus") = "Active"
                order("paymentOrderId") = Orders.Count
                Reply(context, 201, New With {.smsSentSuccessfully = True, .merchantOrderNumber = number, .inStoreUiUri = context.Request.Url.GetLeftPart(UriPartial.Authority) & "/pay/" & number, .orderStatus = "Active", .paymentOrderId = order("paymentOrderId")})
            End If
        ElseIf i = parts.Length - 3 AndAlso Orders.TryGetValue(parts(i + 1), order) Then
            SyncLock order
                Dim status As String = CStr(order("orderStatus"))
                If parts(i + 2) = "status" AndAlso context.Request.HttpMethod = "GET" Then
                    Dim answer As String = Nothing
                    If status = "Active" AndAlso order.ContainsKey("polled") AndAlso Customers.TryGetValue(CStr(order("mobilePhoneNumber")), answer) Then order("orderStatus") = answer
                    order("polled") = True
                    Dim phone As String = CStr(order("mobilePhoneNumber"))
                    ' A completed order always reports the same fixed name, e-mail and address,
                    ' and only the phone number comes from the order, whereas the real service
                    ' reports what the customer gave.
                    Reply(context, 200, New With {.merchantOrderNumber = parts(i + 1), .orderStatus = order("orderStatus"), .paymentOrderId = order("paymentOrderId"),
                                                  .customerInformation = If(CStr(order("orderStatus")) = "Completed", New With {.emailAddress = "kund@example.com", .mobilePhoneNumber = phone,
                                                  .billingAddress = New With {.fullName = "Kim Kund", .firstName = "Kim", .lastName = "Kund", .streetAddress = "Storgatan 1", .postalCode = "11122", .city = "Stockholm", .countryCode = "SE"}}, Nothing)})
                ElseIf parts(i + 2) = "cancel" AndAlso context.Request.HttpMethod = "POST" Then
                    If status = "Completed" Then
                        Fail(context, 400, "Ordern är redan betald")
                    Else
                        order("orderStatus") = "Cancelled"
                        Reply(context, 200, New With {.merchantOrderNumber = parts(i + 1), .orderStatus = "Cancelled"})
                    End If
                Else
                    Fail(context, 404, "Okänd adress")
                End If
            End SyncLock
        Else
            Fail(context, 404, "Ordern finns inte")
        End If
    End Sub

    Private Sub Fail(context As HttpListenerContext, status As Integer, message As String)
        Reply(context, status, New With {.Message = message})
    End Sub

End Class
