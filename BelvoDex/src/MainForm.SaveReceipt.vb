Imports System.Data.SqlClient
Imports System.Threading
Imports BelvoDex.Core

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores the receipt on screen with the given state: its CashTable row (inserted the first
    ''' time, when CashID is still 0, and updated after that), its rows through SaveRows and the
    ''' payments not stored yet, all under CashID. A normal or invoiced receipt gets the next
    ''' receipt number, and cash paid above the total is stored as a negative row of change, so
    ''' the payment rows add up to the receipt's total. Returns False when there is nothing to
    ''' store or the save fails.
    ''' </summary>
    Private Function SaveReceipt(status As ReceiptStatus) As Boolean
        Tools.WriteConsole("")
        Try
            DebugLogg(String.Format("SaveReceipt {0} ID={1}", status.ToString, CashID))
            StatusbarDataPanel(True)

            ' CashTable.Rows(0) is read as the receipt header further down, so a missing table or
            ' an empty table returns False here instead of throwing.
            If CashTable Is Nothing OrElse CashTable.Rows.Count = 0 Then Return False
            ' An empty receipt never stored leaves nothing to record.
            If status = ReceiptStatus.Cancelled And CashID <= 0 And RowsTable.Rows.Count = 0 Then Return False

            ' The total and VAT sum every row that is not deleted and whose State is not 2;
            ' printing skips State 2 rows the same way. For rows of 100.00 and 50.50 plus a State
            ' 2 row of 20.00, the total is 150.50.
            Dim total As Decimal = 0
            Dim vat As Decimal = 0
            For Each row As DataRow In RowsTable.Rows
                If row.RowState <> DataRowState.Deleted Then
                    If IsDBNull(row("State")) OrElse row("State") <> 2 Then
                        If Not IsDBNull(row("TotalInclVat")) Then total += row("TotalInclVat")
                        If Not IsDBNull(row("Vat")) Then vat += row("Vat")
                    End If
                End If
            Next
            ' Rounding to two decimals away from zero happens before any round-off, so 10.125
            ' becomes 10.13.
            total = Math.Round(total, 2, MidpointRounding.AwayFromZero)
            Dim roundOff As Decimal = 0
            ' Round-off is applied when rounding is turned on or a cash handler is present.
            ' roundOff is the gap between RoundOffAmount's result and the total. If
            ' RoundOffAmount(150.40) returned 150, roundOff would be -0.40 and the stored total
            ' 150. The same figure goes into the RoundOff column and is printed as its own line.
            If myRoundTotalAmount Or CashGuard IsNot Nothing Then
                roundOff = RoundOffAmount(total) - total
                total += roundOff
            End If
            myReceiptRoundOff = roundOff

            ' ReCalcPayedAmount runs before the myPayed… fields are read. It runs again after a
            ' change row is added, so the amounts written to the cash row are read after the last
            ' payment change.
            ReCalcPayedAmount("SEK")
            Dim paid As Decimal = 0
            ' paid takes in every payment row that is not deleted, negative rows included.
            For Each row As DataRow In PayTable.Rows
                If row.RowState <> DataRowState.Deleted AndAlso Not IsDBNull(row("Amount")) Then paid += row("Amount")
            Next
            ' Cash above the total goes back to the customer: 200 in cash on a total of 150
            ' stores a row of -50.
            Dim change As Decimal = 0
            ' Change applies only to normal or invoiced sales with a non-negative total that are
            ' overpaid and include some cash, and it is capped at the cash paid. With a total of
            ' 150, card 100 and cash 100, the change is 50. With card 180 and cash 20, the
            ' overpayment is 50 but only 20 is handed back.
            If (status = ReceiptStatus.Normal Or status = ReceiptStatus.Invoiced) And total >= 0 And paid > total And myPayedCashAmount > 0 Then
                change = Math.Min(paid - total, myPayedCashAmount)
                ' The change is stored as a negative CashRefund payment. ReceiptPrint recognises
                ' exactly that combination and labels the row as money back to the customer.
                SetPayedAmount(PayType.CashRefund, Translate("ReceiptBackToCustomer"), -change, myCurrency)
                ReCalcPayedAmount("SEK")
            End If
            ' The cash handler keeps the receipt's cash and pays the change back; a receipt it can't settle is not stored.
            If status = ReceiptStatus.Normal AndAlso CashGuard IsNot Nothing AndAlso CashGuardAmount > 0 AndAlso Not CashGuardAmountDue() Then Return False

            ' The header row carries the state as an integer and a separate Cancelled flag. A
            ' receipt counts as a refund when its total is negative or the form is in refund mode.
            Dim cashRow As DataRow = CashTable.Rows(0)
            cashRow("State") = CInt(status)
            cashRow("Cancelled") = (status = ReceiptStatus.Cancelled)
            cashRow("Refund") = (total < 0 Or myIsInRefundState)
            ' A number is given only once, to normal or invoiced receipts whose Number is null or
            ' 0. Saving again keeps the same number, and other states leave the number as it is.
            If (status = ReceiptStatus.Normal Or status = ReceiptStatus.Invoiced) And (IsDBNull(cashRow("Number")) OrElse cashRow("Number") = 0) Then
                cashRow("Number") = GetNextNumberFromTable("CashTable", "Number")
            End If
            cashRow("CashierID") = CashierIDUltraNumericEditor.Value
            ' The total here already includes the round-off, so the round-off lands in the value
            ' excluding VAT. With a total of 150 and VAT of 30, the stored value is 120.
            cashRow("ValueExclVAT") = total - vat
            cashRow("VAT") = vat
            cashRow("RoundOff") = roundOff
            cashRow("Total") = total
            ' CashAmount is the sum of cash paid and the cash refund amount. The per-type amounts
            ' after it are copied one to one from the fields that ReCalcPayedAmount last left.
            cashRow("CashAmount") = myPayedCashAmount + myPayedCashRefundAmount
            cashRow("CardAmount") = myPayedCardAmount
            cashRow("GiftCardAmount") = myPayedGiftCardAmount
            cashRow("InvoiceAmount") = myPayedInvoiceAmount
            cashRow("AutoGiroAmount") = myPayedAutoGiroAmount
            cashRow("CouponAmount") = myPayedCouponAmount
            cashRow("KlarnaAmount") = myPayedKlarnaAmount
            cashRow("SwishAmount") = myPayedSwishAmount
            cashRow("SveaEkonomiAmount") = myPayedSveaEkonomiAmount
            cashRow("TipAmount") = myPayedTip
            cashRow("CardCashBackAmount") = myPayedWithDrawalAmount
            ' The change is kept twice: as the negative payment row and as BackToCustomerAmount on
            ' the header.
            cashRow("BackToCustomerAmount") = change
            cashRow("TableNumber") = myTableNumber
            cashRow("TableState") = myTableState
            cashRow("TableCode") = myTableCode
            cashRow("CustomerID") = myCustomerID
            cashRow("CustomerNumber") = CustomerNumber
            cashRow("CustomerName") = CustomerName
            cashRow("CustomerReference") = CustomerReference
            cashRow("CustomerIdentification") = CustomerIdentification
            cashRow("MeetingId") = wwMeetingID
            cashRow("UserID") = myUserID
            cashRow("UserName") = UserName
            ' ModifiedDateTime is overwritten on every save, unlike the payments' CreatedDateTime.
            cashRow("ModifiedDateTime") = Date.Now
            ' The slip text is moved onto this receipt and then cleared, so it cannot be carried
            ' over to the next receipt. ReceiptPrint later reads it back from the SlipInfo column.
            If XentaSlipInfo.Length > 0 Then
                cashRow("SlipInfo") = XentaSlipInfo
                XentaSlipInfo = ""
            End If

            ' The row is stored first, so the rows and payments below get its ID.
            CashID = StoreReceiptRow("CashTable", cashRow, CashID, 0)

            ' SaveRows runs after the header has its ID. When it returns a summary, the header is
            ' written a second time. CashID is now set, so that write is an update that adds
            ' Quantity and DiscountAmount.
            Dim summary As ReceiptRowsSummaries = SaveRows()
            If summary IsNot Nothing Then
                cashRow("Quantity") = summary.Quantity
                cashRow("DiscountAmount") = summary.Discount
                StoreReceiptRow("CashTable", cashRow, CashID, 0)
            End If

            ' Unchanged payments that already have a CashID are skipped because they are stored.
            ' Deleted rows are skipped as well, so this loop never removes a stored payment.
            For Each payRow As DataRow In PayTable.Rows
                ' A payment not stored yet has no CashID; SetPayedAmount's and RemovePaymentRow's AcceptChanges
                ' leave such rows Unchanged when another payment is removed (a cash row of too little, say).
                Dim notStored As Boolean = payRow.RowState <> DataRowState.Deleted AndAlso IsDBNull(payRow("CashID"))
                If payRow.RowState = DataRowState.Added Or payRow.RowState = DataRowState.Modified Or notStored Then
                    ' CreatedDateTime and CreatedBy are filled only when empty, so a payment that
                    ' is saved again keeps its first values. MeetingId is overwritten each time.
                    If IsDBNull(payRow("CreatedDateTime")) Then payRow("CreatedDateTime") = Date.Now
                    If IsDBNull(payRow("CreatedBy")) Then payRow("CreatedBy") = myCreatedBy
                    payRow("MeetingId") = wwMeetingID
                    ' A new row's ID is only the table's own counter, never a stored ID.
                    StoreReceiptRow("CashPayTable", payRow, IIf(payRow.RowState = DataRowState.Added OrElse notStored OrElse IsDBNull(payRow("ID")), 0, payRow("ID")), CashID)
                End If
            Next

            ' Each StoreReceiptRow opens its own connection. If a later write fails, the writes
            ' made before it stay in the database even though False is returned.
            DebugLogg(String.Format("SaveReceipt.Done ID={0} Number={1}", CashID, cashRow("Number")))
            Return True
        Catch ex As Exception
            ' Any exception is passed to ErrorHandler and reported as False; nothing is rethrown
            ' to the caller.
            ErrorHandler(ex, "SaveReceipt")
            Return False
        Finally
            ' The status panel is switched off on every path, including the early Return False
            ' exits inside the Try.
            StatusbarDataPanel(False)
        End Try
    End Function

    ''' <summary>
    ''' Writes one in-memory row to its table: updates the stored row with the given ID, or inserts
    ''' a new one when the ID is 0 or not found. Columns the table lacks are skipped, and a cashID
    ''' above 0 is set on the stored row. The row gets the stored ID and counts as saved; the ID is
    ''' returned.
    ''' </summary>
    Private Function StoreReceiptRow(tableName As String, source As DataRow, id As Long, cashID As Long) As Long
        ' Every call opens and disposes its own connection, so separate calls share no
        ' transaction.
        Using connection As New SqlConnection(ConnectionString)
            connection.Open()
            Dim stored As New DataTable(tableName)
            ' id is sent as a parameter, while tableName goes into the SQL text as given. When id
            ' is 0 or matches nothing, stored has no rows, and that decides between insert and
            ' update below.
            Using adapter As New SqlDataAdapter("SELECT * FROM " & tableName & " WHERE ID=@id", connection)
                adapter.SelectCommand.Parameters.AddWithValue("@id", id)
                adapter.Fill(stored)
            End Using
            Dim names As New List(Of String)
            Using command As New SqlCommand("", connection)
                ' The columns come from the database table: Fill builds them from the result
                ' schema even when no row matches. Columns only the in-memory row has are never
                ' written.
                For Each column As DataColumn In stored.Columns
                    ' ID is left to the database, both as the key of the update and as the
                    ' identity value on insert.
                    If column.ColumnName.ToLower = "id" Then Continue For
                    Dim value As Object = Nothing
                    ' A cashID above 0 overrides the source's own CashID column. The header is
                    ' stored with 0, so its columns all come from the source row.
                    If column.ColumnName.ToLower = "cashid" AndAlso cashID > 0 Then
                        value = cashID
                    ElseIf source.Table.Columns.Contains(column.ColumnName) Then
                        value = source(column.ColumnName)
                    ElseIf stored.Rows.Count > 0 Then
                        Continue For
                    Else
                        value = DBNull.Value
                    End If
                    names.Add(column.ColumnName)
                    ' Parameters are numbered in the same order as names, so the i + 1 in both
                    ' statements points back to them. For names Total and VAT, the update text is
                    ' "[Total]=@p1, [VAT]=@p2". A Nothing value becomes DBNull.
                    command.Parameters.AddWithValue("@p" & names.Count, If(value, DBNull.Value))
                Next
                If stored.Rows.Count > 0 Then
                    command.CommandText = String.Format("UPDATE {0} SET {1} WHERE ID=@id", tableName, String.Join(", ", names.Select(Function(name, i) String.Format("[{0}]=@p{1}", name, i + 1))))
                    command.Parameters.AddWithValue("@id", id)
                    command.ExecuteNonQuery()
                Else
                    ' The insert and SELECT @@IDENTITY run as one batch, so ExecuteScalar returns
                    ' the identity value the insert created.
                    command.CommandText = String.Format("INSERT INTO {0} ({1}) VALUES ({2}); SELECT @@IDENTITY", tableName, String.Join(", ", names.Select(Function(name) "[" & name & "]")), String.Join(", ", names.Select(Function(name, i) "@p" & (i + 1))))
                    id = CLng(command.ExecuteScalar)
                End If
            End Using
        End Using

        ' The stored ID is written back into the in-memory row, with ReadOnly lifted and then
        ' restored, so later saves update that row instead of inserting it again.
        Dim idColumn As DataColumn = source.Table.Columns("ID")
        If idColumn IsNot Nothing Then
            Dim wasReadOnly As Boolean = idColumn.ReadOnly
            idColumn.ReadOnly = False
            ' Another new row holding this number as its counter value moves below zero.
            For Each other As DataRow In source.Table.Select("ID=" & id)
                ' Another new row carrying the same counter value gets an ID below every ID in the
                ' table. With stored id 7 and a table minimum of -3, it gets Math.Min(-1, -3) - 1
                ' = -4. With a minimum of 1, it gets -2.
                If other IsNot source Then other("ID") = Math.Min(-1, CLng(source.Table.Compute("MIN(ID)", ""))) - 1
            Next
            source("ID") = id
            idColumn.ReadOnly = wasReadOnly
        End If
        If cashID > 0 AndAlso source.Table.Columns.Contains("CashID") Then source("CashID") = cashID
        ' AcceptChanges leaves the row Unchanged. With its CashID set, SaveReceipt's payment loop
        ' no longer treats it as not stored.
        source.AcceptChanges()
        Return id
    End Function

    ''' <summary>
    ''' Draws the stored receipt id (CashID when id is Nothing) into receipt: the shop's header,
    ''' the rows with sum, discount and round-off, the payments (negative change as money back),
    ''' the VAT table, card details, refund text, the customer's signature line, the control code
    ''' and the footer, each part as the flags ask. The drawing shows in the receipt's picture box;
    ''' with printToPrinter it is printed on printerName, else on the chosen receipt printer.
    ''' </summary>
    Private Sub ReceiptPrint(ByVal receipt As Pos.StarReceiptDocument, ByVal id As Object, ByVal printHeader As Boolean, ByVal printRows As Boolean, ByVal printFooter As Boolean, ByVal printToPrinter As Boolean, ByVal copyPrint As Boolean, ByVal controlSlip As Boolean, ByVal isRefund As Boolean, ByVal printCardInfo As Boolean, ByVal noCode As Boolean, ByVal extraText As String, ByVal customerSignForInvoice As Boolean, ByVal printerName As String)
        Tools.WriteConsole("")
        Try
            DebugLogg("ReceiptPrint")
            ' An id that is Nothing or DBNull falls back to the receipt on screen.
            Dim receiptID As Long = CashID
            If id IsNot Nothing AndAlso Not IsDBNull(id) Then receiptID = CLng(id)
            ' A null extraText becomes empty, so the Length checks and helper calls below never
            ' meet Nothing.
            If extraText Is Nothing Then extraText = ""

            ' The header, rows and payments are reloaded from the database into the form's
            ' PrintCash fields. The rows come in RowID order and the payments in ID order. With no
            ' header row, nothing is drawn or printed.
            PrintCashTable = GetReceiptPrintTable("SELECT * FROM CashTable WHERE ID=@id", receiptID)
            PrintCashRowsTable = GetReceiptPrintTable("SELECT * FROM CashRowsTable WHERE CashID=@id ORDER BY RowID", receiptID)
            PrintCashPayTable = GetReceiptPrintTable("SELECT * FROM CashPayTable WHERE CashID=@id ORDER BY ID", receiptID)
            If PrintCashTable.Rows.Count = 0 Then Return

            Dim cash As DataRow = PrintCashTable.Rows(0)
            ' Amounts are shown with the current thread culture's currency symbol, not one stored
            ' with the receipt.
            Dim currency As String = Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol
            myReceipt = receipt

            With receipt
                ' PosTop is the vertical drawing position; each drawn line moves it down by
                ' SpaceBetweenRows, twice that after headings.
                .PosTop = 0
                If printHeader Then
                    ' The header needs at least one row in ClientTable. A registry setting can
                    ' hide the shop name while the address lines are still drawn.
                    Dim dr As DataRow = ClientTable.Rows(0)
                    If Tools.GetRegistryValue("DontPrintNameOnReceipt", False, "Cash", "BelvoDex") = False Then
                        .FontSize = 12
                        .DrawText(dr("Name").ToString, 0, .PosTop, FontStyle.Bold, , , True, "Black")
                        .FontSize = 8
                        .PosTop += .SpaceBetweenRows * 2
                    End If
                    ' The comma appears only when both street and postal code are present, as in
                    ' "Street 1, 12345 City". Without a street, the line is just the code and
                    ' city.
                    .DrawText(dr("PostalAddress1").ToString & IIf(dr("PostalAddress1").ToString.Length > 0 And dr("PostalZipCode").ToString.Length > 0, ", ", "") & dr("PostalZipCode").ToString & " " & dr("PostalCity").ToString, 0, .PosTop, , , , True, "Black")
                    .PosTop += .SpaceBetweenRows
                    .DrawText(Translate("ReceiptPhone") & " " & dr("Phone").ToString, 0, .PosTop, , , , True, "Black")
                    .PosTop += .SpaceBetweenRows
                    .DrawText(Translate("ReceiptCorporateNumber") & " " & dr("OrgNumber").ToString, 0, .PosTop, , , , True, "Black")
                    .PosTop += .SpaceBetweenRows * 2
                    If ReceiptAdvertisingTextOnTopTextBox.Text.Length > 0 Then
                        .DrawTextMulti(ReceiptAdvertisingTextOnTopTextBox.Text, 0, .PosTop, .PageWith, FontStyle.Regular, , , True, "Black", 8)
                        .PosTop += .SpaceBetweenRows
                    End If
                End If

                ' Copies, control slips and the states a sale can end in get a banner.
                Dim banner As String = ""
                If controlSlip Then
                    banner = "KONTROLLREMSA"
                ElseIf copyPrint Then
                    banner = "K O P I A"
                End If
                ' The receipt's state is checked after the copy and control-slip flags, so a
                ' cancelled, corrected or registration receipt shows its state banner even on a
                ' copy.
                Select Case CInt(cash("State"))
                    Case ReceiptStatus.Cancelled
                        banner = Translate("ReceiptAborted")
                    Case ReceiptStatus.Corrected
                        banner = Translate("ReceiptCorrection")
                    Case ReceiptStatus.Registration
                        banner = "R E G I S T R E R I N G"
                End Select
                If banner.Length > 0 Then
                    .FontSize = 14
                    .DrawText(banner, 0, .PosTop, FontStyle.Bold, , , True, "Black")
                    .FontSize = 8
                    .PosTop += .SpaceBetweenRows * 2
                End If
                If extraText.Length > 0 Then
                    .DrawTextMulti(extraText, 0, .PosTop, .PageWith, FontStyle.Bold, , , True, "Black", 8)
                    .PosTop += .SpaceBetweenRows
                End If

                ' printRows controls the rows, sums, payments and VAT table all together.
                If printRows Then
                    For Each dr As DataRow In PrintCashRowsTable.Rows
                        ' Voided rows and rows without quantity are left out.
                        If IsDBNull(dr("Quantity")) Then Continue For
                        If Not IsDBNull(dr("State")) AndAlso dr("State") = 2 Then Continue For
                        ' A row with quantity and price both 0 is drawn as free text. Every other
                        ' row goes through DrawReceiptRow, using the columns that PrintPriceColumn
                        ' and PrintTotalColumn name, with a null discount read as 0.
                        If dr("Quantity") = 0 And dr("PriceInclVat") = 0 Then
                            ' A text line: quantity and price 0.
                            .DrawTextMulti(dr("Description").ToString, 0, .PosTop, .PageWith, FontStyle.Regular, , , True, "Black", 8)
                            .PosTop += .SpaceBetweenRows
                        Else
                            .DrawReceiptRow(dr("Quantity"), dr("Description").ToString, dr(PrintPriceColumn()), dr(PrintTotalColumn()), dr("Unit").ToString, IIf(IsDBNull(dr("Discount")), 0, dr("Discount")), Translate("ReceiptDiscountWith"))
                        End If
                    Next

                    .DrawText("- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -", 0, .PosTop, , , , True, "Black")
                    .PosTop += .SpaceBetweenRows

                    ' Sum and discount lines appear only when the rows carry a discount; otherwise
                    ' the total follows the separator directly.
                    Dim discountAmount As Decimal = GetRowsDiscountAmount(PrintCashRowsTable)
                    If discountAmount <> 0 Then
                        .DrawText(Translate("ReceiptSum"), 0, .PosTop, , , , True, "Black")
                        .DrawText(String.Format("{0:0.00}{1}", GetRowsTotalAmount(PrintCashRowsTable), currency), .PageWith, .PosTop, , True, , True, "Black")
                        .PosTop += .SpaceBetweenRows
                        .DrawText(Translate("ReceiptDiscount"), 0, .PosTop, , , , True, "Black")
                        .DrawText(String.Format("{0:0.00}{1}", discountAmount, currency), .PageWith, .PosTop, , True, , True, "Black")
                        .PosTop += .SpaceBetweenRows
                    End If
                    ' The round-off line shows the RoundOff that SaveReceipt stored and is left
                    ' out when it is null or 0.
                    If Not IsDBNull(cash("RoundOff")) AndAlso cash("RoundOff") <> 0 Then
                        .DrawText("Öresavrundning", 0, .PosTop, , , , True, "Black")
                        .DrawText(String.Format("{0:0.00}{1}", cash("RoundOff"), currency), .PageWith, .PosTop, , True, , True, "Black")
                        .PosTop += .SpaceBetweenRows
                    End If

                    .FontSize = 12
                    .DrawText(Translate("ReceiptTotally"), 0, .PosTop, FontStyle.Bold, , , True, "Black")
                    .DrawText(String.Format("{0:0.00}{1}", cash("Total"), currency), .PageWith + 1, .PosTop, FontStyle.Bold, True, , True, "Black")
                    .PosTop += .SpaceBetweenRows * 2
                    .FontSize = 8

                    ' Payment text is trimmed and stripped of line breaks so each payment fits one
                    ' line. A negative CashRefund row, the change that SaveReceipt stores, is
                    ' printed with the money-back label.
                    For Each payRow As DataRow In PrintCashPayTable.Rows
                        If IsDBNull(payRow("Amount")) Then Continue For
                        Dim payText As String = payRow("Payway").ToString.Trim.Replace(vbCr, "").Replace(vbLf, "")
                        If payRow("Amount") < 0 And payRow("PayType") = PayType.CashRefund Then payText = Translate("ReceiptBackToCustomerLabel")
                        .DrawText(payText, 0, .PosTop, , , , True, "Black")
                        .DrawText(String.Format("{0:0.00}{1}", payRow("Amount"), currency), .PageWith, .PosTop, , True, , True, "Black")
                        .PosTop += .SpaceBetweenRows
                    Next
                    .PosTop += .SpaceBetweenRows

                    ' The VAT table's columns sit at fractions of the page width. With a width of
                    ' 280, net ends near 122, VAT near 200 and gross at 280.
                    .DrawText(String.Format("{0}%", Translate("ReceiptVat")), 0, .PosTop, , , , True, "Black")
                    .DrawText(Translate("ReceiptNet"), .PageWith / 2.3, .PosTop, , True, , True, "Black")
                    .DrawText(Translate("ReceiptVat"), .PageWith / 1.4, .PosTop, , True, , True, "Black")
                    .DrawText(Translate("ReceiptGross"), .PageWith, .PosTop, , True, , True, "Black")
                    .PosTop += .SpaceBetweenRows
                    GetVatRow(1)
                    ' Rows are grouped by VatID and rates without rows are skipped. Only rows with
                    ' a null Quantity are left out of these sums. Two rows with gross 100 and 25
                    ' and VAT 20 and 5 print net 100.00, VAT 25.00 and gross 125.00.
                    For Each vatRow As DataRow In VatTable.Rows
                        Dim vatRows As DataRow() = PrintCashRowsTable.Select("VatID=" & vatRow("ID").ToString)
                        If vatRows.Length = 0 Then Continue For
                        Dim vat As Decimal = 0
                        Dim gross As Decimal = 0
                        For Each r As DataRow In vatRows
                            If Not IsDBNull(r("Quantity")) Then
                                If Not IsDBNull(r("Vat")) Then vat += r("Vat")
                                If Not IsDBNull(r("TotalInclVat")) Then gross += r("TotalInclVat")
                            End If
                        Next
                        .DrawText(vatRow("AddProcent").ToString, 0, .PosTop, , , , True, "Black")
                        .DrawText(String.Format("{0:0.00}{1}", gross - vat, currency), .PageWith / 2.3, .PosTop, , True, , True, "Black")
                        .DrawText(String.Format("{0:0.00}{1}", vat, currency), .PageWith / 1.4, .PosTop, , True, , True, "Black")
                        .DrawText(String.Format("{0:0.00}{1}", gross, currency), .PageWith, .PosTop, , True, , True, "Black")
                        .PosTop += .SpaceBetweenRows
                    Next
                End If

                ' Each card payment gets its own details block. A SlipInfo starting with "{" adds
                ' the second card-details block; a null SlipInfo gives an empty string here and
                ' adds nothing.
                If printCardInfo Then
                    For Each payRow As DataRow In PrintCashPayTable.Rows
                        If Not IsDBNull(payRow("PayType")) AndAlso payRow("PayType") = PayType.Card Then
                            .PosTop += .SpaceBetweenRows
                            ReceiptPaidWithCreditcard(receipt, payRow, extraText)
                        End If
                    Next
                    If cash("SlipInfo").ToString.StartsWith("{") Then ReceiptPaidWithBambora(receipt, extraText)
                End If

                If isRefund Then
                    .PosTop += .SpaceBetweenRows
                    ReceiptRefundText(receipt, extraText)
                End If

                If customerSignForInvoice Then
                    .PosTop += .SpaceBetweenRows * 4
                    .DrawLine(0, .PosTop, .PageWith, 0, 0.5, True)
                    .DrawText("Kundens underskrift", 0, .PosTop + 1, , , , True, "Black")
                    .PosTop += .SpaceBetweenRows * 2
                End If

                ' A copy shows ControlBoxCodeCopy when that column has text, and otherwise the
                ' code of the first print.
                If Not noCode Then
                    .PosTop += .SpaceBetweenRows
                    .DrawText("Kontrollenhet: " & cash("ControlBoxID").ToString, 0, .PosTop, , , , True, "Black")
                    .PosTop += .SpaceBetweenRows
                    .DrawTextMulti("Kontrollkod: " & IIf(copyPrint And cash("ControlBoxCodeCopy").ToString.Length > 0, cash("ControlBoxCodeCopy").ToString, cash("ControlBoxCode").ToString), 0, .PosTop, .PageWith, FontStyle.Regular, , , True, "Black", 8)
                    .PosTop += .SpaceBetweenRows
                End If

                If printFooter Then
                    .PosTop += .SpaceBetweenRows
                    If ReceiptAdvertisingTextOnBottomTextBox.Text.Length > 0 Then
                        .DrawTextMulti(ReceiptAdvertisingTextOnBottomTextBox.Text, 0, .PosTop, .PageWith, FontStyle.Regular, , , True, "Black", 8)
                        .PosTop += .SpaceBetweenRows
                    End If
                    .DrawText(String.Format("{0}: ", Translate("ReceiptDateTime")), 0, .PosTop, , , , True, "Black")
                    ' d and t print the creation time as the culture's short date and short time.
                    .DrawText(String.Format("{0:d} {0:t}", cash("CreatedDateTime")), 20, .PosTop, , , , True, "Black")
                    .PosTop += .SpaceBetweenRows
                    .DrawText("Kvittonr: ", 0, .PosTop, , , , True, "Black")
                    .DrawText(cash("Number").ToString, 20, .PosTop, , , , True, "Black")
                    .PosTop += .SpaceBetweenRows
                    .DrawText("Kassa: ", 0, .PosTop, , , , True, "Black")
                    .DrawText(cash("CashierID").ToString, 20, .PosTop, , , , True, "Black")
                    .PosTop += .SpaceBetweenRows
                    .DrawText("Säljare: ", 0, .PosTop, , , , True, "Black")
                    .DrawText(cash("UserName").ToString, 20, .PosTop, , , , True, "Black")
                    .PosTop += .SpaceBetweenRows
                    If cash("CustomerName").ToString.Length > 0 Then
                        .DrawText("Kund: ", 0, .PosTop, , , , True, "Black")
                        .DrawText(String.Format("{0} {1}", cash("CustomerNumber"), cash("CustomerName")), 20, .PosTop, , , , True, "Black")
                        .PosTop += .SpaceBetweenRows
                    End If
                    .PosTop += .SpaceBetweenRows
                    .FontSize = 7
                    .DrawText(Translate("Print_WeUseBelvoDex"), 0, .PosTop, , , , True, "Black")
                    .FontSize = 8
                End If

                ' PaperSize takes hundredths of an inch, so 283 is about 72 mm wide. A failure to
                ' set it is ignored and printing goes on.
                If printToPrinter Then
                    Try
                        .PrintDocument.PrintControlDialog.PrinterSettings.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("72 mm x kvittens", 283, 1182200)
                    Catch ex As Exception
                    End Try
                    ' An explicit printerName comes first. Otherwise the combo box choice is used
                    ' only when its check box is ticked and an entry past index 0 is selected; in
                    ' any other case the document's current printer stays.
                    If Not String.IsNullOrEmpty(printerName) Then
                        .PrintDocument.Document.PrinterSettings.PrinterName = printerName
                    ElseIf ReceiptPrinterCheckBox.Checked And ReceiptPrinterComboBox.SelectedIndex > 0 Then
                        .PrintDocument.Document.PrinterSettings.PrinterName = ReceiptPrinterComboBox.Text
                    End If
                    .PrintDocument.Print(1)
                End If
            End With
        Catch ex As Pos.Printing.OutOfPageException
            ErrorHandler(ex, "ReceiptPrint.OutOfPage")
        Catch ex As Exception
            ErrorHandler(ex, "ReceiptPrint")
        End Try
    End Sub

    ''' <summary>Reads the rows sql selects for one receipt, its ID given as @id.</summary>
    Private Function GetReceiptPrintTable(sql As String, id As Long) As DataTable
        ' Fill opens and closes the connection itself. sql must use @id, and the table is empty
        ' when nothing matches.
        Dim table As New DataTable
        Using connection As New SqlConnection(ConnectionString)
            Using adapter As New SqlDataAdapter(sql, connection)
                adapter.SelectCommand.Parameters.AddWithValue("@id", id)
                adapter.Fill(table)
            End Using
        End Using
        Return table
    End Function

End Class
