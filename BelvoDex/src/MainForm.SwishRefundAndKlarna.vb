' Refunds a Swish payment, and creates, cancels and refunds Klarna purchases for the till form,
' all by blocking one-second polling loops. The Swish refund reads the stored receipt, posts a
' refund to the gateway and polls its status until it is paid or has failed. On success it starts
' a new receipt, copies the original rows in with negated quantities and saves it through Receipt.
' KlarnaOnline_Create stores the new order in the shared klarna field, and KlarnaOnline_Cancel
' later uses that field's OrderId. KlarnaOnline_Create and KlarnaOnline_Cancel reach the UI only
' through Me.Invoke.
Option Explicit On

Imports System.Windows.Forms
Imports BelvoDex.Plugins
Imports System.Drawing.Printing
Imports BelvoDex.Pos
Imports System.IO
Imports BelvoDex.Core

Imports BelvoDex.Sync.Dynamics.NAV
Imports BelvoDex.Sync.Visma
Imports BBS.BAXI
Imports System.Net
Imports System.Management
Imports System.DirectoryServices.AccountManagement
Imports System.Text
Imports BelvoDex.Sync.VismaNET
Imports BelvoDex.Framework
Imports System.Web.Script.Serialization
Imports System.Web

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IBaxiEvents, IPluginHost

#Region "Swish"

    ''' <summary>
    ''' Refunds the Swish payment on the receipt identified by CashID, reporting progress in
    ''' mySeqrSendInvoiceDialog. All three tables are read before NewReceipt runs, so the copied
    ''' rows still come from the original receipt. An empty table makes Rows(0) throw; the outer
    ''' Catch only logs that.
    ''' </summary>
    Private Sub SwishRefundRequest()
        Try
            Dim tmpTable As DataTable = New SqlTable(ConnectionString, "CashTable", True, "*", String.Format("ID={0}", CashID), "", False)
            Dim tmpRowsTable As DataTable = New SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0}", CashID), "", False)
            Dim tmpPayTable As DataTable = New SqlTable(ConnectionString, "CashPayTable", True, "*", String.Format("CashID={0} AND PayType=23", CashID), "", False)
            Dim json As JavaScriptSerializer = New JavaScriptSerializer
            ' The receipt's ExtraInfo column holds the JSON of the original Swish payment. Its
            ' paymentReference is what links this refund to that payment.
            Dim response As SwishPaymentResponse = json.Deserialize(Of SwishPaymentResponse)(tmpTable.Rows(0)("ExtraInfo").ToString)

            Dim paymentRequest As New SwishRefundRequest
            With paymentRequest
                .originalPaymentReference = response.paymentReference
                .payerAlias = SettingsTable.Rows(0)("SwishNumber")
                ' Only the first row's description goes into the message, e.g. "Retur av Kaffe"
                ' even when the receipt has several rows.
                .message = String.Format("Retur av {0}", tmpRowsTable.Rows(0)("Description"))
                ' A whole amount is sent without decimals, e.g. "150"; one with öre with two
                ' decimals and a point, e.g. "149.60".
                .amount = String.Format(System.Globalization.CultureInfo.InvariantCulture, If(CDec(tmpTable.Rows(0)("SwishAmount")) = Math.Truncate(CDec(tmpTable.Rows(0)("SwishAmount"))), "{0:0}", "{0:0.00}"), tmpTable.Rows(0)("SwishAmount"))
            End With

            ' The same serializer writes the request and later reads every response.
            Dim postData As String = json.Serialize(paymentRequest)
            Logg(postData, "Swish")

            Dim request As WebRequest = HttpWebRequest.Create("https://swish.pos-gateway.example/v1/refund")
            request.ContentType = "application/json"
            request.Method = "POST"

            Dim bytePostData() As Byte = Encoding.UTF8.GetBytes(postData)
            request.ContentLength = bytePostData.Length

            ' ContentLength is set before the stream is opened, and the body must be written in
            ' full and closed before GetResponse sends it.
            Dim requestStream = request.GetRequestStream()
            requestStream.Write(bytePostData, 0, bytePostData.Length)
            requestStream.Close()

            ' GetResponse throws a WebException for error statuses. Those cases go to the Catch
            ' below, so this branch only sees success-range codes.
            Dim myResponse As WebResponse = request.GetResponse()
            Dim httpResponse As HttpWebResponse = DirectCast(myResponse, HttpWebResponse)

            requestStream = myResponse.GetResponseStream()
            Dim rdr As New StreamReader(requestStream)
            Dim line = rdr.ReadToEnd() 'response string
            rdr.Close()
            requestStream.Close()
            myResponse.Close()

            Dim limeLog As New wsLimeLog.LimeLog
            limeLog.Add("YOUR-LIMELOG-APP-ID", LicenseInfo.LicenseKey, "https://swish.pos-gateway.example/v1/refund")

            ' Only 201 Created counts as an accepted refund. Any other success code falls to the
            ' Else, which shows a failure text and leaves the dialog open.
            If httpResponse.StatusCode = HttpStatusCode.Created Then
                ' The gateway's reply is read back into a SwishRefundRequest. Its
                ' payerPaymentReference is then the key used in every status poll.
                paymentRequest = json.Deserialize(Of SwishRefundRequest)(line)

                mySeqrSendInvoiceDialog.StatusLabel.Text = "Väntar på swish"
                ' The loop below blocks this thread with Sleep, so pending messages are pumped
                ' here to let the new label text paint first.
                Application.DoEvents()

                ' Starts one hour ahead. The DEBITED branch pulls it back to the moment DEBITED is
                ' first seen, and the completion test then waits 5 seconds past that.
                Dim requestTimeOutTime As Date = Date.Now.AddHours(1)
                Do
                    System.Threading.Thread.Sleep(1000)

                    ' Polls the refund's status URL once a second. A reply with another success
                    ' code than 200 OK just goes round again.
                    Dim req As Net.HttpWebRequest = Net.HttpWebRequest.Create(String.Format("https://swish.pos-gateway.example/v1/refund/{0}", paymentRequest.payerPaymentReference))
                    Using resp As Net.HttpWebResponse = req.GetResponse
                        Using str As IO.Stream = resp.GetResponseStream
                            Using sr As IO.StreamReader = New IO.StreamReader(str)
                                line = sr.ReadToEnd

                                If resp.StatusCode = Net.HttpStatusCode.OK Then
                                    Dim strResponse As SwishRefundResponse = json.Deserialize(Of SwishRefundResponse)(line)
                                    ' And binds tighter than Or. PAID therefore completes at once,
                                    ' while DEBITED completes only 5 seconds after it was first
                                    ' seen. Example: DEBITED at 12:00:00 sets the mark; polls up
                                    ' to 12:00:04 take the DEBITED branch, and the first one from
                                    ' 12:00:05 completes.
                                    If strResponse.status = "PAID" Or strResponse.status = "DEBITED" And requestTimeOutTime.AddSeconds(5) <= Date.Now Then
                                        With mySeqrSendInvoiceDialog
                                            .StatusLabel.Text = "Retur skickad" & vbNewLine & "Hämtar information och skriver ut kvitto"
                                            .CancelUltraButton.Visible = False
                                            .TableLayoutPanel1.SetRowSpan(.UltraPanel1, 2)
                                            Application.DoEvents()
                                            System.Threading.Thread.Sleep(1000)
                                            ' Setting DialogResult on a modal dialog closes it
                                            ' with OK, which tells its caller the refund went
                                            ' through.
                                            .DialogResult = Windows.Forms.DialogResult.OK
                                        End With

                                        ' Starts a fresh receipt flagged as a refund. The original
                                        ' receipt's rows are then copied into it as reversed
                                        ' lines.
                                        NewReceipt(True)
                                        myIsInRefundState = True

                                        ' Every column except the identity "id" is copied, so the
                                        ' new rows get their own keys when added to RowsTable.
                                        For Each row As DataRow In tmpRowsTable.Rows
                                            Dim newrow As DataRow = RowsTable.NewRow

                                            For Each col As DataColumn In tmpRowsTable.Columns
                                                If col.Caption.ToLower <> "id" Then
                                                    newrow(col.Caption) = row(col.Caption)
                                                End If
                                            Next

                                            newrow("State") = 3
                                            ' Negating the quantity turns each sale line into a
                                            ' return line. For example, 2 becomes -2, so the
                                            ' totals come out negative.
                                            newrow("Quantity") = newrow("Quantity") * -1

                                            ' Only with the WWATCH2 app are the three count
                                            ' columns also negated. Any failure there, such as a
                                            ' missing column, is swallowed and leaves the row as
                                            ' copied.
                                            If LicenseInfo.IsAppPresent("WWATCH2") Then
                                                Try
                                                    newrow("RegularCount") = newrow("RegularCount") * -1
                                                    newrow("CampainCount") = newrow("CampainCount") * -1
                                                    newrow("FreeCount") = newrow("FreeCount") * -1
                                                Catch ex As Exception

                                                End Try
                                            End If
                                            RowsTable.Rows.Add(newrow)
                                        Next

                                        ' The payment text is the original payway with "Swish"
                                        ' replaced, e.g. "Swish 0701234567" becomes "Swish retur
                                        ' 0701234567". The amount is the original SwishAmount
                                        ' negated.
                                        SetPayedAmount(PayType.Swish, tmpPayTable.Rows(0)("Payway").ToString.Replace("Swish", "Swish retur"), tmpTable.Rows(0)("SwishAmount") * -1, "SEK", "")

                                        ' Rows and payments are recalculated before the receipt is
                                        ' saved, so its totals match the negative lines.
                                        CalcAllRows()
                                        SumTotalsAndRecalcPayedAmount(True)

                                        ' The raw JSON of the final status poll is stored before
                                        ' Receipt runs, so it is available while the refund
                                        ' receipt is handled.
                                        mySwishResponseStringForExtraInfo = line

                                        ' Another new receipt is started only when Receipt reports
                                        ' success. Otherwise the refund receipt stays current.
                                        If Receipt() Then
                                            NewReceipt(True)
                                        End If

                                        myHistoryTabUserControl.RefreshHistoryGrid(0)

                                        Application.DoEvents()

                                        Exit Do

                                    ElseIf strResponse.status = "DEBITED" Then
                                        With mySeqrSendInvoiceDialog
                                            .StatusLabel.Text = "Retur initerad av swish"
                                            .CancelUltraButton.Visible = False
                                            .TableLayoutPanel1.SetRowSpan(.UltraPanel1, 2)
                                            Application.DoEvents()
                                        End With

                                        ' requestTimeOutTime now holds when DEBITED was first seen.
                                        ' The test above compares against it.
                                        If requestTimeOutTime > Date.Now Then requestTimeOutTime = Date.Now

                                    Else
                                        With mySeqrSendInvoiceDialog
                                            With .StatusLabel
                                                .BackColor = Color.Red
                                                .ForeColor = Color.White
                                                .Text = "Retur gick inte att genomföra!"
                                            End With
                                            .CancelUltraButton.Visible = False
                                            .TableLayoutPanel1.SetRowSpan(.UltraPanel1, 2)
                                            Application.DoEvents()

                                            System.Threading.Thread.Sleep(2000)
                                            .Close()
                                        End With
                                        Exit Do
                                    End If


                                End If

                            End Using
                        End Using
                    End Using

                Loop

            Else
                ' The gateway accepted the call but did not answer 201. The message is shown, the
                ' cancel button hidden, and the dialog left open.
                With mySeqrSendInvoiceDialog
                    .StatusLabel.Text = "Betalningen gick inte att genomföra!" & vbCr & "Supporten är informerad."
                    .CancelUltraButton.Visible = False
                    .TableLayoutPanel1.SetRowSpan(.UltraPanel1, 2)
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(1000)
                End With
            End If


        Catch ex As WebException
            ' A WebException may carry no response, e.g. on a DNS or connection failure. Status
            ' code 0 is then used, which no Case matches.
            Dim response As System.Net.HttpWebResponse = ex.Response
            Select Case If(response Is Nothing, CType(0, HttpStatusCode), response.StatusCode)
                'StatusCode: typ av fel (se https://developer.openbank.se/resources#responsecodes)
                'StatusDescription: Valfri textsträng för felet

                Case HttpStatusCode.BadRequest
                    'BadRequest	Om något i anropet är fel, t.ex. ogiltigt
                    'paymentRequestToken eller felaktig information i meddelandet.
                    mySeqrSendInvoiceDialog.StatusLabel.Text = "Felaktig information!" & vbNewLine & "Kontakta supporten för assistans."
                Case HttpStatusCode.Unauthorized
                    'Unauthorized	Om ej registrerade alt. att swishnummer saknas
                    mySeqrSendInvoiceDialog.StatusLabel.Text = "Licens saknar swishnummer." & vbNewLine & "Kontakta supporten för assistans."
                ' No text is set for 403, so the label keeps its previous text, which is what gets
                ' logged and shown in red below.
                Case HttpStatusCode.Forbidden
                    'Forbidden	Behörighet saknas att utföra begäran
                    '403 Forbidden
                Case HttpStatusCode.NotAcceptable
                    'NotAcceptable	Om certifikat saknas
                    mySeqrSendInvoiceDialog.StatusLabel.Text = "Certifikat saknas!" & vbNewLine & "Kontakta supporten för assistans."
                Case HttpStatusCode.UnsupportedMediaType
                    'UnsupportedMediaType	Om Content-Type i headers är fel
                    mySeqrSendInvoiceDialog.StatusLabel.Text = response.StatusDescription
                Case HttpStatusCode.InternalServerError
                    'InternalServerError	Ett fel har inträffat hos Swish som inte kunde åtgärdats
                    mySeqrSendInvoiceDialog.StatusLabel.Text = response.StatusDescription
                ' 422 has no HttpStatusCode member, hence the cast. Its body carries a JSON error
                ' whose errorCode chooses the text shown.
                Case CType(422, HttpStatusCode)
                    'Om något i innehållet är fel eller saknas, t.ex. ogiltigt
                    ' Not Found	Det begärda meddelandet fanns inte i API:et
                    'Detta kan ske om API:et har rensats.

                    Try
                        ' This re-reads the same ex.Response, and its body is read and closed
                        ' here. Any failure while reading or parsing drops to readEx with a
                        ' generic text.
                        Dim resp As System.Net.HttpWebResponse = ex.Response

                        Dim stream As IO.Stream = resp.GetResponseStream()
                        Dim reader As IO.StreamReader = New IO.StreamReader(stream)

                        Dim line As String = reader.ReadToEnd
                        reader.Close()
                        stream.Close()
                        resp.Close()

                        Dim json As JavaScriptSerializer = New JavaScriptSerializer
                        Dim err As SwishPaymentRequestWithError = json.Deserialize(Of SwishPaymentRequestWithError)(line)

                        Select Case err.errorCode
                            'För prod gäller följande svarskoder:
                            '- FF08 - PayeePaymentReference is missing or wrong format
                            '- RP03 - Callback URL is missing or does not use HTTPS
                            '- BE18 - Payer alias is invalid
                            '- RP01 - Missing Payer Payment Reference
                            '- PA02 - Amount value is missing or not a number
                            '- AM06 - Specified transaction amount is less than min amount allowed
                            '- AM02 - Specified transaction amount is greater than max amount allowed
                            '- AM03 - Invalid or missing Currency
                            '- RP02 - Wrong formatted message
                            '- RP06 - Payer alias is not eligible for receiving payment. The payee should inform the payer about this.
                            '- ACMT03 - Payer alias is not enrolled in Swish
                            '- ACMT01 - Counterpart is not activated
                            '- ACMT07 - Payee not enrolled

                            Case "FF08"
                                'FF08 - PayeePaymentReference is missing or wrong format
                                mySeqrSendInvoiceDialog.StatusLabel.Text = err.errorMessage
                            Case "RP03"
                                'RP03 - Callback URL is missing or does not use HTTPS
                                mySeqrSendInvoiceDialog.StatusLabel.Text = err.errorMessage
                            Case "BE18"
                                'BE18 - Payer alias is invalid
                                mySeqrSendInvoiceDialog.StatusLabel.Text = "Mobilnummer finns inte!"
                            Case "RP01"
                                'RP01 - Missing Payer Payment Reference
                                mySeqrSendInvoiceDialog.StatusLabel.Text = err.errorMessage
                            Case "PA02"
                                'PA02 - Amount value is missing or not a number
                                mySeqrSendInvoiceDialog.StatusLabel.Text = err.errorMessage
                            Case "AM06"
                                'AM06 - Specified transaction amount is less than min amount allowed
                                mySeqrSendInvoiceDialog.StatusLabel.Text = err.errorMessage
                            Case "AM02"
                                'AM02 - Specified transaction amount is greater than max amount allowed
                                mySeqrSendInvoiceDialog.StatusLabel.Text = "Belopp för högt!"
                            Case "AM03"
                                'AM03 - Invalid or missing Currency
                                mySeqrSendInvoiceDialog.StatusLabel.Text = "Ogiltlig valuta!"
                            Case "RP02"
                                'RP02 - Wrong formatted message
                                mySeqrSendInvoiceDialog.StatusLabel.Text = "Ogiltliga tecken i artikel benämningen: " & err.message
                            Case "RP06"
                                'RP06 - Payer alias is not eligible for receiving payment. The payee should inform the payer about this.
                                mySeqrSendInvoiceDialog.StatusLabel.Text = "En Swish betalning pågår redan för den här mobilen. Be kunden öppna Swish appen."
                            Case "ACMT03"
                                'ACMT03 - Payer alias is not enrolled in Swish
                                mySeqrSendInvoiceDialog.StatusLabel.Text = "Det här mobilnumret har inte Swish!"
                            Case "ACMT01"
                                'ACMT01 - Counterpart is not activated
                                mySeqrSendInvoiceDialog.StatusLabel.Text = err.errorMessage
                            Case "ACMT07"
                                'ACMT07 - Payee not enrolled
                                mySeqrSendInvoiceDialog.StatusLabel.Text = "Det här swish kontot är ogiltigt!"
                            ' Any code not listed, including a missing or null errorCode, ends up
                            ' here.
                            Case Else
                                'Failure reason:
                                '- FF10 - Bank system processing error
                                '- TM01 - Timeout
                                '- DS24 - Swish processing error
                                mySeqrSendInvoiceDialog.StatusLabel.Text = "Okänt fel!"
                        End Select

                    Catch readEx As Exception
                        mySeqrSendInvoiceDialog.StatusLabel.Text = "Okänt fel när vi försökte läsa meddelandet från Swish server!"
                    End Try

                Case Else
                    'Förväntat svar 
            End Select

            ' Logs the numeric HTTP status, e.g. "422", or, with no response, the WebException
            ' status name, together with the text now on the label.
            Logg("StatusCode: " & If(response Is Nothing, ex.Status.ToString(), CInt(response.StatusCode).ToString()) & " - " & mySeqrSendInvoiceDialog.StatusLabel.Text, "Swish")


            ' Every WebException path ends here: red label, cancel hidden, two-second pause, then
            ' the dialog closes.
            With mySeqrSendInvoiceDialog
                With .StatusLabel
                    .BackColor = Color.Red
                    .ForeColor = Color.White
                End With
                .CancelUltraButton.Visible = False
                .TableLayoutPanel1.SetRowSpan(.UltraPanel1, 2)
                Application.DoEvents()

                System.Threading.Thread.Sleep(2000)
                .Close()
            End With

        Catch ex As Exception
            ' Other exceptions, such as an empty table or unparsable JSON, are only logged. The
            ' dialog is neither updated nor closed here.
            Logg(ex.Message, "Swish")
        End Try
    End Sub

#End Region

#Region "Klarna Online Service"

    ''' <summary>
    ''' Creates a Klarna order from klarnaOrder and registers it with the Klarna service. It then
    ''' polls the status until it is OK, Error, Declined or Cancelled. All UI access goes through
    ''' Me.Invoke, so it is written to run off the UI thread.
    ''' </summary>
    Private Sub KlarnaOnline_Create()

        Dim orderJson As String = ""
        Try

            ' The new instance replaces the shared klarna field. KlarnaOnline_Cancel later reads
            ' this order's OrderId from it.
            klarna = New KlarnaOnline
            ' The "playground" registry value, defaulting to False, decides whether the sandbox is
            ' used.
            klarna.IsSandbox = Core.Tools.GetRegistryValue("playground", False, "Integration\Klarna", "BelvoDex")

            klarna.MerchantID = SettingsTable.Rows(0)("KlarnaMerchantId").ToString
            klarna.Password = SettingsTable.Rows(0)("KlarnaMerchantPassword").ToString

            Dim json As JavaScriptSerializer = New JavaScriptSerializer
            orderJson = json.Serialize(klarnaOrder)
            Logg("Klarna " & orderJson, "BelvoDex")
            ' create must run first, because it is what gives klarna.OrderId a value for the
            ' logging and registration below.
            klarna.create(orderJson)

            Logg(String.Format("KlarnaId={0}", klarna.OrderId), "BelvoDex")

            Me.Invoke(Sub()
                          mySeqrSendInvoiceDialog.StatusLabel.Text = "Väntar på betalning"
                          Application.DoEvents()
                      End Sub)

            Dim kos As New wsKlarna.KlarnaService
            ' The order is also registered with the service along with the client's OrgNumber and
            ' the license key. If that fails, the order just created is cancelled at Klarna so
            ' none is left open.
            If Not kos.Create("", klarna.OrderId, ClientTable.Rows(0)("OrgNumber"), LicenseInfo.LicenseKey, orderJson) Then
                klarna.cancel(klarna.OrderId)

                Me.Invoke(Sub()
                              MsgBox("Fel uppstod med kommunikationen mot Klarna!", vbCritical, "Klarna")
                          End Sub)
                ' The dialog is left as it is on this path. Only the message box tells the user.
                Exit Sub
            End If

            ' The loop has no timeout. It ends only on OK, Error, Declined or Cancelled, or when
            ' an exception is thrown. Status None means the customer has not finished yet, and the
            ' message is resent to the display every second.
            Do
                System.Threading.Thread.Sleep(1000)
                Me.Invoke(Sub() SendToDisplay("Slutför ditt Klarna köp i din mobil"))

                Select Case kos.GetStatus("", klarna.OrderId)
                    Case wsKlarna.Status.None

                    Case wsKlarna.Status.OK
                        Me.Invoke(Sub()
                                      mySeqrSendInvoiceDialog.StatusLabel.Text = "Betalning klar"
                                      Application.DoEvents()
                                      System.Threading.Thread.Sleep(1000)
                                      ' DialogResult OK closes the modal dialog and reports
                                      ' success to its caller.
                                      mySeqrSendInvoiceDialog.DialogResult = Windows.Forms.DialogResult.OK
                                  End Sub)
                        Exit Do
                    Case wsKlarna.Status.Error, wsKlarna.Status.Declined
                        Me.Invoke(Sub()
                                      With mySeqrSendInvoiceDialog
                                          With .StatusLabel
                                              .BackColor = Color.Red
                                              .ForeColor = Color.White
                                              .Text = "Betalningen gick inte att genomföra!"
                                          End With
                                          Application.DoEvents()
                                          System.Threading.Thread.Sleep(2000)
                                          .Close()
                                      End With
                                  End Sub)
                        Exit Do
                    ' Unlike the Error and Declined case, the dialog is not closed here. It stays
                    ' open showing the red cancelled text.
                    Case wsKlarna.Status.Cancelled
                        Me.Invoke(Sub()
                                      With mySeqrSendInvoiceDialog
                                          With .StatusLabel
                                              .BackColor = Color.Red
                                              .ForeColor = Color.White
                                          End With
                                          .StatusLabel.Text = "Betalning avbruten"
                                      End With
                                      Application.DoEvents()
                                  End Sub)
                        Exit Do
                End Select
            Loop

        Catch ex As Exception

            ' Any exception, including one from create or a status poll, is logged. The dialog
            ' then shows a failure and closes after two seconds.
            Logg("Execption - Klarna: " & ex.Message, "BelvoDex")

            Me.Invoke(Sub()
                          With mySeqrSendInvoiceDialog
                              With .StatusLabel
                                  .BackColor = Color.Red
                                  .ForeColor = Color.White
                                  .Text = "Betalningen gick inte att genomföra!"
                              End With
                              Application.DoEvents()
                              System.Threading.Thread.Sleep(2000)
                              .Close()
                          End With
                      End Sub)

        End Try
    End Sub

    ''' <summary>
    ''' Backs out a pending Klarna payment. The Klarna amount on the receipt is zeroed and
    ''' recalculated first, then the order in the shared klarna field is cancelled.
    ''' </summary>
    Private Sub KlarnaOnline_Cancel()
        Try
            Me.Invoke(Sub()
                          SetPayedAmount(PayType.Klarna, "Klarna Faktura", Decimal.Zero, myCurrency, "")
                          ReCalcPayedAmount("SEK")
                      End Sub)

            Dim kos As New wsKlarna.KlarnaService
            Dim err As wsKlarna.ErrorResponse
            ' GetResponse returns Nothing when Klarna has left no message for the order. Only then
            ' are the cancels sent; otherwise the reason is just logged.
            err = kos.GetResponse("", klarna.OrderId)

            If err Is Nothing Then
                kos.Cancel("", klarna.OrderId)
                ' The service cancel is sent regardless, but the cancel at Klarna itself is
                ' skipped when no order id was ever set.
                If klarna.OrderId.Length > 0 Then
                    klarna.cancel(klarna.OrderId)
                End If
                Logg(String.Format("Avryter köp hos Klarna för kvitto {0} - {1}", CashID, klarna.OrderId), "BelvoDex")
            Else
                Logg(String.Format("Kan inte avbryta ett köp som har meddelande från Klarna för kvitto {0} - {1} {2}", CashID, err.message, err.id), "BelvoDex")
            End If

            Logg("Betalning avbruten till Klarna Online", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Refunds a receipt paid entirely by Klarna. It credits the Klarna invoice, then builds and
    ''' saves a refund receipt with negated rows and prints it twice.
    ''' </summary>
    Private Sub KlarnaRefund(cashid As Long)
        Try
            Dim tmpTable As DataTable = New SqlTable(ConnectionString, "CashTable", True, "*", String.Format("ID={0}", cashid), "", False)

            If tmpTable.Rows.Count > 0 Then
                ' Partial refunds are refused: the Klarna amount must equal the receipt total,
                ' e.g. a 300 total paid 200 Klarna plus 100 cash is rejected.
                If tmpTable.Rows(0)("KlarnaAmount") <> tmpTable.Rows(0)("Total") Then
                    MsgBox("Du kan inte göra återköp på ett kvitto som har flera betalsätt. Allt måste vara betalt med Klarna.", vbCritical, "Klarna Återköp")
                Else
                    Dim json As JavaScriptSerializer = New JavaScriptSerializer
                    ' The receipt's ExtraInfo holds the Klarna payment JSON. The parsed object
                    ' goes into the myKlarnaPayment field, whose invoice_id identifies what to
                    ' refund.
                    myKlarnaPayment = json.Deserialize(Of wsKlarna.Payment)(tmpTable.Rows(0)("ExtraInfo").ToString)

                    Dim refundInfo As New KlarnaRefundInfo
                    ' The amount is sent in hundredths, e.g. 149.50 becomes 14950.
                    refundInfo.refunded_amount = tmpTable.Rows(0)("KlarnaAmount") * 100
                    Dim postData As String = json.Serialize(refundInfo)

                    ' This local instance shadows the shared klarna field, so a refund leaves the
                    ' pending-order state used by create and cancel untouched.
                    Dim klarna As New KlarnaOnline
                    klarna.IsSandbox = Core.Tools.GetRegistryValue("playground", False, "Integration\Klarna", "BelvoDex")
                    klarna.MerchantID = SettingsTable.Rows(0)("KlarnaMerchantId").ToString
                    klarna.Password = SettingsTable.Rows(0)("KlarnaMerchantPassword").ToString

                    Try
                        ' The refund counts as done only when Klarna returns the same invoice id.
                        ' Any other return value or an exception shows the error box and leaves
                        ' the receipt unchanged.
                        If klarna.refund(myKlarnaPayment.invoice_id, postData) = myKlarnaPayment.invoice_id Then
                            MsgBox("Klarna fakturan är nu makulerad!", vbOKOnly, "Klarna Återköp")

                            Dim newrow As DataRow = CashTable.NewRow

                            For Each col As DataColumn In CashTable.Columns
                                If col.Caption.ToLower <> "id" Then
                                    newrow(col.Caption) = tmpTable.Rows(0)(col.Caption)
                                End If
                            Next

                            ' The original rows are read fresh by the cashid parameter. They are
                            ' copied without their "id" and with negated quantities, as in the
                            ' Swish refund.
                            Dim tmpRowsTable As DataTable = New SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0}", cashid), "", False)
                            For Each row As DataRow In tmpRowsTable.Rows
                                newrow = RowsTable.NewRow

                                For Each col As DataColumn In tmpRowsTable.Columns
                                    If col.Caption.ToLower <> "id" Then
                                        newrow(col.Caption) = row(col.Caption)
                                    End If
                                Next

                                newrow("State") = 3
                                newrow("Quantity") = newrow("Quantity") * -1

                                RowsTable.Rows.Add(newrow)
                            Next

                            ' The Klarna payment is booked as the negated original amount, e.g.
                            ' 149.50 becomes -149.50, before the totals are recalculated.
                            SetPayedAmount(PayType.Klarna, "Återköp Klarna", tmpTable.Rows(0)("KlarnaAmount") * -1, myCurrency, "")
                            CalcAllRows()
                            SumTotalsAndRecalcPayedAmount(True)

                            ' Saving must come before printing, because both prints read the
                            ' receipt back by CashID.
                            SaveReceipt(ReceiptStatus.Normal)

                            ' Two copies are printed: the first carries the store-copy heading and
                            ' a flag set to True, the second has no heading and that flag set to
                            ' False.
                            PrintOneReceipt(CashID, True, True, True, True, False, False, False, True, False, "BUTIKENS EXEMPLAR", True, Nothing)
                            PrintOneReceipt(CashID, True, True, True, True, False, False, False, True, False, "", False, Nothing)

                            myHistoryTabUserControl.RefreshHistoryGrid(CInt(CashID))

                            ' The current receipt is cleared only after saving, printing and
                            ' refreshing the history grid.
                            NewReceipt(True)
                        Else
                            MsgBox("Fel uppstod när fakturan skulle makueras. Kontakta supporten.", vbCritical, "Klarna Återköp")
                        End If
                    Catch ex As Exception
                        MsgBox("Fel uppstod när fakturan skulle makueras. Kontakta supporten.", vbCritical, "Klarna Återköp")
                    End Try
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "KlarnaRefund")
        End Try
    End Sub

#End Region

End Class
