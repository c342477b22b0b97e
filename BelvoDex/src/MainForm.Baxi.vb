Imports BelvoDex.Core
Imports BBS.BAXI

Partial Public Class MainForm

#Region "Baxi results"

    ''' <summary>
    ''' The terminal has answered the opening of the line (OpenBaxi): it waits for a card, or it could not be reached.
    ''' </summary>
    Private Sub BaxiOpenedByIntelliPOS(args As LocalModeEventArgs)
        Try
            DebugLogg(String.Format("Baxi.Opened Result: {0} TerminalID: {1}", args.Result, args.TerminalID))
            BaxiState = BaxiStates.None
            myBaxiPrintText = ""
            myBaxiLastMessage = ""
            With XentaUserControl
                If args.Result = 0 Then
                    BaxiPaymentCardInfo.TermId = args.TerminalID
                    .StatusLabel.Text = myBaxiStandardMessage
                    .Theeme = XentaUserControl.ColorTheeme.Green
                Else
                    .StatusLabel.Text = "Kortterminalen kunde inte öppnas"
                    .Theeme = XentaUserControl.ColorTheeme.Red
                End If
            End With
        Catch ex As Exception
            ErrorHandler(ex, "BaxiOpenedByIntelliPOS")
        End Try
    End Sub

    ''' <summary>An approved card purchase: the receipt is saved with the card data and printed.</summary>
    Private Sub BaxiOnPurchased(args As LocalModeEventArgs)
        BaxiSaveCardPayment(args, False)
    End Sub

    ''' <summary>An approved refund to the card: the receipt is saved with the card data and printed.</summary>
    Private Sub BaxiOnRefunded(args As LocalModeEventArgs)
        BaxiSaveCardPayment(args, True)
    End Sub

    ''' <summary>The terminal has answered a cancelled purchase (CancelBaxi): the card payment is taken off the receipt.</summary>
    Private Sub BaxiOnPurchaseCancelled(args As LocalModeEventArgs)
        BaxiCancelCardPayment(args, "Avbrutet kortköp")
    End Sub

    ''' <summary>The terminal has answered a cancelled refund (CancelBaxi): the card payment is taken off the receipt.</summary>
    Private Sub BaxiOnRefundCancelled(args As LocalModeEventArgs)
        BaxiCancelCardPayment(args, "Avbruten retur")
    End Sub

    Private Sub BaxiCancelCardPayment(args As LocalModeEventArgs, title As String)
        Try
            DebugLogg(String.Format("Baxi.Cancelled Result: {0} State: {1}", args.Result, BaxiState))
            BaxiState = BaxiStates.None
            If PayTable.Rows.Count > 0 Then
                RemovePaymentRow(PayType.Card)
                ReCalcPayedAmount("SEK")
            End If
            myUseCardTerminal = False
            EnableButtonsForCreditcardPayment(True, False)
            BaxiPrintReport(title)
            myBaxiDisplayTimer.Enabled = True
        Catch ex As Exception
            ErrorHandler(ex, "BaxiCancelCardPayment")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the terminal's answer and the slip values OnPrintText read into the card payment row, saves the receipt
    ''' with its control code, prints the customer's copy (and the store's when asked for, always for a refund) and
    ''' starts a new receipt. The receipt is kept as the one a reversal undoes.
    ''' </summary>
    Private Sub BaxiSaveCardPayment(args As LocalModeEventArgs, refund As Boolean)
        Try
            DebugLogg(String.Format("Baxi.Approved Refund: {0} StanAuth: {1} Amount: {2}", refund, args.StanAuth, args.TotalAmount))
            BaxiState = BaxiStates.None

            Dim cardRow As DataRow = Nothing
            For Each row As DataRow In PayTable.Rows
                If row.RowState <> DataRowState.Deleted AndAlso row("PayType") = PayType.Card Then
                    cardRow = row
                    Exit For
                End If
            Next
            If cardRow Is Nothing Then
                SetPayedAmount(PayType.Card, "Kort", myPayedCardAmount, myCurrency, "")
                For Each row As DataRow In PayTable.Rows
                    If row.RowState <> DataRowState.Deleted AndAlso row("PayType") = PayType.Card Then
                        cardRow = row
                        Exit For
                    End If
                Next
            End If

            Dim created As Date
            If Not Date.TryParseExact(args.Timestamp, "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, created) Then created = Date.Now
            Dim masked As String = ""
            For Each token As String In myBaxiPrintText.Replace(vbCr, " ").Replace(vbLf, " ").Split(" "c)
                If token.Contains("****") Then
                    masked = token
                    Exit For
                End If
            Next

            If cardRow IsNot Nothing Then
                cardRow("CardAcquirer") = If(BaxiPaymentCardInfo.Acquirer, "")
                cardRow("CardStoreNumber") = If(BaxiPaymentCardInfo.StoreNumber, args.AcquirerMerchantID)
                cardRow("CardTermId") = If(args.TerminalID.Length > 0, args.TerminalID, If(BaxiPaymentCardInfo.TermId, ""))
                cardRow("CardCreatedDateTime") = created
                cardRow("CardPurchaseType") = If(refund, "Retur", "Köp")
                cardRow("CardAmount") = BaxiPaymentCardInfo.Amount
                cardRow("CardVat") = BaxiPaymentCardInfo.Vat
                cardRow("CardTotal") = myPayedCardAmount
                If masked.Length >= 4 Then cardRow("CardMaskedNumber") = masked
                cardRow("CardType") = If(String.IsNullOrEmpty(BaxiPaymentCardInfo.Type), args.CardIssuerName, BaxiPaymentCardInfo.Type)
                cardRow("CardPaymentInfo") = If(BaxiPaymentCardInfo.PaymentInfo, "")
                cardRow("CardRRN") = args.StanAuth
                cardRow("CardAID") = If(String.IsNullOrEmpty(BaxiPaymentCardInfo.AID), args.AID, BaxiPaymentCardInfo.AID)
                cardRow("CardTVR") = If(String.IsNullOrEmpty(BaxiPaymentCardInfo.TVR), args.TVR, BaxiPaymentCardInfo.TVR)
                cardRow("CardTSI") = If(String.IsNullOrEmpty(BaxiPaymentCardInfo.TSI), args.TSI, BaxiPaymentCardInfo.TSI)
                cardRow("CardVerificationMethod") = args.VerificationMethod
                cardRow("CardMerchantId") = args.AcquirerMerchantID
                cardRow("CardTransactionId") = args.SequenceNumber
            Else
                DebugLogg("Baxi: Payment row not found!")
            End If

            ' The terminal's own slip text is kept on the receipt.
            CashTable.Rows(0)("SlipInfo") = myBaxiPrintText
            SaveReceipt(ReceiptStatus.Normal)
            GetReceiptData(False, False)
            UpdateStock(CashID)
            SaveAfterPayment(True)
            myBaxiLastCashID = CashID

            If ReceiptPrinterCashBoxIsConnectedCheckBox.Checked Then
                If OpenCashDrawerAlwaysCheckBox.Checked Then
                    OpenCashDrawer()
                Else
                    For Each row As DataRow In PayTable.Rows
                        If row.RowState <> DataRowState.Deleted AndAlso row("PayType") = PayType.Cash Then
                            OpenCashDrawer()
                            Exit For
                        End If
                    Next
                End If
            End If

            PrintOneReceipt(CashID, True, True, True, True, False, False, refund, True, False, "KUNDENS EXEMPLAR", False, Nothing)
            If refund OrElse (myBaxiSettingsUserControl IsNot Nothing AndAlso myBaxiSettingsUserControl.PrintSlip2CheckBox.Checked) Then
                PrintOneReceipt(CashID, True, True, True, True, False, False, refund, True, False, "BUTIKENS EXEMPLAR", False, Nothing)
            End If

            myBaxiPrintText = ""
            NewReceipt(True)
            myBaxiDisplayTimer.Enabled = True
        Catch ex As Exception
            ErrorHandler(ex, "BaxiSaveCardPayment")
        End Try
    End Sub

#End Region

End Class
