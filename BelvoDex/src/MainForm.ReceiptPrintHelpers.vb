' These helpers draw the payment part of a receipt onto a Pos.StarReceiptDocument, total and
' discount receipt rows, check the receipt printer before printing, find a printer's driver
' through WMI, and load an old receipt's rows as a refund. The drawing methods share one pattern:
' draw at doc.PosTop, then move PosTop down by SpaceBetweenRows, so the caller must pass a
' document whose PosTop is the next free row. The Bambora slip and the price/total column choosers
' read row 0 of PrintCashTable, so that table must hold the receipt being printed before they are
' called. The two card methods catch an OutOfPageException raised as an error, start a new page,
' set PosTop to 0 and retry the same statement; other errors skip to the next statement.
Imports BBS.BAXI
Imports BelvoDex.Core

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IBaxiEvents
    Implements Plugins.IPluginHost

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Prints the card terminal's slip from row 0 of PrintCashTable. The SlipInfo JSON is read as a
    ''' Bambora.Core.PurchaseTransaction after three text rewrites: Item1 and Item2 become m_Item1
    ''' and m_Item2, and a null EntryOption becomes "K". The slip text is then cleaned of escape
    ''' codes and drawn one line per row.
    ''' </summary>
    Private Sub ReceiptPaidWithBambora(doc As Pos.StarReceiptDocument, extraText As String)
        ' On any error, control goes to L0. A page overflow retries the failing statement on a new
        ' page, and every other error continues with the next statement, so one bad row does not
        ' stop the rest of the slip.
        On Error GoTo L0

        With doc

            If Not PrintCashTable.Rows(0)("SlipInfo") Is DBNull.Value Then

                ' Only a value that starts with "{" is parsed as JSON, and any other SlipInfo
                ' value prints nothing here.
                If PrintCashTable.Rows(0)("SlipInfo").ToString.StartsWith("{") Then

                    Dim jsonFormatter As New System.Runtime.Serialization.Json.DataContractJsonSerializer(GetType(Bambora.Core.PurchaseTransaction))
                    Dim binaryData As Byte() = System.Text.Encoding.UTF8.GetBytes(PrintCashTable.Rows(0)("SlipInfo").ToString.Replace("Item1", "m_Item1").Replace("Item2", "m_Item2").Replace("EntryOption"":null", "EntryOption"":""K"""))
                    Dim stream = New System.IO.MemoryStream(binaryData)
                    Dim ser = CType(jsonFormatter.ReadObject(stream), Bambora.Core.PurchaseTransaction)

                    If ser Is Nothing Then
                        Return
                    End If

                    .PosTop += .SpaceBetweenRows

                    ' A non-empty extraText is printed instead of the customer receipt text held
                    ' in the transaction.
                    Dim slipText As String = IIf(extraText.Length = 0, ser.ReceiptCustomer, extraText)
                    ' Escape codes are ESC followed by one character. Some are removed, some
                    ' become a quote mark that the Replace below then removes, and ESC B becomes a
                    ' space. ESC R and ESC q_ become the literal markers "ChrW(27)R" and
                    ' "ChrW(27)q_", which the loop reads as bold and separator rows. For example,
                    ' ESC @ followed by TOTAL ends up as plain "TOTAL".
                    slipText = slipText.Replace(ChrW(27) & "!", "")
                    slipText = slipText.Replace(ChrW(27) & "P", "")
                    slipText = slipText.Replace(ChrW(27) & "&", "")
                    slipText = slipText.Replace(ChrW(27) & "@", """")
                    slipText = slipText.Replace(ChrW(27) & "A", """")
                    slipText = slipText.Replace(ChrW(27) & "B", " ")
                    slipText = slipText.Replace(ChrW(27) & "R", "ChrW(27)R")
                    slipText = slipText.Replace(ChrW(27) & "'", """")
                    slipText = slipText.Replace(ChrW(27) & "$", """")
                    slipText = slipText.Replace(ChrW(27) & "q_", "ChrW(27)q_")
                    slipText = slipText.Replace("""", "")
                    slipText = slipText.Replace("BAM ", "")
                    ' Everything before the first "TERMINAL" is dropped. If the text has no
                    ' TERMINAL, IndexOf gives -1 and Substring raises an error, and Resume Next
                    ' keeps the untrimmed text.
                    slipText = slipText.Substring(slipText.IndexOf("TERMINAL"))

                    ' Rows are split on line feed only.
                    Dim rows As String() = slipText.Split(ChrW(10))

                    For Each txt In rows

                        ' Rows that contain DATE: are left out of the printed slip.
                        If txt.Contains("DATE:") Then
                            Continue For
                        End If

                        ' For a separator marker, the marker text itself is not printed. Two row
                        ' gaps are added, then a thin line is drawn across the page width.
                        If txt.Contains("ChrW(27)q_") Then
                            .PosTop += .SpaceBetweenRows * 2
                            .DrawLine(0, .PosTop, .PageWith, 0, 0.2, True)
                        Else

                            If txt.Contains("ChrW(27)R") Then

                                .DrawText(txt.Replace("ChrW(27)R", "").TrimStart(), 0, .PosTop, FontStyle.Bold, False, False, True, "Black")

                            Else

                                ' Rows longer than 40 characters go through DrawTextMulti across
                                ' the page width instead of a single DrawText.
                                If txt.Length > 40 Then

                                    .DrawTextMulti(txt.TrimStart(), 0, .PosTop, .PageWith, FontStyle.Regular, False, False, True, "Black", 8)

                                Else

                                    ' A row holding PSN is split in two. The text before PSN is
                                    ' drawn at x 0, and the text from PSN onward is drawn at x
                                    ' PageWith with the fifth flag set. For "CARD 1234 PSN 01",
                                    ' IndexOf gives 10, so the left part is Substring(0, 9) =
                                    ' "CARD 1234" and the right part is "PSN 01".
                                    If txt.Contains("PSN") Then
                                        Dim textBeforePsn = txt.Substring(0, txt.IndexOf("PSN") - 1)
                                        Dim textFromPsn = txt.Substring(txt.IndexOf("PSN"))
                                        .DrawText(textBeforePsn.Trim(), 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                                        .DrawText(textFromPsn.Trim(), .PageWith, .PosTop, FontStyle.Regular, True, False, True, "Black")
                                    Else
                                        .DrawText(txt.TrimStart(), 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                                    End If

                                End If

                            End If

                        End If
                        ' Every row advances PosTop once, including separator rows, which already
                        ' advanced twice above.
                        .PosTop += .SpaceBetweenRows
                    Next

                End If

            End If

        End With

        Exit Sub

L0:
        ' A page overflow is detected by the error text. The code starts a new page, moves to its
        ' top, and Resume runs the failed draw again there.
        If Err.Description.Contains("OutOfPageException") Then
            doc.PrintDocument.NewPage()
            doc.PosTop = 0
            Resume
        End If

        Resume Next

    End Sub

    ''' <summary>
    ''' Print the card name and card number from the customers card used for payment.
    ''' </summary>
    ''' <param name="doc">The current receipt document</param>
    Private Sub ReceiptPaidWithCreditcard(doc As Pos.StarReceiptDocument, myRow As DataRow, extraText As String)
        On Error GoTo L0

        With doc

            ' Each field below is printed only when it is not DBNull. Most fields also need a
            ' non-empty string.
            If Not myRow.Item("CardAcquirer") Is DBNull.Value Then

                If myRow.Item("CardAcquirer").ToString.Length > 0 Then

                    .DrawText(String.Format("{0}", myRow.Item("CardAcquirer")), 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .PosTop += .SpaceBetweenRows

                End If

            End If

            If Not myRow.Item("CardVerificationMethod") Is DBNull.Value Then

                ' Code 2 prints "Personlig kod" only when a BamboraTerminal object exists, while
                ' code 0 prints it in every case. Other codes print nothing.
                If myRow.Item("CardVerificationMethod") = 2 And BamboraTerminal IsNot Nothing Then
                    .DrawText("Personlig kod", 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .PosTop += .SpaceBetweenRows
                ElseIf myRow.Item("CardVerificationMethod") = 0 Then
                    .DrawText("Personlig kod", 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .PosTop += .SpaceBetweenRows
                End If

            End If

            If Not myRow.Item("CardMaskedNumber") Is DBNull.Value Then

                ' When extraText contains KUNDENS, only the last four characters are printed,
                ' after a fixed mask, so "123456******7890" prints as "**** **** **** 7890". In
                ' every other case the stored masked number is printed as it is.
                If extraText.Contains("KUNDENS") Then
                    Dim s As String = myRow.Item("CardMaskedNumber").ToString
                    ' A value shorter than four characters makes Substring fail, and the handler
                    ' then skips this draw.
                    .DrawText("**** **** **** " & s.Substring(s.Length - 4).Trim(), 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .PosTop += .SpaceBetweenRows
                Else
                    .DrawText(myRow.Item("CardMaskedNumber"), 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .PosTop += .SpaceBetweenRows
                End If

            End If

            If Not myRow.Item("CardType") Is DBNull.Value Then

                .DrawText(myRow.Item("CardType"), 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                .PosTop += .SpaceBetweenRows

            End If

            If Not myRow.Item("CardPaymentInfo") Is DBNull.Value Then

                If myRow.Item("CardPaymentInfo").ToString.Length > 0 Then
                    ' CardPaymentInfo is split on carriage returns. The Replace calls below remove
                    ' any CR or LF left in a part.
                    Dim txtList = myRow.Item("CardPaymentInfo").ToString.Split(ChrW(13))

                    For Each txt In txtList
                        If txt.Contains("Tillg. offline:") Then

                            ' The "Tillg. offline:" row is drawn as a label at x 0 with its value
                            ' at x 18, and SEK is turned into " kr". For example, "Tillg. offline:
                            ' 500 SEK" prints the value "500  kr".
                            .DrawText("Tillg.offline:", 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                            .DrawText(txt.Replace(vbCrLf, "").Replace(ChrW(13), "").Replace(ChrW(10), "").Replace("Tillg. offline:", "").Replace("SEK", " kr").Trim(), 18, .PosTop, FontStyle.Regular, False, False, True, "Black")
                            .PosTop += .SpaceBetweenRows

                        Else

                            ' Blank parts are skipped without moving PosTop, so they add no empty
                            ' rows.
                            If txt.Trim.Length > 0 Then
                                .DrawText(txt.Replace(vbCrLf, "").Replace(ChrW(13), "").Replace(ChrW(10), ""), 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                                .PosTop += .SpaceBetweenRows
                            End If

                        End If
                    Next

                End If

            End If

            If Not myRow.Item("CardStoreNumber") Is DBNull.Value Then
                If myRow.Item("CardStoreNumber").ToString.Length > 0 Then
                    ' Label and value pairs from here on put the label at x 0 and the value at x
                    ' 18.
                    .DrawText("Butiksnr:", 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .DrawText(myRow.Item("CardStoreNumber"), 18, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .PosTop += .SpaceBetweenRows
                End If
            End If

            If Not myRow.Item("CardTermId") Is DBNull.Value Then
                If myRow.Item("CardTermId").ToString.Length > 0 Then
                    .DrawText("Termid:", 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .DrawText(myRow.Item("CardTermId"), 18, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .PosTop += .SpaceBetweenRows
                End If
            End If

            If Not myRow.Item("CardTransactionId") Is DBNull.Value Then
                If myRow.Item("CardTransactionId").ToString.Length > 0 Then
                    .DrawText("Ref.nr:", 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .DrawText(myRow.Item("CardTransactionId"), 18, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .PosTop += .SpaceBetweenRows
                End If
            End If

            ' CardRRN is also printed under "Ref.nr:", so a row with both a transaction id and an
            ' RRN shows two Ref.nr lines. This check and the ones below trim the value first, so
            ' text made only of spaces is skipped.
            If Not myRow.Item("CardRRN") Is DBNull.Value Then
                If myRow.Item("CardRRN").ToString.Trim.Length > 0 Then
                    .DrawText("Ref.nr:", 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .DrawText(myRow.Item("CardRRN"), 18, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .PosTop += .SpaceBetweenRows
                End If
            End If

            If Not myRow.Item("CardAID") Is DBNull.Value Then
                If myRow.Item("CardAID").ToString.Trim.Length > 0 Then
                    .DrawText("AID:", 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .DrawText(myRow.Item("CardAID"), 18, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .PosTop += .SpaceBetweenRows
                End If
            End If

            If Not myRow.Item("CardTVR") Is DBNull.Value Then
                If myRow.Item("CardTVR").ToString.Trim.Length > 0 Then
                    .DrawText("TVR:", 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .DrawText(myRow.Item("CardTVR"), 18, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .PosTop += .SpaceBetweenRows
                End If
            End If

            If Not myRow.Item("CardTSI") Is DBNull.Value Then

                If myRow.Item("CardTSI").ToString.Trim.Length > 0 Then
                    .DrawText("TSI:", 0, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .DrawText(myRow.Item("CardTSI"), 18, .PosTop, FontStyle.Regular, False, False, True, "Black")
                    .PosTop += .SpaceBetweenRows
                End If
            End If

        End With

        Exit Sub

L0:
        If Err.Description.Contains("OutOfPageException") Then
            doc.PrintDocument.NewPage()
            doc.PosTop = 0
            Resume
        End If

        Resume Next

    End Sub

    ''' <summary>
    ''' Adds the refund signature block, which has a different layout for each copy. When extraText
    ''' contains BUTIKENS EXEMPLAR, it prints "returned by" with customer name and phone lines, and
    ''' otherwise the card-credit approval with cashier signature and name lines. Each signature
    ''' field leaves four rows of space, draws a line, and puts its caption one unit below that
    ''' line.
    ''' </summary>
    Private Sub ReceiptRefundText(doc As Pos.StarReceiptDocument, extraText As String)
        On Error GoTo L0

        With doc

            If extraText.Contains("BUTIKENS EXEMPLAR") Then

                .DrawText("Retur lämnad av", 0, .PosTop, FontStyle.Bold, False, False, True, "Black")
                .PosTop += .SpaceBetweenRows * 4
                .DrawLine(0, .PosTop, .PageWith, 0, 0.2, True)
                .DrawText("Kundens namn", 0, .PosTop + 1, FontStyle.Regular, False, False, True, "Black")
                .PosTop += .SpaceBetweenRows * 4
                .DrawLine(0, .PosTop, .PageWith, 0, 0.2, True)
                .DrawText("Kundens telefon", 0, .PosTop + 1, FontStyle.Regular, False, False, True, "Black")
                .PosTop += .SpaceBetweenRows * 2

            Else

                .DrawText("Retur mottagen", 0, .PosTop, FontStyle.Bold, False, False, True, "Black")
                .PosTop += .SpaceBetweenRows
                .DrawText("Godkännes för kreditering av kort", 0, .PosTop, FontStyle.Bold, False, False, True, "Black")
                .PosTop += .SpaceBetweenRows * 4
                .DrawLine(0, .PosTop, .PageWith, 0, 0.2, True)
                .DrawText("Kassörens namnteckning", 0, .PosTop + 1, FontStyle.Regular, False, False, True, "Black")
                .PosTop += .SpaceBetweenRows * 4
                .DrawLine(0, .PosTop, .PageWith, 0, 0.2, True)
                .DrawText("Kassörens namn", 0, .PosTop + 1, FontStyle.Regular, False, False, True, "Black")
                .PosTop += .SpaceBetweenRows * 2

            End If

        End With


        Exit Sub

L0:
        ' Every error, including a page overflow, only moves on to the next statement, because
        ' this handler has no new-page branch.
        Resume Next

    End Sub

    ''' <summary>
    ''' Sums Quantity * PriceInclVat over all rows, so rows 2 × 10 and 1 × 5.5 give 25.5. DBNull
    ''' cells are written back into the table as 0 before the multiply. The function has no declared
    ''' type and returns Nothing after an error has been reported.
    ''' </summary>
    Private Function GetRowsTotalAmount(table As DataTable)
        Tools.WriteConsole("")
        Try
            Dim total As Decimal = 0
            Dim row As DataRow
            For Each row In table.Rows
                If row("Quantity") Is DBNull.Value Then row("Quantity") = 0
                If row("PriceInclVat") Is DBNull.Value Then row("PriceInclVat") = 0
                total = total + row("Quantity") * row("PriceInclVat")
            Next row
            Return total
        Catch ex As Exception
            ErrorHandler(ex, "GetRowsTotalAmount")
        End Try
    End Function

    ''' <summary>
    ''' A row adds (Quantity * PriceInclVat) - TotalInclVat only if its Discount is non-zero and all
    ''' three values are present. For example, 3 × 20 with a total of 54 adds 6. Unlike the total
    ''' above, this leaves DBNull cells unchanged.
    ''' </summary>
    Private Function GetRowsDiscountAmount(table As DataTable)
        Tools.WriteConsole("")
        Try
            Dim total As Decimal = 0
            Dim row As DataRow
            For Each row In table.Rows
                If Not row("Discount") Is DBNull.Value Then
                    If row("Discount") <> 0 Then
                        If Not row("Quantity") Is DBNull.Value Then
                            If Not row("PriceInclVat") Is DBNull.Value Then
                                If Not row("TotalInclVat") Is DBNull.Value Then
                                    total = total + (row("Quantity") * row("PriceInclVat")) - row("TotalInclVat")
                                End If
                            End If
                        End If
                    End If
                End If
            Next row
            Return total
        Catch ex As Exception
            ' Errors here are reported under the name GetDiscountAmount.
            ErrorHandler(ex, "GetDiscountAmount")
        End Try
    End Function

    ''' <summary>
    ''' Returns True without asking the printer when receipt printing or the pre-print check is
    ''' switched off.
    ''' </summary>
    Private Function ReceiptPrinterStatus() As Boolean
        Tools.WriteConsole("")
        Try
            DebugLogg("ReceiptPrinterStatus")

            If Not ReceiptPrinterCheckBox.Checked Then Return True
            If Not ReceiptPrinterCheckBeforePrintCheckBox.Checked Then Return True

            Dim printer As New Pos.StarTSP100(ReceiptPrinterComboBox.Text, "")

            ' Only Ok returns True. The three known fault states show a message to the user, and
            ' any other status falls through to False with no message. After an exception the
            ' function returns False, the Boolean default.
            Select Case CType(printer.GetStatus(), Pos.StarTSP100.Status)

                Case Pos.StarTSP100.Status.Ok
                    Return True
                Case Pos.StarTSP100.Status.Empty
                    MsgBox("Skrivaren " & ReceiptPrinterComboBox.Text & " har slut på papper", MsgBoxStyle.Information, "Kontroll")
                Case Pos.StarTSP100.Status.LowerdoorIsOpen
                    MsgBox("Skrivaren " & ReceiptPrinterComboBox.Text & " har luckan öppen", MsgBoxStyle.Information, "Kontroll")
                Case Pos.StarTSP100.Status.PrinterIsOffline
                    MsgBox("Skrivaren " & ReceiptPrinterComboBox.Text & " är offline!", MsgBoxStyle.Information, "Kontroll")
            End Select
            DebugLogg("ReceiptPrinterStatus.Done")
            Return False
        Catch ex As Exception
            ErrorHandler(ex, "ReceiptPrinterStatus")
        End Try
    End Function

    Private Function PrintPriceColumn() As String
        Tools.WriteConsole("")
        ' When row 0's currency differs from myCurrency, the currency-converted columns are used.
        ' PrintTotalColumn below makes the same choice for totals.
        Return IIf(Not (PrintCashTable.Rows(0)("Currency") = myCurrency), "CurrencyPrice", "PriceInclVat")
    End Function

    Private Function PrintTotalColumn() As String
        Tools.WriteConsole("")
        Return IIf(Not (PrintCashTable.Rows(0)("Currency") = myCurrency), "CurrencyTotal", "TotalInclVat")
    End Function

    ''' <summary>
    ''' Looks up the printer's driver name by querying all Win32_Printer instances through WMI. An
    ''' empty name returns "" without a query, and no match or a failure also returns "".
    ''' </summary>
    Private Function GetPrintDriverName(printerName As String) As String
        Try

            If printerName.Length = 0 Then Return ""

            Dim result As String = ""
            Using searcher As New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_Printer")
            Using results As System.Management.ManagementObjectCollection = searcher.Get()

            For Each queryObj As System.Management.ManagementObject In results
                ' The console dumps run only with a debugger attached and do not change the
                ' result.
                If System.Diagnostics.Debugger.IsAttached Then
                    Console.WriteLine("-----------------------------------")
                    Console.WriteLine("Win32_Printer instance")
                    Console.WriteLine("-----------------------------------")
                End If

                If queryObj("CapabilityDescriptions") Is Nothing Then
                    If System.Diagnostics.Debugger.IsAttached Then
                        Console.WriteLine("CapabilityDescriptions: {0}", queryObj("CapabilityDescriptions"))
                    End If
                Else
                    Dim arrCapabilityDescriptions As [String]() = DirectCast(queryObj("CapabilityDescriptions"), [String]())
                    For Each arrValue As [String] In arrCapabilityDescriptions
                        If System.Diagnostics.Debugger.IsAttached Then
                            Console.WriteLine("CapabilityDescriptions: {0}", arrValue)
                        End If
                    Next
                End If

                If System.Diagnostics.Debugger.IsAttached Then
                    Console.WriteLine("Caption: {0}", queryObj("Caption"))
                    Console.WriteLine("Comment: {0}", queryObj("Comment"))
                    Console.WriteLine("Default: {0}", queryObj("Default"))
                    Console.WriteLine("Description: {0}", queryObj("Description"))
                    Console.WriteLine("DriverName: {0}", queryObj("DriverName"))
                    Console.WriteLine("Name: {0}", queryObj("Name"))
                    Console.WriteLine("PortName: {0}", queryObj("PortName"))
                End If

                ' The loop does not stop at a match, so if several printers share the caption, the
                ' last one's driver wins.
                If queryObj("Caption") = printerName Then
                    result = queryObj("DriverName")
                End If
                ' Each WMI object is disposed once it has been read. The Using blocks dispose the
                ' searcher and the collection.
                queryObj.Dispose()
            Next
            End Using
            End Using

            Return result
        Catch err As System.Management.ManagementException
            ErrorHandler(err, "")
            Return ""
        Catch ex As Exception
            ErrorHandler(ex, "")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Starts a new receipt in refund state and copies every row of the old receipt whose CashID is
    ''' id into RowsTable, with quantities negated. The totals are then recalculated and the last
    ''' row is selected. The Finally block always clears the status-bar busy flag and updates the
    ''' buttons, even after an error.
    ''' </summary>
    Private Sub RefundOldReceipt(id As Long)

        Try
            NewReceipt(True)
            myIsInRefundState = True
            StatusbarDataPanel(True)

            Dim rows As New SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0}", id), "", False)

            Dim r As DataRow
            Dim oldRow As DataRow
            For Each oldRow In rows.Rows

                r = RowsTable.NewRow

                For Each c As DataColumn In rows.Columns
                    ' Columns are copied by caption. Any column named id, in any letter case, is
                    ' not copied.
                    If c.Caption.ToLower() <> "id" Then
                        r(c.Caption) = oldRow(c.Caption)
                    End If
                Next

                r("State") = 3

                ' Negating Quantity turns each sold row into a returned one, so 2 becomes -2.
                r("Quantity") = r("Quantity") * -1

                ' The three count columns are negated only when the WWATCH2 app is licensed.
                If LicenseInfo.IsAppPresent("WWATCH2") Then
                    r("RegularCount") = r("RegularCount") * -1
                    r("CampainCount") = r("CampainCount") * -1
                    r("FreeCount") = r("FreeCount") * -1
                End If

                RowsTable.Rows.Add(r)
            Next

            ' Both grids are refreshed, and the external display's grids too when that form
            ' exists, so the copied rows appear before the totals are recalculated.
            ReceiptControl.UltraGrid1.Refresh()
            ReceiptControl.UltraGrid2.Refresh()
            If myExternalDisplayForm IsNot Nothing Then
                With Me.myExternalDisplayReceiptControl
                    .UltraGrid1.Refresh()
                    .UltraGrid2.Refresh()
                End With
            End If
            Me.CalcAllRows()
            Me.SumTotalsAndRecalcPayedAmount(True)
            Me.ReceiptControl.UltraGrid1.Rows(Me.ReceiptControl.UltraGrid1.Rows.Count - 1).Activate()
            Me.ReceiptControl.UltraGrid1.Rows(Me.ReceiptControl.UltraGrid1.Rows.Count - 1).Selected = True

        Catch ex As Exception
            ErrorHandler(ex, "Mainform.RefundOldReceipt")
        Finally
            StatusbarDataPanel(False)
            SetButtonState()
        End Try

    End Sub


End Class
