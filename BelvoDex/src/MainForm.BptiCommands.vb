' Drives a card payment terminal held in bptiTerminal from the point-of-sale form, and keeps the
' terminal-related toolbar tools in step with whether that terminal exists. Bpti_Function takes a
' Bpti_FunctionParamenters command and usually first moves the terminal toward a ready state based
' on its Status (Open when Idle or Error, End when in a Transaction). Only then does it send
' amounts, reports or card data. Several commands call Bpti_Function again with another command,
' and they share receipt and payment state with the rest of the form, such as myPayedCardAmount,
' myUseCardTerminal and PayTable. Bpti_Menu enables or disables the Xenta toolbar tools.
Imports BelvoDex.Core
Imports BelvoDex.Core.Tools
Imports VB = Microsoft.VisualBasic
Imports System.Threading
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabbedMdi
Imports System.Web.Script.Serialization
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports BelvoDex.Framework.UI.Images

Imports BelvoDex.Sparakvittot.Sparafil
Imports LinstechCashGuardConnector
Imports Infragistics.Win

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    Private Sub Bpti_Function(param As Object)
        Try
            ' Every command needs a terminal, so once disconnect has cleared bptiTerminal, every
            ' later call returns here. The Finally focus step still runs.
            If (bptiTerminal Is Nothing) Then
                Exit Sub
            End If

            ' The Object argument is converted implicitly, so any other type throws and is handled
            ' by the Catch below.
            Dim MyParameters As Bpti_FunctionParamenters = param
            WriteConsole(String.Format("Bpti_Function {0}", MyParameters.Command))
            Select Case MyParameters.Command
                Case Bpti_FunctionParamenters.Commands.cancel
                    bptiTerminal.Reversal(1234)

                Case Bpti_FunctionParamenters.Commands.sendAmounts
                    ' The card payments are set first, because the amounts sent below come from
                    ' myPayedCardAmount.
                    SetCardPayments()
                    bptiTerminal.NoCode = False
                    bptiTerminal.Stop = False
                    bptiTerminal.Refund = False


                    Dim vatAmount As Decimal = 0
                    ' The receipt VAT is used only when the card pays the whole receipt and it
                    ' equals 0.2 of the total. Otherwise 0.2 of the card amount is used. Example:
                    ' total 100, card 100, myReceiptVAT 20 keeps 20. With card 60, the VAT is 12.
                    If ReceiptTotal() = myPayedCardAmount Then
                        vatAmount = myReceiptVAT
                        If (ReceiptTotal() * 0.2) <> vatAmount Then
                            vatAmount = myPayedCardAmount * 0.2
                        End If
                    Else
                        vatAmount = myPayedCardAmount * 0.2
                    End If


                    ' A negative receipt total is sent as a Refund of the positive card amount.
                    ' Any other total is sent as a Purchase together with its VAT.
                    If ReceiptTotal() < 0 Then

                        ' The terminal is readied before the refund is sent. An open transaction
                        ' is ended, with a 500 ms pause, only if an amount was already sent.
                        Select Case bptiTerminal.Status
                            Case BelvoDex.Xenta.Emv.Client.StatusValues.Idle
                                bptiTerminal.Open()
                            Case BelvoDex.Xenta.Emv.Client.StatusValues.Error
                                bptiTerminal.Open()
                            Case BelvoDex.Xenta.Emv.Client.StatusValues.Transaction
                                If bptiTerminal.AmountSent Then
                                    bptiTerminal.End()
                                    Thread.Sleep(500)
                                End If
                            Case BelvoDex.Xenta.Emv.Client.StatusValues.AmountSent

                        End Select

                        ' The amount is formatted with two decimals in the current culture.
                        ' Example: a card amount of -150.5 becomes "150.50".
                        bptiTerminal.SendAmounts(Xenta.Emv.Client.TransactionTypes.Refund, Format(myPayedCardAmount * -1, "#0.00"))
                    Else
                        bptiTerminal.SendAmounts(Xenta.Emv.Client.TransactionTypes.Purchase, Format(myPayedCardAmount, "#0.00"), Format(vatAmount, "#0.00"))
                    End If

                    ' This flag is cleared again by the abort command and by cashBack's removal
                    ' path.
                    myUseCardTerminal = True

                    'hantera om java websocket finns, då klickar kunden på terminalen
                    If websocketListener Is Nothing Then

                        ' The payment buttons are disabled only when no websocket listener exists.
                        EnableButtonsForCreditcardPayment(False)
                    End If

                Case Bpti_FunctionParamenters.Commands.abort
                    bptiTerminal.End()

                    ' In kiosk mode nothing is re-armed. Otherwise the option can recursively run
                    ' setInCard so the terminal is ready again after the abort.
                    If ReceiptControl.KioskMode Then
                        'NOP
                    ElseIf XentaAllowCustomerToSetIncard.Checked Then

                        Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.setInCard})
                    End If
                    bptiTerminal.Amount = 0

                    ' Removing the card payment row and recalculating in SEK only happens when the
                    ' payment table has rows.
                    If PayTable.Rows.Count > 0 Then
                        RemovePaymentRow(PayType.Card)
                        ReCalcPayedAmount("SEK")
                    End If
                    myUseCardTerminal = False
                    EnableButtonsForCreditcardPayment()

                Case Bpti_FunctionParamenters.Commands.batchReport
                    ' The terminal is brought to a connected state before the report request. An
                    ' open transaction is ended and followed by a 3 second wait. Connected and
                    ' AmountSent need no preparation.
                    Select Case bptiTerminal.Status
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Idle
                            bptiTerminal.Open()
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Connected
                            'Do nothing
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Error
                            bptiTerminal.Open()
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Transaction
                            bptiTerminal.End()
                            Thread.Sleep(3000)
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.AmountSent

                    End Select
                    ' The batch report is requested with zero amounts.
                    bptiTerminal.SendAmounts(Xenta.Emv.Client.TransactionTypes.BatchReport, 0, 0, 0)

                Case Bpti_FunctionParamenters.Commands.currentBatch
                    Select Case bptiTerminal.Status
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Idle
                            bptiTerminal.Open()
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Connected
                            'Do nothing
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Error
                            bptiTerminal.Open()
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Transaction
                            bptiTerminal.End()
                            Thread.Sleep(3000)
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.AmountSent
                    End Select

                    ' The same preparation as for the batch report is done before the current
                    ' batch is requested.
                    bptiTerminal.CurrentBatch()


                Case Bpti_FunctionParamenters.Commands.transLogByNbr
                    ' The Count field of the parameters is passed as the number to look up.
                    bptiTerminal.DetailsByNumber(MyParameters.Count)

                Case Bpti_FunctionParamenters.Commands.terminalConfig
                    bptiTerminal.TerminalConfig()

                Case Bpti_FunctionParamenters.Commands.unsentTransactions
                    bptiTerminal.unsentTransactions()


                Case Bpti_FunctionParamenters.Commands.testHostConnection
                    bptiTerminal.testHostConnection()

                Case Bpti_FunctionParamenters.Commands.changeLanguage
                    bptiTerminal.ChangeLanguage()

                Case Bpti_FunctionParamenters.Commands.disconnect
                    bptiTerminal.disconnect()
                    ' Clearing the reference makes later Bpti_Function calls exit early, and
                    ' Bpti_Menu then disables the Xenta tools.
                    bptiTerminal = Nothing

                Case Bpti_FunctionParamenters.Commands.[close]

                    ' A running transaction is ended before the terminal is closed.
                    If bptiTerminal.Status = Xenta.Emv.Client.StatusValues.Transaction Then
                        bptiTerminal.End()
                    End If

                    bptiTerminal.Close()

                Case Bpti_FunctionParamenters.Commands.sendCardData

                    ' In Connected and AmountSent states, amounts are sent before the card data.
                    ' In a Transaction they are sent only after ending it and waiting 3 seconds,
                    ' and only if an amount had been sent.
                    Select Case bptiTerminal.Status
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Idle
                            bptiTerminal.Open()
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Connected
                            bptiTerminal.SendAmounts()
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Error
                            bptiTerminal.Open()
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Transaction
                            If bptiTerminal.AmountSent Then
                                bptiTerminal.End()
                                Thread.Sleep(3000)
                                bptiTerminal.SendAmounts()
                            End If
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.AmountSent
                            bptiTerminal.SendAmounts()
                    End Select

                    bptiTerminal.SendCardData()
                    ' After the card data, the sendAmounts command runs recursively, so VAT and
                    ' refund handling above also applies here.
                    Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.sendAmounts})
                    ' Two calls with opposite flag pairs set the button state. Their order decides
                    ' the final state.
                    EnableButtonsForCreditcardPayment(True, False)
                    EnableButtonsForCreditcardPayment(False, True)

                Case Bpti_FunctionParamenters.Commands.cashBack
                    ' When a card amount already exists, this command works as an undo. It removes
                    ' the card payment, recalculates in SEK and skips the dialog.
                    If myPayedCardAmount <> 0 Then
                        RemovePaymentRow(PayType.Card)
                        myUseCardTerminal = False
                        EnableButtonsForCreditcardPayment(True, False)
                        ReCalcPayedAmount("SEK")
                        Exit Sub
                    End If


                    Dim cashBackDialog = New CashBackAmountDialog()
                    With cashBackDialog
                        ' The dialog is given the receipt total. Only when the dialog returns OK
                        ' is its amount recorded as a Withdrawl payment in myCurrency, followed by
                        ' a full recalculation.
                        .ReceiptTotal = (ReceiptTotal())

                        .Text = Translate("SetCashWithdrawalsAmount")
                        If .ShowDialog(Me) = DialogResult.OK Then
                            SetPayedAmount(PayType.Withdrawl, "Åter kund (kontantuttag)", .AmountUltraNumericEditor.Value, myCurrency)
                            SumTotalsAndRecalcPayedAmount(True)
                        End If
                    End With

                Case Bpti_FunctionParamenters.Commands.newCustomer
                    ' The per-customer flags and the stored batch report rows are reset before the
                    ' next sale.
                    bptiTerminal.NoCode = False
                    bptiTerminal.Stop = False
                    bptiTerminal.Refund = False
                    bptiTerminal.BatchReportRows = Nothing

                    Select Case bptiTerminal.Status
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Idle
                            bptiTerminal.Open()
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Connected
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Error
                            bptiTerminal.Open()
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Transaction
                            ' Unlike the other commands, no pause follows End here.
                            If bptiTerminal.AmountSent Then
                                bptiTerminal.End()

                            End If
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Disconnected
                            ' A still-running connect thread is aborted before a new one is
                            ' started. The new thread connects using the IP from the first row of
                            ' myXentaTable. An empty table throws, and the Catch handles it.
                            If bptiThread IsNot Nothing Then
                                If bptiThread.IsAlive Then
                                    bptiThread.Abort()
                                End If
                            End If
                            bptiThread = New Threading.Thread(AddressOf Bpti_Connect)
                            bptiThread.Start(New Bpti_FunctionParamenters With {.IP = myXentaTable.Rows(0)("IP")})
                    End Select

                Case Bpti_FunctionParamenters.Commands.setInCard
                    ' Amounts are sent in every handled state except Transaction, which is left
                    ' untouched. Idle and Error states are opened first.
                    Select Case bptiTerminal.Status
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Idle
                            bptiTerminal.Open()
                            bptiTerminal.SendAmounts()
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Connected
                            bptiTerminal.SendAmounts()
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.Error
                            bptiTerminal.Open()
                            bptiTerminal.SendAmounts()
                        Case BelvoDex.Xenta.Emv.Client.StatusValues.AmountSent
                            bptiTerminal.SendAmounts()
                    End Select
            End Select
        Catch ex As Exception
            ' Any exception from a command goes to the shared error handler instead of the caller.
            Globals.ErrorHandler(ex)
        Finally
            ' Focus returns to the receipt control whatever the command did.
            ReceiptControl.Focus()
        End Try
    End Sub

    Private Sub Bpti_Menu()
        Try
            Dim TerminalActive As Boolean = True
            If (bptiTerminal Is Nothing) Then
                TerminalActive = False
            End If


            ' The Boolean and the Decimal total combine bitwise here, with True acting as all bits
            ' set. So these three tools are enabled only when a terminal exists and the total
            ' converts to a nonzero integer.
            UltraToolbarsManager1.Tools("Xenta.English").SharedProps.Enabled = CBool(TerminalActive And ReceiptTotal())
            UltraToolbarsManager1.Tools("Xenta.CashBack").SharedProps.Enabled = CBool(TerminalActive And ReceiptTotal())
            UltraToolbarsManager1.Tools("Xenta.ManualCardPayment").SharedProps.Enabled = CBool(TerminalActive And ReceiptTotal())


            ' These tools depend only on whether a terminal object exists, not on its status or
            ' the receipt.
            UltraToolbarsManager1.Tools("Xenta.NotSentTransactions").SharedProps.Enabled = TerminalActive
            UltraToolbarsManager1.Tools("Xenta.LastTransactions").SharedProps.Enabled = TerminalActive
            UltraToolbarsManager1.Tools("Xenta.OpenBunch").SharedProps.Enabled = TerminalActive
            UltraToolbarsManager1.Tools("Xenta.CloseBunch").SharedProps.Enabled = TerminalActive
            UltraToolbarsManager1.Tools("Xenta.PrintConfiguration").SharedProps.Enabled = TerminalActive
            UltraToolbarsManager1.Tools("Xenta.TestConnection").SharedProps.Enabled = TerminalActive


        Catch ex As Exception
            Globals.ErrorHandler(ex)
        End Try
    End Sub

End Class
