' Holds helper types nested in MainForm: a check for whether an installed Windows service has a
' given display name, and data classes plus an HTTP client for two in-store payment flows.
' KlarnaOnline sends JSON bodies built elsewhere, such as a serialized KlarnaOnline_Order or
' KlarnaRefundInfo, and deserializes replies into ResponseForCreate or KlarnaRefundResponse. Each
' of its calls rebuilds the base address through Url() and logs the endpoint through
' wsLimeLog.LimeLog on success. The Svea classes only carry order, item and response fields and
' send nothing themselves.
#Region " Imports "

Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Windows.Forms
Imports BelvoDex.Common.Cls_winsock
Imports BelvoDex.Common.Tcp
Imports Infragistics.Win.UltraWinStatusBar
Imports System.Xml.Serialization
Imports BelvoDex.Pos
Imports System.Management


#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Support Class 1"

    Partial Public Class ServiceProcess
        ''' <summary>
        ''' Enumerates every service on the local machine and compares serviceName with each display
        ''' name, not the internal service name, using ordinal, case-sensitive equality. Any failure
        ''' while listing services is reported as False, so callers cannot tell "not installed" from
        ''' "could not check".
        ''' </summary>
        Public Shared Function IsInstalled(ByVal serviceName As String) As Boolean
            ' Get all services installed
            Try
                Dim services As System.ServiceProcess.ServiceController() _
                      = System.ServiceProcess.ServiceController.GetServices()

                For i As Integer = 0 To services.Length - 1
                    ' The first exact match ends the search; a Nothing or empty serviceName only
                    ' matches a service whose display name equals it.
                    If services(i).DisplayName = serviceName Then
                        Return True
                    End If
                Next
                Return False
            Catch ex As Exception
                Return False
            End Try

        End Function

    End Class

#End Region

#Region "Support Class 2 Swish"
    ''' <summary>
    ''' Extends SwishPaymentRequest with two error fields. Both start as empty strings, so an empty
    ''' errorCode can stand for "no error reported".
    ''' </summary>
    Public Class SwishPaymentRequestWithError
        Inherits SwishPaymentRequest
        Public Property errorCode As String = ""
        Public Property errorMessage As String = ""
    End Class
#End Region

#Region "Support Class 3 KlarnaOnline"
    ''' <summary>
    ''' Request body for creating an order, with Swedish currency, country and locale as defaults.
    ''' The JSON field names come straight from these property names, so renaming one changes the
    ''' wire format.
    ''' </summary>
    Public Class KlarnaOnline_Order
        Public Property terminal_id As String = ""
        Public Property mobile_no As String = ""
        Public Property purchase_currency As String = "SEK"
        Public Property purchase_country As String = "SE"
        Public Property locale As String = "sv-SE"
        Public Property postback_uri As String = "https://pos-callback.example/klarna/v1/callback/"
        ''' <summary>
        ''' Starts as Nothing, unlike the Svea lists below, so it must be assigned before lines can
        ''' be added.
        ''' </summary>
        Public Property order_lines As List(Of Line) = Nothing

        Public Class Line
            Public Property reference As String = ""
            Public Property name As String = ""
            Public Property quantity As Long = 0
            Public Property unit_price As Long = 0
            Public Property tax_rate As Long = 2500 '25.00%
        End Class
    End Class

    ''' <summary>
    ''' Stateful client: set MerchantID, Password and IsSandbox first. create stores the returned
    ''' order id in OrderId, but cancel and refund take their ids as arguments rather than reading
    ''' it.
    ''' </summary>
    Public Class KlarnaOnline
        Public Property IsSandbox As Boolean = False
        Public Property MerchantID As String = ""
        Public Property Password As String = ""
        Public Property OrderId As String = ""

        ''' <summary>
        ''' Posts json to the orders endpoint, reads the whole reply body, and returns the id field
        ''' from it. An HTTP error with a response becomes an Exception whose message is the status
        ''' code and description joined by " - "; a WebException without a response is rethrown
        ''' unchanged.
        ''' </summary>
        Public Function create(ByVal json As String) As String
            Try
                Dim requestUrl = String.Format("{0}v1/{1}/orders", Me.Url(), Me.MerchantID)
                Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(requestUrl)
                request.ContentType = "application/json"
                request.Method = "POST"
                request.Headers.Add("username", Me.MerchantID)
                request.Headers.Add("password", Me.Password)
                ' Builds a standard Basic authorization value from "MerchantID:Password" encoded
                ' as ISO-8859-1, sent alongside the separate username and password headers.
                Dim svcCredentials As String = System.Convert.ToBase64String(System.Text.Encoding.GetEncoding("ISO-8859-1").GetBytes(Me.MerchantID + ":" + Me.Password))
                request.Headers.Add("Authorization", "Basic " + svcCredentials)

                Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(json)
                ' ContentLength must be the UTF-8 byte count, not the string length, or non-ASCII
                ' text such as Swedish letters would leave it short.
                request.ContentLength = byteArray.Length
                Dim dataStream As Stream = request.GetRequestStream()
                dataStream.Write(byteArray, 0, byteArray.Length)
                dataStream.Close()

                Dim response As WebResponse = request.GetResponse()
                Console.WriteLine(CType(response, HttpWebResponse).StatusDescription)
                dataStream = response.GetResponseStream()

                Dim reader = New StreamReader(dataStream)

                Dim responseFromServer As String = reader.ReadToEnd()
                Console.WriteLine(responseFromServer)
                reader.Close()
                dataStream.Close()
                response.Close()


                Dim oSerializer As New System.Web.Script.Serialization.JavaScriptSerializer
                Dim oResponse As ResponseForCreate = oSerializer.Deserialize(Of ResponseForCreate)(responseFromServer)
                ' OrderId is only updated once the reply has been read and parsed, so a failed
                ' create leaves the previous value in place.
                Me.OrderId = oResponse.id

                Dim limeLog As New wsLimeLog.LimeLog
                ' Logging happens after the reply is parsed, so it only records calls that
                ' succeeded.
                limeLog.Add("YOUR-LIMELOG-APP-ID", Globals.LicenseInfo.LicenseKey, String.Format("{0}v1/{1}/orders", Me.Url(), Me.MerchantID))

                Return oResponse.id
            Catch exWeb As WebException
                Dim resp As Net.HttpWebResponse = CType(exWeb.Response, Net.HttpWebResponse)
                If resp Is Nothing Then Throw
                Dim message As String = String.Concat(CStr(resp.StatusCode), " - ", resp.StatusDescription)
                resp.Close()
                Throw New Exception(message)
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Posts an empty body to the cancel endpoint for the given order id and returns the
        ''' numeric HTTP status code of the reply. Errors are turned into exceptions the same way as
        ''' in create.
        ''' </summary>
        Public Function cancel(ByVal id As String) As Integer
            Try
                Dim requestUrl = String.Format("{0}v1/{1}/orders/{2}/cancel", Me.Url(), Me.MerchantID, id)
                Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(requestUrl)
                request.ContentType = "application/json"
                request.Method = "POST"
                request.Headers.Add("username", Me.MerchantID)
                request.Headers.Add("password", Me.Password)
                Dim svcCredentials As String = System.Convert.ToBase64String(System.Text.Encoding.GetEncoding("ISO-8859-1").GetBytes(Me.MerchantID + ":" + Me.Password))
                request.Headers.Add("Authorization", "Basic " + svcCredentials)

                Dim response As WebResponse = request.GetResponse()
                Console.WriteLine(CType(response, HttpWebResponse).StatusDescription)
                response.Close()

                Dim limeLog As New wsLimeLog.LimeLog
                limeLog.Add("YOUR-LIMELOG-APP-ID", Globals.LicenseInfo.LicenseKey, String.Format("{0}v1/{1}/orders/{2}/cancel", Me.Url(), Me.MerchantID, id))

                Return CInt(CType(response, HttpWebResponse).StatusCode)
            Catch exWeb As WebException
                Dim resp As Net.HttpWebResponse = CType(exWeb.Response, Net.HttpWebResponse)
                If resp Is Nothing Then Throw
                Dim message As String = String.Concat(CStr(resp.StatusCode), " - ", resp.StatusDescription)
                resp.Close()
                Throw New Exception(message)
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Posts json, usually a serialized KlarnaRefundInfo, to the refund endpoint of invoiceId
        ''' and returns the invoice_id from the reply. The request body, the raw reply and any HTTP
        ''' error message are each written through Globals.JsonLogg.
        ''' </summary>
        Public Function refund(ByVal invoiceId As String, ByVal json As String) As String
            Try
                Dim requestUrl = String.Format("{0}v1/{1}/invoices/{2}/refund", Me.Url(), Me.MerchantID, invoiceId)

                ' The body is logged before sending, so it is recorded even when the call fails.
                Globals.JsonLogg(json, requestUrl)
                Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(requestUrl)
                request.ContentType = "application/json"
                request.Method = "POST"
                request.Headers.Add("username", Me.MerchantID)
                request.Headers.Add("password", Me.Password)
                Dim svcCredentials As String = System.Convert.ToBase64String(System.Text.Encoding.GetEncoding("ISO-8859-1").GetBytes(Me.MerchantID + ":" + Me.Password))
                request.Headers.Add("Authorization", "Basic " + svcCredentials)

                Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(json)
                request.ContentLength = byteArray.Length
                Dim dataStream As Stream = request.GetRequestStream()
                dataStream.Write(byteArray, 0, byteArray.Length)
                dataStream.Close()

                Dim response As WebResponse = request.GetResponse()
                Console.WriteLine(CType(response, HttpWebResponse).StatusDescription)
                dataStream = response.GetResponseStream()

                Dim reader = New StreamReader(dataStream)

                Dim responseFromServer As String = reader.ReadToEnd()
                Console.WriteLine(responseFromServer)
                reader.Close()
                dataStream.Close()
                response.Close()


                Dim oSerializer As New System.Web.Script.Serialization.JavaScriptSerializer
                Dim oResponse As KlarnaRefundResponse = oSerializer.Deserialize(Of KlarnaRefundResponse)(responseFromServer)
                Globals.JsonLogg(responseFromServer, requestUrl)

                Dim limeLog As New wsLimeLog.LimeLog
                limeLog.Add("YOUR-LIMELOG-APP-ID", Globals.LicenseInfo.LicenseKey, requestUrl)
                Return oResponse.invoice_id
            Catch exWeb As WebException
                Dim resp As Net.HttpWebResponse = CType(exWeb.Response, Net.HttpWebResponse)
                If resp Is Nothing Then Throw
                Dim message As String = String.Concat(CStr(resp.StatusCode), " - ", resp.StatusDescription)
                resp.Close()
                ' The error message is logged with an empty URL argument, unlike the success path,
                ' which passes requestUrl.
                Globals.JsonLogg(message, "")
                Throw New Exception(message)
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' A non-empty BaseUrl value under Integration\Klarna in the registry replaces both
        ''' built-in hosts whatever IsSandbox says. Callers append "v1/..." directly, so an override
        ''' needs a trailing slash.
        ''' </summary>
        Private Function Url() As String
            Try
                Dim setting As String = Core.Tools.GetRegistryValue("BaseUrl", "", "Integration\Klarna", "BelvoDex")
                If setting.Length > 0 Then Return setting
                If Me.IsSandbox Then
                    Return "https://buy.playground.klarna.com/"
                Else
                    Return "https://buy.klarna.com/"
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Only the id field is read from the create reply; other fields in the JSON are ignored by
        ''' the deserializer.
        ''' </summary>
        Public Class ResponseForCreate
            Public Property id As String = ""
        End Class
    End Class

    ''' <summary>
    ''' Refund request body. Its tax_rate is an Integer here while the order line uses Long, but
    ''' both default to the same 2500 value.
    ''' </summary>
    Public Class KlarnaRefundInfo
        Public Property refunded_amount As Long = 0
        Public Property tax_rate As Integer = 2500
        Public Property description As String = "Återköp"
    End Class

    Public Class KlarnaRefundResponse
        Public Property invoice_id As String = ""
    End Class

#End Region


#Region "Support class 4 Svea"
    ''' <summary>
    ''' Order data for the Svea flow, with Swedish country code and a terms address as defaults.
    ''' Both lists start empty, so items and tags can be added without setting them first.
    ''' </summary>
    Public Class SveaOrder
        Public Property merchantOrderNumber As String = ""
        Public Property countryCode As String = "SE"
        Public Property mobilePhoneNumber As String = ""
        Public Property tags As List(Of String) = New List(Of String)
        Public Property orderItems As List(Of SveaOrderItems) = New List(Of SveaOrderItems)
        ''' <summary>
        ''' Empty by default; nothing in this class fills it in.
        ''' </summary>
        Public Property callbackUri As String = ""
        Public Property termsUri As String = "https://pos-terms.example/licensvillkor"
        Public Property deferredDelivery As Boolean = False
    End Class

    Public Class SveaOrderItems
        Public Property articleNumber As String = ""
        Public Property name As String = ""
        Public Property quantity As Long = 0
        Public Property unitPrice As Long = 0
        Public Property discountPercent As Long = 0
        Public Property vatPercent As Long = 0
        Public Property unit As String = ""
        ''' <summary>
        ''' Every new item starts at row 1; nothing here numbers rows, so whoever fills orderItems
        ''' has to set distinct values if they are needed.
        ''' </summary>
        Public Property rowNumber As Integer = 1
    End Class

    ''' <summary>
    ''' Reply data for a Svea order. orderStatus defaults to "Active" and paymentOrderId to 0 when
    ''' they are not set.
    ''' </summary>
    Public Class SveaOrderResponse
        Public Property smsSentSuccessfully As Boolean = False
        Public Property merchantOrderNumber As String = ""
        Public Property inStoreUiUri As String = ""
        Public Property orderStatus As String = "Active"
        Public Property paymentOrderId As Long = 0
        ''' <summary>
        ''' Has no default and stays Nothing unless it is assigned, so it must be checked before
        ''' use.
        ''' </summary>
        Public Property customerInformation As SveaOrderCustomerInformation
    End Class

    ''' <summary>
    ''' Customer contact data nested in SveaOrderResponse; billingAddress also has no default and
    ''' may be Nothing.
    ''' </summary>
    Public Class SveaOrderCustomerInformation
        Public Property billingAddress As SveaOrderAddress
        Public Property emailAddress As String = ""
        Public Property mobilePhoneNumber As String = ""
    End Class

#End Region
End Class
