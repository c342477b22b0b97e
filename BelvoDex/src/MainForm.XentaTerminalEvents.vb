' Turns events from the card terminal object bptiTerminal into form updates, card payment data,
' receipt printing and websocket notices for the point-of-sale form. Most terminal event handlers
' put their data into a Bpti_EventParameters and call Bpti_UI through Invoke. All the reactions
' therefore run on the form's thread, inside one Select Case keyed by Command. An approved payment
' moves from the terminal's transaction properties into the card row of PayTable, then through
' receipt saving, stock update, cash drawer and printing, after which the terminal fields are
' cleared for the next sale. At most once per day, a background thread reports the terminal
' identity to a web service.
Imports System.Drawing.Printing
Imports System.Threading.Thread
Imports System.Xml.Serialization
Imports System.Drawing
Imports System.Data
Imports System.Data.SqlClient
Imports BelvoDex.Pos
Imports BelvoDex.Pos.PrintDocument
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabbedMdi
Imports Infragistics.Win.Misc
Imports BelvoDex.Core
Imports System.ComponentModel
Imports Infragistics.Documents.Excel
Imports System.Diagnostics
Imports Infragistics.Win.UltraWinSchedule
Imports BelvoDex.Design
Imports System.Management
Imports System.Security.Cryptography.X509Certificates
Imports System.Web.Services.Protocols
Imports BelvoDex.Apps.Common.SyncUtilities
Imports BelvoDex.Plugins
Imports BelvoDex.Valnonia
Imports BelvoDex.Framework.UI.Images
Imports BelvoDex.Design.ToolbarHelper
Imports System.IO.Ports
Imports System.Web.UI.WebControls
Imports BelvoDex.Framework.Zettle
Imports WebSocketServer

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents
    Implements Plugins.IPluginHost

#Region " Windows Form Designer generated code "

#End Region

#Region "Bpti"
    ''' <summary>
    ''' Central dispatcher for terminal events, called through Invoke by the handlers below. The
    ''' parameter is typed Object so a boxed Bpti_EventParameters can be passed in. A Nothing
    ''' argument returns at once, and any exception goes to Globals.ErrorHandler instead of reaching
    ''' the terminal's event thread.
    ''' </summary>
    Private Sub Bpti_UI(ByVal param As Object)
        Try

            If param Is Nothing Then Exit Sub
            Dim e As Bpti_EventParameters = param
            Globals.DebugLogg(String.Format("Bpti_UI {0}", e.Command))

            If ReceiptControl.KioskMode Then
                ' In kiosk mode, every terminal event restarts the idle timer. With the registry
                ' default of 60 seconds, both the due time and the period become 60000 ms, so
                ' activity on the terminal keeps pushing the kiosk timeout back.
                Dim s As Integer = Tools.GetRegistryValue("IdleSeconds", 60, "Kiosk", "BelvoDex")
                KioskIdleTimer.Change(1000 * s, 1000 * s)
            End If
            Select Case e.Command
                ' After the modal error dialog closes, the form is put back into a no-terminal
                ' state: both terminal toggles are unchecked and the terminal is told to start a
                ' new customer. The card payment amount is then set to zero so the sale can be
                ' paid another way.
                Case Bpti_EventParameters.Commands.Error
                    Dim frm As New InformationDialog

                    With frm
                        .Text = "Ett fel har uppstått med kortterminalen"
                        .TextLabel.Text = "Du bör starta om kortterminal och din dator." & vbCrLf & vbCrLf & e.DisplayMessage
                        .AcceptButton = .OKUltraButton
                        .KeyPreview = True
                        .ShowDialog(Me)
                    End With

                    Me.BabsCheckBox.Checked = False
                    myXentaActiveStateButtonTool.Checked = False
                    Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.newCustomer})
                    SetPayedAmount(Globals.PayType.Card, "Kort", 0, "SEK", "")
                    EnableButtonsForCreditcardPayment(True, False)


                ' Referral flow: OK forwards the code typed by the operator to the terminal. Any
                ' other result ends the transaction, waits three seconds on the form's thread, and
                ' then sends the amounts again, so the customer gets a fresh attempt.
                Case Bpti_EventParameters.Commands.ReferralCode
                    Dim referralFrm As New BptiReferralCodeDialog
                    With referralFrm
                        .MessageLabel.Text = e.DisplayMessage
                        .ShowDialog(Me)
                        If .DialogResult = Windows.Forms.DialogResult.OK Then
                            bptiTerminal.sendApprovalCode(referralFrm.TextBox1.Text)
                        Else
                            bptiTerminal.end()
                            System.Threading.Thread.Sleep(3000)
                            Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.sendAmounts})
                        End If
                    End With


                ' The terminal menu is enabled only after a Connected event, and a ConnectError
                ' disables it again.
                Case Bpti_EventParameters.Commands.Connected
                    UltraToolbarsManager1.Tools("tabHome.XentaMenu").SharedProps.Enabled = True
                Case Bpti_EventParameters.Commands.ConnectError
                    BabsCheckBox.Checked = False
                    UltraToolbarsManager1.Tools("tabHome.XentaMenu").SharedProps.Enabled = False
                    MsgBox("Fel uppstod när vi försökte ansluta till kortterminalen", MsgBoxStyle.Critical, "Kortterminal")

                ' Display text is mirrored to three places: the terminal user control, the status
                ' bar label and any websocket client. A web kiosk front end can therefore show the
                ' same message the terminal shows.
                Case Bpti_EventParameters.Commands.Display
                    With XentaUserControl
                        .StatusLabel.Text = e.DisplayMessage
                        .Theeme = e.DisplayTheeme
                    End With
                    TerminalStatusLabel.Text = XentaUserControl.StatusLabel.Text
                    If websocketListener IsNot Nothing Then
                        websocketListener.SendMessage(TerminalStatusLabel.Text)
                    End If
                    If ReceiptControl.KioskMode Then

                        ' Kiosk matching is done on lower-cased text. Text containing "medges ej"
                        ' turns the label red and sends PAYMENT_DECLINED, and all other text turns
                        ' it green. "stängd" resets the label to the welcome text and sends
                        ' PAYMENT_ERROR, "ny kund" leaves the label text as it is, and anything
                        ' else is copied onto the label.
                        If e.DisplayMessage.ToLower.Contains("medges ej") Then
                            myKioskUserControl.Label1.ForeColor = Drawing.Color.Red
                            If websocketListener IsNot Nothing Then websocketListener.SendMessage("PAYMENT_DECLINED")
                        Else
                            myKioskUserControl.Label1.ForeColor = Drawing.Color.Green
                        End If

                        If e.DisplayMessage.ToLower.Contains("stängd") Then
                            myKioskUserControl.Label1.Text = DisplayWelcomeTextBox.Text
                            If websocketListener IsNot Nothing Then
                                websocketListener.SendMessage("PAYMENT_ERROR")
                            End If
                        ElseIf e.DisplayMessage.ToLower.Contains("ny kund") Then
                        Else
                            myKioskUserControl.Label1.Text = XentaUserControl.StatusLabel.Text
                        End If

                    End If

                Case Bpti_EventParameters.Commands.NewReceipt
                    NewReceipt(True)

                ' Approved payment. The websocket client is told first, then the card row in
                ' PayTable is found or created, filled with transaction data, saved, and printed,
                ' and finally the terminal's per-transaction fields are reset.
                Case Bpti_EventParameters.Commands.SaveReceipt


                    If websocketListener IsNot Nothing Then
                        websocketListener.SendMessage("PAYMENT_APPROVED")
                    End If
                    Dim foundCard As DataRow = Nothing

                    ' isNotcard turns False when any non-card row exists. foundCard keeps the
                    ' first card row.
                    Dim isNotcard As Boolean = True
                    For Each dr As DataRow In PayTable.Rows
                        If dr("PayType") = Globals.PayType.Card Then
                            If foundCard Is Nothing Then foundCard = dr
                        Else
                            isNotcard = False
                        End If
                    Next
                    ' When no card row exists yet, one is added with the amount remembered in
                    ' myPayedCardAmount and the table is searched again. Only a row added by
                    ' SetPayedAmount can be found on this second pass.
                    If foundCard Is Nothing Then
                        Globals.DebugLogg("BPTI: Payment row not found!")

                        SetPayedAmount(Globals.PayType.Card, "Kort", myPayedCardAmount, myCurrency, "")
                        Globals.DebugLogg(String.Format("BPTI: Set payment with {0}kr", myPayedCardAmount))

                        For Each dr As DataRow In PayTable.Rows
                            If dr("PayType") = Globals.PayType.Card Then
                                foundCard = dr
                                Exit For
                            End If
                        Next
                    End If

                    ' If the row is still missing, the receipt is saved without card details. When
                    ' a debugger is attached, execution breaks here so the case can be inspected.
                    If foundCard Is Nothing Then
                        If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
                        Globals.DebugLogg("BPTI: Payment row still not found!")
                    Else
                        ' Transaction details are copied from the terminal onto the payment row
                        ' before SaveReceipt, so they are stored with the receipt. CardTotal takes
                        ' myPayedCardAmount rather than the terminal's Amount property.
                        foundCard("CardAcquirer") = bptiTerminal.Acquirer
                        foundCard("CardStoreNumber") = bptiTerminal.StoreNumber
                        foundCard("CardTermId") = bptiTerminal.TermiId
                        foundCard("CardCreatedDateTime") = bptiTerminal.CreatedDateTime
                        foundCard("CardPurchaseType") = bptiTerminal.PurchaseType
                        foundCard("CardAmount") = bptiTerminal.Amount
                        foundCard("CardVat") = bptiTerminal.Vat
                        foundCard("CardTotal") = myPayedCardAmount
                        foundCard("CardMaskedNumber") = bptiTerminal.MaskedNumber
                        foundCard("CardType") = bptiTerminal.CardType
                        foundCard("CardPaymentInfo") = bptiTerminal.PaymentInfo
                        foundCard("CardRRN") = bptiTerminal.RRN
                        foundCard("CardAID") = bptiTerminal.AID
                        foundCard("CardTVR") = bptiTerminal.TVR
                        foundCard("CardTSI") = bptiTerminal.TSI
                        foundCard("MeetingId") = 0
                        foundCard("GiftCardData") = ""
                        foundCard("CardVerificationMethod") = bptiTerminal.VerificationMethod
                        ' The alias and the masked PAN are set in their own Try so a failure there
                        ' is ignored and the fields set above are kept.
                        Try
                            foundCard("CardNumberAlias") = bptiTerminal.CardNumberAlias
                            foundCard("CardMaskedPAN") = bptiTerminal.MaskedPAN
                        Catch ex As Exception
                        End Try
                    End If

                    ' Order matters: slip info is cleared, the receipt is saved, its data
                    ' reloaded, stock updated and post-payment saving done. Only then is the
                    ' drawer opened and the receipt printed, so the printouts reflect the saved
                    ' receipt.
                    CashTable.Rows(0)("SlipInfo") = ""
                    SaveReceipt(Globals.ReceiptStatus.Normal)
                    GetReceiptData(False, False)
                    UpdateStock(Globals.CashID)
                    SaveAfterPayment(True)
                    ' The cash drawer logic runs only when a non-card payment row exists, or when
                    ' store slips are enabled. OpenCashDrawerAlways then skips
                    ' the search for a cash row.
                    If Not isNotcard Or XentaPrintSlip2CheckBox.Checked Then
                        If ReceiptPrinterCashBoxIsConnectedCheckBox.Checked Then
                            If Me.OpenCashDrawerAlwaysCheckBox.Checked Then
                                OpenCashDrawer()
                            Else
                                For Each dr As DataRow In PayTable.Rows
                                    If dr("PayType") = Globals.PayType.Cash Then
                                        OpenCashDrawer()
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If
                    ' The customer copy is always printed; the Refund flag is passed through so
                    ' the receipt is printed as a refund when the terminal reports one.
                    If bptiTerminal.Refund Then
                        PrintOneReceipt(Globals.CashID, True, True, True, True, False, False, bptiTerminal.Refund, True, False, "KUNDENS EXEMPLAR", False, Nothing)
                    Else
                        PrintOneReceipt(Globals.CashID, True, True, True, True, False, False, False, True, False, "KUNDENS EXEMPLAR", False, Nothing)
                    End If


                    ' A store copy is printed when store slips are enabled, when the terminal
                    ' reports NoCode, or for a refund. For example, a purchase with NoCode set and
                    ' slips disabled still prints a store copy, and NoCode is passed in the tenth
                    ' argument. The customer copy always passes False in that position.
                    If XentaPrintSlip2CheckBox.Checked Or bptiTerminal.NoCode Or bptiTerminal.Refund Then

                        If bptiTerminal.NoCode Then
                            If bptiTerminal.Refund Then
                                PrintOneReceipt(Globals.CashID, True, True, True, True, False, False, bptiTerminal.Refund, True, bptiTerminal.NoCode, "BUTIKENS EXEMPLAR", False, Nothing)
                            Else
                                PrintOneReceipt(Globals.CashID, True, True, True, True, False, False, False, True, bptiTerminal.NoCode, "BUTIKENS EXEMPLAR", False, Nothing)
                            End If
                        Else
                            If bptiTerminal.Refund Then
                                PrintOneReceipt(Globals.CashID, True, True, True, True, False, False, bptiTerminal.Refund, True, False, "BUTIKENS EXEMPLAR", False, Nothing)
                            Else
                                PrintOneReceipt(Globals.CashID, True, True, True, True, False, False, False, True, False, "BUTIKENS EXEMPLAR", False, Nothing)
                            End If
                        End If
                    End If
                    NewReceipt(True)

                    ' Daily reporting guard: the last reported date is read from the registry, and
                    ' if it is earlier than today a background thread is started. The registry
                    ' value is updated right after the thread starts, whether or not the report
                    ' later succeeds. With a value from yesterday, the first approved sale today
                    ' reports and later sales today do not.
                    Dim lastlog As Date = Tools.GetRegistryValue("BptiLastLogToServer", "2011-01-01", "Common", "BelvoDex")
                    If lastlog < Date.Today Then
                        Dim logThread As New System.Threading.Thread(AddressOf Bpti_LogToServer)
                        Dim info As New Bpti_LogInfo()
                        ' CLng throws on a non-numeric terminal id. That exception reaches the
                        ' outer Catch, which then skips the registry update and the field reset
                        ' below.
                        info.TerminalId = CLng(bptiTerminal.TermiId)
                        info.CompanyName = bptiTerminal.Company
                        info.CorporateNumber = bptiTerminal.CorporateNumber
                        logThread.Start(info)
                        Tools.SetRegistryValue("BptiLastLogToServer", Date.Today.ToString, "Common", "BelvoDex")

                    End If
                    ' The terminal's per-transaction fields are reset so the next sale cannot
                    ' reuse this card's data. TermiId goes back to "0" so it stays numeric for
                    ' CLng, and VerificationMethod goes back to 1.
                    bptiTerminal.Acquirer = ""
                    bptiTerminal.StoreNumber = ""
                    bptiTerminal.TermiId = "0"
                    bptiTerminal.CreatedDateTime = Nothing
                    bptiTerminal.PurchaseType = ""
                    bptiTerminal.Amount = 0
                    bptiTerminal.Vat = 0
                    bptiTerminal.MaskedNumber = ""
                    bptiTerminal.CardType = ""
                    bptiTerminal.PaymentInfo = ""
                    bptiTerminal.RRN = ""
                    bptiTerminal.AID = ""
                    bptiTerminal.TVR = ""
                    bptiTerminal.TSI = ""
                    bptiTerminal.VerificationMethod = 1
                    bptiTerminal.AmountSent = False
                    bptiTerminal.CardNumberAlias = ""
                    bptiTerminal.MaskedPAN = ""
                ' A card removal drops only the card payment row and recalculates the paid amount
                ' in SEK. The row count check skips this when no payment rows exist, and the
                ' payment buttons are re-enabled either way.
                Case Bpti_EventParameters.Commands.ClearCard
                    If PayTable.Rows.Count > 0 Then
                        RemovePaymentRow(Globals.PayType.Card)
                        ReCalcPayedAmount("SEK")
                    End If
                    myUseCardTerminal = False
                    EnableButtonsForCreditcardPayment(True, False)

                Case Bpti_EventParameters.Commands.Message
                    Dim frm As New InformationDialog

                    With frm
                        .TextLabel.Text = e.Text
                        .ShowDialog(Me)
                    End With

                ' A cancellation clears the card payment the same way as ClearCard, then tells the
                ' terminal to end only if its status is still stPaid and an amount was already
                ' sent.
                Case Bpti_EventParameters.Commands.TransactionCancelled
                    If PayTable.Rows.Count > 0 Then
                        RemovePaymentRow(Globals.PayType.Card)
                        ReCalcPayedAmount("SEK")
                    End If
                    myUseCardTerminal = False
                    EnableButtonsForCreditcardPayment(True, False)

                    Dim wasAmountSent As Boolean = bptiTerminal.AmountSent


                    If bptiTerminal.Status = Xenta.Emv.Client.StatusValues.stPaid Then
                        If bptiTerminal.AmountSent Then bptiTerminal.end()
                    End If
                    If websocketListener IsNot Nothing Then
                        websocketListener.SendMessage("PAYMENT_CANCELLED")
                    End If

                ' Prints the terminal's day-close report, unless the form is in kiosk mode and the
                ' terminal flagged a decline. The page is 68 units wide with a very large height,
                ' so the report prints as one continuous receipt rather than being split into
                ' pages.
                Case Bpti_EventParameters.Commands.TerminalCloseBatchPrint
                    If Not (ReceiptControl.KioskMode And bptiTerminal.Decliced) Then

                        Dim myReceipt As BelvoDex.Pos.PrintDocument = New BelvoDex.Pos.PrintDocument("Arial", 10, FontStyle.Regular, "Black", 0)
                        Dim myReceiptRows As Integer = 0
                        Dim myReceiptRowDistance As Integer = 5

                        With myReceipt

                            .Document.PrinterSettings.PrinterName = ReceiptPrinterComboBox.Text
                            If Not bptiTerminal Is Nothing Then .Document.DocumentName = "Kortterminal"
                            .Dialog.Text = "Förhandsgranskning - " & .Document.DocumentName
                            .Dialog.UseAntiAlias = True
                            .Dialog.ClientSize = New Size(900, 800)
                            .Dialog.MinimumSize = New Size(400, 400)
                            .Dialog.PrintPreviewControl.Zoom = 1.0
                            .FontName = "Arial"
                            .FontSize = 8
                            .Color = "black"
                            .FontAttributes = FontStyle.Regular
                            .PenWidth = 0.2
                            .RightAlign = False
                            .CPI = 0
                            .SetMargins(1, 0, 0, 0, True)
                            .PageWidth = 68
                            .PageHeight = 10000000

                            .DrawText(.Document.DocumentName, 0, .LastEndPos, "", FontStyle.Bold, "", 14, False, False)
                            ' The title advances LastEndPos by two row distances (10 units), and
                            ' the first report row starts one more row distance (5) below that.
                            .LastEndPos += myReceiptRowDistance * 2

                            myReceiptRows = .LastEndPos + myReceiptRowDistance

                            ' Each report row is a semicolon-separated line: column one is drawn
                            ' at x 0, column two at half the page width (34), and column three at
                            ' the full width (68). Header rows such as "Termid:" get an extra
                            ' 5-unit gap above them, and the "DAGSAVSLUT GODKÄNT" and "SLUT" rows
                            ' are not printed. For example, "Totalt terminalen:;3;1 250,00" is
                            ' drawn one gap lower, across all three columns.
                            For i As Integer = 0 To e.ReportRows.Count - 1
                                Dim tokens() As String = e.ReportRows(i).ToString.Split(";")
                                Dim print As Boolean = True

                                Select Case tokens(0).Trim()
                                    Case "Termid:", "Totalt terminalen:", "Inlösare:"
                                        myReceiptRows += myReceiptRowDistance
                                    Case "DAGSAVSLUT GODKÄNT", "SLUT"
                                        print = False
                                End Select
                                If print Then
                                    If tokens(0).Length > 0 Then .DrawText(tokens(0), 0, myReceiptRows, "", FontStyle.Regular, "", 0, False, False) 'Första kolumnen

                                    ' Column two is drawn with True in the eighth DrawText
                                    ' argument only when its text contains a comma, as in amounts
                                    ' such as "1 250,00".
                                    If tokens.Length >= 2 Then .DrawText(tokens(1), .PageWidth / 2, myReceiptRows, "", FontStyle.Regular, "", 0, IIf(tokens(1).IndexOf(",") > -1, True, False), False)

                                    If tokens.Length = 3 Then .DrawText(tokens(2), .PageWidth, myReceiptRows, "", FontStyle.Regular, "", 0, IIf(tokens(2).IndexOf(",") <> 0, True, False), False)

                                    myReceiptRows += myReceiptRowDistance
                                End If
                            Next

                            .LastEndPos += 15
                            ' A footer with the user's name and the current time is drawn 15 units
                            ' below LastEndPos, and the document is printed once.
                            .DrawText(String.Format(Globals.Translate("Print_PrintedByDateTime"), myUserRow("Name"), Date.Now), 0, .LastEndPos, "", FontStyle.Regular, "", 6, False, False)
                            .Print(1)
                        End With
                    End If

                    ' A new receipt is started only when the report did not follow a decline. The
                    ' decline flag and the stored report rows are then cleared so the next
                    ' day-close starts empty.
                    If Not bptiTerminal.Decliced Then
                        NewReceipt(True)
                    End If

                    bptiTerminal.Decliced = False
                    bptiTerminal.BatchReportRows = Nothing

                Case Bpti_EventParameters.Commands.ToHighWidrawl
                    Dim frm As New InformationDialog

                    With frm
                        .TextLabel.Text = "För högt belopp för kontantuttag!."
                        .Height = 140
                        .ShowDialog(Me)
                    End With


                Case Bpti_EventParameters.Commands.StatusChange
                    ' Status value 7 unchecks both terminal toggles; all other status values only
                    ' fall through to the menu refresh below.
                    If e.Value = 7 Then

                        'Terminalen avbruten
                        Me.BabsCheckBox.Checked = False
                        myXentaActiveStateButtonTool.Checked = False

                    End If

            End Select
            ' The terminal menu is refreshed after every command. Xenta.Close stays disabled while
            ' there is no terminal object or while its status is stClosed.
            Bpti_Menu()

            If bptiTerminal Is Nothing Then
                UltraToolbarsManager1.Tools("Xenta.Close").SharedProps.Enabled = False
            Else
                UltraToolbarsManager1.Tools("Xenta.Close").SharedProps.Enabled = IIf(bptiTerminal.Status = Xenta.Emv.Client.StatusValues.stClosed, False, True)
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shows a "changing terminal" message when a switch is in progress, otherwise a not-connected
    ''' message. Invoke waits for the form thread, so the message is shown before the field is
    ''' cleared. Setting the WithEvents field to Nothing also detaches every Handles handler in this
    ''' file.
    ''' </summary>
    Private Sub myXentaTerminal_Disconnected() _
          Handles bptiTerminal.Disconnected
        Try
            If myXentaChangeTerminal Then
                Invoke(Sub()
                           Bpti_UI(New Bpti_EventParameters With {.Command = Bpti_EventParameters.Commands.Display,
                                                                 .DisplayMessage = "Byter kortterminal, vänta..."})
                       End Sub)
            Else
                Invoke(Sub()
                           Bpti_UI(New Bpti_EventParameters With {.Command = Bpti_EventParameters.Commands.Display,
                                                                 .DisplayMessage = "EJ ANSLUTEN"})
                       End Sub)
            End If
            bptiTerminal = Nothing
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Terminal prompts asking for a day-close start the batch report automatically instead of
    ''' being shown to the user. All other text is shown as a normal display message, and exceptions
    ''' are swallowed.
    ''' </summary>
    Private Sub myXentaTerminal_Display(ByVal text As String) _
        Handles bptiTerminal.Display
        Try
            If text.Contains("Gör dagsavslut") Or text.Contains("Du måste göra dagsavslut") Then
                Globals.Logg("Dagsavslut görs med automatik i Yomani terminalen", "BelvoDex")
                Invoke(Sub()
                           Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.batchReport})
                       End Sub)
            Else
                Invoke(Sub()
                           Bpti_UI(New Bpti_EventParameters With {.Command = Bpti_EventParameters.Commands.Display,
                                                                  .DisplayMessage = text})
                       End Sub)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Four-row display event. The checks run on rows one to three joined with spaces, and row four
    ''' is never used. Text containing "Status" is ignored entirely, and the Contains checks are
    ''' case-sensitive.
    ''' </summary>
    Private Sub myXentaTerminal_Display(ByRef row1 As String, ByRef row2 As String, ByRef row3 As String, ByRef row4 As String) Handles bptiTerminal.terminalDspEvent

        Try
            Dim text As String = String.Format("{0} {1} {2}", row1, row2, row3).Trim

            If Not text.Contains("Status") Then
                ' "socket" in the text is shown as a red communication error, and "TRANSAKTION
                ' AVBRUTEN" is turned into the same TransactionCancelled handling as a cancel from
                ' the form.
                If text.Contains("socket") Then
                    Invoke(Sub()
                               Bpti_UI(New Bpti_EventParameters With {.Command = Bpti_EventParameters.Commands.Display,
                                                                      .DisplayMessage = "Kommunikationsfel!",
                                                                      .DisplayTheeme = XentaUserControl.ColorTheeme.Red})
                           End Sub)

                ElseIf text.Contains("TRANSAKTION AVBRUTEN") Then
                    Invoke(Sub()
                               Bpti_UI(New Bpti_EventParameters With {.Command = Bpti_EventParameters.Commands.TransactionCancelled})
                           End Sub)
                Else
                    ' Otherwise the non-empty trimmed rows are joined with line breaks. For
                    ' example, rows "SUMMA", "" and "100,00" become "SUMMA", a line break, then
                    ' "100,00", with no blank line for the empty row.
                    text = ""
                    If row1.Trim.Length > 0 Then text = row1.Trim
                    If row2.Trim.Length > 0 Then text &= IIf(text.Length > 0, vbCrLf, "") & row2.Trim
                    If row3.Trim.Length > 0 Then text &= IIf(text.Length > 0, vbCrLf, "") & row3.Trim

                    Invoke(Sub()
                               Bpti_UI(New Bpti_EventParameters With {.Command = Bpti_EventParameters.Commands.Display,
                                                                      .DisplayMessage = text.Trim})
                           End Sub)
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Informational terminal text is only written to the debug log and never reaches the form.
    ''' </summary>
    Private Sub myXentaTerminal_infoEvent(ByVal text As String) _
            Handles bptiTerminal.infoEvent
        Globals.DebugLogg(text)
    End Sub

    ''' <summary>
    ''' This handler and the ones below all follow one pattern: wrap the event in a
    ''' Bpti_EventParameters and run Bpti_UI through Invoke, so the work happens on the form's
    ''' thread and the terminal's thread waits until it finishes.
    ''' </summary>
    Private Sub myXentaTerminal_SaveReceipt() Handles bptiTerminal.SaveReceipt
        Try
            Invoke(Sub()
                       Bpti_UI(New Bpti_EventParameters With {.Command = Bpti_EventParameters.Commands.SaveReceipt})
                   End Sub)
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub myXentaTerminal_ClearCard() Handles bptiTerminal.ClearCard
        Try
            Invoke(Sub()
                       Bpti_UI(New Bpti_EventParameters With {.Command = Bpti_EventParameters.Commands.ClearCard})
                   End Sub)
        Catch ex As Exception
            Globals.ErrorHandler(ex, "myXentaTerminal.ClearCard")
        End Try
    End Sub

    ''' <summary>
    ''' The report rows are read from the terminal inside the lambda, that is, at the moment the
    ''' form thread runs it, and Bpti_UI clears them after printing.
    ''' </summary>
    Private Sub myXentaTerminal_TerminalCloseBatchPrint1() Handles bptiTerminal.TerminalCloseBatchPrint
        Try
            Invoke(Sub()
                       Bpti_UI(New Bpti_EventParameters With {.Command = Bpti_EventParameters.Commands.TerminalCloseBatchPrint,
                                                              .ReportRows = bptiTerminal.BatchReportRows})
                   End Sub)
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub myXentaTerminal_Message(ByVal text As String) Handles bptiTerminal.Message
        Try
            Invoke(Sub()
                       Bpti_UI(New Bpti_EventParameters With {.Command = Bpti_EventParameters.Commands.Message,
                                                              .Text = text})
                   End Sub)
        Catch ex As Exception
            Globals.ErrorHandler(ex, "myXentaTerminal.TotalLabel")
        End Try
    End Sub

    Private Sub myXentaTerminal_NewReceipt() Handles bptiTerminal.NewReceipt
        Try
            Invoke(Sub()
                       Bpti_UI(New Bpti_EventParameters With {.Command = Bpti_EventParameters.Commands.NewReceipt})
                   End Sub)
        Catch ex As Exception
            Globals.ErrorHandler(ex, "myXentaTerminal.TotalLabel")
        End Try
    End Sub

    Private Sub myXentaTerminal_TransactionCancelled() Handles bptiTerminal.TransactionCancelled
        Try
        Catch ex As Exception
            Globals.ErrorHandler(ex, "myXentaTerminal.TransactionCancelled")
        End Try
    End Sub

    ''' <summary>
    ''' The raw status integer is forwarded in Value, and Bpti_UI acts only on the value 7.
    ''' </summary>
    Private Sub bptiTerminal_statusChangeEvent(ByVal newStatus As Integer) _
      Handles bptiTerminal.statusChangeEvent
        Try
            Invoke(Sub()
                       Bpti_UI(New Bpti_EventParameters With {.Command = Bpti_EventParameters.Commands.StatusChange,
                                                              .Value = newStatus})
                   End Sub)
        Catch ex As Exception
            Globals.ErrorHandler(ex, "myXentaTerminal.statusChanged")
        End Try
    End Sub

    Private Sub myXentaTerminal_ToHighWidrawl() Handles bptiTerminal.ToHighWidrawl
        Try
            Invoke(Sub()
                       Bpti_UI(New Bpti_EventParameters With {.Command = Bpti_EventParameters.Commands.ToHighWidrawl})
                   End Sub)
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub myXentaTerminal_ReferralNeededEvent(ByVal text As String) Handles bptiTerminal.ReferralNeededEvent
        Try
            Invoke(Sub()
                       Bpti_UI(New Bpti_EventParameters With {.Command = Bpti_EventParameters.Commands.ReferralCode,
                                                              .DisplayMessage = text})
                   End Sub)
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Terminal exceptions become the Error command, which shows the message in a dialog and resets
    ''' the card payment.
    ''' </summary>
    Private Sub myXentaTerminal_ExceptionEvent(ByVal text As String, ByVal code As Integer) Handles bptiTerminal.ExceptionEvent
        Try
            Invoke(Sub()
                       Bpti_UI(New Bpti_EventParameters With {.Command = Bpti_EventParameters.Commands.Error,
                                                              .DisplayMessage = text})
                   End Sub)
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the background thread started after an approved payment, so a slow or failing web
    ''' service call does not block the sale. The license key and the terminal's identity are
    ''' serialized to JSON with JavaScriptSerializer and sent through the web service's Log method.
    ''' Any exception is passed to Globals.ErrorHandler from this thread.
    ''' </summary>
    Private Sub Bpti_LogToServer(ByVal param As Object)
        Try
            Dim LogInfo As Bpti_LogInfo = param
            Dim sr As New BelvoDex.wsCardTerminal.CardTerminal
            Dim myTerminalInfo As New TerminalInfo
            With myTerminalInfo
                .LicenseKey = Globals.LicenseInfo.LicenseKey
                .TerminalId = CStr(LogInfo.TerminalId)
                .UsedByCompanyname = LogInfo.CompanyName
                .UsedByCorporateNumber = LogInfo.CorporateNumber
            End With

            Dim json As New System.Web.Script.Serialization.JavaScriptSerializer
            Dim jsonData As String = json.Serialize(myTerminalInfo)
            sr.Log("YOUR-CARD-TERMINAL-LOG-KEY", jsonData)

        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub
#End Region


End Class
