Imports System.IO
Imports AdkNetWrapper
Imports BelvoDex.Sync.Visma
Imports Xunit

''' <summary>
''' Runs VismaAdk's jobs on the ADK stand-in, on a company made in a temporary folder. The ADK holds
''' one open company per process, so all tests are in this one class and run one after another.
''' </summary>
Public Class VismaAdkTests
    Implements IDisposable

    ''' <summary>
    ''' A new folder for each test, since xUnit builds a new VismaAdkTests for each test, and
    ''' Dispose deletes the folder.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "adk-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Not ReadOnly, because tests replace it to reopen the company or to open another edition.
    ''' </summary>
    Private adk As VismaAdk

    ''' <summary>
    ''' Every test starts from the same company: edition 2, the seeded settings, VAT rates and
    ''' accounting code, and the single customer K1, with no articles.
    ''' </summary>
    Public Sub New()
        adk = Open(2) ' Visma Administration 1000
        Seed(27, 0, "Testbolaget AB", 67, "01")          ' company settings, default accounting code
        Seed(58, 0, 25.0, 1, 12.0, 2, 6.0, 3, 0.0)       ' the four VAT rates
        Seed(23, 0, "01", 2, "3010", 5, "4010", 9, "1")  ' accounting code 01: sales, purchase, VAT code 1
        ' K1 is the only customer; ListedCustomersAreActive relies on that.
        Assert.True(adk.UpdateCustomer("K1", "Kund Ett", "Gatan 1", "22100", "Lund", "556000-0000", "Anna", "", "", "046-1", ""))
    End Sub

    ''' <summary>
    ''' Closes the current company first, then rewrites company.xml in the same folder, so a later
    ''' call keeps the records already added and changes only the edition; Major 2018 is what
    ''' GetVersion reports.
    ''' </summary>
    Private Function Open(edition As Integer) As VismaAdk
        If adk IsNot Nothing Then adk.Close()
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "company.xml"), $"<Company Edition=""{edition}"" Major=""2018"" Minor=""1""/>")
        Return New VismaAdk(folder, Path.GetTempPath())
    End Function

    ''' <summary>
    ''' Fields come in pairs of field number and value: strings go through AdkSetStr and everything
    ''' else through AdkSetDouble, so Seed(23, 0, "01", 2, "3010") sets field 0 to "01" and field 2
    ''' to "3010"; an odd count of fields reads past the end of the array.
    ''' </summary>
    Private Shared Sub Seed(table As Integer, ParamArray fields As Object())
        Dim h = Api.AdkCreateData(table)
        For i = 0 To fields.Length - 1 Step 2
            If TypeOf fields(i + 1) Is String Then Api.AdkSetStr(h, fields(i), fields(i + 1)) Else Api.AdkSetDouble(h, fields(i), fields(i + 1))
        Next
        ' An lRc of 0 is success; a failed seed stops the constructor at once.
        Assert.Equal(0, Api.AdkAdd(h).lRc)
        ' The data handle is freed after the record is added.
        Api.AdkDeleteStruct(h)
    End Sub

    ''' <summary>
    ''' AndAlso runs UpdateArticle only if AddArticle succeeded; the price includes VAT, so 125 at
    ''' 25 percent is 100 without it.
    ''' </summary>
    Private Function AddArticle(number As String, price As Double) As Boolean
        Return adk.AddArticle(number) AndAlso adk.UpdateArticle(number, "Artikel " & number, "73100", 10, price, "10", "Dryck", "st", "1", 0D)
    End Function

    ''' <summary>
    ''' Close runs before the folder is deleted.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        adk.Close()
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub OpensAndClosesACompany()
        Assert.Equal("Visma Administration 1000", adk.AdkFriendlyVersionName)
        Assert.Equal("Testbolaget AB", adk.ClientName)
        Assert.Equal(2018, adk.GetVersion.Major)
        ' Close returns 0 on success.
        Assert.Equal(0, adk.Close())
        ' The company keeps its records when it is opened again.
        adk = New VismaAdk(folder, folder)
        Assert.True(adk.CheckIfCustomerExists("K1"))
        ' A folder without a company throws a plain Exception whose message starts with the
        ' Swedish text below.
        Dim ex = Assert.Throws(Of Exception)(Function() New VismaAdk(Path.Combine(folder, "saknas"), folder))
        Assert.StartsWith("Företaget kunde inte öppnas", ex.Message)
    End Sub

    <Fact>
    Public Sub AddsUpdatesAndListsArticlesAndGroups()
        Assert.True(AddArticle("A1", 125))
        Assert.True(adk.UpdateArticle("A1", "Kaffe", "73101", 12, 150, "10", "Dryck", "st", "1", 0D))
        adk.UpdateArticleGroup("20", "Mat")
        ' Group 10 was made by UpdateArticle as "Dryck"; with True its name becomes Drycker, as
        ' GroupName shows, while 20 is added as Mat.
        adk.UpdateArticleGroup("10", "Drycker", True)

        ' A changed-since date of 1900 takes every article; "1" is the price list code.
        Dim row = adk.GetArticles(#1/1/1900#, "1").Rows.Cast(Of DataRow).Single()
        Assert.Equal("Kaffe", row("Name"))
        Assert.Equal("Drycker", row("GroupName"))
        Assert.Equal(150.0, row("SellPriceInclVat"))
        ' 3010 is the sales account of accounting code 01, which is seeded as the company default.
        Assert.Equal("3010", row("SellAccount"))
        Assert.Equal(25D, row("VatPercent"))
        Dim article = adk.GetArticlesAsList(Nothing, "1").Single()
        ' 150 including 25 percent VAT is 150 / 1.25 = 120 without it.
        Assert.Equal(120D, article.PriceExclVat)
        Assert.Equal({"10", "20"}, adk.GetGroups("").Rows.Cast(Of DataRow).Select(Function(r) r("Number").ToString))
        Assert.Equal("Mat", adk.GetArticleGroupsAsList().Last().Name)

        article.Name = "Bryggkaffe"
        ' This overload writes the changed article and a price of 175 including VAT on price list
        ' 1.
        Assert.True(adk.UpdateArticle(article, New ArticlePrice With {.ArticleNumber = "A1", .Pricelist = adk.GetSalesPricelist("1"), .PriceInclVat = 175}))
        Assert.Equal("Bryggkaffe", adk.GetArticlesAsList(Nothing, "1").Single().Name)
        Assert.Equal(175.0, adk.GetPrice("A1", "1"))
    End Sub

    <Fact>
    Public Sub ANewCompanyHasNoPriceList()
        ' A new company has no price list; in ListsPricesAndPriceLists, list 1 exists once
        ' articles have been priced on it.
        Assert.Empty(adk.GetPricelists().Rows)
    End Sub

    <Fact>
    Public Sub ListsPricesAndPriceLists()
        AddArticle("A1", 125)
        AddArticle("A2", 50)
        Dim list = adk.GetPricelists().Rows.Cast(Of DataRow).Single()
        Assert.Equal("1", list("Code"))
        Assert.True(CBool(list("InclVat")))
        Assert.Equal({"A1", "A2"}, adk.GetPricesForAllArticles().Rows.Cast(Of DataRow).Select(Function(r) r("Number").ToString))
        ' Since 1900 both prices count as changed; since tomorrow none do.
        Assert.Equal(2, adk.GetChangedPrices(#1/1/1900#, "1").Rows.Count)
        Assert.Empty(adk.GetPricesAsListOfArticlePrice(Now.AddDays(1), "1"))
        Dim price = adk.GetArticlePriceAsArticlePrice(New ArticlePrice With {.ArticleNumber = "A2", .Pricelist = adk.GetSalesPricelist("1")})
        ' 50 including VAT is 40 without it, and the 10 of VAT is 20 percent of the 50, which is
        ' VatSubstractProcent.
        Assert.Equal(40D, price.PriceExclVat)
        Assert.Equal(20D, price.VatSubstractProcent)

        Dim rows As New DataTable
        ' GetPrices takes rows with ID, Number and Quantity and returns them with PriceInclVat for
        ' the given customer.
        rows.Columns.Add("ID", GetType(Long)) : rows.Columns.Add("Number") : rows.Columns.Add("Quantity", GetType(Double))
        rows.Rows.Add(1L, "A1", 2.0)
        Assert.Equal(125D, adk.GetPrices("K1", rows).Rows(0)("PriceInclVat"))
    End Sub

    <Fact>
    Public Sub AddsUpdatesAndListsCustomers()
        Assert.True(adk.UpdateCustomer("K2", "Kund Två", "Vägen 2", "21100", "Malmö", "", "", "", "", "", ""))
        ' The Customer overload changes the existing K2's name, e-mail and price list code.
        Assert.True(adk.UpdateCustomer(New Customer With {.Number = "K2", .Name = "Kund 2 AB", .Email = "k2@example.com", .PriceListCode = "1"}))
        Dim k2 = adk.GetCustomer("K2")
        Assert.Equal("Kund 2 AB", k2.Name)
        Assert.Equal("1", k2.PriceListCode)
        ' An unknown number gives Nothing rather than an exception.
        Assert.Null(adk.GetCustomer("K9"))
        Assert.True(adk.CheckIfCustomerExists("K1"))
        Assert.Equal({"K1", "K2"}, adk.GetCustomers(#1/1/1900#).Rows.Cast(Of DataRow).Select(Function(r) r("Number").ToString))
        Assert.Equal("k2@example.com", adk.GetCustomersAsList(#1/1/1900#).Last().Email)
        ' Nothing has changed since tomorrow, so the list is empty.
        Assert.Empty(adk.GetCustomersAsList(Now.AddDays(1)))
    End Sub

    <Fact>
    Public Sub ListedCustomersAreActive()
        Assert.True(adk.GetCustomersAsList(#1/1/1900#).Single().Active)
    End Sub

    <Fact>
    Public Sub CreatesListsAndCancelsAnOrder()
        AddArticle("A1", 125)
        Dim order As New Invoice With {.CustomerNumber = "K1", .YourOrderNumber = "PO-7"}
        order.Lines.Add(New InvoiceLine With {.ArticleNumber = "A1", .Description = "Kaffe", .Quantity = 2, .Price = 125})
        order.Lines.Add(New InvoiceLine With {.Description = "Frakt", .Price = 50})
        Dim number = adk.CreateOrder(order).Number
        Assert.True(number > 0)

        ' The list is filtered by customer: K1 has this one order and K2 has none.
        Dim listed = adk.GetOrdersAsList("K1").Single()
        Assert.Equal("PO-7", listed.YourOrderNumber)
        ' 300 is 2 × 125 for the coffee plus the 50 freight line, and 240 is 300 / 1.25.
        Assert.Equal(300.0, listed.TotalInclVat)
        Assert.Equal(240.0, listed.TotalExclVat)
        Dim rows = adk.GetOrder(number).Rows
        Assert.Equal("A1", rows(0)("Number"))
        Assert.Equal("st", rows(0)("Unit"))
        Assert.Equal(125.0, rows(0)("Total"))
        Assert.Empty(adk.GetOrdersAsList("K2"))

        ' The till's order from its cash rows.
        Dim cashRows As New DataTable
        ' Text columns first, then Double columns, in the shape that CreateOrder reads from the
        ' till.
        For Each c In {"Number", "Description", "SalesAccountNumber"} : cashRows.Columns.Add(c) : Next
        For Each c In {"Quantity", "PriceInclVat", "TotalInclVat", "Discount"} : cashRows.Columns.Add(c, GetType(Double)) : Next
        cashRows.Rows.Add("A1", "Kaffe", "3010", 1, 125, 125, 0)
        Dim tillOrder = adk.CreateOrder(Today, "K1", "Kassa 1", "Anna", "", cashRows)
        ' Both orders, the one from the Invoice and the one from the cash rows, are listed for K1
        ' in that order.
        Assert.Equal({CInt(number), tillOrder}, adk.GetOrdersList("K1").Rows.Cast(Of DataRow).Select(Function(r) CInt(r("OrderNumber"))))

        Assert.True(adk.CancelOrder(number))
        ' The cancelled flag is read directly through Api by order number, not through VismaAdk's
        ' own readers.
        Dim h = Api.AdkCreateData(2)
        Api.AdkSetDouble(h, 0, number)
        Api.AdkFind2(h, 0)
        Dim cancelled As Boolean
        Api.AdkGetBool(h, 7, cancelled)
        Api.AdkDeleteStruct(h)
        Assert.True(cancelled)
    End Sub

    <Fact>
    Public Sub CreatesAnInvoiceAndPaysIt()
        AddArticle("A1", 125)
        Dim invoice As New Invoice With {.CustomerNumber = "K1", .LocalRemark = "Kvitto 12 kassa 1", .RoundOffCode = "K"}
        invoice.Lines.Add(New InvoiceLine With {.ArticleNumber = "A1", .Description = "Kaffe", .Quantity = 2, .Price = 125})
        invoice.Payments.Add(New InvoicePayment With {.Amount = 200, .PaywayCode = "T"})
        Dim number = adk.CreateInvoice(invoice).Number
        ' The 50 left over after the card payment is paid with the round-off code.
        Dim paid = adk.GetInvoice(number)
        ' The total of 250 is 2 × 125; the card payment and the round-off payment together leave a
        ' balance of 0.
        Assert.Equal(250.0, paid.Total)
        Assert.Equal(0.0, paid.Balance)
        Assert.Equal("Kund Ett", paid.CustomerName)

        Dim open As New Invoice With {.CustomerNumber = "K1", .LocalRemark = "Kvitto 13 kassa 1"}
        open.Lines.Add(New InvoiceLine With {.ArticleNumber = "A1", .Description = "Kaffe", .Quantity = 1, .Price = 125})
        ' Created with False and with no payments, the invoice stays open for the payment below.
        Dim openNumber = adk.CreateInvoice(open, False).Number
        Assert.True(adk.SetPaymentToInvoice(openNumber, Today, 25, "K"))
        Dim unpaid = adk.GetUnpaidInvoices("K1").Single()
        Assert.Equal(openNumber, unpaid.Number)
        ' 13 comes from the LocalRemark "Kvitto 13 kassa 1", not from the trailing till number 1.
        Assert.Equal(13L, unpaid.ReceiptNumber)
        ' 125 less the 25 paid leaves 100.
        Assert.Equal(100.0, unpaid.Balance)
        ' The unpaid order walks only invoices with a balance left.
        Assert.Equal(openNumber, adk.GetUnpaidVismaInvoices().Single().Number)
    End Sub

    <Fact>
    Public Sub ReadsAReceiptNumberAtTheEndOfTheText()
        AddArticle("A1", 125)
        Dim open As New Invoice With {.CustomerNumber = "K1", .LocalRemark = "Kvitto 14"}
        open.Lines.Add(New InvoiceLine With {.ArticleNumber = "A1", .Description = "Kaffe", .Quantity = 1, .Price = 125})
        adk.CreateInvoice(open, False)
        Assert.Equal(14L, adk.GetListOfInvoicesWithReceiptNumber().Single().ReceiptNumber)
        Assert.Equal(14L, adk.GetUnpaidInvoices("K1").Single().ReceiptNumber)
    End Sub

    <Fact>
    Public Sub CashReportInvoiceBalancesWithItsRoundingRow()
        AddArticle("A1", 125)
        Dim rows As New DataTable
        For Each c In {"Number", "Description", "SalesAccountNumber", "ProfitCentre"} : rows.Columns.Add(c) : Next
        For Each c In {"ArticleID", "Quantity", "PriceInclVat", "Discount", "VatAddProcent"} : rows.Columns.Add(c, GetType(Double)) : Next
        rows.Rows.Add("A1", "Kaffe", "3010", "", 1, 1, 125.3, 0, 0.25)
        ' A row priced at 125.3 gives an invoice total of 125 and a balance of 0, so the rounding
        ' row takes up the 0.3.
        Dim number = adk.CreateInvoice(Today, "K1", 1, 5, rows, 100, 25, 0, type:=VismaAdk.InvoiceCustomerNames.CashreportDefault)
        Dim invoice = adk.GetInvoice(number)
        Assert.Equal(125.0, invoice.Total)
        Assert.Equal(0.0, invoice.Balance)
        ' A journal number marks the report as printed, so it is not among the unprinted invoices.
        Assert.Empty(adk.GetInvoicesNotPrinted())
    End Sub

    <Fact>
    Public Sub ListsUnprintedInvoices()
        AddArticle("A1", 125)
        Dim invoice As New Invoice With {.CustomerNumber = "K1"}
        invoice.Lines.Add(New InvoiceLine With {.ArticleNumber = "A1", .Description = "Kaffe", .Quantity = 1, .Price = 125})
        adk.CreateInvoice(invoice, False)
        Dim unprinted = adk.GetInvoicesNotPrinted().Single()
        Assert.Equal("Kund Ett", unprinted.CustomerName)
        Assert.Equal(125.0, unprinted.Total)
        Assert.Equal("Kaffe", unprinted.Lines.Single().Description)
        ' Each unprinted invoice carries a positive OCR number.
        Assert.True(unprinted.OcrNumber > 0)
    End Sub

    <Fact>
    Public Sub WithdrawsFromStockAndTakesStock()
        ' Added by UpdateArticle, the article is a stocked one (field 6), which OutFromStock requires.
        Assert.True(adk.UpdateArticle("A1", "Kaffe", "", 10, 125, "10", "Dryck", "st", "1", 0D))
        Seed(28, 0, "A1", 1, "Kaffe", 7, 10.0)
        adk.OutFromStock("A1", 3, Today.ToString("yyyy-MM-dd"))
        ' An article that does not exist is withdrawn without an exception; otherwise the test
        ' would stop here.
        adk.OutFromStock("A2", 1, Today.ToString("yyyy-MM-dd"))
        Dim counted = adk.GetInventoryArticles().Single()
        Assert.Equal(7.0, counted.QuantityInStock)
        counted.Quantity = 5
        ' Saving the count of 5 returns 7, the quantity in stock read before it, and Difference
        ' then is 5 - 7 = -2.
        Assert.Equal(7.0, adk.SaveAndGetQuantityInStock_InventoryArticle(counted))
        Assert.Equal(-2.0, adk.GetInventoryArticles("A1").Single().Difference)
    End Sub

    <Fact>
    Public Sub AdkErrorCodesBecomeTheCodesErrors()
        Assert.True(adk.AddPayway("K", "Kontant", "1910"))
        Dim duplicate = Assert.Throws(Of Exception)(Function() adk.AddPayway("K", "Kontant", "1910"))
        ' ADK errors become exceptions whose message holds the error number, field and table.
        Assert.Contains("(No=416 Field=0 Table=39", duplicate.Message)
        Assert.True(adk.CheckIfPaywayExists("K"))

        AddArticle("A1", 125)
        Dim invoice As New Invoice With {.CustomerNumber = "K1"}
        invoice.Lines.Add(New InvoiceLine With {.ArticleNumber = "A1", .Description = "Kaffe", .Price = 125})
        Dim number = adk.CreateInvoice(invoice, False).Number
        ' The same payment twice: the duplicate (416) counts as done.
        Assert.True(adk.SetPaymentToInvoice(number, Today, 125, "K"))
        Assert.True(adk.SetPaymentToInvoice(number, Today, 125, "K"))
        Assert.Equal(0.0, adk.GetInvoice(number).Balance)
        ' A payment to an invoice that does not exist raises error 80.
        Assert.Contains("No=80", Assert.Throws(Of Exception)(Function() adk.SetPaymentToInvoice(999, Today, 1, "K")).Message)

        ' A missing article (50) is refused, but for 555555-5555 the articles are added and the invoice retried.
        Dim missing As New Invoice With {.CustomerNumber = "K1"}
        missing.Lines.Add(New InvoiceLine With {.ArticleNumber = "B7", .Description = "Te", .Price = 40})
        Assert.Contains("No=50", Assert.Throws(Of Exception)(Function() adk.CreateInvoice(missing, False)).Message)
        missing.CorporateNumber = "555555-5555"
        ' The retry succeeds and takes a higher number than the earlier invoice.
        Assert.True(adk.CreateInvoice(missing, False).Number > number)
        Assert.True(adk.CheckIfArticleExists("B7"))
    End Sub

    <Fact>
    Public Sub EditionsDecideWhatIsDone()
        ' Edition 2 with nothing added has no groups and no inventory articles.
        Assert.Empty(adk.GetGroups("").Rows)
        Assert.Empty(adk.GetInventoryArticles())
        adk = Open(3) ' 500: no orders
        Dim order As New Invoice With {.CustomerNumber = "K1"}
        ' CreateOrder then returns number 0 instead of throwing.
        Assert.Equal(0.0, adk.CreateOrder(order).Number)
        adk = Open(4) ' Förening: no articles
        ' AddArticle returns False rather than throwing, and the edition reports its own name.
        Assert.False(adk.AddArticle("A1"))
        Assert.Equal("Visma Förening", adk.AdkFriendlyVersionName)
    End Sub

End Class
