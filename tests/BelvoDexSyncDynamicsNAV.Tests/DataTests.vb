Imports System.Net
Imports System.Web.Services.Protocols
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Each job of Data run against the NAV stand-in, through the proxies, as the till and Sync Center call it.</summary>
Public Class DataTests
    Implements IClassFixture(Of NavServerFixture)

    ''' <summary>
    ''' Shared with every test in the class; the tests use it only to queue faults on the server.
    ''' </summary>
    Private ReadOnly Nav As NavServerFixture

    ''' <summary>
    ''' xUnit builds a new DataTests for each test but one NavServerFixture for the whole class, so
    ''' Data.Initilize runs before every test against the same server, and records created by
    ''' earlier tests stay in its data file; each test therefore uses its own external document
    ''' number (K-1, F-2 and so on), so the existence checks see only that test's document.
    ''' </summary>
    Public Sub New(nav As NavServerFixture)
        Me.Nav = nav
        Data.Initilize()
    End Sub

    ''' <summary>
    ''' Two item lines worth 2 × 100 = 200 and 1 × 50 = 50, then a third line with only a
    ''' description and no item, quantity or price; the invoice tests check those 200 and 50 and the
    ''' price set on the third line.
    ''' </summary>
    Private Shared Function Document(externalNo As String) As SalesDocument
        Dim doc As New SalesDocument With {.SellToCustomerNo = "10000", .ExternalDocumentNo = externalNo}
        doc.Lines.Add(New SalesDocumentLine With {.No = "1000", .Quantity = 2, .UnitPrice = 100, .QuantityToShip = 2})
        doc.Lines.Add(New SalesDocumentLine With {.No = "1001", .Quantity = 1, .UnitPrice = 50, .QuantityToShip = 1})
        doc.Lines.Add(New SalesDocumentLine With {.Description = "Tack för köpet"})
        Return doc
    End Function

    <Fact>
    Public Sub Customers_AreListedByEachFilter_NeverBlocked()
        Assert.Equal("Cykelhuset AB", Data.GetCustomerList("10000").Single().Name)
        Assert.Empty(Data.GetCustomerList("20000"))
        ' The range 10000..30000 returns only 10000 and 30000, which matches the empty result for
        ' 20000 on its own.
        Assert.Equal({"10000", "30000"}, Data.GetCustomerList("10000..30000").Select(Function(c) c.No))
        ' Filters are positional: the second is compared against a date and the third against a
        ' phone number, and Nothing in the first leaves the number unfiltered.
        Assert.Equal("40000", Data.GetCustomerList(Nothing, "2021-06-01").Single().No)
        Assert.Equal("10000", Data.GetCustomerList(Nothing, Nothing, "070-1111111").Single().No)
        Assert.Equal("DETALJ", Data.GetCustomerListBC365("10000").Single().Customer_Price_Group)
    End Sub

    <Fact>
    Public Sub Customers_AreCreatedFromTheTemplate_AndUpdated()
        ' The fixture sets Customer\Template to 30000, so what the card leaves out, such as the
        ' price group WEBB, comes from that customer, while the new customer still gets a number
        ' of its own.
        Dim created = Data.CreateNavCustomer(New navCustomer_Card.Customer_Card With {.Name = "Nya Kunden", .Contact = "Eva", .Phone_No = "070-5555555"})
        Dim read = Data.GetCustomerList(created.No).Single()
        Assert.Equal({"Nya Kunden", "Eva", "WEBB"}, {read.Name, read.Contact, read.Customer_Price_Group})
        Assert.NotEqual("30000", created.No)

        ' Only No, Name and City are given; the read-back checks that the two named fields
        ' changed.
        Data.UpdateCustomer(New Customer With {.No = created.No, .Name = "Omdöpt AB", .City = "Lund"})
        Assert.Equal({"Omdöpt AB", "Lund"}, Data.GetCustomerList(created.No).Select(Function(c) {c.Name, c.City}).Single())

        ' CreateCustomer takes the program's Customer type rather than the page card, and its
        ' PostingGroup comes back as Customer_Posting_Group.
        Dim other = Data.CreateCustomer(New Customer With {.Name = "Tredje", .PostingGroup = "INRIKES"})
        Assert.Equal("INRIKES", Data.GetCustomerList(other.No).Single().Customer_Posting_Group)
    End Sub

    <Fact>
    Public Sub Items_AreReadPageByPageToTheEmptyPage_InEachVersion()
        ' FetchSize is 2, so five unblocked items come in pages of 2, 2, 1 and an empty one.
        Dim unblocked = {"1000", "1001", "1003", "1004", "1005"}
        Assert.Equal(unblocked, Data.GetItemList().Select(Function(i) i.No))
        Assert.Equal(unblocked, Data.GetItemList2018().Select(Function(i) i.No))
        Assert.Equal(unblocked, Data.GetItemListBC365().Select(Function(i) i.No))
        ' A second filter of ">2020-12-31" leaves only the items changed after that date, here
        ' just 1003.
        Assert.Equal({"1003"}, Data.GetItemList(Nothing, ">2020-12-31").Select(Function(i) i.No))
        Assert.Equal("DELAR", Data.GetItemList("1001").Single().Item_Disc_Group)
        Assert.Equal({"1000", "1003"}, Data.GetItemListByListOfNumbers(New List(Of String) From {"1000", "1003"}).Select(Function(i) i.No))
    End Sub

    <Fact>
    Public Sub ItemDetails_AreListed()
        ' An empty unit code lists every unit of the item; a code narrows the list to that unit,
        ' whose quantity per unit is 10.
        Assert.Equal({"ST", "KART"}, Data.GetListOfItemUnitsOfMeasure("1000", "").Select(Function(u) u.Code))
        Assert.Equal(10D, Data.GetListOfItemUnitsOfMeasure("1000", "KART").Single().Qty_per_Unit_of_Measure)
        Assert.Equal({"RÖD", "BLÅ"}, Data.GetItemVariantList("1000").Select(Function(v) v.Code))
        Assert.Equal({"7310001000001", "7310001000018"}, Data.GetItemCrossReferenceEntries().Select(Function(x) x.Cross_Reference_No))
        Assert.Equal("Reservdelar", Data.GetItemCategoriesList("DELAR").Single().Description)
        Assert.Equal("1001", Data.GetItemIdentifierList("ID-2").Single().Item_No)
        Assert.Equal({"P1", "P2"}, Data.GetProductGroups().Select(Function(g) g.Code))
    End Sub

    <Fact>
    Public Sub Stock_IsReadByItemAndLocation()
        ' Three is the sum over the ledger entries for 1000 at BUTIK; with no arguments all four
        ' entries come back, whatever their item or location.
        Assert.Equal(3D, Data.GetItemLedgerEntries("1000", "BUTIK").Sum(Function(e) e.Quantity))
        Assert.Equal(4, Data.GetItemLedgerEntries().Count)
        Assert.Equal({"1000", "1001"}, Data.GetStockkeepingUnitList("BUTIK").Select(Function(s) s.Item_No))
        Assert.Equal({"BUTIK", "LAGER", "TRANSIT"}, Data.GetLocationList().Select(Function(l) l.Code))
    End Sub

    <Fact>
    Public Sub Prices_ComeFromCampaign_ThenPriceGroup_ThenAllCustomers()
        ' Item 1000 has a running campaign price under DETALJ, and it wins over the group price
        ' and the general price.
        Assert.Equal(3500D, Data.GetSalesPrices("DETALJ", "1000").Single().Unit_Price)
        ' 1001's campaign has ended, so the price group's price is used, or without one the price for all.
        Assert.Equal(180D, Data.GetSalesPrices("DETALJ", "1001").Single().Unit_Price)
        ' WEBB has no group price for 1001, so the price for all customers, 200, is returned.
        Assert.Equal(200D, Data.GetSalesPrices("WEBB", "1001").Single().Unit_Price)
        Assert.Equal({3800D, 180D}, Data.GetSalesPrices("DETALJ").Select(Function(p) p.Unit_Price))
    End Sub

    <Fact>
    Public Sub LineDiscounts_ComeFromTheItem_ElseItsDiscountGroup()
        ' 1000 has a discount of its own, 10 percent; 1001 has none, so the 5 percent of its
        ' discount group DELAR, as seen in the items test, is used.
        Assert.Equal(10D, Data.GetSalesLineDiscounts("DETALJ", "1000").Single().Line_Discount_Percent)
        Assert.Equal(5D, Data.GetSalesLineDiscounts("DETALJ", "1001").Single().Line_Discount_Percent)
    End Sub

    <Fact>
    Public Sub PostingSetup_IsListed()
        ' The first filter is the business posting group and the second is the VAT percentage;
        ' without filters all three rows come back.
        Assert.Equal("LIVS12", Data.GetVatPostingSetupList("MOMS12").Single().VAT_Prod_Posting_Group)
        Assert.Equal("VARA25", Data.GetVatPostingSetupList(Nothing, 25).Single().VAT_Prod_Posting_Group)
        Assert.Equal(3, Data.GetVatPostingSetupList().Count)
        Assert.Equal({"HANDEL", "TJANST"}, Data.GetProductPostingGroupsList().Select(Function(g) g.Code))
    End Sub

    <Fact>
    Public Sub SalesOrders_AreCreatedInEachVersion_Listed_Updated_AndDeleted()
        ' Orders from the three page versions get three different numbers from the same data.
        Dim numbers = {Data.CreateSalesOrder(Document("K-1")).No, Data.CreateSalesOrder2015(Document("K-2")).No, Data.CreateSalesOrderBC365(Document("K-3")).No}
        Assert.Equal(3, numbers.Distinct().Count())

        Dim order = Data.GetSalesOrderList(numbers(1)).Single()
        ' The document sets no location; BUTIK comes from the LocationCode value the fixture
        ' writes.
        Assert.Equal("BUTIK", order.Location_Code)
        ' The description-only line reads back with quantity 0.
        Assert.Equal({2D, 1D, 0D}, order.SalesLines.Select(Function(l) l.Quantity))
        Assert.Equal("Tack för köpet", order.SalesLines(2).Description)
        ' The third filter is the customer number, and all three orders belong to 10000.
        Assert.True(numbers.All(Function(n) Data.GetSalesOrderList(Nothing, Nothing, "10000").Any(Function(o) o.No = n)))
        ' The lookup by external number is limited to the given location, so K-2 is found under
        ' BUTIK but not under LAGER.
        Assert.True(Data.CheckIfOrderExistsByExternalDocumentNo("K-2", "BUTIK"))
        Assert.False(Data.CheckIfOrderExistsByExternalDocumentNo("K-2", "LAGER"))

        ' The order that was read is changed and sent back, which updates it in place; the second
        ' filter then finds it by its new external number.
        order.External_Document_No = "K-22"
        Data.UpdateSalesOrder(order)
        Assert.Equal(numbers(1), Data.GetSalesOrderList(Nothing, "K-22").Single().No)

        ' Deleting returns True once and False when the order is already gone, without throwing.
        Assert.True(Data.DeleteSalesOrder(numbers(1)))
        Assert.Empty(Data.GetSalesOrderList(numbers(1)))
        Assert.False(Data.DeleteSalesOrder(numbers(1)))
    End Sub

    <Fact>
    Public Sub SalesInvoices_AreCreated_AndFoundByExternalNo()
        Dim invoice = Data.CreateSalesInvoice(Document("F-1"))
        Assert.Equal(3, invoice.SalesLines.Length)
        ' With an empty location argument, the invoice is still found by its external number.
        Assert.True(Data.CheckIfSalesInvoiceExistsByExternalDocumentNo("F-1", ""))
        Assert.False(Data.CheckIfSalesInvoiceExistsByExternalDocumentNo("F-0", ""))

        ' The 2015 invoice reads its lines back and sets the last line's price to minus their total (200 + 50).
        Dim invoice2015 = Data.CreateSalesInvoice2015(Document("F-2"))
        Assert.Equal({200D, 50D}, invoice2015.SalesLines.Take(2).Select(Function(l) l.Line_Amount))
        Assert.Equal(-250D, invoice2015.SalesLines(2).Unit_Price)
    End Sub

    <Fact>
    Public Sub Invoice2015_SendsTheLinesQuantity_NotAnAssignedQuantity()
        Dim line = Data.CreateSalesInvoice2015(Document("F-6")).SalesLines(0)
        Assert.Equal(2D, line.Quantity)
        ' With Qty_AssignedSpecified False, the XML serializer leaves Qty_Assigned out of the
        ' request, so only Quantity reaches NAV.
        Assert.False(line.Qty_AssignedSpecified)
    End Sub

    <Fact>
    Public Sub Invoice2015_RetriesADeadlock_ButNotOtherFaults()
        ' The next two Update calls fail with a deadlock; Data retries past them, waiting the 10
        ' milliseconds the fixture sets, and the invoice still ends with -250 on its last line.
        Nav.Fault("Sales_Invoice", "Update", 2, "Your activity was deadlocked with another user modifying the Sales Line table.")
        Assert.Equal(-250D, Data.CreateSalesInvoice2015(Document("F-3")).SalesLines(2).Unit_Price)

        ' A fault with any other message is not retried, and its SoapException reaches the caller.
        Nav.Fault("Sales_Invoice", "Update", 1, "The Sales Header does not exist.")
        Assert.Throws(Of SoapException)(Function() Data.CreateSalesInvoice2015(Document("F-4")))
    End Sub

    <Fact>
    Public Sub Invoice2015_FailsWhenEveryTryDeadlocks()
        ' Exactly NoOfRetriesToUpdateInvoice deadlocks make every try fail, and the SoapException
        ' then reaches the caller.
        Nav.Fault("Sales_Invoice", "Update", Data.NoOfRetriesToUpdateInvoice, "Your activity was deadlocked with another user modifying the Sales Line table.")
        Assert.Throws(Of SoapException)(Function() Data.CreateSalesInvoice2015(Document("F-7")))
    End Sub

    <Fact>
    Public Sub ItemCategories_AreEmpty_WhenNavHasNoTransaction()
        ' The missing-transaction message is treated as an empty list, while a lock message is
        ' rethrown.
        Nav.Fault("Item_Categories", "ReadMultiple", 1, "A transaction must be started before changes can be made to the database.")
        Assert.Empty(Data.GetItemCategoriesList())
        Nav.Fault("Item_Categories", "ReadMultiple", 1, "The Item Category table is locked by another user.")
        Assert.Throws(Of SoapException)(Function() Data.GetItemCategoriesList())
    End Sub

    <Fact>
    Public Sub SalesDocuments_ArePosted_Once()
        Dim invoiceNo = Data.CreateSalesInvoice(Document("F-5")).No
        ' Success and Message report the outcome instead of an exception; once posted, the invoice
        ' is no longer found by its external number.
        Dim posted = Data.PostSalesDocument(invoiceNo, Data.DocumentType.Invoice)
        Assert.True(posted.Success, posted.Message)
        Assert.False(Data.CheckIfSalesInvoiceExistsByExternalDocumentNo("F-5", ""))
        ' Posting the same number again fails, with a message that names the document.
        Dim again = Data.PostSalesDocument(invoiceNo, Data.DocumentType.Invoice)
        Assert.False(again.Success)
        Assert.Contains(invoiceNo, again.Message)

        ' An order from the 2015 page can be posted as DocumentType.Order.
        Assert.True(Data.PostSalesDocument(Data.CreateSalesOrder2015(Document("K-5")).No, Data.DocumentType.Order).Success)
    End Sub
End Class
