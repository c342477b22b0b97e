' Builds a digital receipt in XML for a finished sale and returns it as UTF-8 bytes, or Nothing
' when the sale has no card payment with card details. CreateAsByte takes the sale header (the
' first row of cashTable), its item rows and its payment rows. It combines them with the first
' rows of ClientTable and SettingsTable and with VatTable. It fills two parts side by side:
' receiptImage, a printed-style copy made of ReceiptLine text lines at an 80-character width, and
' retailTransaction, the structured line items and totals. Both go under a DigitalReceipt root in
' the namespace held by rszt, which can be saved to a folder named in the registry before it is
' serialized.
Imports BelvoDex.Core
Imports BelvoDex.Core.Tools

Public Class RezeetReceipt

#Region "Create"
    ''' <summary>
    ''' Only row 0 of cashTable, ClientTable and SettingsTable is read, so each must hold at least
    ''' one row, while cashRowsTable and cashPayTable are walked in full. The result is Nothing when
    ''' a card payment row has an empty CardNumberAlias, or when no payment row has a CardAcquirer.
    ''' </summary>
    Public Function CreateAsByte(ByVal cashTable As DataTable, _
                                 ByVal cashRowsTable As DataTable, _
                                 ByVal cashPayTable As DataTable) As Byte()

        Dim xsi As String = "http://www.w3.org/2001/XMLSchema-instance"
        Dim rszt As String = "http://www.nrf-arts.org/IXRetail/namespace/"
        ' The value pairs the namespace with its schema file, separated by a space, as
        ' xsi:schemaLocation expects.
        Dim schemaLocation As String = "http://www.nrf-arts.org/IXRetail/namespace/ http://www.nrf-arts.org/IXRetail/namespace/DigitalReceiptV2.0.0.xsd"
        'Antal tecken i en textrad
        Const monoSpacedNumberOfCharacters As Integer = 80


        ' Turning the strings into XNamespace lets the root name and the xsi attribute be built
        ' with the + operator further down.
        Dim rsztNs As XNamespace = rszt
        Dim xsiNs As XNamespace = xsi

        ' Numbers the LineItem elements in order: one per item row, then the text row, then one
        ' per card tender. With 3 item rows and 1 card payment they get 0, 1, 2, 3 and 4.
        Dim sequenceNumber As Integer = 0
        ' One more than the value stored under Integration\Rezeet, which defaults to 0; it is used
        ' only as the SequenceNumber of the tax line item.
        Dim receiptSequenceNumber As Integer = BelvoDex.Core.Tools.GetRegistryValue("SequenceNumber", 0, "Integration\Rezeet", "BelvoDex") + 1
        ' Dash separator used twice in the printed image and once as a TextRow line item.
        Dim hl As String = "--------------------------------------------------------------------------------"

        ' ItemCount counts every item row, including rows whose Quantity is null.
        Dim retailTransaction = New XElement("RetailTransaction", _
                                New XElement("ItemCount", cashRowsTable.Rows.Count))

        ' The header lines come from the first ClientTable row (name, organisation name, address
        ' with zip and city, and phone), framed by empty lines.
        Dim receiptImage = New XElement("ReceiptImage", _
                                New XElement("ReceiptLine", ""), _
                                New XElement("ReceiptLine", ClientTable.Rows(0)("Name")), _
                                New XElement("ReceiptLine", ""), _
                                New XElement("ReceiptLine", ClientTable.Rows(0)("OrgName")), _
                                New XElement("ReceiptLine", ClientTable.Rows(0)("PostalAddress1") + ", " + ClientTable.Rows(0)("PostalZipCode") + "  " + ClientTable.Rows(0)("PostalCity")), _
                                New XElement("ReceiptLine", "Telefon: " + ClientTable.Rows(0)("Phone")), _
                                New XElement("ReceiptLine", "") _
                                )

        ' Each CR-separated piece of the top advertising setting becomes its own line; an empty
        ' setting still adds one empty line, because Split returns one empty piece.
        For Each row In SettingsTable.Rows(0)("CashReceiptAdvertisingTextOnTop").ToString.Split(ControlChars.Cr)
            receiptImage.Add(New XElement("ReceiptLine", row))
        Next

        receiptImage.Add(New XElement("ReceiptLine", hl))

        For Each dr As DataRow In cashRowsTable.Rows
            ' The left column holds quantity, unit and description, and the right column holds the
            ' line total; both go to LeftAndRightColum with the 80-character width. The 0.##
            ' format drops trailing zeros: quantity 3 with unit st gives 3st, and 1.256 gives
            ' 1.26, with the decimal separator taken from the current culture.
            receiptImage.Add(New XElement("ReceiptLine", LeftAndRightColum(String.Format("{0:0.##}{1} {2}", dr("Quantity"), dr("Unit"), dr("Description")), String.Format("{0:0.00} kr", dr("TotalInclVat")), monoSpacedNumberOfCharacters)))
        Next
        receiptImage.Add(New XElement("ReceiptLine", hl))

        ' The printed total is the header's Total, not a sum of the item lines above it.
        receiptImage.Add(New XElement("ReceiptLine", LeftAndRightColum("Totalt:", String.Format("{0:0.00} kr", cashTable.Rows(0)("Total")), monoSpacedNumberOfCharacters)))
        receiptImage.Add(New XElement("ReceiptLine", ""))


        ' Set once a card payment with a non-empty alias has been printed; the check after the
        ' loop depends on it.
        Dim noCardPay As Boolean = False
        For Each rowPay As DataRow In cashPayTable.Rows
            ' Every payment row prints its method and amount, whether it is a card payment or not.
            receiptImage.Add(New XElement("ReceiptLine", LeftAndRightColum(rowPay("Payway"), String.Format("{0:0.00} kr", rowPay("Amount")), monoSpacedNumberOfCharacters)))

            ' Here a non-null CardAcquirer marks a card payment, while the XML tender section
            ' further down selects on PayType instead.
            If rowPay("CardAcquirer") IsNot DBNull.Value Then
                ' Returning here drops the whole receipt, even when other payment rows carry full
                ' card data.
                If rowPay("CardNumberAlias").ToString.Length = 0 Then
                    'Behöver ej skrivas ut, innehåller inga kortinformationer, det blir fel om vi tar med detta
                    Return Nothing
                End If

                noCardPay = True
                receiptImage.Add(New XElement("ReceiptLine", rowPay("CardAcquirer")))
                receiptImage.Add(New XElement("ReceiptLine", rowPay("CardMaskedNumber")))
                receiptImage.Add(New XElement("ReceiptLine", rowPay("CardType")))

                ' The card terminal text is split on CR, and Trim strips surrounding whitespace
                ' such as the LF left over from a CR LF pair.
                For Each row In rowPay("CardPaymentInfo").ToString.Split(ControlChars.Cr)
                    receiptImage.Add(New XElement("ReceiptLine", row.Trim))
                Next

                receiptImage.Add(New XElement("ReceiptLine", "Butiksnr: " & rowPay("CardStoreNumber")))
                receiptImage.Add(New XElement("ReceiptLine", "TermId: " & rowPay("CardTermId")))
                receiptImage.Add(New XElement("ReceiptLine", "Ref.nr: " & rowPay("CardRRN")))
            End If

        Next
        receiptImage.Add(New XElement("ReceiptLine", ""))

        ' A receipt is produced only when at least one card payment with an alias was printed, so
        ' cash-only sales return Nothing.
        If Not noCardPay Then
            'Behöver ej skrivas ut, innehåller inga kortinformationer
            Return Nothing
        End If


        ' The date is appended in the current culture's default text form.
        receiptImage.Add(New XElement("ReceiptLine", "Datum: " & cashTable.Rows(0)("CreatedDateTime")))
        receiptImage.Add(New XElement("ReceiptLine", "Kontrollenhet: " & cashTable.Rows(0)("ControlBoxID")))
        receiptImage.Add(New XElement("ReceiptLine", "Kassa: " & cashTable.Rows(0)("CashierID")))
        receiptImage.Add(New XElement("ReceiptLine", "Kassör: " & cashTable.Rows(0)("UserName")))
        receiptImage.Add(New XElement("ReceiptLine", ""))

        receiptImage.Add(New XElement("ReceiptLine", "Moms"))

        ' Groups the item rows by VAT code and prints one line for each code that occurs in the
        ' sale; codes with no matching rows print nothing.
        For Each rowVat As DataRow In VatTable.Rows
            Dim _VatPrice As Decimal = 0
            Dim _VatAmount As Decimal = 0
            Dim _VatTotal As Decimal = 0
            ' The filter text reads VatID=<id>, so the id must be a value that the DataTable
            ' expression parser accepts.
            Dim foundRows As DataRow() = cashRowsTable.Select("VatID=" & rowVat("ID").ToString)

            If foundRows.Length > 0 Then
                For I As Integer = 0 To foundRows.Length - 1
                    ' Rows with a null Quantity are left out of all three sums.
                    If foundRows(I)("Quantity") IsNot DBNull.Value Then
                        _VatPrice += foundRows(I)("Price") * foundRows(I)("Quantity")
                        _VatAmount += foundRows(I)("Vat")
                        _VatTotal += foundRows(I)("TotalInclVat")
                    End If
                Next


                ' Only the VAT amount sum is printed. With AddProcent 25 and row VAT of 10.00 and
                ' 2.50 this gives "25% 12.50 kr", and AddProcent 6 prints as 06%.
                receiptImage.Add(New XElement("ReceiptLine", String.Format("{0:00}% {1:0.00} kr", rowVat("AddProcent"), _VatAmount)))
            End If

        Next
        receiptImage.Add(New XElement("ReceiptLine", ""))

        ' The bottom advertising text is split into lines the same way as the top text.
        For Each row In SettingsTable.Rows(0)("CashReceiptAdvertisingTextOnBottom").ToString.Split(ControlChars.Cr)
            receiptImage.Add(New XElement("ReceiptLine", row))
        Next
        receiptImage.Add(New XElement("ReceiptLine", ""))
        receiptImage.Add(New XElement("ReceiptLine", "Vi använder BelvoDex® Kassa från belvodex.example"))
        receiptImage.Add(New XElement("ReceiptLine", ""))


        ' Builds one Sale line item per item row, in the same order as the printed item lines.
        For Each dr As DataRow In cashRowsTable.Rows

            ' A null Quantity counts as zero in the amount calculations, while the Quantity
            ' element below still takes the raw column value.
            Dim quantity As Object = If(dr("Quantity") Is DBNull.Value, 0D, dr("Quantity"))
            ' ExtendedAmount is the unit price including VAT times quantity, and
            ' ExtendedDiscountAmount multiplies that by Discount: price 100, quantity 2 and
            ' Discount 0.1 give 200 and 20. Percent scales VatAddProcent by 100, so 0.25 becomes
            ' 25.
            retailTransaction.Add(New XElement("LineItem", _
                                    New XElement("Sale", _
                                        New XAttribute("TaxableFlag", True), _
                                        New XAttribute("ReturnableFlag", True), _
                                        New XAttribute("ItemType", "Stock"), _
                                        New XElement("POSIdentity", _
                                            New XElement("POSItemID", dr("Number")) _
                                        ), _
                                        New XElement("Description", dr("Description")), _
                                        New XElement("ActualSalesUnitPrice", _
                                            New XAttribute("Currency", "SEK"), dr("PriceInclVat")), _
                                        New XElement("ExtendedAmount", _
                                            New XAttribute("Currency", "SEK"), dr("PriceInclVat") * quantity), _
                                        New XElement("ExtendedDiscountAmount", _
                                            New XAttribute("Currency", "SEK"), dr("PriceInclVat") * quantity * dr("Discount")), _
                                        New XElement("Quantity", _
                                            New XAttribute("UnitOfMeasureCode", dr("Unit")), dr("Quantity")), _
                                        New XElement("Tax", _
                                            New XElement("Amount", _
                                                New XAttribute("Currency", "SEK"), dr("Vat")), _
                                            New XElement("Percent", dr("VatAddProcent") * 100) _
                                        ) _
                                    ), _
                                    New XElement("SequenceNumber", sequenceNumber) _
                            ))


            ' Incremented after each item, so the next LineItem gets the following number.
            sequenceNumber += 1
        Next

        'TextRow sedan
        retailTransaction.Add(New XElement("LineItem", _
                                    New XElement("TextRow", _
                                        New XElement("Text", hl), _
                                        New XElement("SequenceNumber", sequenceNumber) _
                            )))
        sequenceNumber += 1

        For Each dr As DataRow In cashPayTable.Rows
            ' Only payments whose PayType equals PayType.Card get a Tender item; other payments
            ' appear only in the printed image.
            If dr("PayType") = PayType.Card Then
                retailTransaction.Add(New XElement("LineItem", _
                        New XElement("Tender", _
                            New XAttribute("TypeCode", "Sale"), _
                            New XAttribute("TenderType", "CreditDebit"), _
                            New XElement("Amount", _
                                         New XAttribute("Currency", "SEK"), dr("Amount")), _
                            New XElement("Authorization", _
                                            New XElement("RequestedAmount", _
                                                    New XAttribute("Currency", "SEK"), dr("Amount")), _
                                            New XElement("AuthorizationCode", ""), _
                                            New XElement("ReferenceNumber", dr("CardRRN")), _
                                            New XElement("ReceiptText", "Kvittotext!")), _
                            New XElement("CreditDebit", _
                                            New XElement("PrimaryAccountNumber", dr("CardMaskedNumber")), _
                                            New XElement("CreditCardCompanyCode", dr("CardAcquirer")), _
                                            New XElement("AccountIdentificationToken", dr("CardNumberAlias")) _
                            ) _
                        ), _
                    New XElement("SequenceNumber", sequenceNumber) _
                ))
                sequenceNumber += 1
            End If
        Next

        ' Adds the tax LineItem, numbered from receiptSequenceNumber rather than sequenceNumber,
        ' then three Total elements for the net, tax and grand amounts, taken straight from the
        ' header row.
        retailTransaction.Add( _
                New XElement("LineItem", _
                    New XElement("Tax", _
                        New XElement("TaxableAmount", _
                            New XAttribute("Currency", "SEK"), _
                            New XAttribute("TaxIncludedInTaxableAmountFlag", True), _
                            cashTable.Rows(0)("Total")), _
                        New XElement("Amount", _
                            New XAttribute("Currency", "SEK"), cashTable.Rows(0)("Vat")), _
                        New XElement("SequenceNumber", receiptSequenceNumber) _
                    ) _
                ), _
             New XElement("Total", _
                New XAttribute("TypeCode", "Sale"), _
                New XAttribute("TotalType", "TransactionNetAmount"), _
                New XAttribute("CurrencyCode", "SEK"), cashTable.Rows(0)("ValueExclVat")), _
            New XElement("Total", _
                New XAttribute("TypeCode", "Sale"), _
                New XAttribute("TotalType", "TransactionTaxAmount"), _
                New XAttribute("CurrencyCode", "SEK"), cashTable.Rows(0)("Vat")), _
            New XElement("Total", _
                New XAttribute("TypeCode", "Sale"), _
                New XAttribute("TotalType", "TransactionGrandAmount"), _
                New XAttribute("CurrencyCode", "SEK"), cashTable.Rows(0)("Total")) _
                )

        ' Only the root is built with the namespace. The attribute array is flattened into the
        ' root's content ahead of Transaction. VATRegistrationNumber removes the dashes from the
        ' org number and wraps it in SE and 01, so 556677-8899 becomes SE556677889901.
        Dim digitalReceiptDoc = New XElement(rsztNs + "DigitalReceipt", _
                    {New XAttribute(XNamespace.Xmlns + "xsi", xsi),
                     New XAttribute(xsiNs + "schemaLocation", schemaLocation),
                     New XAttribute("MinorVersion", "0"),
                     New XAttribute("MajorVersion", "6"),
                     New XAttribute("FixVersion", "0")},
                     New XElement("Transaction", _
                                New XAttribute("Cancelled", False), _
                                New XElement("BusinessUnit", _
                                    New XElement("UnitID", _
                                        New XAttribute("TypeCode", "RetailStore"), _
                                        New XAttribute("Name", ClientTable.Rows(0)("Name")), _
                                        "60110752" _
                                        ), _
                                    New XElement("Address", _
                                        New XElement("AddressLine", _
                                            New XAttribute("TypeCode", "Street"), _
                                            ClientTable.Rows(0)("PostalAddress1")), _
                                        New XElement("City", ClientTable.Rows(0)("PostalCity")), _
                                        New XElement("PostalCode", ClientTable.Rows(0)("PostalZipCode")), _
                                        New XElement("Country", ClientTable.Rows(0)("PostalCountry")) _
                                    ), _
                                    New XElement("Telephone", _
                                        New XElement("LocalNumber", ClientTable.Rows(0)("Phone")) _
                                    ) _
                                ), _
                                New XElement("WorkstationID", New XAttribute("TypeCode", "POS"), New XAttribute("Mode", "Retail"), "01"), _
                                New XElement("SequenceNumber", 35), _
                                New XElement("OperatorID", New XAttribute("OperatorType", "Cashier"), _
                                    New XAttribute("OperatorName", "Nisse"), _
                                 1), _
                                New XElement("CurrencyCode", "SEK"), _
                                New XElement("TrailerText", _
                                    New XElement("Text", "Welcome")), _
                                New XElement("VATRegistrationNumber", "SE" + ClientTable.Rows(0)("OrgNumber").ToString.Replace("-", "") + "01"), _
                                New XElement("ReceiptDateTime", cashTable.Rows(0)("CreatedDateTime")), _
                                New XElement("ReceiptNumber"), receiptImage, retailTransaction _
                        ) _
                     )

        ' Wraps the root with a UTF-8 XML declaration, which is written when the document is saved
        ' to a file.
        Dim xDoc As New XDocument(New XDeclaration("1.0", "UTF-8", ""), digitalReceiptDoc)


        ' An empty registry value turns file saving off, and the bytes are still returned.
        Dim path As String = Tools.GetRegistryValue("PathToSaveXmlFiles", "", "Integration\Rezeet", "BelvoDex")
        If path.Length > 0 Then
            'Kopiera det till fil:

            If Not System.IO.Directory.Exists(path) Then
                ' The directory is created first because saving into a missing directory throws.
                System.IO.Directory.CreateDirectory(path)
            End If

            ' The file name is the header's Number, so a later receipt with the same number
            ' overwrites the file.
            xDoc.Save(String.Format("{0}\{1}.xml", path, cashTable.Rows(0)("Number")))
        End If


        ' XDocument.ToString leaves out the declaration, so the returned bytes hold only the
        ' element tree, and GetBytes adds no byte order mark.
        Return Text.Encoding.UTF8.GetBytes(xDoc.ToString)
    End Function

#End Region

    
End Class
