' Handles the payment step of a sale on the main form: it records payment rows for cash, card,
' gift card and other pay types, sends card amounts to a connected terminal, and finishes the sale
' once payments cover the total. OkClicked and CreditCard both call SetPayedAmount and
' ReCalcPayedAmount to keep the payment rows and totals in step. Either the card flow or a full
' payment leads to Receipt, which saves the sale, updates stock and prints. NewReceipt runs only
' when Receipt returns True. myPayedCardAmount is shared by SetCardPayments, CreditCard and the
' demo timer, so SetCardPayments must run before the amount is sent or shown.
#Region "Option Statements"

Option Explicit On

#End Region

#Region "Imports"

Imports System.Web.Mail
Imports System.Management
Imports Infragistics.Win
Imports BelvoDex.Core
Imports BelvoDex.Design
Imports BelvoDex.Design.Wizard
Imports BelvoDex.Framework
Imports BelvoDex.Valnonia
Imports BelvoDex.POS
Imports BelvoDex.Framework.UI.Images
Imports System.Net.Mail

Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabbedMdi
Imports System.ServiceProcess
Imports BelvoDex.iPhone
Imports BelvoDex.Sparakvittot
Imports BelvoDex.Integration
Imports BelvoDex.Sync.Dynamics.NAV
Imports BelvoDex.Sync.Visma
Imports Microsoft.Win32
Imports BBS.BAXI
Imports baxi_dotnet
Imports BelvoDex.Apps
Imports BelvoDex.Plugins


#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Delta"

#End Region

#Region "IPayAmountEvents Members"

    ''' <summary>
    ''' Records the amount entered for the chosen pay type, recalculates the totals, and completes
    ''' the sale when payments reach the receipt total. Pay types whose Case has no body add no row
    ''' but still go through the completion check below.
    ''' </summary>
    Private Sub myPayAmountUserControl_OkClicked(ByVal payway As PayType) Handles myPayAmountUserControl.OkClicked
        Try
            ' Lets pending UI messages run before the payment rows change.
            Application.DoEvents()
            Select Case payway
                Case Globals.PayType.Cash
                    ' Any cash payment turns on total rounding for the receipt.
                    myRoundTotalAmount = True
                    ' An amount of zero removes the cash row, so the user can clear a cash
                    ' payment.
                    If myPayAmountUserControl.AmountUltraCurrencyEditor.Value = 0 Then
                        RemovePaymentRow(PayType.Cash)
                    Else
                        ' In euro state the row takes the pay control's own currency; otherwise it
                        ' takes the form's currency.
                        If myPayAmountUserControl.IsInEuroState Then
                            SetPayedAmount(payway, GetSwedishPaywayLabel(payway), myPayAmountUserControl.AmountUltraCurrencyEditor.Value, myPayAmountUserControl.Currency, "")
                        Else
                            SetPayedAmount(payway, GetSwedishPaywayLabel(payway), myPayAmountUserControl.AmountUltraCurrencyEditor.Value, myCurrency, "")
                        End If
                    End If
                Case Globals.PayType.Card

                    ' Clearing a card payment also drops any cash refund row, so no refund remains
                    ' without a card payment.
                    If myPayAmountUserControl.AmountUltraCurrencyEditor.Value = 0 Then
                        RemovePaymentRow(PayType.Card)
                        RemovePaymentRow(PayType.CashRefund)
                    Else
                        SetPayedAmount(payway, GetSwedishPaywayLabel(payway), myPayAmountUserControl.AmountUltraCurrencyEditor.Value, myCurrency, "")
                        ' When the card amount is above the total (rounded if card rounding is
                        ' checked), a tip row gets total minus amount: a total of 100 and an entry
                        ' of 120 give a tip row of 100 - 120 = -20.
                        If myPayAmountUserControl.AmountUltraCurrencyEditor.Value > ReceiptTotal(RoundCardPaymentsCheckBox.Checked) Then
                            SetPayedAmount(PayType.Tip, GetSwedishPaywayLabel(PayType.Tip), ReceiptTotal(RoundCardPaymentsCheckBox.Checked) - myPayAmountUserControl.AmountUltraCurrencyEditor.Value, myCurrency, "")
                        End If
                    End If
                Case Globals.PayType.GiftCard

                Case Globals.PayType.SveaEkonomi


                Case Globals.PayType.VismaOrder


                Case Globals.PayType.VismaInvoice



                Case Globals.PayType.Invoice

                    SetPayedAmount(payway, GetSwedishPaywayLabel(payway), myPayAmountUserControl.AmountUltraCurrencyEditor.Value, myCurrency, "")

                Case Globals.PayType.Autogiro
                    SetPayedAmount(payway, GetSwedishPaywayLabel(payway), myPayAmountUserControl.AmountUltraCurrencyEditor.Value, myCurrency, "")

                Case Globals.PayType.Coupon
                    SetPayedAmount(payway, GetSwedishPaywayLabel(payway), myPayAmountUserControl.AmountUltraCurrencyEditor.Value, myCurrency, "")

                Case Globals.PayType.CashRefund

                Case Globals.PayType.Seqr

                Case Globals.PayType.Withdrawl

                Case Globals.PayType.ExternalOrder

                Case Globals.PayType.ExternalInvoice

            End Select

            If Not payway = Globals.PayType.None Then
                ReCalcPayedAmount("SEK")

                Dim myReceiptTotal As Decimal = ReceiptTotal(False)

                ' A cash payment short of the total shows the pay way picker again so the rest can
                ' be paid another way.
                If PaymentTotal() < myReceiptTotal And payway = Globals.PayType.Cash Then
                    myPaywayUserControl.Visible = True
                End If

                ' And binds tighter than Or, so this reads (paid >= total And total <> 0) Or total
                ' < 0: a zero total never completes here, and a negative (refund) total always
                ' does.
                If PaymentTotal() >= myReceiptTotal And Not myReceiptTotal = Decimal.Zero Or myReceiptTotal < Decimal.Zero Then

                    ' With a card terminal in use, the sale is not completed from this handler.
                    If Not myUseCardTerminal Then
                        ' Both branches complete the sale the same way, and Exit Sub still runs
                        ' the Finally block.
                        If IsDemo And bptiTerminal Is Nothing And myBaxiTerminal Is Nothing And BamboraTerminal Is Nothing And myPayedCardAmount > 0 Then

                            If Receipt() Then
                                NewReceipt(True)
                                Exit Sub
                            End If
                        Else
                            If Receipt() Then
                                NewReceipt(True)
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "myPayAmountUserControl.OkClicked")
        Finally
            Application.DoEvents()
        End Try

    End Sub
#End Region

#Region "IPayWayEvents Members"

#End Region

#Region "IBaxiEvents Members"

    ''' <summary>
    ''' Starts a card payment: with a Bambora or Baxi terminal, the amount goes to the terminal;
    ''' with no terminal, a card row is recorded directly. The amount parameter is used only in the
    ''' no-terminal path.
    ''' </summary>
    Private Sub CreditCard(ByVal amount As Integer)
        Tools.WriteConsole("")
        Try

            ' A receipt with no rows is never charged.
            If RowsTable.Rows.Count = 0 Then
                Exit Sub
            End If

            ' Table states of 99 and above are kept; lower values reset to 0.
            If myTableState < 99 Then
                myTableState = 0
            End If

            If bptiTerminal IsNot Nothing Then
            ElseIf BamboraTerminal IsNot Nothing Then
                SetCardPayments()
                BamboraAuthorize(ControlChars.NullChar)
            Else

                If myBaxiTerminal IsNot Nothing Then
                    ' The Baxi transfer starts only when the receipt printer reports ready, since
                    ' the sale is printed afterwards.
                    If ReceiptPrinterStatus() Then
                        SetCardPayments()
                        myBaxiPrintText = ""
                        BaxiSetCashierId()
                        myBaxiLastMessage = ""
                        ' A negative receipt total is sent to the terminal as a refund with a
                        ' negated amount.
                        If ReceiptTotal(False) < 0 Then
                            BaxiPaymentCardInfo.Amount = myPayedCardAmount
                            BaxiPaymentCardInfo.Vat = 0
                            BaxiPaymentCardInfo.Total = myPayedCardAmount

                            BaxiState = BaxiStates.Refund
                            Dim ta As New TransferAmountArgs
                            With ta
                                Dim myAmount As Decimal = myPayedCardAmount
                                DebugLogg(String.Format("Baxi.Amount1 (amount): {0}", myAmount))
                                ' The terminal amount is in minor units: formatting with two
                                ' decimals and no grouping, then removing separators, turns 123.5
                                ' into "123.50" and then into 12350.
                                Dim myStringAmount As String = FormatNumber(myAmount, 2, TriState.False, TriState.False, TriState.False)
                                myStringAmount = myStringAmount.Replace(",", "")
                                myStringAmount = myStringAmount.Replace(".", "")
                                DebugLogg(String.Format("Baxi.Amount1 (string): {0}", myStringAmount))
                                Dim l As Int64 = Convert.ToInt64(myStringAmount)
                                DebugLogg(String.Format("Baxi.Amount1 (Int64): {0}", l))
                                ' The Int64 value is negated and narrowed to Integer, so 12350
                                ' becomes -12350.
                                .Amount1 = CInt(l * -1L)
                                DebugLogg(String.Format("Baxi.Amount1: {0}", .Amount1))
                                .Amount2 = 0
                                .Amount3 = 0
                                .ArticleDetails = ""
                                .AuthCode = ""
                                .HostData = ""
                                .OperID = myBaxiOperatorId
                                .PaymentConditionCode = ""
                                .Type1 = 49
                                .Type2 = 48
                                .Type3 = 50
                            End With

                            myBaxiTerminal.TransferAmount(ta)
                        Else
                            BaxiPaymentCardInfo.Amount = myPayedCardAmount
                            BaxiPaymentCardInfo.Vat = 0
                            BaxiPaymentCardInfo.Total = myPayedCardAmount

                            BaxiState = BaxiStates.Purchase
                            Dim ta As New TransferAmountArgs
                            With ta
                                Dim myAmount As Decimal = myPayedCardAmount
                                DebugLogg(String.Format("Baxi.Amount1 (amount): {0}", myAmount))
                                Dim myStringAmount As String = FormatNumber(myAmount, 2, TriState.False, TriState.False, TriState.False)
                                myStringAmount = myStringAmount.Replace(",", "")
                                myStringAmount = myStringAmount.Replace(".", "")
                                DebugLogg(String.Format("Baxi.Amount1 (string): {0}", myStringAmount))
                                Dim l As Int64 = Convert.ToInt64(myStringAmount)
                                DebugLogg(String.Format("Baxi.Amount1 (Int64): {0}", l))
                                ' A purchase sends the same minor-unit value unchanged, for
                                ' example 12350 for 123.50.
                                .Amount1 = CInt(l)
                                DebugLogg(String.Format("Baxi.Amount1: {0}", .Amount1))
                                .Amount2 = 0
                                .Amount3 = 0
                                .ArticleDetails = ""
                                .AuthCode = ""
                                .HostData = ""
                                .OperID = myBaxiOperatorId
                                .PaymentConditionCode = ""
                                .Type1 = 48
                                .Type2 = 48
                                .Type3 = 50
                            End With

                            myBaxiTerminal.TransferAmount(ta)
                        End If
                    End If
                Else

                    SumTotalsAndRecalcPayedAmount(True)
                    ' A nonzero amount argument sets the card amount; zero means the whole
                    ' unrounded receipt total.
                    myPayedCardAmount = IIf(amount <> 0, amount, ReceiptTotal(False))
                    SetPayedAmount(PayType.Card, "Kort", myPayedCardAmount, myCurrency, "")
                    ReCalcPayedAmount("SEK")

                    ' Button state is refreshed for the cashier layout when the cash buttons are
                    ' visible, otherwise for the kiosk layout.
                    If myCashButtonsPanel.Visible Then
                        SetButtonState()
                    Else
                        KioskSetButtonState(True)
                    End If

                End If
            End If

        Catch ex As Exception
            ErrorHandler(ex, "CreditCard")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a string of only the characters IsNumeric accepts one at a time, so "12-34 a" gives
    ''' "1234". After an exception is handled, the function returns Nothing.
    ''' </summary>
    Private Function BaxiReturnOnlyNumbersInString(ByVal inString As String) As String

        Try
            Dim r As String = ""
            Dim i As Integer = 0
            For i = 0 To inString.Length - 1


                If IsNumeric(inString.Substring(i, 1)) Then
                    r = r & inString.Substring(i, 1)

                End If

            Next

            Return r
        Catch ex As Exception
            ErrorHandler(ex, "BaxiReturnOnlyNumbersInString")
        End Try

    End Function

    ''' <summary>
    ''' Replaces the card row with whatever is still owed after other payments, using the rounded
    ''' total when card rounding is on and the exact total when it is off.
    ''' </summary>
    Private Sub SetCardPayments()
        Try

            ' Either licensed app forces card rounding on.
            If Globals.LicenseInfo.IsAppPresent("EEKONOMI") Or Globals.LicenseInfo.IsAppPresent("FORTNOX") Then
                RoundCardPaymentsCheckBox.Checked = True
            End If

            If RoundCardPaymentsCheckBox.Checked Then
                RemovePaymentRow(PayType.Card)
                SumTotalsAndRecalcPayedAmount(True)

                ' Other payments are subtracted, so a total of 250 with 100 already paid in cash
                ' gives a card amount of 150.
                myPayedCardAmount = ReceiptTotal(True) - PaymentTotal()

                SetPayedAmount(PayType.Card, "Kort", myPayedCardAmount, myCurrency, "")
                ReCalcPayedAmount("SEK")
            Else
                ' Without rounding, the round-off is cleared before the card amount is taken from
                ' the unrounded total.
                RemovePaymentRow(PayType.Card)
                ReCalcPayedAmount("SEK")
                myReceiptRoundOff = Decimal.Zero
                myRoundTotalAmount = False
                myPayedCardAmount = ReceiptTotal(False) - PaymentTotal()
                SetPayedAmount(PayType.Card, "Kort", myPayedCardAmount, myCurrency, "")
            End If

            DebugLogg(String.Format("Set card amount {0}", myPayedCardAmount))

        Catch ex As Exception
            ErrorHandler(ex, "SetCardPayments")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Plays a simulated terminal dialogue for the demo: each tick shows the next message, and the
    ''' sixth tick stops the timer and completes the sale.
    ''' </summary>
    Private Sub XentaDemoTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XentaDemoTimer.Tick
        Try
            Select Case myXentaDemoTimerState
                Case 0
                    XentaUserControl.StatusLabel.Text = "VISA" & vbNewLine & "KOD:"
                Case 1

                    ' The amount is shown with two decimals and a dot separator, so 149.5 shows as
                    ' "149.50".
                    XentaUserControl.StatusLabel.Text = "VISA          SEK" & vbNewLine & String.Format("{0:#0.00}     GODKÄNN", myPayedCardAmount).Replace(",", ".")
                Case 2
                    XentaUserControl.StatusLabel.Text = "KONTROLL PÅGÅR"
                Case 3
                    XentaUserControl.StatusLabel.Text = "KÖP GODKÄNT"
                Case 4
                    XentaUserControl.StatusLabel.Text = "TA KORT"
                Case 5
                    XentaUserControl.StatusLabel.Text = "NY KUND"
                    ' Stopping the timer first means a slow Receipt call cannot be reached again
                    ' by another tick.
                    XentaDemoTimer.Enabled = False
                    XentaSlipInfo = "DEMOBUTIKEN SPARA KVITTOT"

                    If Receipt() Then
                        NewReceipt(True)
                    End If
            End Select

            ' The state moves on after every tick, including the last one.
            myXentaDemoTimerState += 1
        Catch ex As Exception
            ErrorHandler(ex, "XentaDemoTimer.Tick")
        End Try
    End Sub

    ''' <summary>
    ''' Records a gift card payment for the given amount, with the card data shown on the row label.
    ''' </summary>
    Private Sub GiftCard(ByVal amount As Integer, Optional ByVal cardData As String = "")
        Tools.WriteConsole("")
        Try
            myPayedGiftCardAmount = amount

            ' TrimEnd removes the trailing line break when cardData is empty, leaving the label as
            ' just "Presentkort".
            Dim t As String = String.Format("Presentkort " & vbNewLine & "{0}", cardData).TrimEnd()
            SetPayedAmount(PayType.GiftCard, t, myPayedGiftCardAmount, myCurrency, "")

            DisplayTotal()
            ReCalcPayedAmount("SEK")
            SetButtonState()

        Catch ex As Exception
            ErrorHandler(ex, "GiftCard")
        End Try
    End Sub


    ''' <summary>
    ''' returnerar true ifall kvittot skrivits ut
    ''' </summary>
    Private Function Receipt() As Boolean
        ' Returns True once the receipt is saved and its data is loaded, even if the stock update
        ' or the after-payment save fails and printing is skipped. A printer that is not ready, a
        ' failed save or an exception returns False.
        Tools.WriteConsole("")
        Try

            If myTableState < 99 Then
                myTableState = 0
            End If

            If ReceiptPrinterStatus() Then
                'Kontroll av produkter tillagda i NAV 2015
                If Globals.LicenseInfo.IsAppPresent("NAV2015") And Globals.NavSalesOrderNo.Length > 0 Then

                End If

                If SaveReceipt(Globals.ReceiptStatus.Normal) Then

                    If GetReceiptData(False, False) Then

                        If UpdateStock(Globals.CashID) Then
                            If SaveAfterPayment(True) Then

                                ' With a cash drawer connected, the drawer opens for every sale if
                                ' the always option is checked; otherwise it opens only when a
                                ' cash payment row exists.
                                If ReceiptPrinterCashBoxIsConnectedCheckBox.Checked Then
                                    If OpenCashDrawerAlwaysCheckBox.Checked Then
                                        OpenCashDrawer()
                                    Else
                                        For Each r As DataRow In PayTable.Rows
                                            If r("PayType") = PayType.Cash Then
                                                OpenCashDrawer()
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                                For Each r As DataRow In PayTable.Rows
                                    ' Invoice and Klarna sales print a store copy first, once,
                                    ' however many such rows there are.
                                    If r("PayType") = PayType.Invoice Or r("PayType") = PayType.Klarna Then
                                        PrintOneReceipt(CashID, True, True, True, True, False, False, False, True, False, "BUTIKENS EX", True, Nothing)
                                        Exit For
                                    End If
                                Next
                                For Each r As DataRow In RowsTable.Rows
                                    ' Any row with negative quantity marks the sale as a refund,
                                    ' which adds a second store copy after the customer receipt.
                                    If r("Quantity") < 0 Then
                                        myIsInRefundState = True
                                        Exit For
                                    End If
                                Next
                                PrintOneReceipt(CashID, True, True, True, True, False, False, False, True, False, "", False, Nothing)
                                ' The rows marked for a lunch ticket print on the lunch printer, under the day's next ticket number.
                                Dim lunchRows As DataTable = New DataView(RowsTable, "PrintLunchBong=True AND ISNULL(State, 0)<>2", "", DataViewRowState.CurrentRows).ToTable(False, "Quantity", "Description")
                                ' Rows in state 2 are left out, and a null state counts as 0.
                                ' GetBongNo runs only when at least one lunch row exists.
                                If lunchRows.Rows.Count > 0 Then
                                    ' Both added columns use a constant expression, so every lunch
                                    ' row carries the same ticket number and table state.
                                    lunchRows.Columns.Add("BongNo", GetType(Integer), CStr(GetBongNo()))
                                    lunchRows.Columns.Add("TableState", GetType(Integer), CStr(myTableState))
                                    PrintLunchBong(lunchRows)
                                End If
                                If myIsInRefundState Then
                                    PrintOneReceipt(CashID, True, True, True, True, False, False, True, True, False, "BUTIKENS EXEMPLAR", False, Nothing)
                                End If
                            End If
                        End If

                        Application.DoEvents()

                        Return True
                    End If
                End If
            End If

        Catch ex As Exception
            ErrorHandler(ex, "Receipt")
        End Try
    End Function


    ''' <summary>
    ''' Shows a modal notice that the control unit is missing or unknown, then disposes the dialog
    ''' once it closes.
    ''' </summary>
    Private Sub NoCCUnitMessage()
        Dim ID As InformationDialog = New InformationDialog
        With ID
            .TextLabel.Text = String.Format("Kontrollenhet saknas eller är okänd och det här kvittot kan inte skrivas ut!{0}{0}Åtgärda problemet på fliken Arkiv. Det här kvittot sätts automatiskt som avbrutet för att det inte skall påverka dagsrapporten.", vbNewLine)
            .Height = 180
            .ShowDialog(Me)
        End With
        ID.Dispose()

    End Sub


End Class
