' Holds a group of MainForm helpers: a check on the background update service that emails the
' licence holder, a refresh of the app store licence, and the Swish payment and refund flows. A
' Swish sale runs on two threads. SwishSendRequest on the UI thread records the amount, opens a
' status dialog and starts SwishPaymentRequest on a worker thread, then blocks in ShowDialog. The
' worker posts the payment, polls its status and changes the dialog through Me.Invoke. The two
' threads share mySwishPhoneNumber, myPayedSwishAmount, mySeqrSendInvoiceDialog and
' swishSendThread, so these are set before the worker starts.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports System.Management
Imports System.Net

Imports System.ServiceProcess
Imports System.Text
Imports System.Threading
Imports System.Web.Script.Serialization
Imports BBS.BAXI
Imports System.ComponentModel.TypeDescriptor
Imports System.Threading.Thread
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports BelvoDex.Apps
Imports BelvoDex.Bambora
Imports BelvoDex.Core
Imports BelvoDex.CreateReport
Imports BelvoDex.Design.Wizard
Imports BelvoDex.Framework
Imports BelvoDex.Framework.LimeAPI

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents, Plugins.IPluginHost

    ''' <summary>
    ''' kollar så att WS Update Service är installerad. Om det inte gör det så
    ''' mailas support och kund så att de skaffar den programvaran
    ''' </summary>
    Private Sub UpdateWindowsService()
        Try
            ' The check runs only on a terminal server with no debugger attached. Because Or
            ' evaluates both operands, IsTermailServer is always called.
            If Not Globals.IsTermailServer() Or Debugger.IsAttached Then Exit Sub

            Dim Tjansten As String = "BelvoDex Update Service"
            Dim Ver As String = " 11.1"
            ' The unversioned service name counts as the outdated software, so the outdated notice
            ' is sent whether or not that service is running.
            If ServiceProcess.IsInstalled(Tjansten) Then
                'ok, den gamla programvaran finns, men det är inte säkert att den används och körs utan
                'UpdateService som är en Windows Tjänst
                EmailAboutWindowsService("Programvaran BelvoDex Update Service är föråldrad!", "Vi har upptäckt att den server där du använder BelvoDex Kassa har en föråldrad programvara. Det är programvaran BelvoDex Update Service som körs som en Windows tjänst i bakgrunden så din BelvoDex Kassa alltid har senaste uppdateringarna installerade.")
            Else
                ' With the leading space in Ver, the name looked up becomes "BelvoDex Update
                ' Service 11.1".
                Tjansten = Tjansten & Ver
                ' The versioned name is checked only when the unversioned one is missing, so at
                ' most one of the three notices is sent per call.
                If ServiceProcess.IsInstalled(Tjansten) Then
                    'programvaran finns, men är den igång?
                    Using sc = New ServiceController(Tjansten)
                    ' Any status other than Running, such as Stopped, StartPending or Paused,
                    ' triggers the not-running notice.
                    If sc.Status <> ServiceControllerStatus.Running Then
                        EmailAboutWindowsService("Din programvara BelvoDex Update Service körs inte!", "Vi har upptäckt att BelvoDex Update Service inte är igång vilket medför att du inte får de senaste uppdateringarna av BelvoDex Kassa per automatik.")
                    End If
                    End Using
                Else
                    'programvaran saknas helt, maila service+kund

                    EmailAboutWindowsService("Programvaran BelvoDex Update Service är inte installerad!", "Vi har upptäckt att den server där du använder BelvoDex Kassa inte har programvaran BelvoDex Update Service installerad. Den här krävs för att BelvoDex Kassa skall uppdateras korrekt.")
                End If
            End If
        Catch ex As Exception
            ' Any failure, including one while sending the mail, is passed to the shared error
            ' handler with no context text, so startup is not interrupted.
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' mailar support och kund om att en viss Windows Tjänst inte finns
    ''' </summary>
    Private Sub EmailAboutWindowsService(subject As String, msg As String)
        Try

            ' Sends the notice through the email gateway web service to the address in the licence
            ' info.
            Dim g As New wsEmailGateway.EmailGateway
            ' In the HTML body, {0}, {1} and {2} are filled with the machine name, the Windows
            ' user and the OS version string, and {3} with the caller's msg. The subject is passed
            ' through unchanged.
            Dim result As Boolean = g.Send("YOUR-API-KEY",
                                           Globals.LicenseInfo.Email, subject,
                                           String.Format(
                                               "<html><body><span style='font-family:Verdana; font-size:9pt;'>Hej,<p>{3}</p><p>Kontakta din nätverkstekniker som sköter om den här servern för hjälp.</p><p>Med vänlig hälsning<br/>BelvoDex Kundtjänst</p><p>Den här informationen har hämtats från:<br/>Datornamn: {0}<br/>Användare: {1}<br/>Operativsystem: {2}</p><p>Senaste versionen av den här programvaran hittar du <a href='https://downloads.example/download/BelvoDex.Update.Service11.Setup.msi'/>här</a></p><p>Kontakta supporten på 000-000 00 00 eller support@helpdesk.example om du behöver hjälp eller mer info</p></span></body></html>",
                                               Environment.MachineName, Environment.UserName,
                                               Environment.OSVersion.VersionString, msg), Nothing, "")

        Catch ex As Exception
            ' A failed send is only reported to the error handler, so the caller never sees an
            ' exception.
            Globals.ErrorHandler(ex, "EmailAboutWindowsService")
        End Try
    End Sub


    ''' <summary>
    ''' Keeps Apps.Apps.LicenseInfo in step with Globals.LicenseInfo and fills the app store control
    ''' only the first time.
    ''' </summary>
    Private Sub SetAppStore()
        Try
            ' A Nothing licence means this is the first call, so the app list is built after the
            ' licence is set. SetApps can then use it.
            If Apps.Apps.LicenseInfo Is Nothing Then
                Apps.Apps.LicenseInfo = Globals.LicenseInfo
                InfoUserControl.AppStoreUserControl.SetApps()
            Else
                ' Later calls only replace the licence reference and leave the app store control
                ' as it is.
                Apps.Apps.LicenseInfo = Globals.LicenseInfo
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub


    ''' <summary>
    ''' Acts as a toggle on the Swish button. If a Swish amount is already registered, the button
    ''' clears it. If not, it asks for a phone number, books the remaining balance as Swish and runs
    ''' the request on a worker thread while a modal dialog shows progress.
    ''' </summary>
    Private Sub SwishSendRequest()
        Try
            Globals.Logg("Kassaknapp: Swish betalning", "BelvoDex")
            ' An empty or whitespace SwishNumber setting stops the flow before anything is booked,
            ' since the worker sends it as payeeAlias.
            If Globals.SettingsTable.Rows(0)("SwishNumber").ToString.Trim.Length = 0 Then
                MsgBox("Inställningar saknas för Swish", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Swish betalning")
                Exit Sub
            End If
            ' A positive Swish amount means a payment is already on the receipt, so pressing again
            ' sets it back to zero rather than starting a second request.
            If myPayedSwishAmount > 0 Then
                'remove complete amount
                SetPayedAmount(Globals.PayType.Swish, "Swish", 0, myCurrency, "")
                ReCalcPayedAmount("SEK")
                System.Windows.Forms.Application.DoEvents()
            Else
                Dim d As New PhoneNumberDialog
                ' The dialog is pre-filled with the number used last time, which is stored again
                ' at the end whether the dialog was confirmed or not.
                d.Number = customerMobileNumber

                If d.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ' The Swish row gets whatever is still unpaid. For example, a receipt total of
                    ' 250 with 100 already paid in cash books 150 as Swish. This happens before
                    ' the worker starts because SwishPaymentRequest sends myPayedSwishAmount as
                    ' the amount.
                    SetPayedAmount(Globals.PayType.Swish, String.Format("Swish {0:###-### ## ## ##}", d.MaskedTextBox1.Text),
                                   ReceiptTotal(False) - PaymentTotal(), myCurrency, "")
                    ReCalcPayedAmount("SEK")
                    System.Windows.Forms.Application.DoEvents()

                    mySwishPhoneNumber = d.Number

                    ' A number with a leading zero is turned into international form for Sweden:
                    ' "0712345678" becomes "46712345678". Any other number is sent as typed.
                    If mySwishPhoneNumber.StartsWith("0") Then
                        mySwishPhoneNumber = "46" & mySwishPhoneNumber.Substring(1)
                    End If

                    ' The dialog is created on the UI thread before the worker starts, because the
                    ' worker changes its label and buttons through Me.Invoke and expects it to
                    ' exist.
                    mySeqrSendInvoiceDialog = New MobileWebRequestDialog
                    mySeqrSendInvoiceDialog.Text = "Betalning med swish"
                    mySeqrSendInvoiceDialog.FormBorderStyle = FormBorderStyle.None
                    System.Windows.Forms.Application.DoEvents()

                    ' A foreground thread runs the HTTP request and the status polling, so
                    ' ShowDialog below can keep the UI responsive.
                    swishSendThread = New Thread(AddressOf SwishPaymentRequest)
                    With swishSendThread
                        .IsBackground = False
                        .Start()
                    End With
                    ' ShowDialog blocks until the dialog closes. Any result other than OK, such as
                    ' a cancel or a close after DECLINED or an error, removes the booked Swish
                    ' amount again.
                    If mySeqrSendInvoiceDialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                        'remove complete amount
                        SetPayedAmount(Globals.PayType.Swish, "Swish", 0, myCurrency, "")
                        ReCalcPayedAmount("SEK")
                    End If
                    ' The worker is aborted whatever the outcome. This ends the one-second polling
                    ' loop if the dialog was closed while it was still waiting.
                    swishSendThread.Abort()
                    swishSendThread = Nothing
                    mySeqrSendInvoiceDialog.Dispose()
                    mySeqrSendInvoiceDialog = Nothing
                End If
                ' Only stored after the dialog flow, so a confirmed number replaces the pre-fill
                ' for the next Swish attempt.
                customerMobileNumber = d.Number
                d.Dispose()
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub


    ''' <summary>
    ''' Runs on the worker thread started by SwishSendRequest. It posts a payment request to the
    ''' configured Swish endpoint and polls its status once a second until PAID. It reports every
    ''' outcome in mySeqrSendInvoiceDialog through Me.Invoke.
    ''' </summary>
    Private Sub SwishPaymentRequest()
        Try
            Dim responseText As String
            Dim sr As StreamReader

            Dim swishReq As New SwishPaymentRequest
            With swishReq
                .payeeAlias = Globals.SettingsTable.Rows(0)("SwishNumber")
                ' The payment reference is the next CashTable ID. It is later read back from the
                ' response to build the status URL.
                .payeePaymentReference = Globals.GetNextNumberFromTable("CashTable", "ID")
                .payerAlias = mySwishPhoneNumber
                ' The first receipt row's Description becomes the payment message after filtering
                ' to letters and digits. RowsTable must therefore hold at least one row.
                .message = Globals.OnlyAllowTextAndNumbers(Me.RowsTable.Rows(0)("Description"))
                ' A whole amount is sent without decimals, e.g. "150"; one with öre with two
                ' decimals and a point, e.g. "149.60".
                .amount = String.Format(System.Globalization.CultureInfo.InvariantCulture, If(myPayedSwishAmount = Math.Truncate(myPayedSwishAmount), "{0:0}", "{0:0.00}"), myPayedSwishAmount)
            End With

            Dim js As New JavaScriptSerializer()
            Dim jsonInput As String = js.Serialize(swishReq)

            ' The base URL comes from the registry with a built-in default. It must end with a
            ' slash because "v2/payment" and "v1/payment/..." are appended directly.
            Dim swishUrl As String = Core.Tools.GetRegistryValue("BaseUrl", "https://payments.example/", "Integration\Swish", "BelvoDex")
            Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(swishUrl & "v2/payment")
            request.ContentType = "application/json"
            request.Method = "POST"

            Globals.Logg(jsonInput, "Swish")

            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(jsonInput)

            ' ContentLength is the UTF-8 byte count, not the string length. Swedish letters in the
            ' message take two bytes each, so the character count would cut the body short.
            request.ContentLength = byteArray.Length

            Dim dataStream As Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()

            ' GetResponse throws a WebException for 4xx and 5xx replies, so error codes are
            ' handled in the WebException catch below, not in the Select Case.
            Dim response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)
            dataStream = response.GetResponseStream()
            sr = New StreamReader(dataStream)
            responseText = sr.ReadToEnd()
            sr.Close()
            dataStream.Close()
            response.Close()

            ' The endpoint call is logged to the LimeLog service with the licence key only after a
            ' non-error reply.
            Dim l As New wsLimeLog.LimeLog
            l.Add("YOUR-API-KEY", Globals.LicenseInfo.LicenseKey, "https://payments.example/v2/payment")

            ' Only 201 Created starts the waiting phase. Any other non-error status shows a
            ' failure text.
            Select Case response.StatusCode
                Case System.Net.HttpStatusCode.Created
                    ' The reply body is read back into the request type, and its
                    ' payeePaymentReference is used to build the status URL polled below.
                    swishReq = js.Deserialize(Of SwishPaymentRequest)(responseText)
                    Me.Invoke(Sub()
                                  SendToDisplay("Slutför swish köpet i din mobil")
                                  mySeqrSendInvoiceDialog.StatusLabel.Text = "Starta Swish i din mobil och slutför köpet"
                                  System.Windows.Forms.Application.DoEvents()
                              End Sub)

                    ' The loop leaves directly only on PAID. For DECLINED and any other status the
                    ' dialog is closed, which lets SwishSendRequest return from ShowDialog and
                    ' abort this thread.
                    While 1 = 1
                        Threading.Thread.Sleep(1000)

                        ' Status is read with a plain GET on v1/payment/{reference}, using the
                        ' same base URL as the POST.
                        Dim myHttpWebRequest As HttpWebRequest =
                                DirectCast(System.Net.WebRequest.Create(String.Format("{0}v1/payment/{1}", swishUrl, swishReq.payeePaymentReference)), HttpWebRequest)

                        Using response2 As HttpWebResponse = myHttpWebRequest.GetResponse()
                            Using dataStream2 As System.IO.Stream = response2.GetResponseStream()
                                Using reader As New System.IO.StreamReader(dataStream2)
                                    responseText = reader.ReadToEnd()
                                    ' A successful reply other than 200 is skipped and polling
                                    ' goes on. An error status throws into the WebException
                                    ' handler.
                                    If response2.StatusCode = System.Net.HttpStatusCode.OK Then
                                        Dim swishPaymentResponse As SwishPaymentResponse = js.Deserialize(Of SwishPaymentResponse)(responseText)
                                        If swishPaymentResponse.status = "PAID" Then
                                            ' SwishPaid runs on the UI thread, and the loop then
                                            ' ends. SwishSendRequest then sees whatever
                                            ' DialogResult the dialog was closed with.
                                            Me.Invoke(Sub() SwishPaid())
                                            Exit While
                                        ElseIf swishPaymentResponse.status = "DECLINED" Then
                                            Me.Invoke(Sub()
                                                          With mySeqrSendInvoiceDialog
                                                              With .StatusLabel
                                                                  .BackColor = Color.Red
                                                                  .ForeColor = Color.White
                                                                  .Text = "Kund avbrutit köp i mobilen!"
                                                              End With
                                                              .CancelUltraButton.Visible = False
                                                              .TableLayoutPanel1.SetRowSpan(.UltraPanel1, 2)
                                                              System.Windows.Forms.Application.DoEvents()

                                                              ' This sleep runs inside Invoke on the UI thread.
                                                              ' The form stays frozen for two seconds so the red
                                                              ' message is seen before Close.
                                                              System.Threading.Thread.Sleep(2000)
                                                              .Close()
                                                          End With
                                                      End Sub)
                                        Else
                                            ' Any status other than PAID or DECLINED shows a red
                                            ' unknown-reason message and closes the dialog the
                                            ' same way.
                                            Me.Invoke(Sub()
                                                          With mySeqrSendInvoiceDialog
                                                              With .StatusLabel
                                                                  .BackColor = Color.Red
                                                                  .ForeColor = Color.White
                                                                  .Text = "Kan inte slutföra köp." & vbCrLf & "Orsak okänd!"
                                                              End With
                                                              .CancelUltraButton.Visible = False
                                                              .TableLayoutPanel1.SetRowSpan(.UltraPanel1, 2)
                                                              System.Windows.Forms.Application.DoEvents()

                                                              System.Threading.Thread.Sleep(2000)
                                                              .Close()
                                                          End With
                                                      End Sub)
                                        End If
                                    End If
                                End Using
                            End Using
                        End Using
                    End While
                ' Any non-error status other than 201 shows a failure text for three seconds on
                ' the UI thread. The dialog is not closed here.
                Case Else
                    Me.Invoke(Sub()
                                  With mySeqrSendInvoiceDialog
                                      .StatusLabel.Text = "Betalningen gick inte att genomföra!" & vbCr & "Supporten är informerad."
                                      .CancelUltraButton.Visible = False
                                      .TableLayoutPanel1.SetRowSpan(.UltraPanel1, 2)
                                      System.Windows.Forms.Application.DoEvents()

                                      System.Threading.Thread.Sleep(3000)
                                  End With
                              End Sub)
            End Select
        Catch ex As WebException
            Dim msg As String = ""
            ' A WebException with no response, such as a connection or name-resolution failure, is
            ' only logged, and the dialog is left unchanged.
            Dim myHttpWebrResponse As HttpWebResponse = ex.Response
            If myHttpWebrResponse Is Nothing Then
                Globals.Logg(ex.Message, "Swish")
                Exit Sub
            End If
            ' Each HTTP error status is mapped to a text for the dialog. Some use the server's
            ' StatusDescription and others a fixed text.
            Select Case myHttpWebrResponse.StatusCode
                Case Net.HttpStatusCode.BadRequest
                    msg = "Felaktig information!" & vbCrLf &
                          "Kontakta supporten för assistans."
                Case Net.HttpStatusCode.Unauthorized
                    msg = "Licens saknar swishnummer." & vbCrLf &
                          "Kontakta supporten för assistans."
                ' VB Select does not fall through, so a 403 sets its own text.
                Case Net.HttpStatusCode.Forbidden
                    msg = myHttpWebrResponse.StatusDescription
                Case Net.HttpStatusCode.NotAcceptable
                    msg = "Certifikat saknas!" & vbCrLf &
                          "Kontakta supporten för assistans."
                Case Net.HttpStatusCode.UnsupportedMediaType
                    msg = myHttpWebrResponse.StatusDescription
                Case Net.HttpStatusCode.InternalServerError
                    msg = myHttpWebrResponse.StatusDescription
                ' For 422 the body carries a JSON errorCode and errorMessage. The code chooses
                ' between the server's message and a local text.
                Case 422 'Unprocessable Entity
                    Try
                        Dim myHttpWebrResponse2 As HttpWebResponse = ex.Response
                        Dim myResponseStream = myHttpWebrResponse2.GetResponseStream
                        Dim myStreamReader As New StreamReader(myResponseStream)
                        Dim responseText = myStreamReader.ReadToEnd
                        myStreamReader.Close()
                        myResponseStream.Close()
                        myHttpWebrResponse2.Close()

                        Dim js As New JavaScriptSerializer
                        Dim swishRequest = js.Deserialize(Of SwishPaymentRequestWithError)(responseText)
                        ' Unlisted codes fall to a generic unknown-error text. Codes with a local
                        ' text ignore errorMessage.
                        Select Case swishRequest.errorCode
                            Case "FF08"
                                'Payer alias is invalid
                                msg = swishRequest.errorMessage
                            Case "RP03"
                                'The Payee does not exists or Payer is not enrolled to Swish.
                                'Data is incorrect. Payee merchant could not be found (no match on Alias), or has no matching Token (if Token is supplied).
                                'Payer's details is not registered on getswish.se
                                msg = swishRequest.errorMessage
                            Case "BE18"
                                'The Payee does not exists or Payer is not enrolled to Swish.
                                'Data is incorrect. Payee merchant could not be found (no match on Alias), or has no matching Token (if Token is supplied).
                                'payer's details is not registered on getswish.se
                                msg = "Mobilnummer finns inte!"
                            Case "RP01"
                                'Censor list duplicate issue.
                                'This error is returned when the payer is having an ongoing payment (has a PAYMENT DECLINED or ERROR) and is using the same cell phone twice,
                                'or the ecom (shopping cart) is redirecting a partner agent back with an ongoing payment in process.
                                msg = swishRequest.errorMessage
                            Case "PA02", "AM06"
                                'The bank could not process the payment due to an incorrect account, or transaction is not allowed for the account.
                                'The bank has declined the amount. Probably the payer does not have sufficient funding available.
                                msg = swishRequest.errorMessage
                            Case "AM02"
                                msg = "Belopp för högt!"
                            Case "AM03"
                                msg = "Ogiltlig valuta!"
                            Case "RP02"
                                ' For RP02 the rejected message text is appended so the user can
                                ' see which item description held invalid characters.
                                msg = "Ogiltliga tecken i artikel benämningen: " & swishRequest.message
                            Case "RP06"
                                'The Swish dropdown screen in the device is already open with an active transaction. 
                                'This error is returned when a call is made to initiate a Swish payment request in the payers device, 
                                'they start the payment via QR code and then the agent is unable to also run the payment. 
                                'The end user is required to DECLINE the PAYMENT in the device and do the second attempt.
                                msg = "En Swish betalning pågår i den här mobiltelefonen!"
                            Case "ACMT03"
                                msg = "Det här mobilnumret har inte Swish!"
                            Case "ACMT01"
                                msg = swishRequest.errorMessage 'Ugyldig nummer
                            Case "ACMT07"
                                msg = "Det här Swish kontot är ogiltigt!" 'Dette swishnummer er ikke gyldig.
                            Case Else
                                'There was an unknown error in the system, please contact support.
                                msg = "Okänt fel!"
                        End Select
                    Catch
                        ' Any failure while reading or parsing the 422 body replaces the message
                        ' with a generic read-error text.
                        msg = "Okänt fel när vi försökte läsa meddelandet från Swish server!"
                    End Try
            End Select
            ' The numeric status code is logged with the chosen text, so a 403 or 500 is logged
            ' together with its StatusDescription.
            Globals.Logg("StatusCode: " & CInt(myHttpWebrResponse.StatusCode) & " - " & msg, "Swish")
            ' The error text stays in the dialog with the cancel button hidden. The UI thread
            ' sleeps three seconds, and the dialog is not closed here.
            Me.Invoke(Sub()
                          With mySeqrSendInvoiceDialog
                              .StatusLabel.Text = msg
                              .CancelUltraButton.Visible = False
                              .TableLayoutPanel1.SetRowSpan(.UltraPanel1, 2)
                              System.Windows.Forms.Application.DoEvents()

                              System.Threading.Thread.Sleep(3000)
                          End With
                      End Sub)
        Catch ex As Exception
            ' Other exceptions are only logged. An abort from SwishSendRequest also arrives here
            ' as ThreadAbortException, which the runtime raises again after this block.
            Globals.Logg(ex.Message(), "Swish")
        End Try
    End Sub


    ''' <summary>
    ''' Shows a borderless progress dialog while SwishRefundRequest runs on a foreground worker
    ''' thread for the cash record id. It clears the refund state once the dialog closes.
    ''' </summary>
    Private Sub SwishRefund(id As Long)
        Try
            mySeqrSendInvoiceDialog = New MobileWebRequestDialog
            With mySeqrSendInvoiceDialog
                .Text = "Retur av swish betalning"
                .FormBorderStyle = FormBorderStyle.None

                ' The cancel button is hidden from the start, so the dialog cannot be cancelled
                ' from that button during a refund.
                .CancelUltraButton.Visible = False
                .TableLayoutPanel1.SetRowSpan(.UltraPanel1, 2)
            End With

            Windows.Forms.Application.DoEvents()

            ' The record id is stored in Globals.CashID before the refund thread starts, since the
            ' thread is started without arguments.
            Globals.CashID = id
            swishSendThread = New Thread(AddressOf SwishRefundRequest)
            With swishSendThread
                .IsBackground = False
                .Start()
            End With

            ' The dialog result does not matter. The dialog is disposed and the refund state is
            ' cleared whatever the outcome.
            If mySeqrSendInvoiceDialog.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
            End If
            mySeqrSendInvoiceDialog.Dispose()

            ' The refund flag is reset only after the modal dialog has closed and been disposed.
            myIsInRefundState = False
        Catch ex As Exception
            Globals.Logg(ex.Message, "Swish")
        End Try
    End Sub


End Class
