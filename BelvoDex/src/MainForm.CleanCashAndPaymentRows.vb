' Builds and reports Swedish control-unit receipt data and manages the payment rows of the current
' receipt for the main form. ControlUnit_CleanCash_GetReceiptData opens a serial CleanCash
' connection and runs OpenConnection, RegisterPos, CheckStatus, StartReceipt and SendReceipt in
' that order, each step only after the previous one succeeds. It then closes the port and returns
' the control code, also leaving it and the unit ID in form fields. The payment methods add,
' update and delete rows in PayTable, keyed by pay type and currency. Cash feeds SetPayedAmount
' and then ReCalcPayedAmount and SetButtonState refresh the totals and buttons.
Imports BelvoDex.Core
Imports BelvoDex.Data
Imports Infragistics.Documents.Excel
Imports BelvoDex.Plugins
Imports BelvoDex.Pos
Imports BBS.BAXI
Imports System.Threading
Imports BelvoDex.Design.Wizard
Imports BelvoDex.Design
Imports System.Drawing.Printing
Imports BelvoDex.CashGuard

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IBaxiEvents, IPluginHost

    ''' <summary>
    ''' Passed to ControlUnit_SetError on every communication failure path in
    ''' ControlUnit_CleanCash_GetReceiptData.
    ''' </summary>
    Private Const myControlUnit_StandardMessage As String = "Klicka på länken ändra nedan för att gör ett kommunikationstest."
#Region "CleanCash"
    ''' <summary>
    ''' Returns the control code for the current receipt, or "" when there is no cash row, any
    ''' device step fails, or an exception occurs. Copy is checked before proforma, so Copy wins
    ''' when both are True. On success myCleanCashUnitID and myCleanCashLastControlCode hold the
    ''' device's values for the caller to print.
    ''' </summary>
    Private Function ControlUnit_CleanCash_GetReceiptData(Optional ByVal Copy As Boolean = False, Optional ByVal proforma As Boolean = False) As String
        Dim myCleanCash As CleanCash = Nothing
        Try
            ' The demo, fixed-organisation and non-Swedish branches return fixed values without
            ' opening the port, and they set both fields so later printing still has something to
            ' show.
            If IsDemo Then
                DebugLogg("CleanCash.IsDemo")
                myCleanCashUnitID = "RIHTT000020001234"
                myCleanCashLastControlCode = "WSLT2ORHKFFFPF3XMSTEEHOVNUVC2IS3;VYMRUSOQ5M6MKRLWO7UMHUWPDV"
                Return myCleanCashLastControlCode
            End If

            ' In the non-Swedish branch that follows, the unit ID becomes the culture's English
            ' name and the control code a single space rather than "", so callers testing for ""
            ' do not treat it as a failure.
            If ClientTable.Rows(0)("OrgNumber") = "559999-0000" Then
                DebugLogg("CleanCash.559999-0000")
                myCleanCashUnitID = "559999-0000"
                myCleanCashLastControlCode = "559999-0000"
                Return myCleanCashLastControlCode
            End If

            'Skip if the culture not is swedish
            If Not System.Threading.Thread.CurrentThread.CurrentCulture.EnglishName.Contains("Swedish") Then
                DebugLogg("CleanCash.NonSwedish")
                myCleanCashUnitID = System.Threading.Thread.CurrentThread.CurrentCulture.EnglishName
                myCleanCashLastControlCode = " "
                Return myCleanCashLastControlCode
            End If

            ' Returns before the fields are reset, so they keep whatever the previous receipt left
            ' in them.
            If CashTable.Rows.Count = 0 Then
                DebugLogg("CleanCash.NoCashRow")
                Return ""
            End If
            ' Cleared here so every failure path below, which falls through to the final Return,
            ' yields "".
            myCleanCashUnitID = ""
            myCleanCashLastControlCode = ""
            DebugLogg("CleanCash.OpenConnection.Start")
            Dim Tries As Integer = 2
            Dim Result As CleanCash.CommunicationResult
            ' Port from myControlUnitPort at 9600 baud. The object is declared outside the Try so
            ' the Catch can still close it.
            myCleanCash = New CleanCash(myControlUnitPort, 9600)
            DebugLogg("CleanCash.OpenConnection")
            Result = myCleanCash.OpenConnection
            If Result = CleanCash.CommunicationResult.Success Then
                DebugLogg("CleanCash.OpenConnection.Success")
                myCleanCash.CashierID = CashierIDUltraNumericEditor.Value.ToString
                ' Both calls strip dashes and spaces from the organisation number. For example,
                ' "123456-7890" with cashier 3 sends "1234567890" as the first argument. In the
                ' C1F branch the second argument becomes "31234567890", and otherwise it is just
                ' "3".
                If myCleanCashIsC1F Then
                    DebugLogg("CleanCash.RegisterPos.CF")
                    Result = myCleanCash.RegisterPos(ClientTable.Rows(0)("OrgNumber").ToString.Replace("-", "").Replace(" ", "").Trim, CashierIDUltraNumericEditor.Value.ToString & ClientTable.Rows(0)("OrgNumber").ToString.Replace("-", "").Replace(" ", "").Trim)
                Else
                    DebugLogg("CleanCash.RegisterPos")
                    Result = myCleanCash.RegisterPos(ClientTable.Rows(0)("OrgNumber").ToString.Replace("-", "").Replace(" ", "").Trim, CashierIDUltraNumericEditor.Value.ToString)
                End If
                If Result = CleanCash.CommunicationResult.Success Then
                    DebugLogg("CleanCash.RegisterPos.Success")
                    DebugLogg("CleanCash.CheckStatus")
                    Result = myCleanCash.CheckStatus
                    If Result = CleanCash.CommunicationResult.Success Then
                        DebugLogg("CleanCash.CheckStatus.Success")
                        DebugLogg("CleanCash.StartReceipt")
                        Result = myCleanCash.StartReceipt
                        If Result = CleanCash.CommunicationResult.Success Then
                            DebugLogg("CleanCash.StartReceipt.Success")
                            ' Room for four VAT rates, indices 0 to 3, matching the four Vat
                            ' arguments of SendReceipt. A fifth rate used on the receipt would
                            ' index past the arrays and land in the outer Catch.
                            Dim VatPercent_Ar(3) As String
                            Dim VatAmount_Ar(3) As Decimal
                            Dim VatIndex As Integer = 0
                            StatusbarDataPanel(True)
                            GetVatRow(1) 'Load vat-data members and insert text
                            StatusbarDataPanel(False)

                            ' Only rates that appear on at least one receipt row take a slot, so
                            ' the slots are filled in VatTable order without gaps. The percent
                            ' comes from the first matching row and the amounts are summed. For
                            ' example, rows with VatAddProcent 0.25 and Vat 30 and 20 give "25,00"
                            ' and 50.
                            For Each VatRow As DataRow In VatTable.Rows
                                Dim reciptRow() As DataRow = RowsTable.Select("VatID=" & VatRow("ID").ToString)
                                If reciptRow.Length > 0 Then
                                    VatPercent_Ar(VatIndex) = Format(reciptRow(0)("VatAddProcent") * 100, "#0.00")
                                    For i As Integer = 0 To reciptRow.Length - 1
                                        VatAmount_Ar(VatIndex) += reciptRow(i)("Vat")
                                    Next
                                    VatIndex += 1
                                End If
                            Next

                            ' Twelve digits, from year down to minute, taken from the stored cash
                            ' row.
                            Dim ReciptDate As String = Format(CashTable.Rows(0)("CreatedDateTime"), "yyyyMMddHHmm")
                            Dim ReceiptNo As String = CashTable.Rows(0)("Number").ToString
                            Dim Total As String = ""
                            Dim NegativTotal As String = ""
                            Dim TotalNum As Decimal = CashTable.Rows(0)("Total")
                            Dim Vat1 As String = "0,00;0,00"
                            Dim Vat2 As String = "0,00;0,00"
                            Dim Vat3 As String = "0,00;0,00"
                            Dim Vat4 As String = "0,00;0,00"

                            ' A cancelled receipt reports ReceiptTotal(False) instead of the
                            ' stored Total.
                            If CashTable.Rows(0)("State") = ReceiptStatus.Cancelled Then
                                TotalNum = ReceiptTotal(False)
                            End If

                            ' The sign is carried in the text. For example, -125.5 gives Total
                            ' "-125,50" and NegativTotal "125,50", while 200 gives "200,00" and
                            ' "0,00". Commas appear because this point is only reached under a
                            ' Swedish culture.
                            If TotalNum < 0 Then
                                Total = Format(Math.Abs(TotalNum), "-#0.00")
                                NegativTotal = Format(Math.Abs(TotalNum), "#0.00")
                            Else
                                Total = Format(Math.Abs(TotalNum), "#0.00")
                                NegativTotal = "0,00"
                            End If

                            ' Negative VAT sums, as on refund rows, are sent as zero.
                            If VatAmount_Ar(0) < 0 Then VatAmount_Ar(0) = 0
                            If VatAmount_Ar(1) < 0 Then VatAmount_Ar(1) = 0
                            If VatAmount_Ar(2) < 0 Then VatAmount_Ar(2) = 0
                            If VatAmount_Ar(3) < 0 Then VatAmount_Ar(3) = 0

                            ' Unused slots keep the "0,00;0,00" default. Used ones become
                            ' "percent;amount", such as "25,00;50,00".
                            If VatPercent_Ar(0) IsNot Nothing Then
                                Vat1 = VatPercent_Ar(0) & ";" & Format(VatAmount_Ar(0), "#0.00")
                            End If
                            If VatPercent_Ar(1) IsNot Nothing Then
                                Vat2 = VatPercent_Ar(1) & ";" & Format(VatAmount_Ar(1), "#0.00")
                            End If
                            If VatPercent_Ar(2) IsNot Nothing Then
                                Vat3 = VatPercent_Ar(2) & ";" & Format(VatAmount_Ar(2), "#0.00")
                            End If
                            If VatPercent_Ar(3) IsNot Nothing Then
                                Vat4 = VatPercent_Ar(3) & ";" & Format(VatAmount_Ar(3), "#0.00")
                            End If
                            DebugLogg(String.Format("CleanCash.SendReceipt - Date:{0} - Number:{1} - Total:{2} - Negative:{3} - Vat1:{4} - Vat2:{5} - Vat3:{6} - Vat4:{7}", ReciptDate.ToString, ReceiptNo.ToString, Total.ToString, NegativTotal.ToString, Vat1.ToString, Vat2.ToString, Vat3.ToString, Vat4.ToString))
                            If Copy Then
                                Result = myCleanCash.SendReceipt(ReciptDate, ReceiptNo, CleanCash.CommunicationTypes.Copy, Total, NegativTotal, Vat1, Vat2, Vat3, Vat4)
                            ElseIf proforma Then
                                Result = myCleanCash.SendReceipt(ReciptDate, ReceiptNo, CleanCash.CommunicationTypes.Proforma, Total, NegativTotal, Vat1, Vat2, Vat3, Vat4)
                            Else
                                Result = myCleanCash.SendReceipt(ReciptDate, ReceiptNo, CleanCash.CommunicationTypes.Regular, Total, NegativTotal, Vat1, Vat2, Vat3, Vat4)
                            End If
                            ' Each value is read in its own Try, so a failure reading the unit ID
                            ' still lets the control code be read. A field that fails keeps "",
                            ' which makes the method return "".
                            If Result = CleanCash.CommunicationResult.Success Then
                                DebugLogg("CleanCash.SendReceipt.Success")
                                Try
                                    myCleanCashUnitID = myCleanCash.UnitID.ToString
                                Catch ex As Exception
                                    DebugLogg(String.Format("CleanCash.SendRecipt.UnitID.Error - ErrorID: {0} Result: {1}", myCleanCash.LastExtendedErrror.ToString, Result.ToString))
                                End Try
                                Try
                                    myCleanCashLastControlCode = myCleanCash.LastControlCode.ToString
                                Catch ex As Exception
                                    DebugLogg(String.Format("CleanCash.SendReceipt.ControlCode.Error - ErrorID: {0} Result: {1}", myCleanCash.LastExtendedErrror.ToString, Result.ToString))
                                End Try
                            Else
                                ' Every failure below logs the step and result, then shows the
                                ' standard message. Control still falls through to CloseConnection
                                ' and returns the "" set earlier.
                                DebugLogg(String.Format("CleanCash.SendReceipt.Error - ErrorID: {0} Result: {1}", myCleanCash.LastExtendedErrror.ToString, Result.ToString))
                                ControlUnit_SetError(myControlUnit_StandardMessage)
                            End If
                        Else
                            DebugLogg(String.Format("CleanCash.StartReceipt.Error - Result: {0}", Result.ToString))
                            ControlUnit_SetError(myControlUnit_StandardMessage)
                        End If
                    Else
                        If Result = CleanCash.CommunicationResult.StatusWarrning Then
                            DebugLogg("CleanCash.CheckStatus.Error.Status")
                            ControlUnit_SetError(myControlUnit_StandardMessage)
                        Else
                            DebugLogg(String.Format("CleanCash.CheckStatus.Error - Result: {0}", Result.ToString))
                            ControlUnit_SetError(myControlUnit_StandardMessage)
                        End If
                    End If
                Else
                    DebugLogg(String.Format("CleanCash.RegisterPos.Error - Result: {0}", Result.ToString))
                    ControlUnit_SetError(myControlUnit_StandardMessage)
                End If
            Else
                If Result = CleanCash.CommunicationResult.InvalidPort Then
                    DebugLogg("CleanCash.OpenConnection.Error.InvalidPort")
                    ControlUnit_SetError(myControlUnit_StandardMessage)
                Else
                    DebugLogg(String.Format("CleanCash.OpenConnection.Error - Result: {0}", Result.ToString))
                    ControlUnit_SetError(myControlUnit_StandardMessage)
                End If
            End If
            ' Closing is attempted on every non-exception path, including after failures, so the
            ' port is released before the next receipt.
            Try
                myCleanCash.CloseConnection()
            Catch ex As Exception
                DebugLogg(String.Format("CleanCash.CloseConnection.Error - Result: {0}", Result.ToString))
            End Try
            ' The control code and unit ID are logged on every non-exception path, even when both
            ' are "".
            Logg(String.Format("Hämtat kontrollkod {0} från enhet {1}", myCleanCashLastControlCode, myCleanCashUnitID), "BelvoDex")
            Return myCleanCashLastControlCode
        Catch ex As Exception
            ' An exception anywhere after the object was created still closes the port. Here the
            ' return is "", but the fields keep any values already set.
            ErrorHandler(ex, "GetCleanCashInfo")
            If myCleanCash IsNot Nothing Then
                Try
                    myCleanCash.CloseConnection()
                Catch closeEx As Exception
                    DebugLogg("CleanCash.CloseConnection.Error")
                End Try
            End If
            Return ""
        End Try
    End Function

#End Region

#Region "BAXI"
#End Region

#Region "Payment"
    ''' <summary>
    ''' Records a cash payment. The amount is whole units, in currency, which defaults to "SEK".
    ''' Nothing is recorded when the receipt has no rows.
    ''' </summary>
    Private Sub Cash(ByVal amount As Integer, Optional ByVal currency As String = "SEK")
        WriteConsole("")
        Try
            If RowsTable.Rows.Count = 0 Then Exit Sub
            ' In refund state the amount argument is ignored, and a CashRefund row for
            ' ReceiptTotal(True) is written in myCurrency instead.
            If myIsInRefundState Then
                SetPayedAmount(PayType.CashRefund, Translate("ReceiptBackToCustomer"), ReceiptTotal(True), myCurrency)
            Else
                ' myPayedCashAmount is always in myCurrency. For a foreign currency, 10 units at
                ' exchange 11.5 store RoundDownAmount(115), and the row label shows that converted
                ' figure. SetPayedAmount gets the foreign 10 and converts it itself.
                If currency = myCurrency Then
                    myPayedCashAmount = amount
                    SetPayedAmount(PayType.Cash, "Kontant", amount, myCurrency)
                Else
                    ' Converted the same way as the amount stored on the payment row.
                    myPayedCashAmount = RoundDownAmount(amount * GetCurrencyRow(currency).Item("Exchange"))
                    SetPayedAmount(PayType.Cash, String.Format("Kontant ({0:0.00} kr)", RoundDownAmount(amount * GetCurrencyRow(currency).Item("Exchange"))), amount, currency)
                End If
                DisplayTotal()
            End If
            ' Totals are recalculated after every call, including the refund path, so the display
            ' matches PayTable.
            ReCalcPayedAmount("SEK")
            SetButtonState()
        Catch ex As Exception
            ErrorHandler(ex, "Cash")
        End Try
    End Sub


    ''' <summary>
    ''' Empties PayTable and recalculates. When a CashGuard is attached and CashGuardAmount is above
    ''' zero, the rows are left as they are.
    ''' </summary>
    Private Sub ClearAllPayments()
        WriteConsole("")
        Try
            If PayTable Is Nothing Then Exit Sub
            If Not CashGuard Is Nothing And CashGuardAmount > 0 Then
            Else
                PayTable.Rows.Clear()
                ReCalcPayedAmount("SEK")
            End If
        Catch ex As Exception
            ErrorHandler(ex, "ClearAllPayments")
        End Try
    End Sub
    ''' <summary>
    ''' Keeps at most one row per pay type and currency, except gift cards and "Oläslig sedel" cash,
    ''' which always get a new row. A matching row is overwritten rather than added to, so paying
    ''' 100 then 200 in cash leaves 200. An Amount of zero deletes that row instead.
    ''' </summary>
    Private Sub SetPayedAmount(ByVal payType As PayType, ByVal payWay As String, ByVal Amount As Decimal, ByVal currency As String, Optional ByVal cardData As String = "")
        WriteConsole("")
        Dim UpdateBegun As Boolean = False
        Try
            DebugLogg(String.Format("SetPayedAmount payType={0}, payWay={1}, amount={2}, currency={3}", payType.ToString, payWay, Amount, currency))

            If myPayedCardAmount <> 0 And ReceiptTotal(False) > 0 Then
            End If
            ' UpdateBegun records that BeginUpdate ran, so the Catch calls EndUpdate only when
            ' needed.
            ReceiptControl.UltraGrid2.BeginUpdate()
            UpdateBegun = True
            ' Any new payment first removes a pending cash-refund row. Exit For right after Delete
            ' and AcceptChanges stops the loop before it enumerates the changed collection.
            For Each row As DataRow In PayTable.Rows
                If row.Item("PayType") = PayType.CashRefund Then
                    row.Delete()
                    PayTable.AcceptChanges()
                    Exit For
                End If
            Next
            Dim Updated As Boolean = False
            ' This pay way skips the merge search, so each such note is added as its own row with
            ' no card data.
            If payType = PayType.Cash And payWay = "Oläslig sedel" Then
                cardData = ""
            Else
                ' Only the first matching row is considered. Rows checked before it that have a
                ' null GiftCardData get "" as a side effect.
                For Each RowsEntry As DataRow In PayTable.Rows
                    If Not RowsEntry.RowState = DataRowState.Deleted Then
                        If RowsEntry.Item("PayType") = payType And RowsEntry.Item("Currency").ToString = currency And Not RowsEntry.Item("PayType") = PayType.GiftCard Then
                            ' Foreign amounts are converted with the exchange already stored on
                            ' the row, not the current currency table.
                            If Amount <> 0 Then
                                RowsEntry.Item("Amount") = IIf(currency <> myCurrency, RoundDownAmount(Amount * RowsEntry.Item("CurrencyExchange")), Amount)
                                RowsEntry.Item("CurrencyAmount") = Format(Amount, "#0.00")
                                Updated = True
                            Else
                                RowsEntry.Delete()
                                PayTable.AcceptChanges()
                            End If
                            Exit For
                        Else
                            If RowsEntry.Item("GiftCardData") Is DBNull.Value Then
                                RowsEntry.Item("GiftCardData") = ""
                            End If
                        End If
                    End If
                Next
            End If

            ' A zero amount with no matching row adds nothing.
            If Not Updated And Amount <> 0 Then
                Dim NewRow As DataRow = PayTable.NewRow
                NewRow.Item("PayType") = payType
                NewRow.Item("Currency") = currency
                NewRow.Item("CurrencyExchange") = GetCurrencyRow(currency).Item("Exchange")
                ' Foreign rows show the original amount and currency symbol in Payway. Amount is
                ' converted to myCurrency, and CurrencyAmount keeps the original.
                If currency <> myCurrency Then
                    NewRow.Item("Payway") = String.Format("{0} ({1:#0.00} {2})", payWay, Amount, CurrencySymbolDictionary(currency))
                    NewRow.Item("Amount") = RoundDownAmount(Amount * NewRow.Item("CurrencyExchange"))
                Else
                    NewRow.Item("Payway") = payWay
                    NewRow.Item("Amount") = Amount
                End If
                NewRow.Item("CurrencyAmount") = Amount
                ' A failure assigning GiftCardData is ignored, so the row is still added.
                Try
                    NewRow.Item("GiftCardData") = cardData
                Catch ex As Exception
                End Try
                ' Chooses the booking account by pay type, from the form's combo editors or from
                ' SettingsTable. Types not listed, and those with empty cases, keep whatever
                ' default the column has.
                Select Case payType
                    Case PayType.Cash
                        NewRow.Item("AccountNumber") = CashPaymentAccountNumberUltraComboEditor.Value
                    Case PayType.Card
                        NewRow.Item("AccountNumber") = CardPaymentAccountNumberUltraComboEditor.Value
                    Case PayType.GiftCard
                        If MagneticCardTable.Rows.Count = 0 And LicenseInfo.Email.Contains("retailer.example") Then
                            NewRow.Item("AccountNumber") = 2415
                        Else
                            NewRow.Item("AccountNumber") = GiftcardPurchaseUltraComboEditor.Value
                        End If
                        If cardData.Length > 0 Then
                            ' Shows at most the last 15 characters of cards up to 50 characters
                            ' long. For example, a 20-character card string shows its last 15, and
                            ' a 10-character one shows all ten once the padding is trimmed. Longer
                            ' strings show everything from index 35 on.
                            Dim Number As String = "..." & cardData.Trim.PadLeft(50).Substring(35).TrimStart
                            Dim newPayWay = "Presentkort " & Number
                            NewRow.Item("Payway") = newPayWay
                        End If
                    Case PayType.CashRefund
                        NewRow.Item("AccountNumber") = CashPaymentAccountNumberUltraComboEditor.Value
                    Case PayType.Invoice
                        NewRow.Item("AccountNumber") = InvoiceAccountUltraComboEditor.Value
                    Case PayType.Autogiro
                        NewRow.Item("AccountNumber") = AutogiroAccountUltraComboEditor.Value
                    Case PayType.Coupon
                        NewRow.Item("AccountNumber") = CouponAccountUltraComboEditor.Value
                    Case PayType.SveaEkonomi
                        NewRow.Item("AccountNumber") = SettingsTable.Rows(0).Item("SveaEkonomiAccountNumber")
                    Case PayType.Klarna
                        NewRow.Item("AccountNumber") = SettingsTable.Rows(0).Item("KlarnaAccountNumber")
                    Case PayType.Swish
                        NewRow.Item("AccountNumber") = SettingsTable.Rows(0).Item("SwishAccountNumber")
                    ' Withdrawals are stored with both amounts negated, so they reduce the paid
                    ' sum.
                    Case PayType.Withdrawl
                        NewRow.Item("AccountNumber") = CashPaymentAccountNumberUltraComboEditor.Value
                        NewRow.Item("Amount") = NewRow.Item("Amount") * -1
                        NewRow.Item("CurrencyAmount") = NewRow.Item("CurrencyAmount") * -1
                    Case PayType.Tip
                        NewRow.Item("AccountNumber") = SettingsTable.Rows(0).Item("TipAccountNumber")
                    Case PayType.Vipps
                        NewRow.Item("AccountNumber") = 1584
                    Case PayType.Seqr
                    Case PayType.ExternalOrder
                    Case PayType.ExternalInvoice
                    Case PayType.VismaOrder
                    Case PayType.VismaInvoice
                    Case PayType.EconomicOrder
                    Case PayType.VismaBusiness
                    Case PayType.DynamicsNAVOrder
                    Case PayType.PaynovaCreditcard
                    Case PayType.VismaNetOrder
                    Case PayType.FortnoxOrder
                End Select

                NewRow.Item("CreatedDateTime") = Date.Now
                NewRow.Item("CreatedBy") = Environment.MachineName & "\" & Environment.UserName
                PayTable.Rows.Add(NewRow)
            End If
            ' The payment pane is shown on the receipt control and, when present, on the external
            ' display.
            ReceiptControl.ReceiptSplitContainer.Panel2Collapsed = False
            If myExternalDisplayReceiptControl IsNot Nothing Then myExternalDisplayReceiptControl.ReceiptSplitContainer.Panel2Collapsed = False
            ReceiptControl.UltraGrid2.DisplayLayout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Default
            ' Cleared before EndUpdate, so an exception thrown by EndUpdate itself does not make
            ' the Catch call it a second time.
            UpdateBegun = False
            ReceiptControl.UltraGrid2.EndUpdate()

        Catch ex As Exception
            If UpdateBegun Then ReceiptControl.UltraGrid2.EndUpdate()
            ErrorHandler(ex, "SetPayedAmount")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes only the first live row of the given pay type. It does not recalculate the paid
    ''' amount itself.
    ''' </summary>
    Private Sub RemovePaymentRow(ByVal payType As PayType)
        Try
            For Each row As DataRow In PayTable.Rows
                If Not row.RowState = DataRowState.Deleted Then
                    If row.Item("PayType") = payType Then
                        row.Delete()
                        PayTable.AcceptChanges()
                        Exit For
                    End If
                End If
            Next row
            ' Reset even when no row of that type was found.
            myUseCardTerminal = False

        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

#End Region

End Class
