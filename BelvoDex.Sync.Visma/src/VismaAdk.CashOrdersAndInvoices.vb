' Writes cash-register sales into the accounting system through AdkNetWrapper.Api, building an
' order or an invoice from a DataTable of sale rows. Each creator allocates a head struct and a
' row struct, fills the head fields, and copies each DataTable row into one row record. It then
' attaches the rows to the head through field 103 and the row count through field 104, calls
' AdkAdd, and reads the new document number from field 0. CreateInvoice calls GetVatCode for each
' row to turn a VAT percentage into one of four rate positions, then registers each nonzero
' payment amount through SetPaymentToInvoice. All methods share the class's [error] result and
' report failures through ErrorHandler, and progress goes out through OrderRowAdded and
' InvoiceRowAdded, where positive values count rows, -2 marks the end of the row loop and -1 marks
' a stored document.
Partial Public Class VismaAdk

    ''' <summary>
    ''' Builds and adds an order only when AdkVersion is Admin1000 or Admin2000; for any other
    ''' version the If body is skipped and the function returns the Integer default 0, as it also
    ''' does when AdkAdd fails. cashRowsTable must hold the columns Number, Quantity, PriceInclVat,
    ''' TotalInclVat, Description, Discount and SalesAccountNumber, one row per order line.
    ''' </summary>
    Public Function CreateOrder(createdDate As Date, customerNumber As String, ourReference As String, customerReference As String, customerOrderNumber As String, cashRowsTable As DataTable) As Integer
        Dim hDataOrder As Integer = 0
        Dim hDataOrderRow As Integer = 0
        Try
            If AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                hDataOrder = AdkNetWrapper.Api.AdkCreateData(AdkNetWrapper.Api.ADK_TABLES.ADK_TABLE_ORDER)
                ' The row struct is sized to exactly the DataTable row count, so loop index i
                ' addresses row record i directly through AdkGetDataRow.
                hDataOrderRow = AdkNetWrapper.Api.AdkCreateDataRow(AdkNetWrapper.Api.ADK_TABLES.ADK_TABLE_ORDERRAD, cashRowsTable.Rows.Count)
                ' PadRight followed by Substring cuts the value to at most 16 characters without
                ' throwing on shorter input, and Trim then removes the padding; e.g. "1001" passes
                ' unchanged, while a 20-character number keeps its first 16 characters.
                [error] = AdkNetWrapper.Api.AdkSetStr(hDataOrder, 14, customerNumber.PadRight(16).Substring(0, 16).Trim) 'Kundnummer
                If [error].lRc <> 0 Then ErrorHandler("")

                ' Same cut-and-trim pattern, with limits of 50, 25 and 25 characters for the
                ' customer reference, the customer order number and our reference.
                [error] = AdkNetWrapper.Api.AdkSetStr(hDataOrder, 27, customerReference.PadRight(50).Substring(0, 50).Trim)
                If [error].lRc <> 0 Then ErrorHandler("")

                [error] = AdkNetWrapper.Api.AdkSetStr(hDataOrder, 28, customerOrderNumber.PadRight(25).Substring(0, 25).Trim) 'Kundens ordernummer 
                If [error].lRc <> 0 Then ErrorHandler("")

                [error] = AdkNetWrapper.Api.AdkSetStr(hDataOrder, 30, ourReference.PadRight(25).Substring(0, 25).Trim) 'Vår referens
                If [error].lRc <> 0 Then ErrorHandler("")

                ' The date goes through a yyyy-MM-dd string because AdkDateToLong converts that
                ' text into the integer date that AdkSetDate takes.
                Dim Datum As String = $"{createdDate:yyyy-MM-dd}"
                Dim iDate As Integer = 0
                [error] = AdkNetWrapper.Api.AdkDateToLong(Datum, iDate)
                If [error].lRc <> 0 Then ErrorHandler("")

                [error] = AdkNetWrapper.Api.AdkSetDate(hDataOrder, 8, iDate)
                If [error].lRc <> 0 Then ErrorHandler("")

                'Inkl moms 
                [error] = AdkNetWrapper.Api.AdkSetBool(hDataOrder, 41, True) 'considered true

                If [error].lRc <> 0 Then ErrorHandler("")
                Dim articleNumber As String = ""
                Dim numberOfRows As Integer = 0


                For i As Integer = 0 To cashRowsTable.Rows.Count - 1
                    Try
                        ' The console trace is written only while a debugger is attached, and it
                        ' is the only place TotalInclVat is read.
                        If Debugger.IsAttached Then Console.WriteLine(cashRowsTable.Rows(i)("Number").ToString & " x " & cashRowsTable.Rows(i)("Quantity") & " á " & cashRowsTable.Rows(i)("PriceInclVat") & " = " & cashRowsTable.Rows(i)("TotalInclVat") & " " & cashRowsTable.Rows(i)("Description").ToString.PadRight(60).Substring(0, 60).Trim)
                        Dim orderRow As Integer = AdkNetWrapper.Api.AdkGetDataRow(hDataOrderRow, i)
                        articleNumber = cashRowsTable.Rows(i)("Number")
                        ' Only the exact value -1 is replaced; every other article number,
                        ' including an empty one, is passed as it is.
                        If articleNumber = "-1" Then articleNumber = "0" 'betalradsnummer
                        Dim quantity As Double = cashRowsTable.Rows(i)("Quantity")
                        Dim price As Double = cashRowsTable.Rows(i)("PriceInclVat")

                        [error] = AdkNetWrapper.Api.AdkSetStr(orderRow, 0, articleNumber)
                        If [error].lRc <> 0 Then ErrorHandler("")

                        [error] = AdkNetWrapper.Api.AdkSetStr(orderRow, 14, cashRowsTable.Rows(i)("Description").ToString.PadRight(60).Substring(0, 60).Trim)
                        If [error].lRc <> 0 Then ErrorHandler("")

                        ' The same quantity goes into both row fields 3 and 2.
                        [error] = AdkNetWrapper.Api.AdkSetDouble(orderRow, 3, quantity)
                        If [error].lRc <> 0 Then ErrorHandler("")

                        [error] = AdkNetWrapper.Api.AdkSetDouble(orderRow, 2, quantity)
                        If [error].lRc <> 0 Then ErrorHandler("")


                        ' Formatting and converting back rounds the price to four or two decimals
                        ' depending on HasFourDecimals; e.g. 12.34567 becomes 12.3457 or 12.35.
                        ' Both steps use the current culture, so the text converts back to the
                        ' same number.
                        Dim priceX As Double = 0
                        If HasFourDecimals Then
                            priceX = $"{price:0.0000}"
                        Else
                            priceX = $"{price:0.00}"
                        End If
                        [error] = AdkNetWrapper.Api.AdkSetDouble(orderRow, 5, priceX)
                        If [error].lRc <> 0 Then ErrorHandler("")

                        ' Discount fields are written only for a positive Discount, so a zero or
                        ' negative value leaves them unset; field 8 is set to 0 together with the
                        ' discount.
                        If cashRowsTable.Rows(i)("Discount") > 0 Then
                            [error] = AdkNetWrapper.Api.AdkSetDouble(orderRow, 7, cashRowsTable.Rows(i)("Discount"))
                            If [error].lRc <> 0 Then ErrorHandler("")
                            [error] = AdkNetWrapper.Api.AdkSetBool(orderRow, 8, 0)
                            If [error].lRc <> 0 Then ErrorHandler("")
                        End If

                        [error] = AdkNetWrapper.Api.AdkSetStr(orderRow, 11, cashRowsTable.Rows(i)("SalesAccountNumber").ToString)
                        If [error].lRc <> 0 Then ErrorHandler("")

                        ' numberOfRows counts the lines written so far, so listeners of
                        ' OrderRowAdded receive 1, 2, 3 and so on, then -2 after the loop and -1
                        ' once the order is stored.
                        numberOfRows += 1
                        RaiseEvent OrderRowAdded(numberOfRows)
                    Catch ex As Exception
                        Throw ex
                    End Try
                Next
                RaiseEvent OrderRowAdded(-2)
                ' Rows and their count are attached to the head before AdkAdd, because AdkAdd is
                ' the only call here that stores the order.
                [error] = AdkNetWrapper.Api.AdkSetData(hDataOrder, 103, hDataOrderRow)
                If [error].lRc <> 0 Then ErrorHandler("")

                [error] = AdkNetWrapper.Api.AdkSetDouble(hDataOrder, 104, cashRowsTable.Rows.Count)
                If [error].lRc <> 0 Then ErrorHandler("")

                [error] = AdkNetWrapper.Api.AdkAdd(hDataOrder)
                If [error].lRc <> 0 Then
                    ErrorHandler("")
                    Return 0
                End If
                ' The document number is read back after AdkAdd as a Double and converted to the
                ' Integer return value.
                Dim documentNumber As Double = 0
                [error] = AdkNetWrapper.Api.AdkGetDouble(hDataOrder, 0, documentNumber)
                If [error].lRc <> 0 Then ErrorHandler("")

                RaiseEvent OrderRowAdded(-1)

                Return documentNumber
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' The head struct is deleted on every exit path, including the early return and any
            ' rethrown exception.
            If hDataOrder > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(hDataOrder)
        End Try
    End Function

    ''' <summary>
    ''' Creates an invoice or a cash report from the sale rows, posts the payments, and returns the
    ''' document number, or 0 when AdkAdd fails or a payment is not recorded. The type argument
    ''' decides the row allocation and the head text: Invoice allocates one spare row, while both
    ''' cash report types allocate two spare rows and also set a label, field 9 and a delivery date.
    ''' When SetOren is True, the summed row totals are compared with the summed payments to fill a
    ''' rounding row.
    ''' </summary>
    Public Function CreateInvoice(createdDate As Date, customerNumber As String, cashierNumber As Integer, journalNumber As Integer, cashRowsTable As DataTable,
                                  cashAmount As Double, cardAmount As Double, giftCardAmount As Double, Optional ourReference As String = "",
                                  Optional customerReference As String = "", Optional customerOrderNumber As String = "", Optional invoiceAmount As Double = 0, Optional couponAmount As Double = 0,
                                  Optional autogiroAmount As Double = 0, Optional seqrAmount As Double = 0, Optional profitCentre As String = "", Optional SetOren As Boolean = True,
                                  Optional type As InvoiceCustomerNames = InvoiceCustomerNames.Invoice) As Integer

        ' The head is created before the Try so that the Finally block can delete it on every
        ' exit.
        Dim hDataInvoice As Integer = AdkNetWrapper.Api.AdkCreateData(AdkNetWrapper.Api.ADK_TABLES.ADK_TABLE_FAKTURA)
        Dim hDataInvoiceRows As Integer = 0
        Try
            Dim profitCentreName As String = profitCentre
            ' For every type except CashreportByDate, an empty profitCentre falls back to the
            ' registry value; any failure while reading the registry is ignored and leaves the
            ' name empty.
            If type <> InvoiceCustomerNames.CashreportByDate Then
                Try
                    If profitCentreName.Length = 0 Then profitCentreName = BelvoDex.Core.Tools.GetRegistryValue("VismaProfitCentre", "", "Sync", "BelvoDex").ToString
                Catch ex As Exception
                End Try
            End If

            [error] = AdkNetWrapper.Api.AdkSetStr(hDataInvoice, 14, $"{customerNumber}") 'Kundnummer
            If [error].lRc <> 0 Then ErrorHandler("")

            Dim Datum As String = $"{createdDate:yyyy-MM-dd}"
            Dim iDate As Integer = 0
            [error] = AdkNetWrapper.Api.AdkDateToLong(Datum, iDate)
            If [error].lRc <> 0 Then ErrorHandler("")

            Dim reportTexts As String = ""
            If type = InvoiceCustomerNames.Invoice Then
                ' This allocation leaves one spare record after the sale rows for the rounding
                ' row.
                hDataInvoiceRows = AdkNetWrapper.Api.AdkCreateDataRow(AdkNetWrapper.Api.ADK_TABLES.ADK_TABLE_FAKTURARAD, cashRowsTable.Rows.Count + 1) 'Fakturarader
            ElseIf type = InvoiceCustomerNames.CashreportDefault Then
                If profitCentreName.Length > 0 Then
                    ' The profit centre name is appended in parentheses only when known; e.g.
                    ' journal 12 at register 3 with centre ABC gives "Kassarapport 12 för kassa 3
                    ' (ABC)".
                    reportTexts = $"Kassarapport {journalNumber} för kassa {cashierNumber} ({profitCentreName})"
                Else
                    reportTexts = $"Kassarapport {journalNumber} för kassa {cashierNumber}"
                End If
            ElseIf type = InvoiceCustomerNames.CashreportByDate Then
                If profitCentreName.Length > 0 Then
                    reportTexts = $"Kassarapport {createdDate:yyyy-MM-dd} ({profitCentreName})"
                Else
                    reportTexts = $"Kassarapport {createdDate:yyyy-MM-dd}"
                End If
            End If

            If type = InvoiceCustomerNames.CashreportDefault Or type = InvoiceCustomerNames.CashreportByDate Then
                [error] = AdkNetWrapper.Api.AdkSetStr(hDataInvoice, 15, reportTexts) 'Märkning
                If [error].lRc <> 0 Then ErrorHandler("")

                hDataInvoiceRows = AdkNetWrapper.Api.AdkCreateDataRow(AdkNetWrapper.Api.ADK_TABLES.ADK_TABLE_FAKTURARAD, cashRowsTable.Rows.Count + 2) 'Fakturarader

                [error] = AdkNetWrapper.Api.AdkSetDate(hDataInvoice, 9, iDate)
                If [error].lRc <> 0 Then ErrorHandler("")

                [error] = AdkNetWrapper.Api.AdkSetDate(hDataInvoice, 118, iDate) 'Leveransdatum
                If [error].lRc <> 0 Then ErrorHandler("")
            End If


            [error] = AdkNetWrapper.Api.AdkSetBool(hDataInvoice, 41, True) 'Inkl moms considered true
            If [error].lRc <> 0 Then ErrorHandler("")

            ' Field 8 receives the sale date for every type, while fields 9 and 118 above are set
            ' only for the cash reports.
            [error] = AdkNetWrapper.Api.AdkSetDate(hDataInvoice, 8, iDate)
            If [error].lRc <> 0 Then ErrorHandler("")


            'Projektnummer
            If profitCentreName.Length > 0 Then
                ' Written only when a profit centre name was passed in or found in the registry.
                [error] = AdkNetWrapper.Api.AdkSetStr(hDataInvoice, 64, profitCentreName)
                If [error].lRc <> 0 Then ErrorHandler("")
            End If

            Dim articleNumber As String = ""
            Dim rowNumber As Integer = 0
            ' inclVATSum adds up each row's rounded price times quantity, less discount, and is
            ' later compared with the payment total.
            Dim inclVATSum As Double = 0
            Dim InvoiceRow As Integer = 0


            For i As Integer = 0 To cashRowsTable.Rows.Count - 1
                Try
                    If Debugger.IsAttached Then
                    End If

                    InvoiceRow = AdkNetWrapper.Api.AdkGetDataRow(hDataInvoiceRows, i)

                    Dim artnr As String = cashRowsTable.Rows(i)("Number")
                    Dim quantity As Double = cashRowsTable.Rows(i)("Quantity")
                    Dim price As Double = cashRowsTable.Rows(i)("PriceInclVat")

                    ' A row gets its own article number only when ArticleID is positive and Number
                    ' is non-empty; otherwise "0" is written. Number is still read into artnr
                    ' first and serves as context for ErrorHandler.
                    If cashRowsTable.Rows(i)("ArticleID") > 0 And cashRowsTable.Rows(i)("Number").ToString.Length > 0 Then
                        [error] = AdkNetWrapper.Api.AdkSetStr(InvoiceRow, 0, artnr) 'Artikelnummer eller grupp 
                        If [error].lRc <> 0 Then ErrorHandler(artnr)
                    Else
                        [error] = AdkNetWrapper.Api.AdkSetStr(InvoiceRow, 0, "0") 'Artikelnummer eller grupp 
                        If [error].lRc <> 0 Then ErrorHandler(artnr)
                    End If

                    [error] = AdkNetWrapper.Api.AdkSetStr(InvoiceRow, 14, cashRowsTable.Rows(i).Item("Description").ToString.PadRight(60).Substring(0, 60).Trim)
                    If [error].lRc <> 0 Then ErrorHandler(artnr)

                    ' Field 3 is written only for Admin1000 and Admin2000, while field 2 receives
                    ' the quantity for every version.
                    If AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                        [error] = AdkNetWrapper.Api.AdkSetDouble(InvoiceRow, 3, quantity)
                        If [error].lRc <> 0 Then ErrorHandler(artnr)
                    End If
                    [error] = AdkNetWrapper.Api.AdkSetDouble(InvoiceRow, 2, quantity)
                    If [error].lRc <> 0 Then ErrorHandler(artnr)

                    Dim priceX As Double = 0
                    If HasFourDecimals Then
                        priceX = $"{price:0.0000}"
                    Else
                        priceX = $"{price:0.00}"
                    End If
                    [error] = AdkNetWrapper.Api.AdkSetDouble(InvoiceRow, 5, priceX)
                    If [error].lRc <> 0 Then ErrorHandler(artnr)


                    ' Unlike in CreateOrder, the discount is written for every row, zero included.
                    [error] = AdkNetWrapper.Api.AdkSetDouble(InvoiceRow, 7, cashRowsTable.Rows(i).Item("Discount"))
                    If [error].lRc <> 0 Then ErrorHandler(artnr)

                    [error] = AdkNetWrapper.Api.AdkSetStr(InvoiceRow, 11, cashRowsTable.Rows(i).Item("SalesAccountNumber").ToString)
                    If [error].lRc <> 0 Then ErrorHandler(artnr)

                    ' VatAddProcent is multiplied by 100 to give the percentage form that
                    ' GetVatCode matches against the stored rates; e.g. 0.25 becomes 25.
                    [error] = AdkNetWrapper.Api.AdkSetStr(InvoiceRow, 16, GetVatCode(cashRowsTable.Rows(i).Item("VatAddProcent") * 100))
                    If [error].lRc <> 0 Then ErrorHandler(artnr)
                    [error] = AdkNetWrapper.Api.AdkSetDate(InvoiceRow, 26, iDate)
                    If [error].lRc <> 0 Then ErrorHandler(artnr)

                    ' A missing ProfitCentre column or a failed write is swallowed so that the row
                    ' is still added; a non-empty value is cut to six characters.
                    Try
                        If cashRowsTable.Rows(i).Item("ProfitCentre").ToString.Length > 0 Then
                            [error] = AdkNetWrapper.Api.AdkSetStr(InvoiceRow, 12, cashRowsTable.Rows(i).Item("ProfitCentre").ToString.PadRight(6).Substring(0, 6).Trim)
                            If [error].lRc <> 0 Then ErrorHandler(artnr)
                        End If
                    Catch ex As Exception
                    End Try
                    Dim InclVAT As Double = 0
                    ' The row total uses the rounded priceX; e.g. 2 × 50.00 with Discount 10 adds
                    ' 2 × 50 × 0.9 = 90 to inclVATSum.
                    InclVAT = (priceX * quantity * (1 - (cashRowsTable.Rows(i).Item("Discount") / 100)))
                    inclVATSum += InclVAT

                    rowNumber += 1
                    RaiseEvent InvoiceRowAdded(rowNumber)
                Catch ex As Exception
                    Throw ex
                End Try
            Next

            'Kassadifferens
            InvoiceRow = AdkNetWrapper.Api.AdkGetDataRow(hDataInvoiceRows, rowNumber)
            ' The record after the last sale row, at index rowNumber, becomes a text row carrying
            ' the rounding difference. It is filled only when SetOren is True; otherwise it stays
            ' empty and the row count below leaves it out.
            If SetOren Then

                [error] = AdkNetWrapper.Api.AdkSetStr(InvoiceRow, 19, "T") 'Radtyp
                If [error].lRc <> 0 Then ErrorHandler("ADK_OOI_ROW_TYPE_OF_ROW=T")

                [error] = AdkNetWrapper.Api.AdkSetStr(InvoiceRow, 14, "Öresavrundning") 'Produkt / tjänst
                If [error].lRc <> 0 Then ErrorHandler("Öresavrundning")

                'Ören
                Dim Oren As Double = inclVATSum - (cashAmount + cardAmount + giftCardAmount + invoiceAmount + couponAmount + autogiroAmount + seqrAmount)
                ' Oren is the row total minus all payments, rounded to two decimals through
                ' formatting and written negated; e.g. rows totalling 99.60 paid with 100.00 in
                ' cash give -0.40, so the row carries 0.40 and the invoice total matches what was
                ' paid.
                Dim Oren2 As String = $"{Oren:0.00}"
                Dim Oren3 As Double = Oren2
                [error] = AdkNetWrapper.Api.AdkSetDouble(InvoiceRow, 9, (Oren3) * -1) 'Inklusive moms
                If [error].lRc <> 0 Then ErrorHandler("Ören")

                ' The rounding row always uses VAT code 0 and account 3740.
                [error] = AdkNetWrapper.Api.AdkSetStr(InvoiceRow, 16, 0) 'Momskod
                If [error].lRc <> 0 Then ErrorHandler("ADK_OOI_ROW_VAT_CODE=0")

                [error] = AdkNetWrapper.Api.AdkSetStr(InvoiceRow, 11, "3740") 'Konto
                If [error].lRc <> 0 Then ErrorHandler("ADK_OOI_ROW_ACCOUNT_NUMBER=3740")
            End If
            RaiseEvent InvoiceRowAdded(-2)

            [error] = AdkNetWrapper.Api.AdkSetData(hDataInvoice, 103, hDataInvoiceRows)
            If [error].lRc <> 0 Then ErrorHandler("ADK_OOI_HEAD_ROWS")
            ' Clearing the handle after a successful attach means the Finally block deletes the
            ' rows struct only when attaching failed.
            If [error].lRc = 0 Then hDataInvoiceRows = 0

            ' The row count is the number of sale rows, plus one when the rounding row was filled.
            [error] = AdkNetWrapper.Api.AdkSetDouble(hDataInvoice, 104, rowNumber + IIf(SetOren, 1, 0))
            If [error].lRc <> 0 Then ErrorHandler("ADK_OOI_HEAD_NROWS")

            [error] = AdkNetWrapper.Api.AdkAdd(hDataInvoice)
            If [error].lRc <> 0 Then
                ErrorHandler("AddInvoice")
                Return 0
            End If
            Dim Gross As Double = 0
            [error] = AdkNetWrapper.Api.AdkGetDouble(hDataInvoice, 96, Gross)
            If [error].lRc <> 0 Then ErrorHandler("ADK_OOI_HEAD_GROSS")

            ' Only with a positive journal number is the stored invoice marked as printed and
            ' written again with AdkUpdate.
            If journalNumber > 0 Then
                [error] = AdkNetWrapper.Api.AdkSetBool(hDataInvoice, 6, 1) 'DocumentPrinted
                If [error].lRc <> 0 Then ErrorHandler("ADK_OOI_HEAD_DOCUMENT_PRINTED")

                'Uppdaterar faktura
                [error] = AdkNetWrapper.Api.AdkUpdate(hDataInvoice)
                If [error].lRc <> 0 Then ErrorHandler("UpdateInvoice")
            End If
            Dim documentNumber As Double = 0
            ' The document number is read after AdkAdd and any update, and it identifies the
            ' invoice for every payment below.
            [error] = AdkNetWrapper.Api.AdkGetDouble(hDataInvoice, 0, documentNumber)
            If [error].lRc <> 0 Then ErrorHandler("ADK_OOI_HEAD_DOCUMENT_NUMBER")

            RaiseEvent InvoiceRowAdded(-1)
            ' Zero amounts are skipped, while negative amounts are still posted. saved turns False
            ' when any payment call does not report success.
            Dim saved As Boolean = True
            ' Each call sits to the left of And, and VB's And does not short-circuit, so every
            ' nonzero payment is attempted even after an earlier one failed. CDate(Datum) turns
            ' the yyyy-MM-dd text back into a Date, so payments carry the sale date without a time
            ' of day.
            If cashAmount <> 0 Then
                saved = SetPaymentToInvoice(documentNumber, CDate(Datum), cashAmount, "K") And saved
            End If
            If cardAmount <> 0 Then
                saved = SetPaymentToInvoice(documentNumber, CDate(Datum), cardAmount, "T") And saved
            End If
            If giftCardAmount <> 0 Then
                saved = SetPaymentToInvoice(documentNumber, CDate(Datum), giftCardAmount, "P") And saved
            End If
            If invoiceAmount <> 0 Then
                saved = SetPaymentToInvoice(documentNumber, CDate(Datum), invoiceAmount, "I") And saved
            End If
            If couponAmount <> 0 Then
                saved = SetPaymentToInvoice(documentNumber, CDate(Datum), couponAmount, "C") And saved
            End If
            If autogiroAmount <> 0 Then
                saved = SetPaymentToInvoice(documentNumber, CDate(Datum), autogiroAmount, "A") And saved
            End If
            If seqrAmount <> 0 Then
                saved = SetPaymentToInvoice(documentNumber, CDate(Datum), seqrAmount, "Q") And saved
            End If
            ' Returns 0 when a payment call did not report success.
            If saved Then Return documentNumber
            ' The invoice added above stays stored even when 0 is returned here.
            Return 0

        Catch ex As Exception
            Throw ex
        Finally
            ' Both handles are released on every exit path; the rows handle is still nonzero here
            ' only if it was never attached to the head.
            If hDataInvoice > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(hDataInvoice)
            If hDataInvoiceRows > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(hDataInvoiceRows)
        End Try
    End Function

    Public Function SetPaymentToInvoice(invoiceNumber As Integer, payDate As Date, amount As Double, type As String) As Boolean
        Dim hData = AdkNetWrapper.Api.AdkCreateData(62)
        Try
            Dim Datum As String = $"{payDate:yyyy-MM-dd}"
            Dim iDate As Integer = 0
            [error] = AdkNetWrapper.Api.AdkDateToLong(Datum, iDate)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = AdkNetWrapper.Api.AdkSetDate(hData, 2, iDate)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = AdkNetWrapper.Api.AdkSetStr(hData, 11, type)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = AdkNetWrapper.Api.AdkSetDouble(hData, 1, invoiceNumber)
            If [error].lRc <> 0 Then ErrorHandler("")

            ' The same amount is written to both fields 7 and 19.
            [error] = AdkNetWrapper.Api.AdkSetDouble(hData, 7, amount)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = AdkNetWrapper.Api.AdkSetDouble(hData, 19, amount)
            If [error].lRc <> 0 Then ErrorHandler("")

            [error] = AdkNetWrapper.Api.AdkAdd(hData)
            ' Code 0 and the duplicate-entry code 416 both fall through to Return True, so posting
            ' a payment that already exists does not fail the invoice.
            Select Case [error].lRc
                Case 0
                Case 416 'ADK_ERR_DUPLICATE_ENTRY 
                    'Försök att lägga in en post som redan fanns
                Case Else
                    ErrorHandler($"när betalning las till på faktura {invoiceNumber} den {payDate:yyyy-MM-dd} med {amount}kr {type}")
                    Return False
            End Select
            ' Reached for success and for a duplicate entry.
            Return True
        Catch ex As Exception
            Throw ex
        Finally
            ' The payment struct is deleted on every exit, the False return included.
            If hData > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(hData)
        End Try
    End Function

    ''' <summary>
    ''' Maps a VAT percentage to a code from "1" to "4" by its position among the four rates held in
    ''' the first record of the table opened with AdkCreateData(58). The comparison is exact Double
    ''' equality, so the caller must pass the same percentage scale that the stored rates use; e.g.
    ''' if field 1 holds 25, an input of 25 yields "2".
    ''' </summary>
    Public Function GetVatCode(vatProcent As Double) As String
        Dim hData As Integer = AdkNetWrapper.Api.AdkCreateData(58)
        Try
            [error] = AdkNetWrapper.Api.AdkFirst(hData)
            Dim vat1 As Double = 0
            AdkNetWrapper.Api.AdkGetDouble(hData, 0, vat1)
            If [error].lRc <> 0 Then ErrorHandler("")
            Dim vat2 As Double = 0
            AdkNetWrapper.Api.AdkGetDouble(hData, 1, vat2)
            If [error].lRc <> 0 Then ErrorHandler("")
            Dim vat3 As Double = 0
            AdkNetWrapper.Api.AdkGetDouble(hData, 2, vat3)
            If [error].lRc <> 0 Then ErrorHandler("")
            Dim vat4 As Double = 0
            AdkNetWrapper.Api.AdkGetDouble(hData, 3, vat4)
            If [error].lRc <> 0 Then ErrorHandler("")

            ' Checks run in field order, so when two rates are equal the lower code wins.
            If vat1 = vatProcent Then Return "1"
            If vat2 = vatProcent Then Return "2"
            If vat3 = vatProcent Then Return "3"
            If vat4 = vatProcent Then Return "4"

            Return "0" 'intet
        Catch ex As Exception
            Return "1" 'om ingen momskod hittas antas att default är 25 procent
        Finally
            If hData > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(hData)
        End Try
    End Function
End Class
