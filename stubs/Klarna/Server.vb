' Stands in for Klarna's in-store order API and the maker's Klarna relay (KlarnaService, the SOAP service that
' receives Klarna's callbacks and reports an order's state to the till); remote services, not to be had here.
' REST, with Basic authorization of the merchant: POST <base>v1/<merchant>/orders takes an order (mobile_no,
' order_lines) and sends the customer the payment link, answering {"id"}; POST .../orders/<id>/cancel cancels an
' order not yet paid (204); POST .../invoices/<invoice>/refund takes back refunded_amount of a paid order's invoice.
' SOAP 1.1 at <base>KlarnaService.asmx: Create registers an order for following (True when Klarna has it), GetStatus
' answers None until the customer has answered on the phone, then OK (paid, with an invoice) or Declined, or
' Cancelled; GetResponse gives the message about it and Cancel cancels it. The customer's answer is
' Customers(mobile_no) ("OK" or "Declined"), given after the first status asked; a customer not listed never answers.
Imports System.Collections.Concurrent
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Web.Script.Serialization
Imports System.Xml

Public Class Server
    Inherits HttpStandIn

    Public ReadOnly Customers As New ConcurrentDictionary(Of String, String)
    ''' <summary>The orders made, by id: the order's JSON fields and "status" (None, OK, Declined, Cancelled).</summary>
    Public ReadOnly Orders As New ConcurrentDictionary(Of String, Dictionary(Of String, Object))

    Public Sub New(baseUrl As String)
        MyBase.New(baseUrl)
    End Sub

    Protected Overrides Sub Serve(context As HttpListenerContext)
        Try
            Dim body As String
            Using reader As New IO.StreamReader(context.Request.InputStream, Encoding.UTF8)
                body = reader.ReadToEnd()
            End Using
            If context.Request.Url.AbsolutePath.EndsWith(".asmx", StringComparison.OrdinalIgnoreCase) Then Soap(context, body) Else Rest(context, body)
        Catch ex As Exception
            Reply(context, 500, New With {.error_message = ex.Message})
        End Try
    End Sub

    Private Sub Rest(context As HttpListenerContext, body As String)
        Dim auth As String = If(context.Request.Headers("Authorization"), "")
        Dim parts As String() = context.Request.Url.AbsolutePath.Trim("/"c).Split("/"c)
        Dim i As Integer = Array.IndexOf(parts, "v1")
        Dim order As Dictionary(Of String, Object) = Nothing
        Dim merchant As String = If(auth.StartsWith("Basic "), Encoding.GetEncoding("ISO-8859-1").GetString(Convert.FromBase64String(auth.Substring(6))).Split(":"c)(0), "")
        If i < 0 OrElse parts.Length < i + 3 OrElse merchant.Length = 0 OrElse merchant <> parts(i + 1) Then
            Reply(context, 401, New With {.error_message = "Unauthorized"})
        ElseIf parts.Length = i + 3 AndAlso parts(i + 2) = "orders" Then
            order = json.Deserialize(Of Dictionary(Of String, Object))(body)
            Dim lines = TryCast(If(order.ContainsKey("order_lines"), order("order_lines"), Nothing), ArrayList)
            If Not order.ContainsKey("mobile_no") OrElse CStr(order("mobile_no")).Length < 8 OrElse lines Is Nothing OrElse lines.Count = 0 Then
                Reply(context, 400, New With {.error_message = "Bad order"})
                Return
            End If
            Dim id As String = Guid.NewGuid.ToString
            order("status") = "None"
            order("amount") = lines.Cast(Of Dictionary(Of String, Object)).Sum(Function(l) CLng(l("quantity")) * CLng(l("unit_price")))
            Orders(id) = order
            Reply(context, 201, New With {.id = id})
        ElseIf parts.Length = i + 5 AndAlso parts(i + 2) = "orders" AndAlso parts(i + 4) = "cancel" AndAlso Orders.TryGetValue(parts(i + 3), order) Then
            SyncLock order
                If CStr(order("status")) = "OK" Then
                    Reply(context, 403, New With {.error_message = "Order is paid"})
                Else
                    order("status") = "Cancelled"
                    Reply(context, 204, "application/json", "")
                End If
            End SyncLock
        ElseIf parts.Length = i + 5 AndAlso parts(i + 2) = "invoices" AndAlso parts(i + 4) = "refund" Then
            order = Orders.Values.FirstOrDefault(Function(o) o.ContainsKey("invoice_id") AndAlso CStr(o("invoice_id")) = parts(i + 3))
            Dim refund = json.Deserialize(Of Dictionary(Of String, Object))(body)
            If order Is Nothing OrElse Not refund.ContainsKey("refunded_amount") OrElse CLng(refund("refunded_amount")) > CLng(order("amount")) Then
                Reply(context, 400, New With {.error_message = "Refund not possible"})
            Else
                SyncLock order
                    order("amount") = CLng(order("amount")) - CLng(refund("refunded_amount"))
                End SyncLock
                Reply(context, 200, New With {.invoice_id = parts(i + 3)})
            End If
        Else
            Reply(context, 404, New With {.error_message = "Not found"})
        End If
    End Sub

    Private Sub Soap(context As HttpListenerContext, body As String)
        Dim document As New XmlDocument
        document.LoadXml(body)
        Dim operation As XmlElement = CType(document.SelectSingleNode("/*[local-name()='Envelope']/*[local-name()='Body']/*"), XmlElement)
        Dim id As String = If(operation.SelectSingleNode("*[local-name()='orderId']")?.InnerText, "")
        Dim order As Dictionary(Of String, Object) = Nothing
        Dim known As Boolean = Orders.TryGetValue(id, order)
        Dim result As String
        Select Case operation.LocalName
            Case "Create"
                result = If(known, "true", "false")
            Case "GetStatus"
                result = "None"
                If known Then
                    SyncLock order
                        Dim answer As String = Nothing
                        If CStr(order("status")) = "None" AndAlso order.ContainsKey("asked") AndAlso Customers.TryGetValue(CStr(order("mobile_no")), answer) Then
                            order("status") = answer
                            If answer = "OK" Then order("invoice_id") = CStr(100000 + Orders.Count)
                        End If
                        order("asked") = True
                        result = CStr(order("status"))
                    End SyncLock
                End If
            Case "GetResponse"
                result = If(known, $"<id>{id}</id><message>{order("status")}</message>", "")
            Case "Cancel"
                result = "false"
                If known Then
                    SyncLock order
                        If CStr(order("status")) <> "OK" Then order("status") = "Cancelled" : result = "true"
                    End SyncLock
                End If
            Case Else
                Reply(context, 500, "text/xml; charset=utf-8", Envelope($"<soap:Fault><faultcode>soap:Client</faultcode><faultstring>{operation.LocalName} is not offered by this stand-in.</faultstring></soap:Fault>"))
                Return
        End Select
        Reply(context, 200, "text/xml; charset=utf-8", Envelope($"<{operation.LocalName}Response xmlns=""{operation.NamespaceURI}""><{operation.LocalName}Result>{result}</{operation.LocalName}Result></{operation.LocalName}Response>"))
    End Sub

    Private Shared Function Envelope(content As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" & content & "</soap:Body></soap:Envelope>"
    End Function

End Class
