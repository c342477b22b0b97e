Imports Xunit

Public Class ReceiptCreateTests

    ''' <summary>
    ''' Every element is looked up in this IXRetail namespace.
    ''' </summary>
    Private Shared ReadOnly Arts As XNamespace = "http://www.nrf-arts.org/IXRetail/namespace"

    Private Shared Function SaleRows() As DataTable
        Dim t As New DataTable
        For Each c In {"ArticleID", "Description", "Number", "Quantity", "PriceInclVat", "TotalInclVat", "VatID", "Price", "Vat", "Total"}
            ' Description and Number are strings, ArticleID and VatID integers, and every other
            ' column is decimal.
            t.Columns.Add(c, If(c = "Description" OrElse c = "Number", GetType(String), If(c = "ArticleID" OrElse c = "VatID", GetType(Integer), GetType(Decimal))))
        Next
        ' Two at 25 make 50 including VAT: 40 net and 10 VAT, at VAT code 1.
        t.Rows.Add(7, "Kaffe", "100", 2D, 25D, 50D, 1, 20D, 10D, 40D)
        t.Rows.Add(DBNull.Value, "Bulle", "101", 1D, 12.5D, 12.5D, 2, 11.16D, 1.34D, 11.16D)
        ' The discount row has a negative article id and no quantity.
        t.Rows.Add(-1, "Rabatt", "102", DBNull.Value, -5D, -5D, 1, -4D, -1D, -4D)
        Return t
    End Function

    Private Shared Function Vats() As DataTable
        Dim t As New DataTable
        t.Columns.Add("ID", GetType(Integer))
        t.Columns.Add("AddProcent", GetType(Decimal))
        t.Rows.Add(1, 25D)
        t.Rows.Add(2, 12D)
        t.Rows.Add(3, 6D)
        Return t
    End Function

    Private Shared Function Payments() As DataTable
        Dim t As New DataTable
        For Each c In {"Payway", "Amount", "CardAcquirer", "CardMaskedNumber"}
            t.Columns.Add(c, If(c = "Amount", GetType(Decimal), GetType(String)))
        Next
        t.Rows.Add("Kort", 40D, "Nets", "************0010")
        t.Rows.Add("PresentKort", 10D, "", "")
        t.Rows.Add("Kontant", 20D, "", "")
        t.Rows.Add("Åter kund", -2.5D, "", "")
        Return t
    End Function

    <Fact>
    Public Sub CreateBuildsTheArtsReceipt()
        ' The receipt total 67.5 equals the payments: 40 + 10 + 20 − 2.5.
        Dim receipt As New BelvoDex.Sparakvittot.Receipt("", "") With {
            .ReipientAccount = "198001011234", .StoreID = "42", .StoreName = "Kaféet", .ReceiptNumber = 1001,
            .ReceiptDateTime = New Date(2026, 3, 4, 13, 5, 6), .ReceiptTotal = 67.5D, .UserName = "anna",
            .AdvertisementBottom = "Välkommen åter" & vbCrLf & "Öppet 7-18"}
        Dim rows = SaleRows()
        Dim doc = XDocument.Parse(receipt.Create(rows, Vats(), Payments()))
        Dim root = doc.Root
        Assert.Equal(Arts + "Receipt", root.Name)
        Assert.Equal("198001011234", root.Element(Arts + "Recipient").Element(Arts + "PartyID").Value)
        ' The transaction id joins store, receipt number and account with hyphens.
        Assert.Equal("42-1001-198001011234", root.Element(Arts + "TransactionID").Value)
        ' The expected value is built from the same local time, so the offset follows the
        ' machine's time zone.
        Assert.Equal(New DateTimeOffset(New Date(2026, 3, 4, 13, 5, 6)).ToString("yyyy-MM-dd'T'HH:mm:sszzz"), root.Element(Arts + "DateTime").Value)
        ' The amount is written with a dot as decimal separator.
        Assert.Equal("67.5", root.Element(Arts + "TotalAmount").Value)

        Dim detail = root.Element(Arts + "TransactionDetail")
        Dim items = detail.Elements(Arts + "SaleItem").ToList()
        Assert.Equal(3, items.Count)
        Assert.Equal("2", items(0).Element(Arts + "Quantity").Value)
        ' The discount row's quantity is null, so its SaleItem has no Quantity element.
        Assert.Null(items(2).Element(Arts + "Quantity"))
        ' Missing and negative article ids are cleared in the caller's table.
        Assert.Equal(0, rows.Rows(1)("ArticleID"))
        Assert.Equal(0, rows.Rows(2)("ArticleID"))

        ' One Tax per VAT code in use; a row without quantity stays out of the sums.
        Dim taxes = detail.Elements(Arts + "Tax").ToList()
        Assert.Equal(2, taxes.Count)
        ' Code 1 sums only the coffee row, 40 taxable and 10 tax; the discount row's −4 and −1
        ' stay out because it has no quantity.
        Assert.Equal("40", taxes(0).Element(Arts + "TaxableAmount").Value)
        Assert.Equal("10", taxes(0).Element(Arts + "Amount").Value)
        ' The second Tax is code 2, whose rate 12 comes from the VAT table.
        Assert.Equal("12", taxes(1).Element(Arts + "TaxRate").Value)

        Dim tenders = detail.Elements(Arts + "Tender").ToList()
        ' Kort maps to CreditCard, PresentKort to GiftCertificate, and both Kontant and "Åter
        ' kund" to Cash.
        Assert.Equal({"CreditCard", "GiftCertificate", "Cash", "Cash"}, tenders.Select(Function(t) t.Attribute("TenderType").Value).ToArray())
        Assert.Equal("************0010", tenders(0).Element(Arts + "Credit").Element(Arts + "AccountNumber").Value)
        ' The negative change row becomes the fourth tender, with the text Växel.
        Assert.Equal("Växel", tenders(3).Element(Arts + "Text").Value)
        ' The bottom text is split at its line break into one PromotionText per line.
        Assert.Equal({"Välkommen åter", "Öppet 7-18"}, detail.Elements(Arts + "PromotionText").Select(Function(p) p.Element(Arts + "Text").Value).ToArray())
    End Sub

End Class
