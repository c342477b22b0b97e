' Takes payments through the Svea Ekonomi in-store API from the point-of-sale form.
' SveaEkonomiCreateOrder asks for the customer's mobile number and parks the receipt. It then
' builds a SveaOrder in the shared sveaEkonomiOrder field and starts SveaEkonomiSendOrder on its
' own thread while a modal dialog waits. That thread posts the order and polls its status every
' five seconds, updating the form only through Invoke: it finishes the sale on Completed, or
' zeroes the Svea payment and closes the dialog on failure. If the dialog ends without OK,
' SveaEkonomiCancelLastOrder cancels the order held in sveaEkonomiOrder, and SveaEkonomiRefund
' cancels an earlier order by receipt id and books a negative Svea payment.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Web.Script.Serialization

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "Svea Ekonomi-integration"

    ''' <summary>
    ''' Runs on the UI thread and either clears an existing Svea payment or starts a new one. Any
    ''' exception inside the Try ends the method without a message or log entry.
    ''' </summary>
    Private Sub SveaEkonomiCreateOrder()
        Try
            ' Settings are re-read from the database on every call, so merchant credentials
            ' changed elsewhere are picked up before the check below.
            Globals.SettingsTable = New BelvoDex.Core.SqlTable(Globals.ConnectionString, "SettingsTable", True, "*", "", "", False)

            ' The message shows only when both the merchant id and the password are empty; if just
            ' one is filled in, the method goes on.
            If SettingsTable.Rows(0).Item("SveaEkonomiMerchantId").ToString.Length + SettingsTable.Rows(0).Item("SveaEkonomiMerchantPassword").ToString.Length = 0 Then
                MsgBox("Inställningar saknas för Svea Ekonomi", MsgBoxStyle.Information, "Inställningar saknas")
                Return
            End If


            ' A second press while a Svea amount is already booked works as an undo: the Svea
            ' payment is set to 0 and nothing is sent to Svea.
            If myPayedSveaEkonomiAmount > 0 Then
                SetPayedAmount(Globals.PayType.SveaEkonomi, "Svea Ekonomi", 0, myCurrency, "")
                ReCalcPayedAmount("SEK")
                Application.DoEvents()
                Exit Sub
            End If

            Dim phoneDialog As PhoneNumberDialog = New PhoneNumberDialog
            ' The dialog is prefilled with the number used last time, and whatever it holds
            ' afterwards is stored back at the end of the method.
            phoneDialog.Number = customerMobileNumber
            If phoneDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' Books the whole remaining balance as the Svea payment before anything is sent;
                ' for example, a receipt total of 500 with 200 already paid books 300.
                SetPayedAmount(Globals.PayType.SveaEkonomi, "Svea Ekonomi", ReceiptTotal(True) - PaymentTotal(), myCurrency, "")
                ReCalcPayedAmount("SEK")
                ' This dialog is shared with SveaEkonomiSendOrder, which changes its labels and
                ' closes it, so it must exist before the thread starts.
                mySeqrSendInvoiceDialog = New MobileWebRequestDialog
                mySeqrSendInvoiceDialog.Text = "Betalning med Svea Ekonomi"

                mySeqrSendInvoiceDialog.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                Application.DoEvents()

                ' The receipt is parked before the order goes out, so an order Svea knows about
                ' always has a saved receipt behind it; if saving fails, nothing is sent.
                If SaveReceipt(Globals.ReceiptStatus.Parked) Then
                    WaitModeClose()
                    Application.DoEvents()

                    ' The counter lives on the form and is not reset here, so it keeps counting
                    ' across attempts on the same form.
                    sveaEkonomiPostRetries += 1
                    sveaEkonomiOrder = New SveaOrder
                    With sveaEkonomiOrder
                        ' The order number is the receipt's CashID, which is also the key used
                        ' later for the status URL and for cancelling.
                        .merchantOrderNumber = CashID

                        ' Six tag values are taken from the first ClientTable row, in the order
                        ' name, address, zip code, city, org number and org name.
                        .tags.Add(ClientTable.Rows(0).Item("Name"))
                        .tags.Add(ClientTable.Rows(0).Item("PostalAddress1"))
                        .tags.Add(ClientTable.Rows(0).Item("PostalZipCode"))
                        .tags.Add(ClientTable.Rows(0).Item("PostalCity"))
                        .tags.Add(ClientTable.Rows(0).Item("OrgNumber"))
                        .tags.Add(ClientTable.Rows(0).Item("OrgName"))

                        If sveaEkonomiPostRetries > 1 Then
                            ' Chr(97) is "a", so the second attempt for CashID 1234 becomes
                            ' "1234b", the third "1234c". This gives each retry a different order
                            ' number.
                            .merchantOrderNumber = CashID & Chr(97 + sveaEkonomiPostRetries - 1)
                        End If

                        .mobilePhoneNumber = phoneDialog.Number

                        ' Row numbers start at 1 and follow the order of RowsTable.Rows.
                        Dim n As Integer = 1
                        For Each r As DataRow In RowsTable.Rows
                            Dim c As New SveaOrderItems
                            With c
                                ' Article number and name go through OnlyAllowTextAndNumbers
                                ' before they are put in the order.
                                .articleNumber = OnlyAllowTextAndNumbers(r.Item("Number"))
                                .name = OnlyAllowTextAndNumbers(r.Item("Description"))
                                .quantity = FormatAsMinorCurrency(r.Item("Quantity"))
                                .unitPrice = FormatAsMinorCurrency(r.Item("PriceInclVat"))
                                .discountPercent = FormatAsMinorCurrency(r.Item("Discount"))
                                .vatPercent = FormatAsMinorCurrency(r.Item("VatAddProcent") * 100)
                                ' Padding to 20 characters lets Substring(4) never throw on a
                                ' short unit. The first four characters are dropped, so
                                ' "1234Styck" gives "Styck" and "st" gives an empty string.
                                .unit = r.Item("Unit").ToString.PadRight(20).Substring(4).Trim()
                                .rowNumber = n
                                n += 1
                            End With
                            .orderItems.Add(c)
                        Next
                    End With

                    ' The send and the status polling run off the UI thread so the modal dialog
                    ' below can stay responsive while the customer pays.
                    sveaEkonomiThread = New Thread(AddressOf SveaEkonomiSendOrder)
                    With sveaEkonomiThread
                        ' As a foreground thread it keeps the process alive until the polling loop
                        ' ends.
                        .IsBackground = False
                        .Start()
                    End With

                    ' ShowDialog blocks here until SveaEkonomiSendOrder sets DialogResult.OK on
                    ' Completed, or the dialog is closed or cancelled.
                    If mySeqrSendInvoiceDialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                        ' The cancel runs on its own background thread, so the UI is not held up
                        ' by the HTTP call.
                        Dim cancelThread As New Thread(AddressOf SveaEkonomiCancelLastOrder)
                        With cancelThread
                            .IsBackground = True
                            .Start()
                        End With

                        ' Abort raises a ThreadAbortException in the polling thread so it stops
                        ' asking Svea for status.
                        sveaEkonomiThread.Abort()
                    End If
                Else
                    MsgBox("Det gick inte att spara kvittot!", MsgBoxStyle.Information, "Spara")
                End If
            End If

            ' This runs even when the phone dialog was cancelled, because it is outside the OK
            ' branch.
            customerMobileNumber = phoneDialog.Number

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Posts a cancel for the order number currently in sveaEkonomiOrder, so it only makes sense
    ''' after SveaEkonomiCreateOrder has filled that field.
    ''' </summary>
    Private Sub SveaEkonomiCancelLastOrder()
        ' The cancel carries no body: jsonData stays empty, so the request is sent with
        ' ContentLength 0.
        Dim jsonData As String = ""
        Dim sendUrl As String = ""

        Try
            ' For a retried order this logs the suffixed number, for example "1234b", and that is
            ' also the number cancelled.
            Globals.Logg("SveaEkonomi - Avbryt senaste skickad order " & sveaEkonomiOrder.merchantOrderNumber, "BelvoDex")

            Dim sendMethod As String = "POST"
            Dim address As String = String.Format("orders/{0}/cancel", sveaEkonomiOrder.merchantOrderNumber)
            ' The stage URL is the default. Production defaults to True in the registry read, so
            ' the live URL is used unless it is turned off, and a BaseUrl registry value overrides
            ' both.
            Dim baseUrl As String = "https://webpayinstoreapistage.svea.com/api/v1/"
            If BelvoDex.Core.Tools.GetRegistryValue("Production", True, "Integration\SveaEkonomi", "BelvoDex") Then
                baseUrl = "https://webpayinstoreapi.svea.com/api/v1/"
            End If
            baseUrl = BelvoDex.Core.Tools.GetRegistryValue("BaseUrl", baseUrl, "Integration\SveaEkonomi", "BelvoDex")
            sendUrl = String.Format("{0}{1}", baseUrl, address)

            Dim merchantId As String = SettingsTable.Rows(0).Item("SveaEkonomiMerchantId")
            Dim merchantPassword As String = SettingsTable.Rows(0).Item("SveaEkonomiMerchantPassword")
            ' HTTP Basic authentication: "id:password" encoded as ISO-8859-1 bytes and then
            ' Base64.
            Dim auth As String = Convert.ToBase64String(Encoding.GetEncoding("ISO-8859-1").GetBytes(merchantId & ":" & merchantPassword))

            Globals.Logg(String.Format("{0} - {1} - {2}", address, sendMethod, sendUrl), "Svea Ekonomi")

            Dim timer As Stopwatch = Stopwatch.StartNew()
            Dim request As WebRequest = WebRequest.Create(sendUrl)
            request.Headers.Add("Authorization", "Basic " & auth)
            request.ContentType = "application/json"
            ' Each request gets a fresh GUID as correlation id, so separate calls can be told
            ' apart in Svea's logs.
            request.Headers.Add("X-Svea-CorrelationId", Guid.NewGuid.ToString)
            request.Method = sendMethod

            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(jsonData)
            request.ContentLength = CLng(byteArray.Length)
            Dim postStream As Stream = request.GetRequestStream
            postStream.Write(byteArray, 0, byteArray.Length)
            postStream.Close()

            ' HttpWebRequest throws WebException for HTTP error statuses, so those cases are
            ' handled by the first Catch below rather than here.
            Dim response As HttpWebResponse = request.GetResponse()
            Globals.Logg(response.StatusDescription, "BelvoDex")

            postStream = response.GetResponseStream
            Dim reader As StreamReader = New StreamReader(postStream)
            Dim json As String = reader.ReadToEnd()
            reader.Close()
            postStream.Close()
            response.Close()

            ' A 200 response needs no further action; the outcome is only logged below.
            If response.StatusCode = System.Net.HttpStatusCode.OK Then

            End If

            timer.Stop()
            Globals.Logg(response.StatusCode & " " & response.StatusDescription & sendMethod & " - response in " & timer.ElapsedMilliseconds & "ms - " & sendUrl, "Svea Ekonomi")

            ' Every successful call, whatever its status, is also reported to the LimeLog service
            ' with the license key and URL.
            Dim logService As New wsLimeLog.LimeLog
            logService.Add("LIMELOG-INTEGRATION-ID", Globals.LicenseInfo.LicenseKey, sendUrl)

        Catch ex As System.Net.WebException When ex.Response IsNot Nothing
            ' Svea's error body is read and written both to the JSON log and the normal log,
            ' including the numeric and named status.
            Dim response As HttpWebResponse = DirectCast(ex.Response, HttpWebResponse)
            Dim errorStream As Stream = ex.Response.GetResponseStream
            Dim reader As StreamReader = New StreamReader(errorStream)
            Dim json As String = reader.ReadToEnd()

            Dim description As String = String.Format("{0} {1} - Message: {2}", CInt(response.StatusCode), response.StatusCode.ToString, json)

            Globals.JsonLogg(description, "POST - " & sendUrl)
            Globals.Logg(description & " " & sendUrl, "Svea Ekonomi")

        Catch ex As Exception
            ' Failures without an HTTP response, such as connection errors, are only logged; the
            ' caller never learns the cancel failed.
            Globals.Logg(ex.Message, "Svea Ekonomi")
        End Try

    End Sub

    ''' <summary>
    ''' Cancels the Svea order of an earlier receipt and, on success, books the refund on a new
    ''' receipt and prints it.
    ''' </summary>
    Private Sub SveaEkonomiRefund(receiptId As Long)
        Dim jsonData As String = ""
        Dim sendUrl As String = ""

        Try
            Globals.Logg("SveaEkonomi - Retur och återköp av kvitto " & receiptId, "Svea Ekonomi")

            Dim sendMethod As String = "POST"
            ' The receipt id is used directly as the Svea order number, so a receipt sent as a
            ' retry (for example "1234b") is not matched by this path.
            Dim address As String = String.Format("orders/{0}/cancel", receiptId)
            Dim baseUrl As String = "https://webpayinstoreapistage.svea.com/api/v1/"
            If BelvoDex.Core.Tools.GetRegistryValue("Production", True, "Integration\SveaEkonomi", "BelvoDex") Then
                baseUrl = "https://webpayinstoreapi.svea.com/api/v1/"
            End If
            baseUrl = BelvoDex.Core.Tools.GetRegistryValue("BaseUrl", baseUrl, "Integration\SveaEkonomi", "BelvoDex")
            sendUrl = String.Format("{0}{1}", baseUrl, address)

            Dim merchantId As String = SettingsTable.Rows(0).Item("SveaEkonomiMerchantId")
            Dim merchantPassword As String = SettingsTable.Rows(0).Item("SveaEkonomiMerchantPassword")
            Dim auth As String = Convert.ToBase64String(Encoding.GetEncoding("ISO-8859-1").GetBytes(merchantId & ":" & merchantPassword))

            Globals.Logg(String.Format("{0} - {1} - {2}", address, sendMethod, sendUrl), "Svea Ekonomi")

            Dim timer As Stopwatch = Stopwatch.StartNew()
            Dim request As WebRequest = WebRequest.Create(sendUrl)
            request.Headers.Add("Authorization", "Basic " & auth)
            request.ContentType = "application/json"
            request.Headers.Add("X-Svea-CorrelationId", Guid.NewGuid.ToString)
            request.Method = sendMethod

            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(jsonData)
            request.ContentLength = CLng(byteArray.Length)
            Dim postStream As Stream = request.GetRequestStream
            postStream.Write(byteArray, 0, byteArray.Length)
            postStream.Close()

            Dim response As HttpWebResponse = request.GetResponse()
            Globals.Logg(response.StatusDescription, "BelvoDex")

            postStream = response.GetResponseStream
            Dim reader As StreamReader = New StreamReader(postStream)
            Dim json As String = reader.ReadToEnd()
            reader.Close()
            postStream.Close()
            response.Close()
            timer.Stop()

            Dim logService As New wsLimeLog.LimeLog
            logService.Add("LIMELOG-INTEGRATION-ID", Globals.LicenseInfo.LicenseKey, sendUrl)

            ' Only status 200 books the refund; other non-error statuses fall to the
            ' manual-handling message.
            If response.StatusCode = System.Net.HttpStatusCode.OK Then
                Globals.Logg("200 OK " & sendMethod & " - response in " & timer.ElapsedMilliseconds & "ms - " & sendUrl, "Svea Ekonomi")
                ' RefundOldReceipt runs first so the old receipt's rows are in place before the
                ' negative payment is added.
                RefundOldReceipt(receiptId)

                Dim cashTableQ As New BelvoDex.Core.SqlTable(Globals.ConnectionString, "CashTable", True, "*", "ID=" & receiptId, "", False)
                ' The Svea amount stored on the original receipt is negated, so a sale of 300
                ' becomes a Svea payment of -300 on the return receipt.
                SetPayedAmount(Globals.PayType.SveaEkonomi, "Retur - Svea Ekonomi", cashTableQ.Rows(0).Item("SveaEkonomiAmount") * -1, myCurrency, "")
                ReCalcPayedAmount("SEK")

                Dim webServerSerializer As New System.Web.Script.Serialization.JavaScriptSerializer
                ' The order response is restored from the ExtraInfo column of PrintCashTable so
                ' the receipt printout can show the original Svea details.
                sveaEkonomiOrderResponse = webServerSerializer.Deserialize(Of SveaOrderResponse)(PrintCashTable.Rows(0).Item("ExtraInfo").ToString)

                ' Prints the refund receipt and then starts a new empty one.
                Receipt()
                NewReceipt(True)
            Else
                ' Error statuses never reach this branch because they throw; it covers other
                ' successful statuses besides 200.
                MsgBox("Svea svarar: Order has to be handled manually in Payment Admin.", MsgBoxStyle.Critical, "Retur och återköp")
                Globals.Logg("SveaEkonomi - Order has to be handled manually in Payment Admin.", "Svea Ekonomi")
            End If

        Catch ex As System.Net.WebException When ex.Response IsNot Nothing
            ' On an HTTP error the refund is only logged: no payment is booked and the user sees
            ' no message.
            Dim response As HttpWebResponse = DirectCast(ex.Response, HttpWebResponse)
            Dim errorStream As Stream = ex.Response.GetResponseStream
            Dim reader As StreamReader = New StreamReader(errorStream)
            Dim json As String = reader.ReadToEnd()

            Dim description As String = String.Format("{0} {1} - Message: {2}", CInt(response.StatusCode), response.StatusCode.ToString, json)

            Globals.Logg(description, "Svea Ekonomi")

        Catch ex As Exception
            Globals.Logg(ex.Message, "Svea Ekonomi")

        End Try
    End Sub

    ''' <summary>
    ''' Thread entry point started by SveaEkonomiCreateOrder; every change to the form goes through
    ''' Me.Invoke because it does not run on the UI thread.
    ''' </summary>
    Private Sub SveaEkonomiSendOrder()
        Dim jsonData As String = ""

        Try
            ' The serializer is reused below to read status responses, so its raised length limit
            ' applies there too.
            Dim serializer As New JavaScriptSerializer With {.MaxJsonLength = Int32.MaxValue - 3}
            jsonData = serializer.Serialize(sveaEkonomiOrder)
            Globals.Logg(jsonData, "Svea Ekonomi")

            ' Invoke blocks this thread until the label has been updated on the UI thread.
            Me.Invoke(Sub()
                          Me.mySeqrSendInvoiceDialog.StatusLabel.Text = "Väntar på betalning"
                          Application.DoEvents()
                      End Sub)

            Dim sendMethod As String = "POST"
            Dim address As String = "orders"
            Dim baseUrl As String = "https://webpayinstoreapistage.svea.com/api/v1/"
            If BelvoDex.Core.Tools.GetRegistryValue("Production", True, "Integration\SveaEkonomi", "BelvoDex") Then
                baseUrl = "https://webpayinstoreapi.svea.com/api/v1/"
            End If
            baseUrl = BelvoDex.Core.Tools.GetRegistryValue("BaseUrl", baseUrl, "Integration\SveaEkonomi", "BelvoDex")
            Dim sendUrl As String = String.Format("{0}{1}", baseUrl, address)

            Dim merchantId As String = SettingsTable.Rows(0).Item("SveaEkonomiMerchantId")
            Dim merchantPassword As String = SettingsTable.Rows(0).Item("SveaEkonomiMerchantPassword")
            Dim auth As String = Convert.ToBase64String(Encoding.GetEncoding("ISO-8859-1").GetBytes(merchantId & ":" & merchantPassword))

            ' A failed post ends the thread after resetting the payment, so polling only starts
            ' once Svea has accepted the order.
            Try
                Globals.Logg(String.Format("{0} - {1} - {2}", address, sendMethod, sendUrl), "Svea Ekonomi")

                Dim timer As Stopwatch = Stopwatch.StartNew()
                Dim request As WebRequest = WebRequest.Create(sendUrl)
                request.Headers.Add("Authorization", "Basic " & auth)
                request.ContentType = "application/json"
                request.Headers.Add("X-Svea-CorrelationId", Guid.NewGuid.ToString)
                request.Method = sendMethod

                Dim byteArray As Byte() = Encoding.UTF8.GetBytes(jsonData)
                request.ContentLength = CLng(byteArray.Length)
                Dim postStream As Stream = request.GetRequestStream
                postStream.Write(byteArray, 0, byteArray.Length)
                postStream.Close()

                Dim response As WebResponse = request.GetResponse()
                postStream = response.GetResponseStream
                Dim reader As StreamReader = New StreamReader(postStream)
                Dim json As String = reader.ReadToEnd()
                reader.Close()
                postStream.Close()
                response.Close()
                timer.Stop()
                Globals.Logg(json & " " & sendMethod & " - response in " & timer.ElapsedMilliseconds & "ms - " & sendUrl, "Svea Ekonomi")

                Dim logService As New wsLimeLog.LimeLog
                logService.Add("LIMELOG-INTEGRATION-ID", Globals.LicenseInfo.LicenseKey, sendUrl)

            Catch ex As System.Net.WebException When ex.Response IsNot Nothing
                Dim response As HttpWebResponse = DirectCast(ex.Response, HttpWebResponse)
                Dim errorStream As Stream = ex.Response.GetResponseStream
                Dim reader As StreamReader = New StreamReader(errorStream)
                Dim json As String = reader.ReadToEnd()

                Dim description As String = String.Format("{0} {1} - Message: {2}", CInt(response.StatusCode), response.StatusCode.ToString, json)

                Globals.Logg(description, "Svea Ekonomi")

                ' The Svea payment is reset to 0 and the cancel button is relabelled for closing,
                ' so the cashier can leave the dialog and choose another payment.
                Me.Invoke(Sub()
                              With Me.mySeqrSendInvoiceDialog
                                  .StatusLabel.BackColor = Color.Red
                                  .StatusLabel.ForeColor = Color.White
                                  .StatusLabel.Text = "Fel har uppstått, se logg..."

                                  SetPayedAmount(Globals.PayType.SveaEkonomi, "Svea Ekonomi", 0, myCurrency, "")
                                  ReCalcPayedAmount("SEK")

                                  Application.DoEvents()

                                  ' This sleep runs on the UI thread inside Invoke, so the red
                                  ' error text stays visible for one second before the button text
                                  ' changes.
                                  Thread.Sleep(1000)
                                  .CancelUltraButton.Text = "Stäng"

                                  Application.DoEvents()
                              End With
                          End Sub)


                ' The dialog is left open; it ends only when the cashier presses the button, and
                ' that non-OK result makes SveaEkonomiCreateOrder post a cancel.
                Exit Sub

            Catch ex As Exception
                ' Errors without an HTTP response are handled the same way as HTTP errors, but are
                ' logged under "BelvoDex".
                Globals.Logg(ex.Message, "BelvoDex")

                Me.Invoke(Sub()
                              With Me.mySeqrSendInvoiceDialog
                                  .StatusLabel.BackColor = Color.Red
                                  .StatusLabel.ForeColor = Color.White
                                  .StatusLabel.Text = "Fel har uppstått, se logg..."

                                  SetPayedAmount(Globals.PayType.SveaEkonomi, "Svea Ekonomi", 0, myCurrency, "")
                                  ReCalcPayedAmount("SEK")

                                  Application.DoEvents()

                                  Thread.Sleep(1000)
                                  .CancelUltraButton.Text = "Stäng"

                                  Application.DoEvents()

                              End With
                          End Sub)

                Exit Sub

            End Try

            sendMethod = "GET"
            ' The status URL reuses the post URL, for example base + "orders/1234b/status" for the
            ' retried order number.
            sendUrl = sendUrl & "/" & sveaEkonomiOrder.merchantOrderNumber & "/status"

            ' The loop ends only through Exit Sub on Completed or on an unexpected error, or when
            ' the thread is aborted from SveaEkonomiCreateOrder.
            Do While True
                Dim jsonResponse As String = ""
                ' A fresh response object each round, so a failed read never leaves an older
                ' status in the shared field.
                sveaEkonomiOrderResponse = New SveaOrderResponse

                Try
                    Globals.Logg(sendMethod & " - " & sendUrl, "Svea Ekonomi")

                    Dim webServerTimer As Stopwatch = Stopwatch.StartNew()
                    Dim wClient As WebClient = New WebClient()
                    wClient.Headers.Add("Authorization", "Basic " & auth)
                    wClient.Headers.Add("Content-Type", "application/json")
                    wClient.Headers.Add("Accept", "application/json")

                    ' WebClient throws WebException for error statuses, which the first Catch
                    ' below logs before the loop polls again.
                    Dim resp As Byte() = wClient.DownloadData(sendUrl)
                    jsonResponse = Encoding.UTF8.GetString(resp)
                    webServerTimer.Stop()
                    Globals.Logg(jsonResponse & " " & sendMethod & " - response in " & webServerTimer.ElapsedMilliseconds & "ms - " & sendUrl, "Svea Ekonomi")

                    sveaEkonomiOrderResponse = serializer.Deserialize(Of SveaOrderResponse)(jsonResponse)

                    Select Case sveaEkonomiOrderResponse.orderStatus
                        ' "Active" and any unknown status keep polling after the five-second
                        ' pause.
                        Case "Active"

                        Case "Completed"
                            ' All completion work, including NAV lookups and printing, runs on the
                            ' UI thread; this thread waits inside Invoke until it is done.
                            Me.Invoke(Sub()
                                          With Me.mySeqrSendInvoiceDialog
                                              .StatusLabel.Text = sveaEkonomiOrderResponse.customerInformation.billingAddress.firstName & vbCrLf & "har slutfört köpet"
                                              .CancelUltraButton.Enabled = False
                                              Application.DoEvents()

                                              ' A one-second pause on the UI thread keeps the
                                              ' customer's name on screen before the next step.
                                              Thread.Sleep(1000)
                                              Try
                                                  .StatusLabel.Text = "Kontrollerar om kunden finns sen tidigare..."
                                                  Application.DoEvents()

                                                  ' Existing NAV customers are found by the mobile
                                                  ' number Svea returns, not the number typed in at
                                                  ' the till.
                                                  Dim customers As List(Of Sync.Dynamics.NAV.navCustomer_Card.Customer_Card) = Sync.Dynamics.NAV.Data.GetCustomerList(Nothing, Nothing, sveaEkonomiOrderResponse.customerInformation.mobilePhoneNumber)
                                                  ' No match creates a NAV customer from the billing
                                                  ' address; with several matches the first one is
                                                  ' used.
                                                  If customers.Count = 0 Then
                                                      .StatusLabel.Text = "Skapar kunden i Dynamics NAV..."
                                                      Application.DoEvents()

                                                      ' Initilize is called before creating the customer,
                                                      ' but not before the lookup above.
                                                      Sync.Dynamics.NAV.Data.Initilize()

                                                      Dim customer As New Sync.Dynamics.NAV.navCustomer_Card.Customer_Card
                                                      With customer
                                                          .Name = sveaEkonomiOrderResponse.customerInformation.billingAddress.fullName
                                                          .Address = sveaEkonomiOrderResponse.customerInformation.billingAddress.streetAddress
                                                          .Post_Code = sveaEkonomiOrderResponse.customerInformation.billingAddress.postalCode
                                                          .City = sveaEkonomiOrderResponse.customerInformation.billingAddress.city
                                                          .VAT_Registration_No = ""
                                                          .Contact = sveaEkonomiOrderResponse.customerInformation.billingAddress.fullName
                                                          .E_Mail = sveaEkonomiOrderResponse.customerInformation.emailAddress
                                                          .Phone_No = sveaEkonomiOrderResponse.customerInformation.mobilePhoneNumber
                                                      End With
                                                      ' The created record is used afterwards, so the
                                                      ' customer number assigned by NAV is what ends up in
                                                      ' Globals.NavCustomerNo.
                                                      customer = Sync.Dynamics.NAV.Data.CreateNavCustomer(customer)

                                                      Globals.NavCustomerNo = customer.No
                                                      Globals.NavCustomerName = customer.Name
                                                      Globals.CustomerReference = customer.Name
                                                      Globals.CustomerIdentification = ""

                                                  Else
                                                      ' Both branches set the same four globals, so the
                                                      ' receipt printed below always carries a NAV
                                                      ' customer, unless the lookup or creation throws.
                                                      Globals.NavCustomerNo = customers(0).No
                                                      Globals.NavCustomerName = customers(0).Name
                                                      Globals.CustomerReference = customers(0).Name
                                                      Globals.CustomerIdentification = ""

                                                  End If

                                              Catch ex As Exception

                                              End Try

                                              ' Printing and the new receipt happen even if the
                                              ' NAV step failed, since that Try swallows its
                                              ' exceptions.
                                              .StatusLabel.Text = "Skriver ut kvitto..."
                                              Application.DoEvents()

                                              Receipt()
                                              NewReceipt(True)
                                              ' Setting DialogResult closes the modal dialog with
                                              ' OK, so SveaEkonomiCreateOrder skips the cancel and
                                              ' abort.
                                              .DialogResult = DialogResult.OK

                                              Application.DoEvents()
                                          End With
                                      End Sub)

                            ' Exit Sub is reached only after Invoke has returned, so the sale is
                            ' fully finished before the thread ends.
                            Exit Sub

                        Case Else

                    End Select

                Catch ex As System.Net.WebException When ex.Response IsNot Nothing
                    ' The error body is parsed as SveaOrderErrorResponse; only its Message is
                    ' logged, and the loop continues with the next poll.
                    Dim response As HttpWebResponse = DirectCast(ex.Response, HttpWebResponse)
                    Dim errorStream As Stream = ex.Response.GetResponseStream
                    Dim reader As StreamReader = New StreamReader(errorStream)
                    Dim json As String = reader.ReadToEnd()
                    Dim serializer2 As New JavaScriptSerializer
                    Dim errorResponse As SveaOrderErrorResponse = serializer2.Deserialize(Of SveaOrderErrorResponse)(json)
                    Dim Description As String = String.Format("{0} {1} - Message: {2}", CInt(response.StatusCode), response.StatusCode.ToString, errorResponse.Message)

                    Globals.Logg(Description, "Svea Ekonomi")

                Catch ex As Exception
                    ' Any other failure, including a status response that cannot be parsed, resets
                    ' the Svea payment and closes the dialog. Closing makes ShowDialog return a
                    ' non-OK result, which triggers the cancel in SveaEkonomiCreateOrder.
                    Me.Invoke(Sub()
                                  With Me.mySeqrSendInvoiceDialog
                                      SetPayedAmount(Globals.PayType.SveaEkonomi, "Svea Ekonomi", 0, myCurrency, "")
                                      ReCalcPayedAmount("SEK")
                                      .Close()
                                      Application.DoEvents()
                                  End With
                              End Sub)
                    Exit Sub

                End Try

                ' Status is checked every five seconds until one of the exits above is taken.
                Thread.Sleep(5000)

            Loop


        Catch ex As Exception
            ' Covers failures before the post, such as serialization or reading the settings row,
            ' with the same reset-and-close handling as the polling loop.
            Globals.Logg(ex.Message, "Svea Ekonomi")
            Me.Invoke(Sub()
                          With Me.mySeqrSendInvoiceDialog
                              SetPayedAmount(Globals.PayType.SveaEkonomi, "Svea Ekonomi", 0, myCurrency, "")
                              ReCalcPayedAmount("SEK")
                              .Close()
                              Application.DoEvents()
                          End With
                      End Sub)

        End Try


    End Sub

#End Region

End Class
