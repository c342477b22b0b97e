' Creates invoices and orders in the accounting system through the ADK wrapper, and reads invoices
' back as lists of receipt-linked entries. Each method follows the same pattern: it creates a data
' handle, sets fields and row blocks, then calls AdkAdd or a find-and-next scan, and frees the
' handles in Finally. After each ADK call the class-level [error] holds the result, and any
' nonzero lRc goes to ErrorHandler with a message naming the step. CreateInvoice can create
' missing articles and retry the add, and it registers payments through SetPaymentToInvoice once a
' positive invoice number is returned. AdkVersion decides which version-specific fields are set
' and whether CreateOrder does anything.
Imports AdkNetWrapper.Api
Imports BelvoDex.Core.Tools

Partial Public Class VismaAdk


    ''' <summary>
    ''' Returns the same Invoice object it was given, with Number set to the number read back after
    ''' the add. When payInvoice is False, or the number read back is not above zero, no payments
    ''' are registered.
    ''' </summary>
    Public Function CreateInvoice(ByVal invoice As Invoice, Optional ByVal payInvoice As Boolean = True) As Invoice

        ' The invoice handle is created before the Try, so the Finally block can free it whatever
        ' step fails.
        Dim hInvoice As Integer = AdkCreateData(ADK_TABLES.ADK_TABLE_FAKTURA)
        ' rows starts at 0 so the Finally block skips freeing it if a failure happens before the
        ' row block exists.
        Dim rows As Integer = 0

        Try
            ' String.Format with "{0}" turns CustomerNumber into its string form, whatever its
            ' type.
            [error] = AdkSetStr(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_KUNDNR, String.Format("{0}", invoice.CustomerNumber))
            If [error].lRc <> 0 Then ErrorHandler("")

            ' An empty CustomerName leaves the name field unset. A CustomerName of Nothing throws
            ' on .Length.
            If invoice.CustomerName.Length > 0 Then
                [error] = AdkSetStr(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_FAKADRKTONAMN, String.Format("{0}", invoice.CustomerName))
                If [error].lRc <> 0 Then ErrorHandler("")
            End If


            Dim nrDate As Integer = 0
            ' The date is first formatted as yyyy-MM-dd text and then turned into the ADK's
            ' integer date. The same nrDate is used for both the invoice date and the delivery
            ' date further down.
            [error] = AdkDateToLong(String.Format("{0:yyyy-MM-dd}", invoice.Date), nrDate)
            If [error].lRc <> 0 Then ErrorHandler(String.Format("när datum {0} konverterades till Vismas numeriska datum.", invoice.Date))


            'RADER
            rows = AdkCreateDataRow(ADK_TABLES.ADK_TABLE_FAKTURARAD, invoice.Lines.Count)

            ' The row block was created just above with one row per entry in invoice.Lines, and
            ' the loop below fills it by index.
            [error] = AdkSetBool(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_STANS, True)
            If [error].lRc <> 0 Then ErrorHandler("när fakturan markerades för inkl moms.")

            [error] = AdkSetDouble(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_EXPEDITIONSAVG, 0.0)
            If [error].lRc <> 0 Then ErrorHandler("när expeditionsavgift sattes till noll.")


            [error] = AdkSetDate(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_FAKTDAT, nrDate)
            If [error].lRc <> 0 Then ErrorHandler(String.Format("när fakturadatum {0} sattes.", invoice.Date))

            [error] = AdkSetDate(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_LEVERDAT, nrDate)
            If [error].lRc <> 0 Then ErrorHandler(String.Format("när leveransdatum {0} sattes.", invoice.Date))


            [error] = AdkSetStr(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_VARREF, invoice.OurReference)
            If [error].lRc <> 0 Then ErrorHandler(String.Format("när vår referens {0} sattes.", invoice.OurReference))

            If invoice.LocalRemark.Length > 0 Then
                [error] = AdkSetStr(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_KOMMENTAR, invoice.LocalRemark)
                If [error].lRc <> 0 Then ErrorHandler(String.Format("när kommentar {0} sattes.", invoice.LocalRemark))
            End If
            ' This flag is set only when the connected version is Admin2000.
            If AdkVersion = Version.Admin2000 Then
                [error] = AdkSetBool(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_EJ_BESTORDER, True)
                If [error].lRc <> 0 Then ErrorHandler("när fakturan flaggades för att inga beställningsorder skall skapas.")
            End If
            ' Field 121 is set by its number rather than by a named constant. It is set to True on
            ' every invoice.
            [error] = AdkSetBool(hInvoice, 121, True)
            If [error].lRc <> 0 Then ErrorHandler("när fakturatyp sattes till kassakvitto.")


            ' Row i of the row block matches invoice.Lines item i. Because the block was sized to
            ' Lines.Count, every index from 0 to Count-1 is in range. With no lines the loop does
            ' not run, and an empty row block is attached.
            For i = 0 To invoice.Lines.Count - 1
                Try

                    Dim hRow As Integer = AdkGetDataRow(rows, i)

                    Dim il As InvoiceLine = invoice.Lines.Item(i)

                    ' A line with an article number becomes an article row. A line without one
                    ' becomes a text row, which is marked "T" and carries its price, account and
                    ' VAT setting directly.
                    If il.ArticleNumber.Length > 0 Then


                        [error] = AdkSetStr(hRow, ADK_FAKTURARAD_FIELDS.ADK_FAKTURARAD_ARTNR, il.ArticleNumber)
                        If [error].lRc <> 0 Then ErrorHandler(String.Format("när artikelnummer {0} sattes för artikel {1}.", il.ArticleNumber, il.Description))

                        ' PadRight(60).Substring(0, 60).Trim caps the description at 60 characters
                        ' without throwing on short text. For example, a 75-character description
                        ' keeps its first 60 characters, while "Milk" is padded to 60 and then
                        ' trimmed back to "Milk". Trailing spaces of the original are also
                        ' removed.
                        [error] = AdkSetStr(hRow, ADK_FAKTURARAD_FIELDS.ADK_FAKTURARAD_ARTIKELBENAMNING, il.Description.PadRight(60).Substring(0, 60).Trim)
                        If [error].lRc <> 0 Then ErrorHandler(String.Format("när beskrivning {0} sattes för artikel {1}.", il.Description, il.ArticleNumber))

                        [error] = AdkSetDouble(hRow, ADK_FAKTURARAD_FIELDS.ADK_FAKTURARAD_LEVPROD, Convert.ToDouble(il.Quantity))
                        If [error].lRc <> 0 Then ErrorHandler(String.Format("när levererat antal {0} sattes för artikel {1}.", il.Quantity, il.ArticleNumber))

                        ' Delivered quantity is always set. The same quantity is also written as
                        ' the ordered quantity, but only on Admin1000 and Admin2000.
                        If AdkVersion = Version.Admin1000 Or AdkVersion = Version.Admin2000 Then
                            [error] = AdkSetDouble(hRow, ADK_FAKTURARAD_FIELDS.ADK_FAKTURARAD_BESTPROD, Convert.ToDouble(il.Quantity))
                            If [error].lRc <> 0 Then ErrorHandler(String.Format("när beställt antal {0} sattes för artikel {1}.", il.Quantity, il.ArticleNumber))
                        End If

                        [error] = AdkSetDouble(hRow, ADK_FAKTURARAD_FIELDS.ADK_FAKTURARAD_APRIS, Convert.ToDouble(il.Price))
                        If [error].lRc <> 0 Then ErrorHandler(String.Format("när pris {0} sattes för artikel {1}.", il.Price, il.ArticleNumber))

                        [error] = AdkSetDouble(hRow, ADK_FAKTURARAD_FIELDS.ADK_FAKTURARAD_RAB, Convert.ToDouble(il.Discount))
                        If [error].lRc <> 0 Then ErrorHandler(String.Format("när rabatt {0} sattes för artikel {1}.", il.Discount, il.ArticleNumber))


                    Else
                        ' On text rows the price goes into field 9, which is addressed by number.
                        [error] = AdkSetStr(hRow, ADK_FAKTURARAD_FIELDS.ADK_FAKTURARAD_RADTYP, "T")
                        If [error].lRc <> 0 Then ErrorHandler(String.Format("när textrad sattes för artikel {0}.", il.Description))

                        [error] = AdkSetStr(hRow, ADK_FAKTURARAD_FIELDS.ADK_FAKTURARAD_ARTIKELBENAMNING, il.Description.PadRight(60).Substring(0, 60).Trim)
                        If [error].lRc <> 0 Then ErrorHandler(String.Format("när {0} sattes för artikel {1}.", il.Account, il.Description))

                        [error] = AdkSetDouble(hRow, 9, Convert.ToDouble(il.Price))
                        If [error].lRc <> 0 Then ErrorHandler(String.Format("när pri {0} sattes för rad {1}.", il.Price, il.Description))

                        If il.Account.Length > 0 Then
                            [error] = AdkSetStr(hRow, ADK_FAKTURARAD_FIELDS.ADK_FAKTURARAD_KONTO, il.Account)
                            If [error].lRc <> 0 Then ErrorHandler(String.Format("när konto {0} sattes för rad {1}.", il.Account, il.Description))
                        End If

                        ' Only NoVat lines get "0" written to the VAT field. Other text rows leave
                        ' that field as the ADK sets it.
                        If il.NoVat Then
                            [error] = AdkSetStr(hRow, ADK_FAKTURARAD_FIELDS.ADK_FAKTURARAD_MOMS, "0")
                            If [error].lRc <> 0 Then ErrorHandler(String.Format("när moms 0 sattes för rad {0}.", il.Description))
                        End If
                    End If


                    ' ProfitCentre is applied after the article/text split, so it is set on both
                    ' kinds of row when it is not empty.
                    If il.ProfitCentre.Length > 0 Then
                        [error] = AdkSetStr(hRow, ADK_FAKTURARAD_FIELDS.ADK_FAKTURARAD_RESULTATENHET, il.ProfitCentre)
                        If [error].lRc <> 0 Then ErrorHandler("när resultatenhet sattes.")
                    End If

                Catch ex As Exception
                    Throw ex
                End Try
            Next

            ' After the row block is attached to the invoice, rows is set to 0. From here on the
            ' Finally block frees only hInvoice and does not free the row block separately.
            [error] = AdkSetData(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_FAKTURARAD, rows)
            If [error].lRc <> 0 Then ErrorHandler("när faktura raderna lades till.")
            rows = 0

            ' The row count written to the invoice is Lines.Count, the same size used to create
            ' the row block.
            [error] = AdkSetDouble(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_ANTALRADER, invoice.Lines.Count)
            If [error].lRc <> 0 Then ErrorHandler("när antal rader sattes.")
            ' The sort order is set to invoice number before the add. The payment step later sets
            ' this order again before looking the invoice up by that number.
            [error] = AdkSetSortOrder(hInvoice, ADK_SORT_ORDER.ADK_SORT_BY_FAKTNR)
            If [error].lRc <> 0 Then ErrorHandler("när softeringsordning på fakturanummer sattes.")

            ' If this first add succeeds, the error branch below is skipped and the invoice number
            ' is read straight away.
            [error] = AdkAdd(hInvoice)

            If [error].lRc <> 0 Then
                ' AdkGetErrorText fills a 200-space buffer, and 200 is passed as its length.
                Dim lpszMsg As String = New String(" "c, 200)
                AdkGetErrorText([error], Fix(0), lpszMsg, 200)
                ' Only code 50 gets a second attempt, and only when CorporateNumber is exactly
                ' "555555-5555". Any other failing code, or code 50 for any other corporate
                ' number, goes to ErrorHandler.
                Select Case [error].lRc
                Case 50
                    If invoice.CorporateNumber = "555555-5555" Then
                        ' Only article rows are checked. Each article number that
                        ' CheckIfArticleExists does not find is logged, added with AddArticle and
                        ' then given the line's description and price through UpdateArticle. Text
                        ' rows are skipped.
                        For i = 0 To invoice.Lines.Count - 1
                            Dim il As InvoiceLine = invoice.Lines.Item(i)
                            If il.ArticleNumber.Length > 0 Then
                                If Not CheckIfArticleExists(il.ArticleNumber) Then
                                    Logg(String.Format("Artikel saknas i Visma '{0}' - {1}", il.ArticleNumber, il.Description), EventLogEntryType.Information)
                                    If AddArticle(il.ArticleNumber) Then
                                        ' The line's description and its price, converted to
                                        ' Double, are passed along with fixed values for the
                                        ' remaining arguments.
                                        UpdateArticle(il.ArticleNumber, il.Description, "", 0.0, Convert.ToDouble(il.Price), "v", "varor", "St", "1", 0D)
                                        Logg(String.Format("Lagt till artikel {0} {1}", il.ArticleNumber, il.Description), EventLogEntryType.Information)
                                    End If
                                End If
                            End If
                        Next
                        ' The add is retried once on the same handle, with all fields and rows
                        ' already set. A second failure goes to ErrorHandler.
                        [error] = AdkAdd(hInvoice)
                        If [error].lRc <> 0 Then ErrorHandler("när fakturan lades till i Visma...")

                    Else
                        ErrorHandler("när fakturan lades till i Visma.")
                    End If
                Case Else
                    ErrorHandler("när fakturan lades till i Visma.")
                End Select
            End If


            Dim retInvoiceNumber As Double = 0.0
            ' The invoice number is read from the handle after the add, as a Double.
            [error] = AdkGetDouble(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_FAKTNR, retInvoiceNumber)
            If [error].lRc <> 0 Then ErrorHandler("när fakturanumret hämtades")

            ' The number is written to the caller's object. Since that object is also returned,
            ' the caller sees it either way.
            invoice.Number = retInvoiceNumber


            'Create payment
            If retInvoiceNumber > 0 And payInvoice Then
                ' Each payment is registered against the new invoice number and the invoice date,
                ' with its own amount and payway code, in list order.
                For Each payment In invoice.Payments
                    SetPaymentToInvoice(invoice.Number, invoice.Date, payment.Amount, payment.PaywayCode)
                Next
                ' To read field 62 after the payments, the handle is sorted by invoice number,
                ' keyed with the new number and searched with AdkFind2.
                [error] = AdkSetSortOrder(hInvoice, ADK_SORT_ORDER.ADK_SORT_BY_FAKTNR)
                If [error].lRc <> 0 Then ErrorHandler("när vi satte sorteringsordning efter att fakturan skapats")

                [error] = AdkSetDouble(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_FAKTNR, retInvoiceNumber)
                If [error].lRc <> 0 Then ErrorHandler(String.Format("när vi satte fakturanummer {0} för att söka upp fakturan efter att den skapats", retInvoiceNumber))

                [error] = AdkFind2(hInvoice, 0)
                If [error].lRc <> 0 Then ErrorHandler(String.Format("när vi sökte fakturanummer {0} efter att den skapats", retInvoiceNumber))

                Dim checkBalance As Double = 0.0
                ' Field 62 is addressed by number. Its value decides below whether one more
                ' payment is registered.
                [error] = AdkGetDouble(hInvoice, 62, checkBalance)
                If [error].lRc <> 0 Then ErrorHandler("")

                ' The Double is converted to Boolean here, so any nonzero value passes and 0.0
                ' does not. For example, 0.5 or -0.25 leads to a call to SetPaymentToInvoice with
                ' that amount and RoundOffCode.
                If checkBalance Then
                    SetPaymentToInvoice(invoice.Number, invoice.Date, checkBalance, invoice.RoundOffCode)
                End If
            End If


            Return invoice

        Catch ex As Exception
            Throw ex
        Finally
            ' The handles are freed even when an exception leaves the method. A handle of 0 or less
            ' is never passed to AdkDeleteStruct.
            If hInvoice > 0 Then AdkDeleteStruct(hInvoice)
            If rows > 0 Then AdkDeleteStruct(rows)
        End Try
    End Function
    ''' <summary>
    ''' Scans invoices in invoice-number order from key 1 and returns one Invoice per record whose
    ''' comment starts with "Kvitto ". Each returned Invoice has only Number and ReceiptNumber set.
    ''' </summary>
    Public Function GetListOfInvoicesWithReceiptNumber() As List(Of Invoice)
        ' result starts empty, so a scan that finds nothing returns an empty list rather than
        ' Nothing.
        Dim hInvoice As Integer = AdkCreateData(ADK_TABLES.ADK_TABLE_FAKTURA)
        Dim result As List(Of Invoice) = New List(Of Invoice)
        Try
            [error] = AdkSetSortOrder(hInvoice, ADK_SORT_ORDER.ADK_SORT_BY_FAKTNR)
            If [error].lRc <> 0 Then ErrorHandler("när vi satte sorteringsordning")

            ' The scan key is invoice number 1 under the number sort order. If AdkFindEx returns a
            ' nonzero code, the loop never runs and the empty list is returned.
            [error] = AdkSetDouble(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_FAKTNR, 1)
            If [error].lRc <> 0 Then ErrorHandler("när första fakturan hämtades")

            [error] = AdkFindEx(hInvoice, ADK_FIND_EX_MODES.ADK_FIND_ONLY)

            ' The loop keeps going while the last ADK call left lRc at zero. The AdkNext step at
            ' the end of each pass is what normally ends it.
            Do While [error].lRc = 0

                ' The comment is read into a buffer of 15 spaces, and that length is passed as the
                ' maximum.
                Dim receipt As String = New String(" "c, 15)
                [error] = AdkGetStr(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_KOMMENTAR, receipt, receipt.Length)
                If [error].lRc <> 0 Then ErrorHandler(String.Format("när kvittonummer hämtades på fakturan.", ""))

                If receipt.Length > 0 Then
                    ' The prefix test is case-sensitive and needs the space after "Kvitto".
                    ' Comments without it are left out of the list.
                    If receipt.StartsWith("Kvitto ") Then
                        ' Parsing takes the text after the 7-character "Kvitto " prefix, up to the
                        ' next space or the end of the text. For example, "Kvitto 1234    " gives "1234".
                        ' CType to Integer throws if the text is not numeric.
                        Dim receiptNumber As String = receipt.Substring(7)
                        receiptNumber = receiptNumber.Split(" "c)(0).Trim()
                        ' The text goes through Integer before it is stored in the Long. A value
                        ' outside the Integer range throws an overflow exception.
                        Dim invoiceNumber As Long = CType(receiptNumber, Integer)
                        Dim retInvoiceNumber As Double = 0.0
                        [error] = AdkGetDouble(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_FAKTNR, retInvoiceNumber)
                        If [error].lRc <> 0 Then ErrorHandler("när fakturanumret hämtades")
                        Dim newInvoice As Invoice = New Invoice()
                        ' The invoice number is read from the current record of the scan, not from
                        ' the comment.
                        newInvoice.Number = retInvoiceNumber
                        newInvoice.ReceiptNumber = invoiceNumber
                        result.Add(newInvoice)
                    End If
                End If

                Try
                    [error] = AdkNext(hInvoice)
                    If [error].lRc <> 0 Then
                        Select Case [error].lRc
                        ' Code 79 from AdkNext raises nothing and simply ends the loop, because
                        ' lRc is no longer zero. Any other nonzero code goes to ErrorHandler. The
                        ' Catch passes any exception from this step on to the caller.
                        Case 79
                        Case Else
                            ErrorHandler("när vi hämtade nästa faktura")
                        End Select
                    End If
                Catch
                    Throw
                End Try
            Loop

            Return result

        Catch ex As Exception
            Throw ex
        Finally
            If hInvoice > 0 Then AdkDeleteStruct(hInvoice)
        End Try
    End Function

    ''' <summary>
    ''' Scans invoices sorted by customer number and then invoice number, starting at
    ''' customerNumber. It collects records whose field 62 value is above zero and whose comment
    ''' starts with "Kvitto ". Balance, Number, ReceiptNumber and the date text are filled on each
    ''' result.
    ''' </summary>
    Public Function GetUnpaidInvoices(ByVal customerNumber As String, Optional ByVal corporateNumber As String = "") As List(Of Invoice)
        Dim hInvoice As Integer = AdkCreateData(ADK_TABLES.ADK_TABLE_FAKTURA)
        Dim result As List(Of Invoice) = New List(Of Invoice)
        Try
            ' The two-key sort order lets the customer number alone serve as the search key set
            ' below.
            [error] = AdkSetSortOrder(hInvoice, ADK_SORT_ORDER.ADK_SORT_BY_KUNDNR_FAKTNR)
            If [error].lRc <> 0 Then ErrorHandler("när vi satte sorteringsordning efter att fakturan skapats")

            [error] = AdkSetStr(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_KUNDNR, customerNumber)
            If [error].lRc <> 0 Then ErrorHandler(String.Format("när kundnr {0} sattes i GetUnpaidInvoices.", customerNumber))

            [error] = AdkFindEx(hInvoice, ADK_FIND_EX_MODES.ADK_FIND_ONLY)
            Do While [error].lRc = 0
                Dim checkBalance As Double = 0.0
                [error] = AdkGetDouble(hInvoice, 62, checkBalance)
                If [error].lRc <> 0 Then ErrorHandler("")
                ' Only strictly positive values pass. Records with zero or negative values are
                ' skipped, but the scan still advances past them.
                If checkBalance > 0 Then
                    Dim receipt As String = New String(" "c, 15)
                    [error] = AdkGetStr(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_KOMMENTAR, receipt, receipt.Length)
                    If [error].lRc <> 0 Then ErrorHandler(String.Format("när kvittonummer hämtades på fakturan.", ""))
                    If receipt.Length > 0 Then
                        If receipt.StartsWith("Kvitto ") Then
                            ' The receipt number is parsed as in
                            ' GetListOfInvoicesWithReceiptNumber: the text after the 7-character
                            ' prefix, up to the next space.
                            Dim receiptNumber As String = receipt.Substring(7)
                            receiptNumber = receiptNumber.Split(" "c)(0).Trim()
                            Dim invoiceNumber As Long = CType(receiptNumber, Integer)
                            Dim retInvoiceNumber As Double = 0.0
                            [error] = AdkGetDouble(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_FAKTNR, retInvoiceNumber)
                            If [error].lRc <> 0 Then ErrorHandler("när fakturanumret hämtades")


                            Dim invoiceDate As Long = 0
                            ' The invoice date comes back as the ADK's integer date and is turned
                            ' back into text in a 20-space buffer for the result.
                            [error] = AdkGetDate(hInvoice, ADK_FAKTURA_FIELDS.ADK_FAKTURA_FAKTDAT, invoiceDate)
                            If [error].lRc <> 0 Then ErrorHandler("")

                            Dim data As String = New String(" "c, 20)
                            [error] = AdkLongToDate(invoiceDate, data, data.Length)
                            If [error].lRc <> 0 Then ErrorHandler("")

                            ' onlyNew is True unless the corporateNumber rule below turns it off.
                            Dim onlyNew As Boolean = True

                            ' An invoice is left out only when corporateNumber is "555555-5555"
                            ' and the invoice number is below 116222. For example, 116221 is
                            ' skipped and 116222 is kept. With the default empty corporateNumber,
                            ' nothing is left out.
                            If corporateNumber = "555555-5555" And retInvoiceNumber < 116222 Then
                                onlyNew = False
                            End If

                            If onlyNew Then
                                Dim newInvoice As Invoice = New Invoice()
                                newInvoice.Balance = checkBalance
                                newInvoice.Number = retInvoiceNumber
                                ' invoiceNumber is a Long that came from an Integer conversion, so
                                ' CInt here cannot overflow.
                                newInvoice.ReceiptNumber = CInt(invoiceNumber)
                                newInvoice.Date = data
                                result.Add(newInvoice)
                            End If
                        End If
                    End If
                End If

                Try
                    [error] = AdkNext(hInvoice)
                    If [error].lRc <> 0 Then
                        Select Case [error].lRc
                        Case 79
                        Case Else
                            ' Here the message passed to ErrorHandler is the customer number
                            ' itself.
                            ErrorHandler(customerNumber)
                        End Select
                    End If
                Catch
                    Throw
                End Try
            Loop

            Return result
        Catch ex As Exception
            Throw ex
        Finally
            If hInvoice > 0 Then AdkDeleteStruct(hInvoice)
        End Try
    End Function

    ''' <summary>
    ''' Works only on Admin1000 and Admin2000. On any other version it returns the order unchanged,
    ''' without creating handles, and the Finally block frees nothing because both handles stay 0.
    ''' </summary>
    Public Function CreateOrder(ByVal order As Invoice) As Invoice
        'Skapa order
        Dim hOrder As Integer = 0
        ' Both handles start at 0, so the Finally block frees only the handles that were actually
        ' created.
        Dim hOrderRows As Integer = 0

        Try

            'Skall endast skapa ordrar på barnens företag.
            If Me.AdkVersion = Version.Admin1000 Or Me.AdkVersion = Version.Admin2000 Then

                hOrder = AdkCreateData(ADK_TABLES.ADK_TABLE_ORDER)
                hOrderRows = AdkCreateDataRow(ADK_TABLES.ADK_TABLE_ORDERRAD, order.Lines.Count)


                [error] = AdkSetStr(hOrder, ADK_ORDER_FIELDS.ADK_ORDER_KUNDNR, order.CustomerNumber)
                If [error].lRc <> 0 Then ErrorHandler("")

                ' Reference text is capped at 50 characters and the two order-number/reference
                ' fields below at 25, using the same pad-cut-trim step as the descriptions. For
                ' example, "ABC" stays "ABC".
                [error] = AdkSetStr(hOrder, ADK_ORDER_FIELDS.ADK_ORDER_REFERENS, order.YourReference.PadRight(50).Substring(0, 50).Trim())
                If [error].lRc <> 0 Then ErrorHandler("")

                [error] = AdkSetStr(hOrder, ADK_ORDER_FIELDS.ADK_ORDER_BESTNR, order.YourOrderNumber.PadRight(25).Substring(0, 25).Trim())
                If [error].lRc <> 0 Then ErrorHandler("")

                [error] = AdkSetStr(hOrder, ADK_ORDER_FIELDS.ADK_ORDER_VARREF, order.OurReference.PadRight(25).Substring(0, 25).Trim())
                If [error].lRc <> 0 Then ErrorHandler("")

                Dim nrDate As Integer = 0
                ' The order date goes through the same yyyy-MM-dd to integer conversion as the
                ' invoice date in CreateInvoice.
                [error] = AdkDateToLong(String.Format("{0:yyyy-MM-dd}", order.Date), nrDate)
                If [error].lRc <> 0 Then ErrorHandler("")

                [error] = AdkSetDate(hOrder, ADK_ORDER_FIELDS.ADK_ORDER_ORDERDAT, nrDate)
                If [error].lRc <> 0 Then ErrorHandler("")

                [error] = AdkSetBool(hOrder, ADK_ORDER_FIELDS.ADK_ORDER_STANS, True)
                If [error].lRc <> 0 Then ErrorHandler("")

                For i = 0 To order.Lines.Count - 1

                    Try
                        Dim hRow As Integer = AdkGetDataRow(hOrderRows, i)
                        Dim il As InvoiceLine = order.Lines.Item(i)

                        If il.ArticleNumber.Length > 0 Then
                            [error] = AdkSetStr(hRow, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_ARTNR, il.ArticleNumber)
                            If [error].lRc <> 0 Then ErrorHandler("")

                            [error] = AdkSetStr(hRow, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_ARTIKELBENAMNING, il.Description.ToString().PadRight(60).Substring(0, 60).Trim())
                            If [error].lRc <> 0 Then ErrorHandler("")

                            ' On order rows the ordered and delivered quantities are both set to
                            ' the line quantity.
                            [error] = AdkSetDouble(hRow, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_BESTPROD, Convert.ToDouble(il.Quantity))
                            If [error].lRc <> 0 Then ErrorHandler("")

                            [error] = AdkSetDouble(hRow, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_LEVPROD, Convert.ToDouble(il.Quantity))
                            If [error].lRc <> 0 Then ErrorHandler("")

                            [error] = AdkSetDouble(hRow, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_APRIS, Convert.ToDouble(il.Price))
                            If [error].lRc <> 0 Then ErrorHandler("")

                            ' Discount fields are written only for a nonzero discount. In that
                            ' case the row's DRABATT flag is also set to 0.
                            If il.Discount <> 0 Then
                                [error] = AdkSetDouble(hRow, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_RAB, Convert.ToDouble(il.Discount))
                                If [error].lRc <> 0 Then ErrorHandler("")

                                [error] = AdkSetBool(hRow, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_DRABATT, 0)
                                If [error].lRc <> 0 Then ErrorHandler("")
                            End If
                        Else
                            [error] = AdkSetStr(hRow, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_RADTYP, "T")
                            If [error].lRc <> 0 Then ErrorHandler("")

                            [error] = AdkSetStr(hRow, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_ARTIKELBENAMNING, il.Description.PadRight(60).Substring(0, 60).Trim())
                            If [error].lRc <> 0 Then ErrorHandler(il.ArticleNumber)

                            ' As on invoice text rows, the price goes into field 9 by number.
                            [error] = AdkSetDouble(hRow, 9, Convert.ToDouble(il.Price))
                            If [error].lRc <> 0 Then ErrorHandler("när priset sattes på orderraden i Visma.")

                            If il.Account.Length > 0 Then
                                [error] = AdkSetStr(hRow, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_KONTO, il.Account)
                                If [error].lRc <> 0 Then ErrorHandler(String.Format("när bokföringskonto {0} sattes på orderraden i Visma.", il.Account))
                            End If

                            If il.NoVat Then
                                [error] = AdkSetStr(hRow, ADK_ORDERRAD_FIELDS.ADK_ORDERRAD_MOMS, "0")
                                If [error].lRc <> 0 Then ErrorHandler("när orderraden markerades för noll moms i Visma.")
                            End If

                        End If


                    Catch ex As Exception
                        Throw ex
                    End Try
                Next

                ' After the row block is attached to the order, hOrderRows is set to 0, so from
                ' here the Finally block frees only hOrder.
                [error] = AdkSetData(hOrder, ADK_ORDER_FIELDS.ADK_ORDER_ORDERRAD, hOrderRows)
                If [error].lRc <> 0 Then ErrorHandler("när raderna las till på ordern i Visma.")
                hOrderRows = 0

                [error] = AdkSetDouble(hOrder, ADK_ORDER_FIELDS.ADK_ORDER_ANTALRADER, Convert.ToDouble(order.Lines.Count))
                If [error].lRc <> 0 Then ErrorHandler("när antal rader sattes på ordern i Visma.")


                ' On success the order number is read, a flag is set on the same handle and saved
                ' with AdkUpdate. Number is assigned only on that path.
                [error] = AdkAdd(hOrder)
                If [error].lRc <> 0 Then
                    ErrorHandler("när ordern lades till i Visma.")
                Else

                    Dim retOrderNumber As Double = 0.0
                    [error] = AdkGetDouble(hOrder, ADK_ORDER_FIELDS.ADK_ORDER_ORDERNR, retOrderNumber)
                    If [error].lRc <> 0 Then ErrorHandler("när ordernumret hämtades från ordern i Visma.")

                    ' This change happens after the add, so it needs the AdkUpdate call below to
                    ' be stored.
                    [error] = AdkSetBool(hOrder, ADK_ORDER_FIELDS.ADK_ORDER_FSEDELSKRIVEN, 1)
                    If [error].lRc <> 0 Then ErrorHandler("när följsedeln markerades som utskriven på ordern i Visma.")

                    [error] = AdkUpdate(hOrder)
                    If [error].lRc <> 0 Then ErrorHandler("när ordern uppdaterades i Visma.")

                    ' If the add fails, ErrorHandler is called and Number is left unchanged.
                    order.Number = retOrderNumber
                End If
            End If

            Return order

        Catch ex As Exception
            Throw ex
        Finally
            If hOrder > 0 Then AdkDeleteStruct(hOrder)
            If hOrderRows > 0 Then AdkDeleteStruct(hOrderRows)

        End Try
    End Function
    ''' <summary>
    ''' Appends one timestamped line to a log file named for the day. Any exception inside is caught
    ''' and dropped, so a logging failure never reaches the caller.
    ''' </summary>
    Private Sub Logg(ByVal message As String, Optional ByVal EventEntryType As EventLogEntryType = EventLogEntryType.Information)
        Try
            Dim LoggPath As String

            ' Only Error entries get the "FEL: - " prefix. Information and other types are written
            ' as given.
            If EventEntryType = EventLogEntryType.Error Then message = "FEL: - " & message


            ' The folder comes from GetRegistryValue, which is given a folder under the user's
            ' Documents folder among its arguments.
            LoggPath = GetRegistryValue("Path", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\BelvoDex\Loggfiler", "Log", "BelvoDex")

            ' The folder is created only when it is missing, so the file write below has a place
            ' to go.
            If Not System.IO.Directory.Exists(LoggPath) Then
                System.IO.Directory.CreateDirectory(LoggPath)
            End If

            Dim LoggFile As String
            ' The file name carries the current day in yyyy-MM-dd form, so each day gets its own
            ' file.
            LoggFile = LoggPath & String.Format("\BelvoDex Sync Center {0:yyyy-MM-dd}.log", Now())

            My.Computer.FileSystem.WriteAllText(LoggFile, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbCrLf, DateTime.Now, vbTab, message), True)
        Catch ex As Exception

        End Try
    End Sub

End Class
