' Dispatches a click on a payment-method button of the sales form to the matching payment flow,
' and maps payment methods to display captions. Each flow first hides the payway control, stops
' when there are no sale rows, and recomputes totals. It then records an amount with
' SetPayedAmount followed by ReCalcPayedAmount("SEK"), opens an amount-entry control that
' completes the payment later, hands off to a card terminal or an order routine, or starts a
' background request. When recorded payments settle the receipt, Receipt() runs and, if it
' succeeds, NewReceipt(True) starts the next sale. Shared form state decides which branch runs:
' the per-method paid amounts, myUseCardTerminal, the terminal objects and license checks.
Imports System.Threading
Imports BelvoDex.Core
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic
Imports System.Drawing.Color
Imports System.Deployment.Application
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.ComboBox
Imports System.Data.SqlTypes
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinTabbedMdi
Imports BelvoDex.Framework.UI.Images
Imports BelvoDex.Sparakvittot
Imports System.ServiceProcess
Imports BelvoDex.Framework.Bpti
Imports BelvoDex.Framework.Bambora
Imports System.Deployment.Internal.CodeSigning
Imports System.Security.Policy
Imports System.Web.Script.Serialization
Imports BelvoDex.Sync.Dynamics.NAV
Imports BelvoDex.Sync.Dynamics.NAV.BaseCode
Partial Public Class MainForm
    Inherits Form
    Implements BBS.BAXI.IBaxiEvents
    Implements Plugins.IPluginHost

    ''' <summary>
    ''' Handles a payway button: one Select branch per PayType, all wrapped in a Try so that any
    ''' exception ends in Globals.ErrorHandler rather than reaching the form.
    ''' </summary>
    Private Sub myPaywayUserControl_ButtonClicked(payWay As Globals.PayType) Handles myPaywayUserControl.ButtonClicked
        Try
            myPaywayUserControl.Visible = False
            ' No sale rows means nothing to pay, as in Cash and CreditCard.
            If RowsTable.Rows.Count = 0 Then Exit Sub
            ' Runs before the Select, so every ReceiptTotal and PaymentTotal read below comes
            ' after this recalculation.
            SumTotalsAndRecalcPayedAmount(True)
            Select Case payWay
                ' PayType.None has an empty branch, so the click only hides the control and
                ' recalculates.
                Case Globals.PayType.None
                Case Globals.PayType.Cash
                    Globals.Logg("Kassaknapp: Kontant", "BelvoDex")
                    ' With a CashGuard attached, the cash branch settles or refunds from what is
                    ' already paid and always exits here, so the amount dialog below is never
                    ' shown.
                    If CashGuard IsNot Nothing Then
                        ' Settles only when a positive total is covered. For example, a total of
                        ' 100 with 120 paid goes to Receipt; a total of 100 with 80 paid falls to
                        ' the status message and exits.
                        If PaymentTotal() >= ReceiptTotal(False) And ReceiptTotal(False) > 0 Then
                            If Receipt() Then
                                NewReceipt(True)
                            End If
                        ElseIf ReceiptTotal(False) < 0 Then
                            ' A negative total records a CashRefund of total minus paid. For
                            ' example, a total of -50 with 0 paid records -50 before the receipt
                            ' is completed.
                            SetPayedAmount(Globals.PayType.CashRefund, "CashGuard", ReceiptTotal(False) - PaymentTotal, "SEK", "")
                            ReCalcPayedAmount("SEK")
                            If Receipt() Then
                                NewReceipt(True)
                            End If
                        Else
                            SetStatusText("För lågt belopp insatt i CashGuard!")
                            Exit Sub
                        End If
                        Exit Sub
                    ElseIf myReceiptBalanceAmount < 0 Then
                        MsgBox("Du kan inte överbetala ett kvitto!", MsgBoxStyle.Critical, "Betala")
                    End If
                    ' A cash amount already recorded is reset to 0 first, so pressing Cash again
                    ' replaces the earlier cash payment instead of adding to it.
                    If myPayedCashAmount > 0 Then
                        Me.SetPayedAmount(Globals.PayType.Cash, "Kontant", 0, myCurrency, "")
                        ReCalcPayedAmount("SEK")
                    End If
                    ' The entry control is shown only when the checkbox is on and
                    ' ReceiptTotal(True) is positive; otherwise the rest is paid in full at once.
                    If CashShowAmountDialogCheckBox.Checked And ReceiptTotal(True) > 0 Then
                        With myPayAmountUserControl
                            .AmountLabel.Text = "Kontant"
                            ' In euro mode the control starts at 0 with the rate from the first
                            ' CashTable row; an empty CashTable throws here and is caught below.
                            If EuroStateButtonTool.Checked And ReceiptTotal(False) > 0 Then
                                .Currency = "EUR"
                                .CurrencyExchange = Me.CashTable.Rows(0)("CurrencyExchange")
                                .AmountUltraCurrencyEditor.Value = 0
                                .SwitchToEuro()
                                .EuroUltraButton.Visible = True
                            Else
                                .Currency = myCurrency
                                .CurrencyExchange = 1
                                ' The default amount is the remaining balance. For example, a
                                ' total of 300 with 100 paid pre-fills 200.
                                .AmountUltraCurrencyEditor.Value = ReceiptTotal(True) - PaymentTotal()
                                .OrginAmount = ReceiptTotal(True) - PaymentTotal()
                                .NonEuro()
                                .EuroUltraButton.Visible = False
                            End If
                            .ReceiptTotal = ReceiptTotal(True)
                            .RestAmount = ReceiptTotal(True) - PaymentTotal()
                            .PayType = Globals.PayType.Cash
                            .Visible = True
                            .BringToFront()
                        End With
                    Else
                        ' Records the whole remaining balance as cash and closes the receipt if
                        ' Receipt() succeeds.
                        Me.SetPayedAmount(Globals.PayType.Cash, "Kontant", ReceiptTotal(True) - PaymentTotal, myCurrency, "")
                        ReCalcPayedAmount("SEK")
                        If Receipt() Then
                            NewReceipt(True)
                        End If
                    End If
                Case Globals.PayType.Card
                    Globals.Logg("Kassaknapp: Kort", "BelvoDex")
                    ' A card amount already recorded makes the button a toggle: it removes the
                    ' card row, re-enables the buttons, and tells whichever terminal is attached
                    ' to stop or reset.
                    If myPayedCardAmount > 0 Then
                        RemovePaymentRow(Globals.PayType.Card)
                        myUseCardTerminal = False
                        EnableButtonsForCreditcardPayment(True, False)
                        ReCalcPayedAmount("SEK")
                        ' The Bpti terminal gets setInCard; Bambora gets CancelTransaction only
                        ' when no Baxi terminal is set; a Baxi terminal gets no call here.
                        If bptiTerminal IsNot Nothing Then
                            Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.setInCard})
                        ElseIf myBaxiTerminal Is Nothing Then
                            If BamboraTerminal IsNot Nothing Then BamboraTerminal.CancelTransaction()
                        End If
                    Else
                        ' Demo mode with no terminal of any kind records card payments directly,
                        ' with no device.
                        If Globals.IsDemo And bptiTerminal Is Nothing And myBaxiTerminal Is Nothing And BamboraTerminal Is Nothing Then
                            Me.SetCardPayments()
                            If Receipt() Then NewReceipt(True)
                        ElseIf bptiTerminal IsNot Nothing Then
                            ' Terminal choice follows a fixed priority: Bpti first, then Baxi,
                            ' then Bambora.
                            Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.sendAmounts})
                        ElseIf myBaxiTerminal IsNot Nothing Then
                            ' Baxi starts the transaction before the buttons are disabled; Bambora
                            ' sets the flag and disables the buttons first. myUseCardTerminal =
                            ' True marks the payment as pending on the terminal.
                            CreditCard(Convert.ToInt32(myPayedCardAmount))
                            EnableButtonsForCreditcardPayment(False, False)
                            myUseCardTerminal = True
                        ElseIf BamboraTerminal IsNot Nothing Then
                            myUseCardTerminal = True
                            EnableButtonsForCreditcardPayment(False, False)
                            CreditCard(Convert.ToInt32(myPayedCardAmount))
                        ElseIf Globals.LicenseInfo.IsAppPresent("PINCHOS") Then
                            With myPayAmountUserControl
                                .AmountLabel.Text = "Kort"
                                .Currency = myCurrency
                                .CurrencyExchange = 1
                                .AmountUltraCurrencyEditor.Value = ReceiptTotal(RoundCardPaymentsCheckBox.Checked) - PaymentTotal()
                                .OrginAmount = ReceiptTotal(RoundCardPaymentsCheckBox.Checked) - PaymentTotal
                                .NonEuro()
                                .EuroUltraButton.Visible = False
                                .ReceiptTotal = ReceiptTotal(RoundCardPaymentsCheckBox.Checked)
                                .RestAmount = ReceiptTotal(RoundCardPaymentsCheckBox.Checked) - PaymentTotal()
                                .PayType = Globals.PayType.Card
                                .Visible = True
                                .BringToFront()
                            End With
                        Else
                            ' In VB, And binds tighter than Or, so this is four "license And
                            ' condition" pairs joined by Or. Neither operator short-circuits, so
                            ' every operand runs each time this line is reached.
                            If Globals.LicenseInfo.IsAppPresent("JCAH") And bptiTerminal Is Nothing Or Globals.LicenseInfo.IsAppPresent("JCAH") And Not BabsCheckBox.Checked Or Globals.LicenseInfo.IsAppPresent("SAMPORT") And BamboraTerminal Is Nothing Or Globals.LicenseInfo.IsAppPresent("SAMPORT") And Not CBool(Core.Tools.GetRegistryValue("Active", False, "Bambora", "BelvoDex")) Then
                                ' If the user answers Yes, the terminal connection is toggled and
                                ' the click ends without a payment, so the user must press Card
                                ' again. If the user answers No, control falls through and card
                                ' payments are recorded without the terminal.
                                If MsgBox("Du har en integrerad kortterminal som inte är ansluten till kassan!" & vbCrLf & vbCrLf & "Vill du ansluta terminalen nu?", MsgBoxStyle.YesNo, "Terminal ej ansluten") = MsgBoxResult.Yes Then
                                    If Globals.LicenseInfo.IsAppPresent("JCAH") Then
                                        ' The checkbox is cleared and, after a two-second pause,
                                        ' set again, so BabsCheckBox always goes from unchecked to
                                        ' checked even when it was already checked.
                                        If BabsCheckBox.Checked Then
                                            BabsCheckBox.Checked = False
                                            Thread.Sleep(2000)
                                        End If
                                        BabsCheckBox.Checked = True
                                    ElseIf Globals.LicenseInfo.IsAppPresent("SAMPORT") Then
                                        ' The SAMPORT branch is reached only when JCAH is absent,
                                        ' because the JCAH test comes first.
                                        mySettingsSamportUserControl.ActivateCheckBox.Checked = True
                                        Thread.Sleep(2000)
                                    End If
                                    Exit Sub
                                End If
                            End If
                            ' Reached when no prompt was needed or the user declined: card
                            ' payments are recorded and the receipt completed without any terminal
                            ' call.
                            Me.SetCardPayments()
                            If Receipt() Then NewReceipt(True)
                        End If
                    End If
                Case Globals.PayType.GiftCard
                    Globals.Logg("Kassaknapp: Presentkort", "BelvoDex")
                    ' The overpay message box does not stop the flow; execution continues into the
                    ' gift card logic.
                    If myReceiptBalanceAmount < 0 Then
                        MsgBox("Du kan inte överbetala ett kvitto!", MsgBoxStyle.Critical, "Betala")
                    End If
                    ' With MAGCARD, a negative balance is handled by the cash-button pipeline.
                    ' Otherwise a card dialog asks for the amount to draw.
                    If Globals.LicenseInfo.IsAppPresent("MAGCARD") Then
                        If ReceiptTotal(True) - PaymentTotal() < 0 Then
                            ' Builds an in-memory button row with Command "GiftCard()" and passes
                            ' it to the cash button click handler, so the refund runs exactly as
                            ' if such a button had been pressed. The row is created but never
                            ' added to the table.
                            Dim row As DataRow = Me.myCashButtonsTable.NewRow
                            row.Item("Type") = 1
                            row.Item("Size") = "1,1"
                            row.Item("Enabled") = True
                            row.Item("Text") = ""
                            row.Item("Description") = ""
                            row.Item("Font") = "MS Sans Serif,12,False"
                            row.Item("Forecolor") = "0,0,0"
                            row.Item("BackColor") = "255,255,255"
                            row.Item("BackColor2") = "0,0,0"
                            row.Item("Command") = "GiftCard()"
                            Dim button As New CashTouchUltraButton(row)
                            myCashButtonPanel_CashButtonClick(button, MouseButtons.Left)
                            ' Completes only on an exact match between payments and
                            ' ReceiptTotal(False); any other result leaves the receipt open.
                            If PaymentTotal() = ReceiptTotal(False) Then
                                If Receipt() Then
                                    NewReceipt(True)
                                End If
                            End If
                            Exit Sub
                        Else
                            Dim giftcardAmount As Decimal = ReceiptTotal(True) - PaymentTotal()
                            ' This branch runs only when the remaining balance is not negative, so
                            ' the mode set here is Kredit and Amount is giftcardAmount unchanged.
                            Globals.MagneticCardMode = IIf(giftcardAmount < 0, Globals.DebitMode.Debit, Globals.DebitMode.Kredit)
                            ' Declared without a type so that either dialog class can be assigned;
                            ' the members below are then resolved at run time.
                            Dim giftcardDialog
                            If Globals.LicenseInfo.IsAppPresent("PINCHOS") Then
                                giftcardDialog = New PinchosMagneticCardDialog()
                            Else
                                giftcardDialog = New MagneticCardDialog
                            End If

                            With giftcardDialog
                                .Text = "Ange belopp du vill betala med från presentkortet"
                                .Amount = IIf(Globals.MagneticCardMode = Globals.DebitMode.Debit, Math.Abs(giftcardAmount), giftcardAmount)
                                If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                                    If Globals.MagneticCardMode = Globals.DebitMode.Kredit Then
                                        ' The card is registered only when card data was entered,
                                        ' using the negated amount. For example, paying 150
                                        ' records -150 against that card; the payment row itself
                                        ' is written either way.
                                        If giftcardDialog.myCardData.Trim.Length > 0 Then
                                            Globals.MagneticCard_Add(giftcardDialog.myCardData.Trim, giftcardDialog.myCardAmount * (-1))
                                        End If
                                        Me.SetPayedAmount(Globals.PayType.GiftCard, "Presentkort", giftcardDialog.myCardAmount, myCurrency, giftcardDialog.myCardData.TrimEnd)
                                        ReCalcPayedAmount("SEK")
                                        ' Completes when a non-zero total is covered, or whenever
                                        ' the total is negative. For example, a total of 200 with
                                        ' 200 paid completes, and a total of -50 completes at
                                        ' once.
                                        If (PaymentTotal() >= ReceiptTotal(True) And ReceiptTotal(True) <> 0) Or ReceiptTotal(True) < 0 Then
                                            If Receipt() Then
                                                NewReceipt(True)
                                            End If
                                        End If
                                    End If
                                Else
                                    ' A cancelled dialog only recalculates; nothing is recorded.
                                    ReCalcPayedAmount("SEK")
                                End If
                            End With
                        End If
                    Else
                        ' Without MAGCARD, an existing gift card amount is cleared and the
                        ' amount-and-quantity control collects a new one. That control, not this
                        ' method, records the payment.
                        Globals.GiftCardMode = Globals.DebitMode.Kredit
                        If myPayedGiftCardAmount > 0 Then
                            Me.SetPayedAmount(Globals.PayType.GiftCard, "Presentkort", 0, myCurrency, "")
                            ReCalcPayedAmount("SEK")
                            myUseCardTerminal = False
                        End If
                        With myAmountAndQuantityUserControl
                            Dim enebol As Decimal = ReceiptTotal(True) - PaymentTotal()
                            ' The sign of enebol picks refund or pay mode, and the amount shown is
                            ' its absolute value. For example, a total of 100 with 150 paid gives
                            ' enebol -50, RefundWithGiftcard and an Amount of 50.
                            .State = IIf(enebol < 0, AmountAndQuantityUserControl2.States.RefundWithGiftcard, AmountAndQuantityUserControl2.States.PayWithGiftcard)
                            .TextLabel.Text = IIf(enebol < 0, "Ange tillgodo belopp på presentkort", "Ange belopp du vill betala från presentkortet")
                            .Count = 1
                            .Amount = Math.Abs(enebol)
                            .Unit = ""
                            .Visible = True
                            .HideCount()
                            .ShowAmountPage()
                            .BringToFront()
                            Application.DoEvents()
                        End With
                    End If
                Case Globals.PayType.SveaEkonomi
                    Globals.Logg("Kassaknapp: Svea Ekonomi", "BelvoDex")
                    SveaEkonomiCreateOrder()
                ' Both Visma pay types share one branch. EEKONOMI always uses VismaCreateOrder2;
                ' otherwise VismaIsFiveHundredVersion chooses a customer invoice instead.
                Case Globals.PayType.VismaOrder, Globals.PayType.VismaInvoice
                    Globals.Logg("Kassaknapp: Visma", "BelvoDex")
                    If Globals.LicenseInfo.IsAppPresent("EEKONOMI") Then
                        VismaCreateOrder2()
                    Else
                        If Globals.VismaIsFiveHundredVersion Then
                            VismaCreateCustomerInvoice()
                        Else
                            VismaCreateOrder2()
                        End If
                    End If
                Case Globals.PayType.Invoice
                    Globals.Logg("Kassaknapp: Faktura", "BelvoDex")
                    ' Same toggle pattern as the other amount-based methods: a recorded invoice
                    ' amount is cleared, otherwise the entry control opens. The caption comes from
                    ' the registry, with a default.
                    If myPayedInvoiceAmount > 0 Then
                        Me.SetPayedAmount(Globals.PayType.Invoice, Core.Tools.GetRegistryValue("InvoiceCaption", "Faktura", "Settings", "BelvoDex"), 0, myCurrency, "")
                        ReCalcPayedAmount("SEK")
                    Else
                        With myPayAmountUserControl
                            .AmountLabel.Text = Core.Tools.GetRegistryValue("InvoiceCaption", "Faktura", "Settings", "BelvoDex")
                            .Currency = myCurrency
                            .CurrencyExchange = 1
                            ' Invoice is based on ReceiptTotal(False), while Autogiro and Coupon
                            ' below use ReceiptTotal(True).
                            .AmountUltraCurrencyEditor.Value = ReceiptTotal(False) - PaymentTotal()
                            .OrginAmount = ReceiptTotal(False) - PaymentTotal()
                            .NonEuro()
                            .EuroUltraButton.Visible = False
                            .ReceiptTotal = ReceiptTotal(False)
                            .RestAmount = ReceiptTotal(False) - PaymentTotal()
                            .PayType = Globals.PayType.Invoice
                            .Visible = True
                            .BringToFront()
                        End With
                    End If
                Case Globals.PayType.Autogiro
                    Globals.Logg("Kassaknapp: Autogiro", "BelvoDex")
                    ' As with gift cards, the overpay message only warns; the toggle or entry
                    ' control still follows.
                    If myReceiptBalanceAmount < 0 Then
                        MsgBox("Du kan inte överbetala ett kvitto!", MsgBoxStyle.Critical, "Betala")
                    End If
                    If myPayedAutoGiroAmount > 0 Then
                        Me.SetPayedAmount(Globals.PayType.Autogiro, Core.Tools.GetRegistryValue("AutogiroCaption", "Valfritt betalsätt", "Settings", "BelvoDex"), 0, myCurrency, "")
                        ReCalcPayedAmount("SEK")
                    Else
                        With myPayAmountUserControl
                            .AmountLabel.Text = Core.Tools.GetRegistryValue("AutogiroCaption", "Valfritt betalsätt", "Settings", "BelvoDex")
                            .Currency = myCurrency
                            .CurrencyExchange = 1
                            .AmountUltraCurrencyEditor.Value = ReceiptTotal(True) - PaymentTotal()
                            .OrginAmount = ReceiptTotal(True) - PaymentTotal()
                            .NonEuro()
                            .EuroUltraButton.Visible = False
                            .ReceiptTotal = ReceiptTotal(True)
                            .RestAmount = ReceiptTotal(True) - PaymentTotal()
                            .PayType = Globals.PayType.Autogiro
                            .Visible = True
                            .BringToFront()
                        End With
                    End If
                Case Globals.PayType.Coupon
                    Globals.Logg("Kassaknapp: Kupong", "BelvoDex")
                    If myReceiptBalanceAmount < 0 Then
                        MsgBox("Du kan inte överbetala ett kvitto!", MsgBoxStyle.Critical, "Betala")
                    End If
                    If myPayedCouponAmount > 0 Then
                        Me.SetPayedAmount(Globals.PayType.Coupon, Core.Tools.GetRegistryValue("CouponCaption", "Kupong", "Settings", "BelvoDex"), 0, myCurrency, "")
                        ReCalcPayedAmount("SEK")
                    Else
                        With myPayAmountUserControl
                            .AmountLabel.Text = Core.Tools.GetRegistryValue("CouponCaption", "Kupong", "Settings", "BelvoDex")
                            .Currency = myCurrency
                            .CurrencyExchange = 1
                            .AmountUltraCurrencyEditor.Value = ReceiptTotal(True) - PaymentTotal()
                            .OrginAmount = ReceiptTotal(True) - PaymentTotal()
                            .NonEuro()
                            .EuroUltraButton.Visible = False
                            .ReceiptTotal = ReceiptTotal(True)
                            .RestAmount = ReceiptTotal(True) - PaymentTotal()
                            .PayType = Globals.PayType.Coupon
                            .Visible = True
                            .BringToFront()
                        End With
                    End If
                ' VismaBusiness and FortnoxOrder also go through VismaCreateOrder2, the same
                ' routine used by the Visma order types.
                Case Globals.PayType.VismaBusiness
                    Globals.Logg("Kassaknapp: Visma Business", "BelvoDex")
                    VismaCreateOrder2()
                Case Globals.PayType.DynamicsNAVOrder
                    Globals.Logg("Kassaknapp: Dynamics", "BelvoDex")
                    NavCreateSalesOrder()
                Case Globals.PayType.VismaNetOrder
                    Globals.Logg("Kassaknapp: Visma.net Order", "BelvoDex")
                    VismaNetCreateSalesOrder()
                Case Globals.PayType.FortnoxOrder
                    Globals.Logg("Kassaknapp: Fortnox Order", "BelvoDex")
                    VismaCreateOrder2()

                Case Globals.PayType.Klarna
                    Globals.Logg("Kassaknapp: Klarna Online Mobilbetalning", "BelvoDex")
                    ' Only when both the merchant id and the password are empty does the method
                    ' stop; one filled setting is enough to continue.
                    If DirectCast(Globals.SettingsTable, DataTable).Rows(0)("KlarnaMerchantId").ToString.Length + DirectCast(Globals.SettingsTable, DataTable).Rows(0)("KlarnaMerchantPassword").ToString.Length = 0 Then
                        MsgBox("Inställningar saknas för Klarna Online", MsgBoxStyle.Information, "Klarna Online")
                        Exit Sub
                    End If
                    ' A recorded Klarna amount is cleared on a second press; otherwise a phone
                    ' number is asked for and the order is built.
                    If myPayedKlarnaAmount > 0 Then
                        Me.SetPayedAmount(Globals.PayType.Klarna, "Klarna Faktura", 0, myCurrency, "")
                        ReCalcPayedAmount("SEK")
                        Application.DoEvents()
                    Else
                        Dim phoneDialog As New PhoneNumberDialog()
                        phoneDialog.Number = customerMobileNumber
                        If phoneDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                            ' The remaining balance is recorded as paid before the request is
                            ' sent, so totals already include it while the dialog waits.
                            Me.SetPayedAmount(Globals.PayType.Klarna, "Klarna Faktura", (ReceiptTotal(True) - PaymentTotal()), myCurrency, "")
                            ReCalcPayedAmount("SEK")

                            mySeqrSendInvoiceDialog = New MobileWebRequestDialog
                            mySeqrSendInvoiceDialog.Text = "Betalning med Klarna Faktura"
                            mySeqrSendInvoiceDialog.FormBorderStyle = FormBorderStyle.None
                            Application.DoEvents()
                            klarnaOrder = New KlarnaOnline_Order
                            With klarnaOrder
                                ' Takes the first nine characters of LicenseKey; a shorter key
                                ' throws and is caught by the handler below.
                                .terminal_id = "BelvoDex_" & Globals.LicenseInfo.LicenseKey.Substring(0, 9)
                                .mobile_no = phoneDialog.Number
                                .order_lines = New List(Of KlarnaOnline_Order.Line)

                                Dim row As DataRow
                                For Each row In DirectCast(Me.RowsTable, DataTable).Rows
                                    ' Only lines with positive quantity, positive total and a
                                    ' description are sent, so return, free and blank rows are
                                    ' left out of the order.
                                    If row("Quantity") > 0 And row("TotalInclVat") > 0 And row("Description").ToString.Length > 0 Then
                                        Dim klarnaRow As New KlarnaOnline_Order.Line

                                        With klarnaRow
                                            .reference = Globals.OnlyAllowTextAndNumbers(row("Number"))
                                            ' Pads to 40 characters, cuts at 40, then trims. A
                                            ' long description is truncated to 40 characters; a
                                            ' short one comes back unchanged.
                                            .name = Globals.OnlyAllowTextAndNumbers(row("Description")).PadRight(40).Substring(0, 40).Trim
                                            ' Removes commas from the quantity text. A quantity of
                                            ' "2" stays "2", while "2,5" becomes "25".
                                            .quantity = row("Quantity").ToString.Replace(",", "")
                                            ' Unit price in hundredths. For example, a
                                            ' TotalInclVat of 250 over a Quantity of 2 gives 125 *
                                            ' 100 = 12500.
                                            .unit_price = (row("TotalInclVat") / row("Quantity")) * 100
                                            ' Scaled by 10000. For example, a VatAddProcent of
                                            ' 0.25 gives 2500.
                                            .tax_rate = (row("VatAddProcent") * 10000)
                                        End With
                                        klarnaOrder.order_lines.Add(klarnaRow)
                                    End If
                                Next
                            End With
                            ' KlarnaOnline_Create runs on a foreground thread, working from the
                            ' klarnaOrder field filled in above, while the modal dialog below
                            ' waits.
                            klarnaSendThread = New Thread(New ThreadStart(AddressOf KlarnaOnline_Create))

                            With klarnaSendThread
                                .IsBackground = False
                                .Start()
                            End With

                            ' Any result other than OK aborts the send thread and starts
                            ' KlarnaOnline_Cancel on a background thread; with OK, nothing further
                            ' happens here.
                            If mySeqrSendInvoiceDialog.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                                klarnaSendThread.Abort()
                                Dim cancelThread As New Thread(New ThreadStart(AddressOf KlarnaOnline_Cancel))
                                With cancelThread
                                    .IsBackground = True
                                    .Start()
                                End With
                            End If
                        End If
                        ' Stores the number from the dialog as the default for the next Klarna
                        ' payment, even when the phone dialog was cancelled.
                        customerMobileNumber = phoneDialog.Number
                    End If
                Case Globals.PayType.Swish
                    ' Negative totals are refused with a message, so SwishSendRequest only
                    ' receives totals of zero or more.
                    If ReceiptTotal(True) < 0 Then
                        MsgBox("Du kan inte göra retur med Swish på det här sättet. Du kan bara göra retur av ett tidigare köp betalt med Swish där du markerar kvittot i kvittolistan och använder funktionen Retur Återköp i verktygsfältet.", MsgBoxStyle.Information, "Swish")
                        Exit Sub
                    End If
                    SwishSendRequest()
            End Select
        Catch ex As Exception
            Globals.ErrorHandler(ex, "myPaywayUserControl.ButtonClicked")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the caption for a payment method. Invoice, Autogiro and Coupon read a registry
    ''' caption with a built-in default; any type not listed, such as Swish or Klarna, gives an
    ''' empty string.
    ''' </summary>
    Private Function GetSwedishPaywayLabel(payway As Globals.PayType) As String
        Try
            Select Case payway
                ' PayType.None reaches the end of the function without a Return, so it yields
                ' Nothing rather than "". Callers must handle both values.
                Case Globals.PayType.None
                Case Globals.PayType.Cash
                    Return "Kontant"
                Case Globals.PayType.Card
                    Return "Kort"
                Case Globals.PayType.GiftCard
                    Return "Presentkort"
                Case Globals.PayType.SveaEkonomi
                    Return "Svea Ekonomi"
                Case Globals.PayType.VismaOrder
                    Return "Faktura"
                Case Globals.PayType.VismaInvoice
                    Return "Faktura"
                Case Globals.PayType.Invoice
                    Return Core.Tools.GetRegistryValue("InvoiceCaption", "Faktura", "Settings", "BelvoDex")
                Case Globals.PayType.Autogiro
                    Return Core.Tools.GetRegistryValue("AutogiroCaption", "Valfritt betalsätt", "Settings", "BelvoDex")
                Case Globals.PayType.Coupon
                    Return Core.Tools.GetRegistryValue("CouponCaption", "Kupong", "Settings", "BelvoDex")
                Case Globals.PayType.PaynovaCreditcard
                    Return "Kort i app"
                Case Globals.PayType.PaynovaInvoice
                    Return "Faktura i app"
                Case Globals.PayType.Tip
                    Return "Dricks"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            ' Errors are logged and reported as an empty caption, so callers never see an
            ' exception from this function.
            Globals.ErrorHandler(ex, "GetSwedishPaywayLabel")
            Return ""
        End Try
    End Function

End Class
