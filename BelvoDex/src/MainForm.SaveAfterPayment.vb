' Finishes a paid receipt and manages its control code, stock and cancellation for the form.
' SaveAfterPayment runs a fixed sequence of steps after payment: gift card balance, magnetic card
' rows, split-table cleanup and demo card data. It then starts background sends and removes orders
' held in other systems. GetReceiptData gets a control code from the configured unit and writes it
' onto the receipt in CashTable; if it fails on a normal receipt it calls CancelReceipt, which
' saves the receipt as cancelled and starts a new one. UpdateStock and UpdatePosPlusOnServer work
' from database rows rather than the open receipt. All of these share form state such as CashID,
' CashTable, RowsTable and myCleanCashLastControlCode, and each reports exceptions through
' ErrorHandler.
Partial Public Class MainForm
    Inherits Form
    Implements BBS.BAXI.IBaxiEvents
    Implements Plugins.IPluginHost

#Region "Sparakvittot"

#End Region

    ''' <summary>
    ''' Returns True only when every step finishes without throwing. On an exception, ErrorHandler
    ''' is called and the function falls through to its default False, and steps already done stay
    ''' saved. deleteOldNavorder only gates one of the order removals near the end.
    ''' </summary>
    Private Function SaveAfterPayment(Optional deleteOldNavorder As Boolean = True) As Boolean
        Try
            DebugLogg("SaveAfterPayment")
            StatusbarDataPanel(True)

            ' The paid receipt's ID is copied to myLastCashID before any other step runs.
            myLastCashID = CashID

            'KONTROLLERA SPARANDET AV PRESENTKORTSBETALNING
            If GiftCardID > 0 And GiftCardAmount <> 0 And CashTable.Rows(0)("State") = ReceiptStatus.Normal Then

                ' Runs only for a receipt in normal state with a selected card and a non-zero
                ' amount.
                DebugLogg("SaveAfterPayment.UpdateGiftCard")

                Dim GTbl As New Core.SqlTable(ConnectionString, "GiftCardTable",
                    $"SELECT * FROM GiftCardTable WHERE ID={GiftCardID}", False)


                If GTbl.Rows.Count > 0 Then
                    GTbl.Rows(0).BeginEdit()

                    ' The first use stamps the cashier's name and both use times on the card;
                    ' later uses keep SoldBy and FirstUsedDateTime as stored.
                    If GTbl.Rows(0)("FirstUsedDateTime") Is DBNull.Value Then
                        GTbl.Rows(0)("SoldBy") = myUserRow("Name").ToString
                        GTbl.Rows(0)("FirstUsedDateTime") = Now
                        GTbl.Rows(0)("LastUsedDateTime") = Now
                    End If

                    ' Debit mode adds the amount and any other mode subtracts it: a balance of 500
                    ' and an amount of 200 give 700 in debit mode and 300 otherwise.
                    If GiftCardMode = DebitMode.Debit Then
                        GTbl.Rows(0)("Balance") = GTbl.Rows(0)("Balance") + GiftCardAmount
                    Else
                        GTbl.Rows(0)("Balance") = GTbl.Rows(0)("Balance") - GiftCardAmount
                    End If

                    GTbl.Rows(0)("LastUsedDateTime") = Now
                    GTbl.Rows(0).EndEdit()
                    GTbl.Save(False)

                    DebugLogg("SaveAfterPayment.UpdateGiftCard.Done")

                    ' The five values are read back after the save, so myGiftCardToUpdate holds
                    ' what was stored: card data, balance, seller, first use and last use.
                    myGiftCardToUpdate(0) = GTbl.Rows(0)("CardData")
                    myGiftCardToUpdate(1) = GTbl.Rows(0)("Balance")
                    myGiftCardToUpdate(2) = GTbl.Rows(0)("SoldBy")
                    myGiftCardToUpdate(3) = GTbl.Rows(0)("FirstUsedDateTime")
                    myGiftCardToUpdate(4) = GTbl.Rows(0)("LastUsedDateTime")

                    MessageDialog("Nytt saldo på presentkortet är " & GTbl.Rows(0)("Balance").ToString & " kr.")

                    ' Resetting GiftCardID makes the guard above fail on a later call, so the same
                    ' payment is not applied to the card twice.
                    GiftCardID = 0
                End If
            End If

            'Spara magnetkortssaldon
            If (MagneticCardTable.Rows.Count > 0) Then
                ' Only normal or invoiced receipts record cards. Each card row with non-empty
                ' CardData becomes a new MagneticCardTable row whose Balance is that row's Amount.
                ' Cards are saved one at a time, so an exception mid-loop leaves the earlier cards
                ' saved.
                If CashTable.Rows(0)("State") = ReceiptStatus.Normal Or CashTable.Rows(0)("State") = ReceiptStatus.Invoiced Then
                    For Each MRow As DataRow In MagneticCardTable.Rows
                        If MRow("CardData").ToString.Length > 0 Then
                            Dim MCardTable As New Core.SqlTable(ConnectionString, "MagneticCardTable", True, "*", "", "", True)
                            Dim MCardRow As DataRow = MCardTable.NewRow
                            MCardRow("CardData") = MRow("CardData")
                            MCardRow("Balance") = MRow("Amount")
                            MCardRow("SoldBy") = myUserRow("Name").ToString
                            MCardRow("LastUsedDateTime") = Now
                            MCardRow("CashID") = CashID
                            MCardTable.Rows.Add(MCardRow)
                            MCardTable.Save(False)

                            If LicenseInfo.IsAppPresent("PINCHOS") Then
                                Dim myDbName As String = GetDataFromConnectionString(ConnectionString, "Initial Catalog")
                                ' Failures of the PINCHOS call are reported, and the loop goes on
                                ' with the next card.
                                Try
                                    StatusbarInternetPanel(True)
                                    wsPinchos.InsertGiftcardData("00000000-0000-0000-0000-000000000000", myDbName, Date.Now, MRow("Amount"), CashID, ClientTable.Rows(0)("OrgNumber"), MRow("CardData"))
                                Catch ex As Exception
                                    ErrorHandler(ex, "SaveAfterPayment.InsertGiftcardData")
                                Finally
                                    StatusbarInternetPanel(False)
                                End Try
                            End If

                        End If
                    Next
                End If
            End If

            'Uppdatera CashTable med tablenote-data
            If LicenseInfo.IsAppPresent("TABLENOTE") Or LicenseInfo.IsAppPresent("PINCHOS") Then
                ' Work happens only when myCashIDBeforeSplit is set. Both SQL batches stay empty
                ' otherwise and nothing is sent.
                DebugLogg("SaveAfterPayment.UpdateTableNote")

                Dim SqlStr As String = ""
                Dim CashStr As String = ""

                If myCashIDBeforeSplit > 0 Then
                    ' This local CashTable shadows the form's CashTable and holds the order rows
                    ' of the receipt before the split. The Select below therefore finds the row
                    ' each item was split from.
                    Dim CashTable As New Core.SqlTable(ConnectionString, "CashRowsTable", True, "*", $"CashID={myCashIDBeforeSplit}", "", False)

                    For Each Row As DataRow In RowsTable.Rows
                        'Fixa tablenote-info - om artikeln är splittad
                        If Row("SplittedFromID") IsNot DBNull.Value Then
                            If Row("SplittedFromID") > 0 Then
                                ' A decimal comma in the table number becomes a dot so the value
                                ' reads as an SQL number.
                                SqlStr = $"UPDATE CashTable SET TableNumber={myTableNumberBeforeSplit.ToString.Replace(",", ".")} WHERE ID={Row("CashID")}" & vbNewLine

                                'Fixa tablenote-info - om artikeln redan har splittats och fullt ut
                                Dim SplittedFromRows() As DataRow = CashTable.Select($"ID={Row("SplittedFromID")}")
                                If SplittedFromRows.Length > 0 Then
                                    ' Example: if the source row had quantity 3 and this row also
                                    ' has 3, the source row is deleted; if this row has 1, the
                                    ' source row is updated to 2.
                                    If SplittedFromRows(0)("Quantity") = Row("Quantity") Then
                                        CashStr += $"DELETE FROM CashRowsTable WHERE ID={Row("SplittedFromID")}" & vbNewLine
                                    Else
                                        CashStr += $"UPDATE CashRowsTable SET Quantity={SplittedFromRows(0)("Quantity") - Row("Quantity"):#.} WHERE ID={Row("SplittedFromID")}" & vbNewLine
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If

                ' Both batches go to the database in one RunSqlQuery call, with the table number
                ' statement first.
                If SqlStr.Length > 0 Or CashStr.Length > 0 Then
                    RunSqlQuery(SqlStr & CashStr)
                    DebugLogg("SaveAfterPayment.UpdateTableNote.Done")
                End If
            End If

            'SPARA BETALNING FÖR ATT DEMONSTERA UTFÖRLIG RECEIPT -  ONLY IF DEMO!!!
            If IsDemo And bptiTerminal Is Nothing And myBaxiTerminal Is Nothing And myPayedCardAmount <> 0 Then
                ' Applies in demo mode with no terminal object. It fills the first card payment
                ' row of this receipt with fixed sample card data so a detailed card receipt can
                ' be printed.
                DebugLogg("SaveAfterPayment.UpdateDemoPayment")
                Dim payTable As New Core.SqlTable(ConnectionString, "CashPayTable", True, "*", $"CashID={CashID} AND Payway='Kort'", "", False)
                If payTable.Rows.Count > 0 Then
                    ' The demo RRN comes from the registry, with a default of 1, and is
                    ' zero-padded to twelve digits, so 7 gives 000000000007. It is increased only
                    ' after the row is saved, so each saved demo payment gets the next number.
                    Dim RRN As Integer = CInt(Core.Tools.GetRegistryValue("DemoCardRRN", 1, "Cash", "BelvoDex"))
                    payTable.Rows(0)("CardAcquirer") = "DEMOBANKEN"
                    payTable.Rows(0)("CardStoreNumber") = "12345678"
                    payTable.Rows(0)("CardTermId") = "12345678"
                    payTable.Rows(0)("CardCreatedDateTime") = DateTime.Now
                    ' A positive card amount is labelled as a purchase and a negative one as a
                    ' return.
                    payTable.Rows(0)("CardPurchaseType") = IIf(myPayedCardAmount > 0, "KÖP", "RETUR")
                    payTable.Rows(0)("CardAmount") = myPayedCardAmount
                    payTable.Rows(0)("CardVat") = CashTable.Rows(0)("VAT")
                    payTable.Rows(0)("CardTotal") = myPayedCardAmount
                    payTable.Rows(0)("CardMaskedNumber") = "**** **** **** 3536"
                    payTable.Rows(0)("CardType") = "VISA"
                    payTable.Rows(0)("CardPaymentInfo") = $"{111111111111}"
                    payTable.Rows(0)("CardRRN") = $"{RRN:000000000000}"
                    payTable.Rows(0)("CardAID") = ""
                    payTable.Rows(0)("CardTVR") = ""
                    payTable.Rows(0)("CardTSI") = ""

                    payTable.Save(False)
                    DebugLogg("SaveAfterPayment.UpdateDemoPayment.Done")
                    Core.Tools.SetRegistryValue("DemoCardRRN", RRN + 1, "Cash", "BelvoDex")
                End If
            End If

            'Spara till sparakvittot om programmet är installerat
            If mySparakvittotAccountNumber.Length > 0 And mySparakvittotReceiptNumber > 0 Then
                ' These sends start with Task.Run and are not awaited. SaveAfterPayment can return
                ' True before they finish, and their exceptions never reach this method's handler.
                Task.Run(Sub() SendSparakvittotThread())
            End If

            'Spara fakturor till Galsarix
            If LicenseInfo.IsAppPresent("GALSARIX") Then
                Task.Run(Sub() GalsarixSendReceipts())
            End If

            'Ta bort ordern i NAV
            If LicenseInfo.IsAppPresent("NAV2015") And deleteOldNavorder Then
                ' The order removals run synchronously, each gated by its licence key; the later
                ' two also need an order number to be present.
                NavRemoveOldOrder()
            End If

            If LicenseInfo.IsAppPresent("VISMAADMIN") Then
                If OrderNumber > 0 Then
                    VismaDeleteOrder()
                End If
            End If

            'Om VismaNet, Ta bort ordern i på fakturan
            If LicenseInfo.IsAppPresent("VISMANET") And CustomerOrderNumber.Length > 0 Then
                VismaNetDeleteOrder()
            End If

            DebugLogg("SaveAfterPayment.Done")
            Return True
        Catch ex As Exception
            ErrorHandler(ex, "SaveAfterPayment")
        Finally
            StatusbarDataPanel(False)
        End Try
    End Function

    ''' <summary>
    ''' Subtracts the sold quantities of receipt cashID from each article's InStock. It returns True
    ''' without touching stock when one of the licence checks below applies.
    ''' </summary>
    Private Function UpdateStock(cashID As Long) As Boolean
        Try
            If VismaTools.IsPresentForThisCompany() Then
                'Stock will be updated by SyncService
                Return True
            End If

            If LicenseInfo.IsAppPresent("VBS") Then
                'Stock will be updated by SyncService - VBS
                Return True
            End If

            If LicenseInfo.IsAppPresent("NAV2015") Then
                'Stock will be updated by SyncService
                Return True
            End If

            StatusbarDataPanel(True)
            DebugLogg("UpdateStock")

            ' Rows are read from the database, not from the form's RowsTable, so the receipt must
            ' already be saved. Rows without an ArticleID are skipped.
            Dim RowsTable As New Core.SqlTable(ConnectionString, "CashRowsTable", True, "*", $"CashID={cashID}", "", False)
            For Each row As DataRow In RowsTable.Rows
                If row("ArticleID") IsNot DBNull.Value Then
                    Dim Table As New Core.SqlTable(ConnectionString, "ArticlesTable", True, "*", $"ID={row("ArticleID")}", "", False)
                    If Table.Rows.Count > 0 Then
                        ' A null stock counts as 0. With InStock null and Quantity 2 the article
                        ' ends at -2, and a return row with Quantity -1 adds one back.
                        If Table.Rows(0)("InStock") Is DBNull.Value Then Table.Rows(0)("InStock") = 0
                        Table.Rows(0)("InStock") -= row("Quantity")
                        ' Each article is saved on its own. An exception partway leaves the
                        ' earlier articles changed, and the function returns False.
                        Table.Save(False)
                    End If
                End If
            Next
            DebugLogg("UpdateStock.Done")
            Return True
        Catch ex As Exception
            ErrorHandler(ex, "UpdateStock")
        Finally
            StatusbarDataPanel(False)
        End Try
    End Function
    ''' <summary>
    ''' For each CashTable row with State=0, builds four VAT strings from its order rows and asks
    ''' the back-office web service for a control code. The code is stored only where the receipt
    ''' had none. An exception is logged and ends the whole loop.
    ''' </summary>
    Private Function UpdatePosPlusOnServer()
        Try
            Dim TestStart As DateTime = Date.Now
            Dim table As New Core.SqlTable(ConnectionString, "CashTable", True, "*", "State=0", "", False)
            For Each receiptRow As DataRow In table.Rows
                Dim rowsTable As New Core.SqlTable(ConnectionString, "CashRowsTable", True, "*", $"CashID={receiptRow("ID")}", "", False)

                Dim Moms1 As String = "25,00;0,00"
                Dim Moms2 As String = "12,00;0,00"
                Dim Moms3 As String = "6,00;0,00"
                Dim Moms4 As String = "0,00;0,00"

                Dim VatAddProcent(3) As String
                Dim VatSumAmount(3) As Decimal
                Dim i As Integer = 0
                ' VAT rates are packed into four slots in VatTable order, counting only rates that
                ' occur on the receipt. The rate is the first matching row's VatAddProcent times
                ' 100, and the amount is the sum of Vat over the matching rows.
                For Each VatRow As DataRow In VatTable.Rows
                    Dim TempVat() As DataRow = rowsTable.Select("VatID=" & VatRow("ID").ToString)
                    If TempVat.Length > 0 Then
                        VatAddProcent(i) = Format(TempVat(0)("VatAddProcent") * 100, "#0.00")
                        For a As Integer = 0 To TempVat.Length - 1
                            VatSumAmount(i) += TempVat(a)("Vat")
                        Next
                        i = i + 1
                    End If
                Next

                ' Negative VAT sums are sent as 0.
                If VatSumAmount(0) < 0 Then VatSumAmount(0) = 0
                If VatSumAmount(1) < 0 Then VatSumAmount(1) = 0
                If VatSumAmount(2) < 0 Then VatSumAmount(2) = 0
                If VatSumAmount(3) < 0 Then VatSumAmount(3) = 0

                ' Each used slot becomes "rate;amount", and unused slots keep the defaults above.
                ' The rate is already a string, so the format spec leaves it as it is. Rows at
                ' 0.25 with Vat 20 and 5 give "25,00;25,00" when the current culture writes
                ' decimal commas.
                If VatAddProcent(0) IsNot Nothing Then Moms1 = String.Format("{0:#0.00};{1:#0.00}", VatAddProcent(0), VatSumAmount(0))
                If VatAddProcent(1) IsNot Nothing Then Moms2 = String.Format("{0:#0.00};{1:#0.00}", VatAddProcent(1), VatSumAmount(1))
                If VatAddProcent(2) IsNot Nothing Then Moms3 = String.Format("{0:#0.00};{1:#0.00}", VatAddProcent(2), VatSumAmount(2))
                If VatAddProcent(3) IsNot Nothing Then Moms4 = String.Format("{0:#0.00};{1:#0.00}", VatAddProcent(3), VatSumAmount(3))
                ' A null code becomes "", so it can be passed as a string and the length check
                ' below works.
                If receiptRow("ControlBoxCode") Is DBNull.Value Then receiptRow("ControlBoxCode") = ""
                BackOfficeWebService.Timeout = 60000
                Dim myCode As String = BackOfficeWebService.PosPlusUpdateControlCode(WebServiceAuthGuid, ClientTable.Rows(0)("OrgNumber").Replace("-", ""), receiptRow("CashierID"), receiptRow("Number"), receiptRow("Total"),
                                                                                     Moms1, Moms2, Moms3, Moms4, receiptRow("CreatedDateTime"), receiptRow("ControlBoxCode"))
                ' The returned code is kept only when the receipt had none, and table.Save writes
                ' the change back.
                If receiptRow("ControlBoxCode").ToString.Length = 0 Then
                    receiptRow("ControlBoxCode") = myCode
                    table.Save(False)
                End If
            Next
            Dim TestEnd As DateTime = Date.Now
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try

    End Function

    ''' <summary>
    ''' Gets a control code for the current receipt and stores it in CashTable; with copy set it
    ''' goes to ControlBoxCodeCopy instead. Returns True when a code is stored, when the unit type
    ''' is 5, or for a proforma. Otherwise it reports the missing unit and returns False, and an
    ''' exception also yields False.
    ''' </summary>
    Private Function GetReceiptData(Optional copy As Boolean = False, Optional proforma As Boolean = False) As Boolean
        Core.Tools.WriteConsole("")

        Try
            DebugLogg("ControlUnit.GetReceiptData")

            ' Demo forces unit type 5. Otherwise the type comes from the registry with a default
            ' of 0, which matches no case below and so ends in the error branch unless proforma is
            ' set.
            If IsDemo Then
                myControlUnitType = 5
                ClientOrgNumberTextBox.Text = "555555-5555"
            Else
                myControlUnitType = Core.Tools.GetRegistryValue("Type", 0, "ControlUnit", "BelvoDex")
            End If

            'ControlUnit check
            If myCleanCashLastControlCode.Length > 0 Then Return True

            ' Reaching here means no code is held yet. A held code returns True above without
            ' contacting the unit or writing to CashTable.
            Select Case myControlUnitType
                Case 1, 5
                    Dim CashBoxCode As String = ""
                    Dim start As DateTime = Date.Now

                    If myControlUnitType = 5 Then
                        StatusbarInternetPanel(True)

                        ' The server fetch runs on a background task and is not awaited.
                        ' CashBoxCode therefore stays empty and the check below clears
                        ' myCleanCashLastControlCode, while the write further down still runs
                        ' because the type is 5.
                        Task.Run(Sub() GetControlCodesServerThread())

                        Logg("Hämtat kontrollkod från servern.", "BelvoDex")
                    Else
                        Dim Moms1 As String = "25,00;0,00"
                        Dim Moms2 As String = "12,00;0,00"
                        Dim Moms3 As String = "6,00;0,00"
                        Dim Moms4 As String = "0,00;0,00"

                        Dim VatAddProcent(3) As String
                        Dim VatSumAmount(3) As Decimal
                        Dim i As Integer = 0
                        ' Uses the same four-slot VAT packing as UpdatePosPlusOnServer, here over
                        ' the form's RowsTable for the open receipt.
                        For Each VatRow As DataRow In VatTable.Rows
                            Dim TempVat() As DataRow = RowsTable.Select("VatID=" & VatRow("ID").ToString)
                            If TempVat.Length > 0 Then
                                VatAddProcent(i) = Format(TempVat(0)("VatAddProcent") * 100, "#0.00")
                                For a As Integer = 0 To TempVat.Length - 1
                                    VatSumAmount(i) += TempVat(a)("Vat")
                                Next
                                i = i + 1
                            End If
                        Next

                        If VatSumAmount(0) < 0 Then VatSumAmount(0) = 0
                        If VatSumAmount(1) < 0 Then VatSumAmount(1) = 0
                        If VatSumAmount(2) < 0 Then VatSumAmount(2) = 0
                        If VatSumAmount(3) < 0 Then VatSumAmount(3) = 0

                        If VatAddProcent(0) IsNot Nothing Then Moms1 = String.Format("{0:#0.00};{1:#0.00}", VatAddProcent(0), VatSumAmount(0))
                        If VatAddProcent(1) IsNot Nothing Then Moms2 = String.Format("{0:#0.00};{1:#0.00}", VatAddProcent(1), VatSumAmount(1))
                        If VatAddProcent(2) IsNot Nothing Then Moms3 = String.Format("{0:#0.00};{1:#0.00}", VatAddProcent(2), VatSumAmount(2))
                        If VatAddProcent(3) IsNot Nothing Then Moms4 = String.Format("{0:#0.00};{1:#0.00}", VatAddProcent(3), VatSumAmount(3))

                        ' The unit object is created once on myControlUnitPort and reused from
                        ' Globals on later calls.
                        If Globals.PosPlusUnit Is Nothing Then
                            Globals.PosPlusUnit = New PosPlus(myControlUnitPort)
                        End If

                        CashBoxCode = Globals.PosPlusUnit.GetControlCode(ClientOrgNumberTextBox.Text.Replace("-", ""), CStr(CashierIDUltraNumericEditor.Value), CLng(CashTable.Rows(0)("Number")), CDec(CashTable.Rows(0)("Total")), Moms1, Moms2, Moms3, Moms4, copy, proforma)

                        Dim Slut As TimeSpan = Date.Now - start
                        Logg("Hämtat kontrollkod från kontrollenheten.", "BelvoDex")
                    End If

                    myCleanCashUnitID = myControlUnitUserControl.ControlUnitIDLinkLabel.Text
                    DebugLogg($"PosPlus {CashBoxCode}")
                    ' A code counts only if it is non-empty and free of the "#ERROR#" marker;
                    ' anything else leaves the held code empty.
                    If CashBoxCode.Length > 0 And Not CashBoxCode.Contains("#ERROR#") Then
                        myCleanCashLastControlCode = CashBoxCode
                    Else
                        myCleanCashLastControlCode = ""
                    End If

                Case 2 'CleanCash
                    myControlUnitPort = Core.Tools.GetRegistryValue("ComPort", "", "ControlUnit", "BelvoDex")

                    ControlUnit_CleanCash_GetReceiptData(copy, proforma)

                Case 3

                Case 4
                    ' The port or address is read from the registry on every call. This type
                    ' always asks as a normal receipt and ignores copy and proforma.
                    myControlUnitPort = Core.Tools.GetRegistryValue("CleanCashServerAddress", "", "ControlUnit", "BelvoDex")

                    ControlUnit_CleanCash_GetReceiptData(False, False)
            End Select


            'ControlUnit.Clean saved values
            myCleanCashLastControlCode = myCleanCashLastControlCode.Replace("'", "")

            ' Quotes are removed because the code is embedded in a quoted SQL literal. The code is
            ' stored before returning (not on RunSqlQuery's thread): the receipt printed next reads it.
            If myCleanCashLastControlCode.Length > 0 Or myControlUnitType = 5 Then
                If copy Then
                    Call New Core.SQLData(ConnectionString).RunQuery($"UPDATE CashTable SET ControlBoxCodeCopy='{myCleanCashLastControlCode}' WHERE ID={CashID}", False, True, 0)
                Else
                    Call New Core.SQLData(ConnectionString).RunQuery($"UPDATE CashTable SET ControlBoxID='{myControlUnitUserControl.ControlUnitIDLinkLabel.Text.Replace("'", "''")}', ControlBoxCode='{myCleanCashLastControlCode}' WHERE ID={CashID}", False, True, 0)
                End If

                Return True
            ElseIf proforma Then
                ' A proforma without a code only records the unit ID, through RunSqlQuery.
                RunSqlQuery($"UPDATE CashTable SET ControlBoxID='{myControlUnitUserControl.ControlUnitIDLinkLabel.Text.Replace("'", "''")}' WHERE ID={CashID}")
                Return True
            Else
                DebugLogg("GetCleanCash.Error")

                ' On this error path, a copy, a proforma or a present card terminal object keeps
                ' the receipt. Otherwise the receipt is cancelled and a new one started before
                ' returning False.
                ControlUnit_SetError("Kan inte hämta kontrollkod. ")

                StartFlashFileTabInRed()
                NoCCUnitMessage()
                If copy Then
                ElseIf proforma Then
                ElseIf BamboraTerminal IsNot Nothing Then
                Else
                    CancelReceipt(0)
                    NewReceipt(True)
                End If
                Return False
            End If

        Catch ex As Exception
            ErrorHandler(ex, "GetReceiptData")
        Finally
            StatusbarInternetPanel(False)
        End Try
    End Function
    ''' <summary>
    ''' Cancels the open receipt. The optional device objects are told to undo first, then the
    ''' receipt is saved as Cancelled, marked in the database and replaced by a new one. An id of 0
    ''' or less means the current CashID.
    ''' </summary>
    Private Sub CancelReceipt(Optional id As Long = 0)
        Try
            If CashGuard IsNot Nothing Then CashGuardRegretAll()

            If BamboraTerminal IsNot Nothing Then
                BamboraTerminal.CancelTransaction()
            End If

            ' Member card numbers are cleared before the save, so the cancelled receipt is stored
            ' without them.
            For Each row As DataRow In RowsTable.Rows
                row("MemberCardNumber") = ""
            Next
            SaveReceipt(ReceiptStatus.Cancelled)

            If id <= 0 And CashID > 0 Then id = CashID

            'TA BORT FAKTURAn UR DATABASEN
            Dim sdata As New Core.SQLData(ConnectionString)
            ' CancelReceiptSql is filled with the receipt ID and 1 as its two placeholders.
            RunSqlQuery(String.Format(CancelReceiptSql, id, 1))


            'FIXA BORTTAGGNING AV REKLAMATIONS-ARTIKLAR
            RunSqlQuery($"UPDATE CashRowsTable SET IncludeInStatitics=0, SyncDateTime='2011-01-01', State=2 WHERE CashID={id}")

            If myBaxiTerminal IsNot Nothing Then
                CancelBaxi()
            End If

            ' NewReceipt is reached only if every step above succeeded; an exception skips it
            ' after logging.
            NewReceipt(True)

        Catch ex As Exception
            ErrorHandler(ex, "CancelReceipt")
        End Try
    End Sub

    ''' <summary>
    ''' Sets ArticleGroupsTable to Nothing, reloads the article and identifier tables, then calls
    ''' GetArticleGroupRow(0). Errors are logged and not rethrown.
    ''' </summary>
    Private Sub RefreshArticles()
        Try
            ArticleGroupsTable = Nothing
            GetArticlesTable()
            GetArticleIdentifierTable()

            Dim artclgrprw As DataRow = GetArticleGroupRow(0)

            DebugLogg("Uppdaterar artiklar")
        Catch ex As Exception
            ErrorHandler(ex, "Mainform.RefreshArticlesUI")
        End Try
    End Sub

End Class
