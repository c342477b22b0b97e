' Builds two renderings of one completed sale for a 72 mm receipt printer. It draws from a sale
' header row, its item rows and its payment rows, plus client, settings and VAT-rate tables loaded
' in the constructor. Create first makes a fixed-size PictureBox and lays the receipt out on it
' through a StarReceiptDocument, then lays it out again as a Pos.PrintDocument. Both layouts
' follow the same order: client header, top advertising text, items, totals and payments, date and
' receipt numbers, a per-rate VAT summary, bottom advertising text and a closing line.
' CropReceiptImage can then trim the unused white bottom of the rendered picture.
Imports BelvoDex.Core
Imports BelvoDex.Pos


Public Class Visma_eAccounting_Receipt

    ' Private Fields
    Private ConnectionString As String = ""
    ''' <summary>
    ''' Sale header row; supplies Total, DiscountAmount, RoundOff, CreatedDateTime, Number,
    ''' ControlBoxID, CashierID, UserName and CreatedBy.
    ''' </summary>
    Private PrintCashRow As DataRow = Nothing
    ''' <summary>
    ''' Item rows of the sale; rows whose Quantity is DBNull are skipped both when listing items and
    ''' when summing VAT.
    ''' </summary>
    Private PrintCashRowsTable As DataTable = Nothing
    ''' <summary>
    ''' Payment rows of the sale; each may carry an amount, a payment way and optional card details.
    ''' </summary>
    Private PrintCashPayTable As DataTable = Nothing

    ''' <summary>
    ''' Only the first row of this table and of SettingsTable is ever read, so both must hold at
    ''' least one row before Create is called.
    ''' </summary>
    Private ClientTable As SqlTable = Nothing
    Private SettingsTable As SqlTable = Nothing
    ''' <summary>
    ''' Each row is one VAT rate; its ID is matched against the VatID column of the item rows to
    ''' build the VAT summary.
    ''' </summary>
    Private VatTable As SqlTable = Nothing

    ' Constructor
    Public Sub New(conString As String, cashRow As DataRow, rowsTable As DataTable, payTable As DataTable)

        ' Fill Private Fields
        ConnectionString = conString
        ' The three sale tables are stored as given and read later by Create, so they must stay
        ' unchanged until rendering is done.
        PrintCashRow = cashRow
        PrintCashRowsTable = rowsTable
        PrintCashPayTable = payTable

        ' Prepare Tables
        ClientTable = New SqlTable(ConnectionString, "ClientTable", True)
        SettingsTable = New SqlTable(ConnectionString, "SettingsTable", True)
        VatTable = New SqlTable(ConnectionString, "VatTable", True)

    End Sub

    ' Public Methods
    Public Function Create() As ReceiptInfo
        ' Any failure while building either layout is passed on to the caller; per-row drawing
        ' errors are caught inside the layout methods.
        Try

            Dim Info As New ReceiptInfo

            ' Picture
            With Info
                ' The picture gets a fixed 310 x 3807 size before anything is drawn on it;
                ' CropReceiptImage can later cut off the white space left below the footer.
                .Picture = New PictureBox
                With .Picture
                    .Height = 3807
                    .Width = 310
                End With
                ' The picture must exist before this call because the StarReceiptDocument is built
                ' around it and draws onto it.
                .ReceiptPrintDocument = CreateReceiptPrintDocumentOnPicture(.Picture)
            End With

            ' Print Document
            With Info
                ' The paper layout is built independently of the picture, from the same sale and
                ' lookup data.
                .PrintDocument = CreateReceiptPrintDocument()
            End With

            Return Info

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ' Private Methods
    Private Function CreateReceiptPrintDocument() As PrintDocument
        Try
            ' Create PrintDocument
            Dim Document As New Pos.PrintDocument("Arial", 10, FontStyle.Regular, "Black", 0.0F)
            With Document
                ' A failure to set the paper size does not stop the layout; the debugger break
                ' only has an effect when a debugger is attached.
                Try
                    ' Set Receipt Paper Size
                    .PrintControlDialog.PrinterSettings.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("72 mm x kvittens", 72 * 100 / 25.4, 297 * 100 / 0.254)
                Catch ex As Exception
                    System.Diagnostics.Debugger.Break()
                End Try
                .SetMargins(2, 0, 0, 0)
                ' The right-aligned price, total and VAT columns below are all placed relative to
                ' this width.
                .PageWidth = 68
                .FontName = SettingsTable.Rows(0)("ReceiptLogoFontName")
                .FontSize = SettingsTable.Rows(0)("ReceiptLogoFontSize")

                ' Print Cash Header
                .DrawText(ClientTable.Rows(0)("Name").ToString, 0, .LastEndPos)
                .FontName = "Arial"
                .FontSize = 8
                .LastEndPos += 5
                ' The comma between address and zip code is added only when both are non-empty;
                ' for example, an empty address with zip 12345 prints "12345 " plus the city.
                .DrawText(ClientTable.Rows(0)("PostalAddress1").ToString & IIf(ClientTable.Rows(0)("PostalAddress1").ToString.Length > 0 And ClientTable.Rows(0)("PostalZipCode").ToString.Length > 0, ", ", "") & ClientTable.Rows(0)("PostalZipCode").ToString & " " & ClientTable.Rows(0)("PostalCity").ToString, 0, .LastEndPos)
                .DrawText("Telefon: " & ClientTable.Rows(0)("Phone").ToString, 0, .LastEndPos)
                .DrawText("Org.nr: " & ClientTable.Rows(0)("OrgNumber"), 0, .LastEndPos)
                .LastEndPos += 5

                ' Print Header
                .DrawTextMulti(SettingsTable.Rows(0)("CashReceiptAdvertisingTextOnTop"), 0, .LastEndPos, 0, 0, "", FontStyle.Regular, , , , False, False)

                ' Print Cash Rows
                For Each Row As DataRow In PrintCashRowsTable.Rows
                    ' Rows without a quantity are not printed, but the loop still adds the 0.5 gap
                    ' at the bottom for them.
                    If Not Row("Quantity") Is DBNull.Value Then
                        Dim Description As String = Row("Description")
                        Try
                            ' A row with zero quantity and zero price acts as a free-text line:
                            ' the description gets the full width and no amount is printed.
                            If (Row("Quantity") = 0) And (Row("PriceInclVat") = 0) Then
                                .DrawTextMulti(Description, 0, .LastEndPos, .PageWidth, 0, "", FontStyle.Regular, , , , False, False)
                                .LastEndPos += 0.5
                            Else
                                ' The description is narrowed by 10 so the right-aligned line
                                ' amount, Quantity * PriceInclVat, fits on the same line at the
                                ' page edge.
                                .DrawTextMulti(Description, 0, .LastEndPos, .PageWidth - 10, 0, "", FontStyle.Regular, , , , False, False)
                                .DrawText(String.Format("{0:0.00}", Row("PriceInclVat") * Row("Quantity")), .PageWidth, .LastStartPos, , , , , True)
                                .LastEndPos += 0.5
                                ' The quantity-times-price detail line appears only when the
                                ' quantity is not exactly 1.
                                If Row("Quantity") <> 1 Then
                                    Dim quantityText As String = Row("Quantity").ToString
                                    ' Keeps only the text after a comma decimal separator, so the
                                    ' number of shown decimals follows the quantity itself. For
                                    ' example, "2,500" becomes "500".
                                    If quantityText.IndexOf(",") > 0 Then quantityText = quantityText.Substring(quantityText.IndexOf(",") + 1)
                                    Dim significantDecimals As String = ""
                                    ' Scans from the right for the last non-zero digit and drops
                                    ' trailing zeros. For example, "500" gives "5", so Case 1
                                    ' prints the quantity as 2.5.
                                    For charIndex As Integer = quantityText.Length - 1 To 0 Step -1
                                        If quantityText.Substring(charIndex, 1) <> "0" Then
                                            significantDecimals = quantityText.Substring(0, charIndex + 1)
                                            Exit For
                                        End If
                                    Next
                                    Select Case significantDecimals.Length
                                        Case 0
                                            .DrawText(String.Format("{0:0.} {1} * {2:0.00}", Row("Quantity"), Row("Unit"), Row("PriceInclVat")))
                                        Case 1
                                            .DrawText(String.Format("{0:0.0} {1} * {2:0.00}", Row("Quantity"), Row("Unit"), Row("PriceInclVat")))
                                        Case 2
                                            .DrawText(String.Format("{0:0.00} {1} * {2:0.00}", Row("Quantity"), Row("Unit"), Row("PriceInclVat")))
                                        Case 3
                                            .DrawText(String.Format("{0:0.000} {1} * {2:0.00}", Row("Quantity"), Row("Unit"), Row("PriceInclVat")))
                                        Case 4
                                            .DrawText(String.Format("{0:0.0000} {1} * {2:0.00}", Row("Quantity"), Row("Unit"), Row("PriceInclVat")))
                                        ' Five or more significant decimals fall back to two
                                        ' decimal places.
                                        Case Else
                                            .DrawText(String.Format("{0:0.00} {1} * {2:0.00}", Row("Quantity"), Row("Unit"), Row("PriceInclVat")))
                                    End Select
                                    .LastEndPos += 0.5
                                End If
                                If Row("Discount") <> 0 Then
                                    ' The discount amount is the undiscounted line total minus
                                    ' TotalInclVat. For example, 2 × 50.00 with TotalInclVat 90.00
                                    ' prints "rabatt med 10.00".
                                    .DrawText(String.Format("{0:0.00}% rabatt med {1:0.00}", Row("Discount"), (Row("Quantity") * Row("PriceInclVat")) - (Row("TotalInclVat"))))
                                    .LastEndPos += 0.5
                                End If
                            End If
                        Catch oope As Printing.OutOfPageException
                        Catch ex As Exception
                        End Try
                    End If
                    .LastEndPos += 0.5
                Next
                ' The whole totals and payments block is skipped when the sale total is zero.
                If PrintCashRow("Total") <> 0 Then
                    Try
                        .DrawText("- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -")
                        If PrintCashRow("DiscountAmount") <> 0 Then
                            .DrawText("Summa")
                            .DrawText(String.Format("{0:0.00}{1}", PrintCashRow("Total"), "kr"), .PageWidth, .LastStartPos, , , , , True)
                            .DrawText("Rabatt")
                            ' The discount is shown negated on normal sales and unchanged on
                            ' negative-total sales. For example, DiscountAmount 20 with Total 180
                            ' prints -20.00kr.
                            .DrawText(String.Format("{0:0.00}{1}", IIf(PrintCashRow("Total") < 0, PrintCashRow("DiscountAmount"), PrintCashRow("DiscountAmount") * -1), "kr"), .PageWidth, .LastStartPos, , , , , True)
                        End If
                        If PrintCashRow("RoundOff") <> 0 Then
                            .DrawText("Öresavrundning")
                            .DrawText(String.Format("{0:0.00}{1}", PrintCashRow("RoundOff"), "kr"), .PageWidth, .LastStartPos, , , , , True)
                        End If
                        ' The total line is drawn larger and bold, then the font goes back to 8
                        ' for the payment lines.
                        .FontSize = 12
                        .DrawText("Totalt", 0, .LastEndPos, , FontStyle.Bold, , , False)
                        .DrawText(String.Format("{0:0.00}{1}", PrintCashRow("Total"), "kr"), .PageWidth + 1, .LastStartPos, , FontStyle.Bold, , , True)
                        .FontSize = 8
                        .LastEndPos += 2
                        For Each PayRow As DataRow In PrintCashPayTable.Rows
                            ' Positive amounts are labelled as paid and others as returned; a
                            ' non-empty CardPurchaseType replaces this label below.
                            Dim PayString As String = IIf(PayRow("Amount") > 0, "Betalt", "Tillbaka")
                            If Not PayRow("CardPurchaseType") Is DBNull.Value Then
                                If PayRow("CardPurchaseType").ToString.Length > 0 Then
                                    PayString = PayRow("CardPurchaseType")
                                End If
                            End If
                            If Not PayRow("Amount") Is DBNull.Value Then
                                Dim CurrencyString As String = ""
                                ' Line breaks and surrounding spaces are removed from Payway, and
                                ' " SEK" is added only for card payments. For example, "Betalt
                                ' (Kort SEK)".
                                .DrawText(String.Format("{0} ({1}{2}{3})", PayString, PayRow("Payway").ToString.Trim.Replace(vbCrLf, "").Replace(vbLf, ""), IIf(PayRow("Payway") = "Kort", " SEK", ""), CurrencyString).TrimStart,)
                                ' CurrencyAmount is shown negated when Amount is negative but
                                ' CurrencyAmount is positive. The amount is bold when Amount is
                                ' negative.
                                .DrawText(String.Format("{0:0.00}{1}", IIf(PayRow("Amount") < 0 And PayRow("CurrencyAmount") > 0, PayRow("CurrencyAmount") * -1, PayRow("CurrencyAmount")), "kr"), .PageWidth, .LastStartPos, , IIf(PayRow("Amount") < 0, FontStyle.Bold, FontStyle.Regular), , , True)
                                .LastEndPos += 1
                            End If
                            ' Card details are printed only when present; transaction id and
                            ' acquirer also need non-empty text.
                            If Not PayRow("CardType") Is DBNull.Value Then
                                .DrawText(String.Format("Korttyp: {0}", PayRow("CardType")))
                            End If
                            If Not PayRow("CardMaskedNumber") Is DBNull.Value Then
                                .DrawText(String.Format("Kortnummer: {0}", PayRow("CardMaskedNumber")))
                                .LastEndPos += 0.5
                            End If
                            If Not PayRow("CardTransactionId") Is DBNull.Value Then
                                If PayRow("CardTransactionId").ToString.Length > 0 Then
                                    .DrawText(String.Format("Ref: {0}", PayRow("CardTransactionId")))
                                    .LastEndPos += 0.5
                                End If
                            End If
                            If Not PayRow("CardAcquirer") Is DBNull.Value Then
                                If PayRow("CardAcquirer").ToString.Length > 0 Then
                                    .DrawText(String.Format("Acquirer: {0}", PayRow("CardAcquirer")))
                                    .LastEndPos += 0.5
                                End If
                            End If
                        Next

                    Catch oope As Printing.OutOfPageException
                    Catch ex As Exception
                    End Try
                End If

                Try
                    ' Print Footer
                    .LastEndPos += 3
                    .DrawText(String.Format("{0}: ", "Datum"))
                    ' Prints short date and short time of the same value, formatted by the current
                    ' culture.
                    .DrawText(String.Format("{0:d} {0:t}", PrintCashRow("CreatedDateTime")), 15, .LastStartPos)
                    .LastEndPos += 0.5
                    ' The control-unit and receipt-number lines appear only when Number is
                    ' non-negative.
                    If PrintCashRow("Number") >= 0 Then
                        .DrawText(String.Format("{0}: ", "K.enhet"))
                        If PrintCashRow("ControlBoxID").ToString.Length > 0 Then
                            .DrawText(PrintCashRow("ControlBoxID").ToString, 15, .LastStartPos)
                        End If
                        .LastEndPos += 0.5
                        .DrawText(String.Format("{0}: ", "Kvitto nr"))
                        ' Placeholders are filled out of order: Number with no decimals, then
                        ' "Kassa" with CashierID, then "Säljare" with UserName. For example, "1234
                        ' Kassa: 2     Säljare: " followed by the user name.
                        .DrawText(String.Format("{0:0.}      {3}: {1}     {4}: {2}", PrintCashRow("Number"), PrintCashRow("CashierID"), PrintCashRow("UserName").ToString, "Kassa", "Säljare"), 15, .LastStartPos)
                    End If
                    .LastEndPos += 3
                    .DrawText(String.Format("{0}%", "Moms"))
                    ' With PageWidth 68, the Netto column ends at about 29.6, Moms at about 48.6
                    ' and Brutto at 68.
                    .DrawText("Netto", .PageWidth / 2.3, .LastStartPos, , , , , True)
                    .DrawText("Moms", .PageWidth / 1.4, .LastStartPos, , , , , True)
                    .DrawText("Brutto", .PageWidth, .LastStartPos, , , , , True)
                    .LastEndPos += 0.5

                    For Each VatRow As DataRow In VatTable.Rows
                        Dim NettoTotal As Decimal = 0
                        Dim VatTotal As Decimal = 0
                        Dim TotalInclVat As Decimal = 0
                        ' Picks the sale rows belonging to this VAT rate; rates with no matching
                        ' rows print no summary line.
                        Dim vatRateRows As DataRow() = PrintCashRowsTable.Select("VatID=" & VatRow("ID").ToString)
                        If vatRateRows.Length > 0 Then
                            For RowsIndex As Integer = 0 To vatRateRows.Length - 1
                                If Not vatRateRows(RowsIndex)("Quantity") Is DBNull.Value Then
                                    ' Netto is the sum of Price * Quantity, while VAT and gross
                                    ' use the stored per-row values. For example, Price 80 × 2
                                    ' with Vat 40 and TotalInclVat 200 gives 160.00 / 40.00 /
                                    ' 200.00.
                                    NettoTotal += vatRateRows(RowsIndex)("Price") * vatRateRows(RowsIndex)("Quantity")
                                    VatTotal += vatRateRows(RowsIndex)("Vat")
                                    TotalInclVat += vatRateRows(RowsIndex)("TotalInclVat")
                                End If
                            Next
                            .DrawText(VatRow("AddProcent"))
                            .DrawText(String.Format("{0:0.00}{1}", NettoTotal, "kr"), .PageWidth / 2.3, .LastStartPos, , , , , True)
                            .DrawText(String.Format("{0:0.00}{1}", VatTotal, "kr"), .PageWidth / 1.4, .LastStartPos, , , , , True)
                            .DrawText(String.Format("{0:0.00}{1}", TotalInclVat, "kr"), .PageWidth, .LastStartPos, , , , , True)
                            .LastEndPos += 0.5
                        End If
                    Next

                    ' Print Footer
                    .LastEndPos += 3
                    .DrawTextMulti(SettingsTable.Rows(0)("CashReceiptAdvertisingTextOnBottom"), 0, .LastEndPos, .PageWidth, 0, "", FontStyle.Regular, , , , False, False)

                    .LastEndPos += 5
                    .FontSize = 20
                    ' Only this paper layout prints the CreatedBy value, in large bold text.
                    .DrawText(PrintCashRow("CreatedBy"), , .LastEndPos, , FontStyle.Bold, , , False, True)

                    .FontSize = 6
                    .LastEndPos += 4
                    .DrawText("Vi använder BelvoDex Kassa från www.pos-vendor.example")

                    ' Print Space Fix
                    .FontSize = 3
                    ' A tiny final mark after the footer text, so the laid-out content extends
                    ' past the last line of text.
                    .DrawText(".")
                Catch oope As Printing.OutOfPageException
                Catch ex As Exception
                End Try
            End With

            ' The document is returned even when parts of the layout failed and were skipped
            ' above.
            Return Document

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Private Function CreateReceiptPrintDocumentOnPicture(ByRef picture As PictureBox) As StarReceiptDocument
        Try
            ' Create PrintDocument
            Dim ReceiptDocument As New Pos.StarReceiptDocument(picture, "Kvitto")
            With ReceiptDocument
                Try
                    ' Set Receipt Paper Size
                    .PrintDocument.PrintControlDialog.PrinterSettings.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("72 mm x kvittens", 72 * 100 / 25.4, 297 * 100 / 0.254)
                Catch ex As Exception

                End Try
                '
                'Header Logo
                '
                .FontName = SettingsTable.Rows(0)("ReceiptLogoFontName")
                .FontSize = SettingsTable.Rows(0)("ReceiptLogoFontSize")
                ' The client name is drawn at the top in the logo font, and the cursor then jumps
                ' to a fixed 18 for the address block.
                .DrawText(ClientTable.Rows(0)("Name").ToString, 0, 0, FontStyle.Bold, False, False, True, "Black")
                .PosTop = 18

                '
                'Header Address
                '
                .FontName = "Arial"
                .FontSize = 8
                .DrawText(ClientTable.Rows(0)("PostalAddress1").ToString & IIf(ClientTable.Rows(0)("PostalAddress1").ToString.Length > 0 And ClientTable.Rows(0)("PostalZipCode").ToString.Length > 0, ", ", "") & ClientTable.Rows(0)("PostalZipCode").ToString & " " & ClientTable.Rows(0)("PostalCity").ToString, 0, .PosTop)
                ' Each drawn line moves the PosTop cursor down by SpaceBetweenRows; every later
                ' line is placed at the current PosTop.
                .PosTop += .SpaceBetweenRows
                .DrawText("Telefon: " & ClientTable.Rows(0)("Phone").ToString, 0, .PosTop)
                .PosTop += .SpaceBetweenRows
                .DrawText("Org.nr: " & ClientTable.Rows(0)("OrgNumber"), 0, .PosTop)
                ' A double step leaves a blank row between the client header and the advertising
                ' text.
                .PosTop += .SpaceBetweenRows * 2

                'Print Header
                .DrawTextMulti(SettingsTable.Rows(0)("CashReceiptAdvertisingTextOnTop"), 0, .PosTop, .PageWith, FontStyle.Regular, , , , , 8)
                .PosTop += .SpaceBetweenRows

                '
                'Print Rows
                '
                For Each Row As DataRow In PrintCashRowsTable.Rows
                    If Not Row("Quantity") Is DBNull.Value Then
                        Dim Description As String = Row("Description")
                        Try
                            If (Row("Quantity") = 0) And (Row("PriceInclVat") = 0) Then
                                ' Free-text rows use the font size, bold flag and FontAlign value
                                ' (2 or 1 select the two alignment flags) stored on the row. The
                                ' font is reset to 8 afterwards.
                                .FontSize = Row("FontSize")
                                .DrawTextMulti(Description, 0, .PosTop, .PageWith, IIf(CBool(Row("FontBold")) = True, FontStyle.Bold, FontStyle.Regular), IIf(Row("FontAlign") = 2, True, False), IIf(Row("FontAlign") = 1, True, False), , , Row("FontSize"))
                                .PosTop += .SpaceBetweenRows
                                .FontSize = 8
                            Else
                                ' Item rows are handed whole to DrawReceiptRow with quantity,
                                ' description, prices, unit and discount, instead of being drawn
                                ' line by line as in the paper layout.
                                .DrawReceiptRow(Row("Quantity"), Description, Row("PriceInclVat"), Row("TotalInclVat"), Row("Unit").ToString, Row("Discount"))
                            End If
                        Catch oope As Printing.OutOfPageException
                        Catch ex As Exception
                        End Try
                    End If
                Next

                Try
                    'Print Total
                    If PrintCashRow("Total") <> 0 Then
                        .DrawText("- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -", , .PosTop)
                        .PosTop += .SpaceBetweenRows
                        If PrintCashRow("DiscountAmount") <> 0 Then
                            .DrawText("Summa", 0, .PosTop)
                            ' Amounts are placed at PageWith with the alignment flag set, matching
                            ' the right-aligned column of the paper layout.
                            .DrawText(String.Format("{0:0.00}{1}", PrintCashRow("Total"), "kr"), .PageWith, .PosTop, , , True)
                            .PosTop += .SpaceBetweenRows
                            .DrawText("Rabatt", 0, .PosTop)
                            ' The same sign rule as the paper layout: the discount is negated
                            ' unless the sale total is negative.
                            .DrawText(String.Format("{0:0.00}{1}", IIf(PrintCashRow("Total") < 0, PrintCashRow("DiscountAmount"), PrintCashRow("DiscountAmount") * -1), "kr"), .PageWith, .PosTop, , , True)
                            .PosTop += .SpaceBetweenRows
                        End If
                        If PrintCashRow("RoundOff") <> 0 Then
                            .DrawText("Öresavrundning", 0, .PosTop)
                            .DrawText(String.Format("{0:0.00}{1}", PrintCashRow("RoundOff"), "kr"), .PageWith, .PosTop, , , True)
                            .PosTop += .SpaceBetweenRows
                        End If
                        .FontSize = 12
                        .DrawText("Totalt", 0, .PosTop, FontStyle.Bold, False)
                        .DrawText(String.Format("{0:0.00}{1}", PrintCashRow("Total"), "kr"), .PageWith + 1, .PosTop, FontStyle.Bold, True)
                        ' Two row steps after the large total separate it from the payment lines.
                        .PosTop += (.SpaceBetweenRows * 2)
                        .FontSize = 8
                        For Each PayRow As DataRow In PrintCashPayTable.Rows
                            Dim PayString As String = IIf(PayRow("Amount") > 0, "Betalt", "Tillbaka")
                            If Not PayRow("CardPurchaseType") Is DBNull.Value Then
                                If PayRow("CardPurchaseType").ToString.Length > 0 Then
                                    PayString = PayRow("CardPurchaseType")
                                End If
                            End If
                            If Not PayRow("Amount") Is DBNull.Value Then
                                Dim CurrencyString As String = ""
                                ' The payment label is bold here, and its text is built the same
                                ' way as in the paper layout.
                                .DrawText(String.Format("{0} ({1}{2}{3})", PayString, PayRow("Payway").ToString.Trim.Replace(vbCrLf, "").Replace(vbLf, ""), IIf(PayRow("Payway") = "Kort", " SEK", ""), CurrencyString).TrimStart, , .PosTop, FontStyle.Bold)
                                .DrawText(String.Format("{0:0.00}{1}", IIf(PayRow("Amount") < 0 And PayRow("CurrencyAmount") > 0, PayRow("CurrencyAmount") * -1, PayRow("CurrencyAmount")), "kr"), .PageWith, .PosTop, IIf(PayRow("Amount") < 0, FontStyle.Bold, FontStyle.Regular), True)
                                .PosTop += .SpaceBetweenRows
                            End If
                            If Not PayRow("CardType") Is DBNull.Value Then
                                .DrawText(String.Format("Korttyp: {0}", PayRow("CardType")), , .PosTop)
                                .PosTop += .SpaceBetweenRows
                            End If
                            If Not PayRow("CardMaskedNumber") Is DBNull.Value Then
                                .DrawText(String.Format("Kortnummer: {0}", PayRow("CardMaskedNumber")), , .PosTop)
                                .PosTop += .SpaceBetweenRows
                            End If
                            If Not PayRow("CardTransactionId") Is DBNull.Value Then
                                If PayRow("CardTransactionId").ToString.Length > 0 Then
                                    .DrawText(String.Format("Ref: {0}", PayRow("CardTransactionId")), , .PosTop)
                                    .PosTop += .SpaceBetweenRows
                                End If
                            End If
                            If Not PayRow("CardAcquirer") Is DBNull.Value Then
                                If PayRow("CardAcquirer").ToString.Length > 0 Then
                                    .DrawText(String.Format("Acquirer: {0}", PayRow("CardAcquirer")), , .PosTop)
                                    .PosTop += .SpaceBetweenRows
                                End If
                            End If
                        Next
                    End If
                    '
                    'Print Footer
                    .PosTop += .SpaceBetweenRows
                    .DrawText(String.Format("{0}: ", "Datum"), 0, .PosTop)
                    .DrawText(String.Format("{0:d} {0:t}", PrintCashRow("CreatedDateTime")), 15, .PosTop)
                    .PosTop += .SpaceBetweenRows
                    If PrintCashRow("Number") >= 0 Then
                        .DrawText(String.Format("{0}: ", "K.enhet"), 0, .PosTop)
                        ' Both branches advance the cursor, so the receipt-number line lands on
                        ' the same row whether or not a control-box id is shown.
                        If PrintCashRow("ControlBoxID").ToString.Length > 0 Then
                            .DrawText(PrintCashRow("ControlBoxID").ToString, 15, .PosTop)
                            .PosTop += .SpaceBetweenRows
                        Else
                            .PosTop += .SpaceBetweenRows
                        End If
                        .DrawText(String.Format("{0}: ", "Kvitto nr"), 0, .PosTop)
                        .DrawText(String.Format("{0:0.}     {3}: {1}     {4}: {2}", PrintCashRow("Number"), PrintCashRow("CashierID"), PrintCashRow("UserName").ToString, "Kassa", "Säljare"), 15, .PosTop)
                        .PosTop += .SpaceBetweenRows
                    End If
                    .PosTop += .SpaceBetweenRows
                    .DrawText(String.Format("{0}%", "Moms"), , .PosTop)
                    .DrawText("Netto", .PageWith / 2.3, .PosTop, , True)
                    .DrawText("Moms", .PageWith / 1.4, .PosTop, , True)
                    .DrawText("Brutto", .PageWith, .PosTop, , True)
                    .PosTop += .SpaceBetweenRows
                    For Each VatRow As DataRow In VatTable.Rows
                        Dim NettoTotal As Decimal = 0
                        Dim VatTotal As Decimal = 0
                        Dim TotalInclVat As Decimal = 0
                        ' The VAT summary uses the same filter and sums as the paper layout, so
                        ' both renderings show the same figures.
                        Dim vatRateRows As DataRow() = PrintCashRowsTable.Select("VatID=" & VatRow("ID").ToString)
                        If vatRateRows.Length > 0 Then
                            For RowsIndex As Integer = 0 To vatRateRows.Length - 1
                                If Not vatRateRows(RowsIndex)("Quantity") Is DBNull.Value Then
                                    NettoTotal += vatRateRows(RowsIndex)("Price") * vatRateRows(RowsIndex)("Quantity")
                                    VatTotal += vatRateRows(RowsIndex)("Vat")
                                    TotalInclVat += vatRateRows(RowsIndex)("TotalInclVat")
                                End If
                            Next
                            .DrawText(VatRow("AddProcent"), 0, .PosTop)
                            .DrawText(String.Format("{0:0.00}{1}", NettoTotal, "kr"), .PageWith / 2.3, .PosTop, , True)
                            .DrawText(String.Format("{0:0.00}{1}", VatTotal, "kr"), .PageWith / 1.4, .PosTop, , True)
                            .DrawText(String.Format("{0:0.00}{1}", TotalInclVat, "kr"), .PageWith, .PosTop, , True)
                            .PosTop += .SpaceBetweenRows
                        End If
                    Next
                    .PosTop += .SpaceBetweenRows

                    'Print Footer
                    .DrawTextMulti(SettingsTable.Rows(0)("CashReceiptAdvertisingTextOnBottom"), 0, .PosTop, .PageWith, , , , , , 8)
                    .PosTop += .SpaceBetweenRows

                    .PosTop += .SpaceBetweenRows

                    .FontSize = 7

                    ' Printed in size 7, then a size-3 dot one row lower ends the drawn content.
                    .DrawText("Vi använder BelvoDex Kassa från pos-vendor.example", 0, .PosTop)
                    .FontSize = 3
                    .PosTop += .SpaceBetweenRows

                    .DrawText(".", 0, .PosTop)
                Catch oope As Printing.OutOfPageException
                Catch ex As Exception
                End Try

            End With

            ' The returned document has already drawn onto the PictureBox passed in.
            Return ReceiptDocument

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Finds the lowest row containing any non-white pixel and returns a copy of the image cut off
    ''' there; the source picture is left as it is.
    ''' </summary>
    Public Function CropReceiptImage(ByRef pictureBox As PictureBox) As Image
        Try
            Dim EndRectangle As Bitmap = New Bitmap(pictureBox.Image)
            Dim CropEndPos As Integer = -1
            ' Hitta slut på bilden
            For YIndex As Integer = EndRectangle.Height - 1 To 1 Step -1
                For xIndex As Integer = 0 To EndRectangle.Width - 1
                    Dim ColorPix As Color = EndRectangle.GetPixel(xIndex, YIndex)
                    ' Compares full ARGB values, so a transparent or off-white pixel also counts
                    ' as content.
                    If Not ColorPix.ToArgb = Color.White.ToArgb Then
                        CropEndPos = YIndex
                        Exit For
                    End If
                Next
                If CropEndPos > -1 Then Exit For
            Next

            ' The new height equals the found row index. For example, content ending at y = 1200
            ' on a 310 × 3807 image gives a 310 × 1200 bitmap. If no content row is found,
            ' CropEndPos stays -1 and this constructor throws.
            Dim CroppedEndRectangle As New Bitmap(EndRectangle.Width, CropEndPos)

            ' Klipp av bilden nedtill
            Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(CroppedEndRectangle)
                ' Copies the top CropEndPos pixel rows unscaled into the new bitmap.
                g.DrawImage(EndRectangle, 0, 0, New Rectangle(0, 0, EndRectangle.Width, CropEndPos), GraphicsUnit.Pixel)
            End Using

            Return CroppedEndRectangle
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '
    ' Inner Classes
    '
    Public Class ReceiptInfo

        ' Data
        Public Property Success As Boolean = False
        ''' <summary>
        ''' The fixed-size picture the StarReceiptDocument draws on; pass it to CropReceiptImage to
        ''' get a trimmed image.
        ''' </summary>
        Public Property Picture As PictureBox = Nothing
        ''' <summary>
        ''' The paper-printer layout, built separately from the picture layout.
        ''' </summary>
        Public Property PrintDocument As PrintDocument = Nothing
        Public Property ReceiptPrintDocument As Pos.StarReceiptDocument = Nothing

    End Class

End Class
