' Stands in for the Swish payment-request API (a remote service, not to be had here) on 127.0.0.1.
' POST <base>v2/payment takes a request (payeeAlias, payeePaymentReference, payerAlias, amount, message) and answers
' 201 Created with the request, or 422 with an error code when a field is wrong. GET <base>v1/payment/<reference>
' reports it: 202 Accepted (status CREATED) until the payer has answered in the Swish app, then 200 with PAID or DECLINED. The payer's answer is
' Payers(payerAlias) ("PAID" or "DECLINED"), given after the first poll; a payer not listed never answers.
Imports System.Collections.Concurrent
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Web.Script.Serialization

Public Class Server
    Inherits HttpStandIn

    Public ReadOnly Payers As New ConcurrentDictionary(Of String, String)
    ''' <summary>The payment requests made, by payeePaymentReference.</summary>
    Public ReadOnly Payments As New ConcurrentDictionary(Of String, Dictionary(Of String, Object))

    Public Sub New(baseUrl As String)
        MyBase.New(baseUrl)
    End Sub

    Protected Overrides Sub Serve(context As HttpListenerContext)
        Try
            Handle(context)
        Catch ex As Exception
            Reply(context, 500, New With {.errorCode = "PA01", .errorMessage = ex.Message})
        End Try
    End Sub

    Private Sub Handle(context As HttpListenerContext)
        Dim path As String = context.Request.Url.AbsolutePath
        If context.Request.HttpMethod = "POST" AndAlso path.EndsWith("/v2/payment") Then
            Dim body As String
            Using reader As New IO.StreamReader(context.Request.InputStream, Encoding.UTF8)
                body = reader.ReadToEnd()
            End Using
            Dim request = json.Deserialize(Of Dictionary(Of String, Object))(body)
            Dim amount As Decimal
            Dim field = Function(name As String) If(request.ContainsKey(name), CStr(request(name)), "")
            Dim errorCode As String = If(Not Regex.IsMatch(field("payeeAlias"), "^\d{8,15}$"), "RP01",
                                      If(Not Regex.IsMatch(field("payerAlias"), "^\d{8,15}$"), "BE18",
                                      If(Not Decimal.TryParse(field("amount"), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, amount) OrElse amount < 1, "PA02",
                                      If(field("payeePaymentReference").Length = 0 OrElse field("message").Length > 50, "RP02", ""))))
            If errorCode.Length > 0 Then
                Reply(context, 422, {New With {.errorCode = errorCode, .errorMessage = "Ogiltigt fält"}})
                Return
            End If
            request("status") = "CREATED"
            request("dateCreated") = Date.UtcNow.ToString("o")
            Payments(field("payeePaymentReference")) = request
            Reply(context, 201, request)
        ElseIf context.Request.HttpMethod = "GET" AndAlso path.Contains("/v1/payment/") Then
            Dim payment As Dictionary(Of String, Object) = Nothing
            If Not Payments.TryGetValue(path.Substring(path.LastIndexOf("/"c) + 1), payment) Then
                Reply(context, 404, New With {.errorCode = "RF02", .errorMessage = "Betalningen finns inte"})
                Return
            End If
            SyncLock payment
                Dim answer As String = Nothing
                If CStr(payment("status")) = "CREATED" AndAlso payment.ContainsKey("polled") AndAlso Payers.TryGetValue(CStr(payment("payerAlias")), answer) Then
                    payment("status") = answer
                    If answer = "PAID" Then payment("datePaid") = Date.UtcNow.ToString("o")
                End If
                payment("polled") = True
                Reply(context, If(CStr(payment("status")) = "CREATED", 202, 200), payment)
            End SyncLock
        Else
            Reply(context, 404, New With {.errorCode = "PA01", .errorMessage = "Okänd adress"})
        End If
    End Sub

End Class
