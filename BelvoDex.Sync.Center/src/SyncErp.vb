Imports System.Data.SqlClient
Imports BelvoDex.Core
Imports BelvoDex.Sync.Dynamics.NAV
Imports NavData = BelvoDex.Sync.Dynamics.NAV.Data

' The Visma Administration (BelvoDex.Sync.Visma's VismaAdk, opened by VismaOpen), Dynamics NAV (BelvoDex.Sync.Dynamics.NAV's Data) and Fortnox (Fortnox.vb) jobs
' that Run calls: each takes the other system's articles, prices, customers and accounts into the company through
' Sync.TablesAndStoredProcedures.vb's helpers; Visma Administration and NAV also get the unsynced receipts (State 0, no SyncDateTime) as invoices.
Partial Public Class Sync

    ''' <summary>
    ''' Written to CashTable.SyncBy when receipts are marked, and into every article row
    ''' AddArticleRow builds.
    ''' </summary>
    Private ReadOnly Property SyncBy As String
        Get
            Return "BelvoDex Sync Center på " & Environment.MachineName & "\" & My.User.Name
        End Get
    End Property

    ''' <summary>
    ''' Loaded on the first AddArticleRow call and then reused for the life of this Sync object, so
    ''' groups added later in the same object's life are not seen.
    ''' </summary>
    Private myArticleGroups As DataTable

    ''' <summary>
    ''' A row of the table CreateTableForSp_sync_ArticlesTableScript makes, with the company's VAT row for the rate and
    ''' the article group of that number (else the first group, or ID 1 as Clock's products without a group get).
    ''' </summary>
    Private Sub AddArticleRow(rows As DataTable, number As String, active As Boolean, barCode As String, description As String, purchasePrice As Decimal,
                              priceInclVat As Decimal, vatPercent As Decimal, groupNumber As String, inStock As Decimal, unit As String, placeInStock As String)
        If myArticleGroups Is Nothing Then myArticleGroups = New SqlTable(ConnectionString, "ArticleGroupsTable", True, "*", "", "ID", False)
        ' Single quotes are doubled for the DataTable.Select filter, and a Nothing group number is
        ' filtered as an empty string.
        Dim group() As DataRow = myArticleGroups.Select(String.Format("Number='{0}'", If(groupNumber, "").Replace("'", "''")))
        ' With no group of that number, every group is taken (ordered by ID) and the first is
        ' used. An empty groups table falls back to ID 1 below.
        If group.Length = 0 Then group = myArticleGroups.Select()
        ' Values are added by position, so their order must follow the columns of
        ' CreateTableForSp_sync_ArticlesTableScript's table. The price excluding VAT is derived
        ' from the price including it: 125 at 25 % gives 125 / 1.25 = 100.0000, rounded to 4
        ' decimals.
        rows.Rows.Add(number, active, If(barCode, ""), description, purchasePrice, Math.Round(priceInclVat / (1 + vatPercent / 100), 4), priceInclVat,
                      If(group.Length > 0, group(0)("ID"), 1), inStock, If(unit, ""), Globals.GetVatRow(vatPercent)("ID"), True, SyncBy, If(placeInStock, ""), "", description)
    End Sub

    ''' <summary>Articles into ArticlesTable (inserted or updated; articles made in the till stay).</summary>
    Private Sub SaveArticles(rows As DataTable)
        RaiseEvent StatusEvent("Uppdaterar artiklar", True)
        ' When the procedure returns a row, that first row carries the UpdatedRows and
        ' InsertedRows counts.
        Dim result As DataTable = SyncArticlesSQL(rows, 0)
        If result.Rows.Count > 0 Then Globals.Logg(String.Format("- Artiklar: uppdaterat {0}, lagt till {1}", result.Rows(0)("UpdatedRows"), result.Rows(0)("InsertedRows")))
    End Sub

    ''' <summary>Customers (rows as VismaAdk.CreateBelvoDexCustomerTable makes them) into CustomersTable.</summary>
    Private Sub SaveCustomers(customers As DataTable)
        RaiseEvent StatusEvent("Uppdaterar kunder", True)
        ' UpdateCustomersFromExternalSystem takes no argument, so the table is handed over through
        ' this field first. The add and update counts are read from fields afterwards.
        myExternalCustomersTable = customers
        UpdateCustomersFromExternalSystem()
        Globals.Logg(String.Format("- Kunder: lagt till {0}, uppdaterat {1}", myCustomersAddCount, myCustomersUpdatedCount))
    End Sub

    ''' <summary>The receipts not yet synced, oldest first.</summary>
    Private Function UnsyncedReceipts() As DataTable
        Return New SqlTable(ConnectionString, "CashTable", True, "*", "SyncDateTime IS NULL AND State=0", "ID", False)
    End Function

    ''' <summary>
    ''' All ids get the same invoice number, which is how a per-day Visma Administration invoice
    ''' marks all its receipts. The updates run one by one on one connection, so if one throws,
    ''' those before it stay written.
    ''' </summary>
    Private Sub MarkSynced(cashIds As IEnumerable(Of Long), invoiceNumber As String)
        Using connection As New SqlConnection(ConnectionString)
            connection.Open()
            For Each id In cashIds
                Using command As New SqlCommand("UPDATE CashTable SET SyncDateTime=@now, SyncBy=@by, CustomerInvoiceNumber=@invoice, CustomerInvoiceSyncDateTime=@now WHERE ID=@id", connection)
                    ' Now is read again for each id. Within one row, SyncDateTime and
                    ' CustomerInvoiceSyncDateTime share the same @now value.
                    command.Parameters.AddWithValue("@now", Now)
                    command.Parameters.AddWithValue("@by", SyncBy)
                    command.Parameters.AddWithValue("@invoice", invoiceNumber)
                    command.Parameters.AddWithValue("@id", id)
                    command.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>A receipt row's price a unit, its discount given.</summary>
    Private Shared Function UnitPriceInclVat(row As DataRow) As Decimal
        ' TotalInclVat already carries the discount, so dividing by quantity spreads it over the
        ' units: 99.90 over 3 gives 33.30. Quantity 0 gives 0 instead of a division by zero.
        Return If(CDec(row("Quantity")) = 0, 0D, Math.Round(CDec(row("TotalInclVat")) / CDec(row("Quantity")), 2))
    End Function

    ''' <summary>
    ''' Returns False so each job can end with "Return Failed(...)" inside its Catch.
    ''' </summary>
    Private Function Failed(target As String, ex As Exception) As Boolean
        ErrorHandler(ex, "BelvoDex.Sync.Center.Sync")
        EmailSyncError(target, "Ett fel uppstod i BelvoDex Sync Center mot " & target, "Se bifogad loggfil för mer information" & vbNewLine & vbNewLine & ex.Message)
        RaiseEvent StatusEvent("Synkronisering misslyckades", False)
        Return False
    End Function

    ''' <summary>
    ''' An empty Globals.ConnectionString means the target's settings were never saved. The modal
    ''' message box blocks the run until it is closed.
    ''' </summary>
    Private Function SettingsMissing() As Boolean
        If Globals.ConnectionString.Length > 0 Then Return False
        MsgBox("Inställningar saknas för integrationen. Högerklicka på BelvoDexSync Center och välj 'Öppna inställningar'.", MsgBoxStyle.Critical, "Inställningar saknas!")
        Return True
    End Function

#Region "Visma Administration"

    ''' <summary>
    ''' Articles at the price list of the cash customer (Other\CustomerNumber), that list's prices, and the customers, from
    ''' the company VismaOpen opens; then the receipts as the dialog's TransferReceiptsToVisma says: 1 a paid invoice per
    ''' receipt, 2 an unpaid and 3 a paid invoice per day, made the next day.
    ''' </summary>
    Private Function SyncVismaAdministration() As Boolean
        ' Declared outside Try so the Finally can close it after a failure. As Object, the calls
        ' on it are late-bound.
        Dim adk As Object = Nothing
        Try
            If SettingsMissing() Then Return False
            RaiseEvent StatusEvent("Öppnar Visma Administration", True)
            adk = VismaOpen(CStr(GetRegistryValue("ConnectionString", "", "Integration\Visma Administration\Connection", "BelvoDex")))
            Dim other As String = "Integration\Visma Administration\Other"
            Dim cashCustomer As String = CStr(GetRegistryValue("CustomerNumber", "", other, "BelvoDex"))
            Dim customer = adk.GetCustomer(cashCustomer)
            ' If the cash customer is not found, the price list code is empty for both the article
            ' and the price requests.
            Dim priceListCode As String = If(customer Is Nothing, "", CStr(customer.PriceListCode))

            RaiseEvent StatusEvent("Hämtar artiklar", True)
            Dim rows As DataTable = CreateTableForSp_sync_ArticlesTableScript()
            For Each article As Visma.Article In adk.GetArticlesAsList(Nothing, priceListCode)
                If Quiting Then Throw New Exception("Cancelled by user")
                AddArticleRow(rows, article.Number, article.Active, article.BarCode, article.Name, article.PurchasePrice, article.PriceInclVat, article.VatPercent,
                              article.Group.Number, article.StockQuantity, article.Unit, article.PlaceInStock)
            Next
            SaveArticles(rows)

            Dim prices As New DataTable("Prices")
            prices.Columns.Add("Number", GetType(String))
            prices.Columns.Add("SellPrice", GetType(Decimal))
            prices.Columns.Add("SellPriceInclVat", GetType(Decimal))
            ' Prices are requested from the fixed early date literal onward, for the cash
            ' customer's price list.
            For Each price As Visma.ArticlePrice In adk.GetPricesAsListOfArticlePrice(#1/1/1900#, priceListCode)
                ' Article numbers are trimmed before SyncPricesToArticlesSQL matches them to
                ' articles.
                prices.Rows.Add(price.ArticleNumber.Trim, price.PriceExclVat, price.PriceInclVat)
            Next
            Dim result As DataTable = SyncPricesToArticlesSQL(prices)
            If result.Rows.Count > 0 Then Globals.Logg(String.Format("- Priser: uppdaterat {0}", result.Rows(0)("UpdatedRows")))

            SaveCustomers(adk.GetCustomers(#1/1/1900#))

            Dim howToInvoice As Integer = CInt(GetRegistryValue("TransferReceiptsToVisma", 1, other, "BelvoDex"))
            Dim receipts = UnsyncedReceipts().Rows.Cast(Of DataRow)
            ' Mode 1 makes one group per receipt, including today's. Any other mode takes only
            ' receipts from before today, grouped per calendar day. For example, receipts 101 and
            ' 102 from yesterday and 103 from today give one group [101, 102], while 103 waits for
            ' a later run.
            Dim groups = If(howToInvoice = 1, receipts.Select(Function(r) {r}),
                            receipts.Where(Function(r) CDate(r("CreatedDate")).Date < Today).GroupBy(Function(r) CDate(r("CreatedDate")).Date).Select(Function(g) g.ToArray))
            Dim sent As Integer = 0
            ' The groups are materialized before any invoice is made. They follow the receipts' ID
            ' order, by first receipt of each day.
            For Each group As DataRow() In groups.ToList
                If Quiting Then Throw New Exception("Cancelled by user")
                RaiseEvent StatusEvent(String.Format("Skickar kvitto {0}", group(0)("Number")), True)
                Dim invoice As Visma.Invoice = VismaInvoice(group, cashCustomer, CStr(GetRegistryValue("ProfitCentre", "", other, "BelvoDex")))
                ' The flag is True in every mode but 2, which gives paid invoices in modes 1 and
                ' 3. The returned invoice supplies the number used for marking.
                invoice = adk.CreateInvoice(invoice, howToInvoice <> 2)
                MarkSynced(group.Select(Function(r) CLng(r("ID"))), CStr(invoice.Number))
                ' This counts receipts, not invoices, so a day of 5 receipts adds 5.
                sent += group.Length
            Next
            Globals.Logg(String.Format("- Skickat {0} kvitton till Visma Administration", sent))
            RaiseEvent StatusEvent("Synkronisering klar", False)
            Return True
        Catch ex As Exception
            Return Failed("Visma Administration", ex)
        Finally
            ' Closes the Visma Administration company whether the job succeeded, failed or was
            ' cancelled.
            If adk IsNot Nothing Then adk.Close()
        End Try
    End Function

    ''' <summary>
    ''' One invoice for the receipts: their rows (gift cards and outlays as text rows on the dialog's accounts) and their
    ''' payments on the payment methods the dialog chose (Payway\Cash, Card, Giftcard, Klarna, Swish).
    ''' </summary>
    Private Function VismaInvoice(receipts As DataRow(), customerNumber As String, profitCentre As String) As Visma.Invoice
        ' Only the first SettingsTable row is read, for the gift card and outlay account numbers.
        Dim settings As DataRow = New SqlTable(ConnectionString, "SettingsTable", True, "*", "", "", False).Rows(0)
        ' Date and receipt number come from the group's first receipt. LocalRemark lists every
        ' receipt number in the group.
        Dim invoice As New Visma.Invoice With {.CustomerNumber = customerNumber, .Date = CDate(receipts(0)("CreatedDate")), .ReceiptNumber = CLng(receipts(0)("Number")),
            .LocalRemark = "Kassakvitto " & String.Join(", ", receipts.Select(Function(r) r("Number").ToString)),
            .RoundOffCode = CStr(GetRegistryValue("RoundOff", "", "Integration\Visma Administration\Payway", "BelvoDex"))}
        ' Maps the till's pay types to the value names under Integration\Visma
        ' Administration\Payway that hold Visma's payment method codes.
        Dim payways As New Dictionary(Of Integer, String) From {{1, "Cash"}, {2, "Card"}, {3, "Giftcard"}, {18, "Klarna"}, {23, "Swish"}}
        For Each receipt In receipts
            For Each row As DataRow In New SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0} AND State<>2", receipt("ID")), "ID", False).Rows
                Dim line As New Visma.InvoiceLine With {.Description = row("Description").ToString, .Quantity = CDec(row("Quantity")),
                    .Price = UnitPriceInclVat(row), .ProfitCentre = profitCentre}
                ' The gift card test comes first, so a "Presentkort" row goes to the gift
                ' certificate account even when its ArticleID is -1. Other ArticleID -1 rows go to
                ' the outlay account, and the rest become article lines.
                If row("Description").ToString.Contains("Presentkort") Then
                    line.Account = settings("GiftCertificateAccountNumber").ToString
                ElseIf CInt(row("ArticleID")) = -1 Then
                    line.Account = settings("AbstractionAccountNumber").ToString
                Else
                    line.ArticleNumber = row("Number").ToString
                End If
                invoice.Lines.Add(line)
            Next
            For Each pay As DataRow In New SqlTable(ConnectionString, "CashPayTable", True, "*", String.Format("CashID={0}", receipt("ID")), "ID", False).Rows
                ' A null PayType counts as 1, cash.
                Dim payType As Integer = If(IsDBNull(pay("PayType")), 1, CInt(pay("PayType")))
                ' An unmapped pay type aborts the whole run. Groups already invoiced stay marked,
                ' and this group and the rest stay unsynced.
                If Not payways.ContainsKey(payType) Then Throw New Exception(String.Format("Betalsätt {0} på kvitto {1} saknar betalsätt i Visma", payType, receipt("Number")))
                invoice.Payments.Add(New Visma.InvoicePayment With {.Amount = CDbl(pay("CurrencyAmount")),
                    .PaywayCode = CStr(GetRegistryValue(payways(payType), "", "Integration\Visma Administration\Payway", "BelvoDex"))})
            Next
        Next
        Return invoice
    End Function

#End Region

#Region "Dynamics NAV"

    ''' <summary>
    ''' With the web services the dialog ticks (WebServices\Item_Card, Customer_Card, Sales_Invoice): the items (prices incl.
    ''' VAT, or excl. VAT and rounded to whole kronor, as UnitPriceIsInclVat says; VAT from VAT_Posting_Setup when ticked)
    ''' and customers into the company, and the receipts as sales invoices to CustomerNo, posted when PostSalesInvoices.
    ''' </summary>
    Private Function SyncDynamicsNav() As Boolean
        Try
            If SettingsMissing() Then Return False
            ' Runs before any NavData call below.
            NavData.Initilize()
            Dim services As String = "Integration\Dynamics NAV\WebServices"
            ' Each web service flag defaults to False, so an unticked or unset service is skipped
            ' entirely.
            Dim uses = Function(name As String) CBool(GetRegistryValue(name, False, services, "BelvoDex"))

            If uses("Item_Card") Then
                RaiseEvent StatusEvent("Hämtar artiklar", True)
                Dim vat As New Dictionary(Of String, Decimal)
                If uses("VAT_Posting_Setup") Then
                    For Each setup In NavData.GetVatPostingSetupList()
                        ' Keyed by posting group; if the setup lists a group twice, the later
                        ' entry wins.
                        vat(setup.VAT_Prod_Posting_Group) = setup.VAT_Percent
                    Next
                End If
                ' The default of 1 treats NAV unit prices as already including VAT.
                Dim inclVat As Boolean = CInt(GetRegistryValue("UnitPriceIsInclVat", 1, "Integration\Dynamics NAV", "BelvoDex")) = 1
                Dim rows As DataTable = CreateTableForSp_sync_ArticlesTableScript()
                For Each item In NavData.GetItemList()
                    If Quiting Then Throw New Exception("Cancelled by user")
                    ' Items with no posting group, or one missing from the dictionary (always the
                    ' case when VAT_Posting_Setup is off), get 25 %.
                    Dim percent As Decimal = If(item.VAT_Prod_Posting_Group IsNot Nothing AndAlso vat.ContainsKey(item.VAT_Prod_Posting_Group), vat(item.VAT_Prod_Posting_Group), 25D)
                    ' Prices excluding VAT are raised by the rate and rounded to whole kronor:
                    ' 79.90 at 25 % gives 99.875, which rounds to 100.
                    Dim price As Decimal = If(inclVat, item.Unit_Price, Math.Round(item.Unit_Price * (1 + percent / 100), 0))
                    ' NAV's Blocked flag becomes the article's active flag, inverted. Items carry
                    ' no barcode.
                    AddArticleRow(rows, item.No, Not item.Blocked, "", item.Description, item.Unit_Cost, price, percent, item.Item_Category_Code, item.Inventory, item.Base_Unit_of_Measure, item.Shelf_No)
                Next
                SaveArticles(rows)
            End If

            If uses("Customer_Card") Then
                RaiseEvent StatusEvent("Hämtar kunder", True)
                Dim customers As DataTable = Visma.VismaAdk.CreateBelvoDexCustomerTable()
                For Each c In NavData.GetCustomerList()
                    ' Values go in by position, in CreateBelvoDexCustomerTable's column order. The
                    ' two empty strings fill columns NAV has no data for.
                    customers.Rows.Add(c.No, c.Name, c.Address, c.Post_Code, c.City, c.VAT_Registration_No, c.Contact, "", c.E_Mail, "", c.Phone_No, c.Last_Date_Modified)
                Next
                SaveCustomers(customers)
            End If

            Dim sent As Integer = 0
            If uses("Sales_Invoice") Then
                Dim nav As String = "Integration\Dynamics NAV"
                For Each receipt As DataRow In UnsyncedReceipts().Rows
                    If Quiting Then Throw New Exception("Cancelled by user")
                    RaiseEvent StatusEvent(String.Format("Skickar kvitto {0}", receipt("Number")), True)
                    Dim document As New SalesDocument With {.SellToCustomerNo = CStr(GetRegistryValue("CustomerNo", "", nav, "BelvoDex")), .ExternalDocumentNo = "Kassakvitto " & receipt("Number").ToString,
                        .LocationCode = CStr(GetRegistryValue("LocationCode", "", nav, "BelvoDex")), .DocumentDate = CDate(receipt("CreatedDate")), .PostingDate = CDate(receipt("CreatedDate"))}
                    ' ArticleID -1 rows are left out, so only article rows become item lines.
                    For Each row As DataRow In New SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0} AND State<>2 AND ArticleID<>-1", receipt("ID")), "ID", False).Rows
                        document.Lines.Add(New SalesDocumentLine With {.No = row("Number").ToString, .Quantity = CDec(row("Quantity")), .QuantityToShip = CDec(row("Quantity")),
                                                                        .UnitPrice = UnitPriceInclVat(row), .LocationCode = document.LocationCode})
                    Next
                    ' The payments as lines on the dialog's accounts (Accounts\CashAtPayment, CreditcardAtPayment, GiftcardAtPayment).
                    For Each pay As DataRow In New SqlTable(ConnectionString, "CashPayTable", True, "*", String.Format("CashID={0}", receipt("ID")), "ID", False).Rows
                        ' PayType 1 to 3 select the cash, card or gift card account. A null
                        ' PayType or any value above 3 uses the cash account: PayType 2 gives
                        ' CreditcardAtPayment, and PayType 23 gives CashAtPayment.
                        Dim account As String = {"CashAtPayment", "CreditcardAtPayment", "GiftcardAtPayment"}(If(IsDBNull(pay("PayType")) OrElse CInt(pay("PayType")) > 3, 1, CInt(pay("PayType"))) - 1)
                        ' The payment is a G/L account line with a negative price, so it offsets
                        ' the item lines on the invoice.
                        document.Lines.Add(New SalesDocumentLine With {.Type = navSales_Order.Type.G_L_Account, .No = CStr(GetRegistryValue(account, "", nav & "\Accounts", "BelvoDex")),
                                                                        .Description = "Betalning", .Quantity = 1, .UnitPrice = -CDec(pay("CurrencyAmount"))})
                    Next
                    Dim version2013 As Boolean = CStr(GetRegistryValue("Version", "", "Integration\Dynamics NAV\Connection", "BelvoDex")) = "2013"
                    ' The 2015 invoice sets its last line to the balance itself.
                    If Not version2013 AndAlso document.Lines.Last.Type = navSales_Order.Type.G_L_Account Then document.Lines.Last.UnitPrice = 0
                    Dim number As String = If(version2013,
                                              NavData.CreateSalesInvoice(document).No, NavData.CreateSalesInvoice2015(document).No)
                    ' When posting is on, a failed post throws before MarkSynced. The receipt then
                    ' stays unsynced, and the run stops with later receipts unsent.
                    If CBool(GetRegistryValue("PostSalesInvoices", False, nav, "BelvoDex")) Then
                        Dim posted As PostSalesDocResponse = NavData.PostSalesDocument(number, NavData.DocumentType.Invoice)
                        If Not posted.Success Then Throw New Exception(String.Format("Faktura {0} kunde inte bokföras: {1}", number, posted.Message))
                    End If
                    ' Marked only after the invoice is created, and posted when posting is on.
                    MarkSynced({CLng(receipt("ID"))}, number)
                    sent += 1
                Next
            End If
            Globals.Logg(String.Format("- Skickat {0} kvitton till Dynamics NAV", sent))
            RaiseEvent StatusEvent("Synkronisering klar", False)
            Return True
        Catch ex As Exception
            Return Failed("Dynamics NAV", ex)
        End Try
    End Function

#End Region

#Region "Fortnox"

    ''' <summary>
    ''' Fortnox's active articles (sales price excl. VAT), customers and accounts into the company. With no access token
    ''' yet, the stored authorization code is exchanged for one first.
    ''' </summary>
    Private Function SyncFortnox() As Boolean
        Try
            If SettingsMissing() Then Return False
            ' The exchange happens only when there is no access token yet and an authorization
            ' code is stored. Otherwise the existing token, or none, is used.
            If Fortnox.AccessToken.Length = 0 AndAlso Fortnox.AuthorizationCode.Length > 0 Then
                RaiseEvent StatusEvent("Hämtar token", True)
                Fortnox.AccessToken = Fortnox.GetAccessToken()
            End If
            Dim client As New Fortnox

            RaiseEvent StatusEvent("Hämtar artiklar", True)
            Dim rows As DataTable = CreateTableForSp_sync_ArticlesTableScript()
            For Each article In client.GetArticles()
                If Quiting Then Throw New Exception("Cancelled by user")
                ' Val reads the leading number of the VAT text and gives 0 when there is none, so
                ' an unreadable rate counts as 0 %.
                Dim percent As Decimal = CDec(Val(article.VAT))
                AddArticleRow(rows, article.ArticleNumber, True, article.EAN, article.Description, CDec(Val(article.PurchasePrice)),
                              Math.Round(CDec(Val(article.SalesPrice)) * (1 + percent / 100), 2), percent, "", CDec(Val(article.QuantityInStock)), article.Unit, article.StockPlace)
            Next
            SaveArticles(rows)

            RaiseEvent StatusEvent("Hämtar kunder", True)
            Dim customers As DataTable = Visma.VismaAdk.CreateBelvoDexCustomerTable()
            ' A Nothing result is treated as an empty list, so SaveCustomers still runs, with no
            ' rows.
            For Each c In If(client.GetCustomers(), New List(Of Fortnox.Customer))
                ' Fortnox supplies no modification date here, so the sync time stands in as the
                ' last-modified value.
                customers.Rows.Add(c.CustomerNumber, c.Name, c.Address1, c.ZipCode, c.City, c.OrganisationNumber, "", "", c.Email, "", c.Phone, Now)
            Next
            SaveCustomers(customers)

            RaiseEvent StatusEvent("Hämtar konton", True)
            Dim accounts As DataTable = CreateTableForSp_sync_AccountTableScript()
            For Each account In client.GetAccounts()
                ' Account numbers are converted with CInt, so a non-numeric number throws and
                ' fails the job.
                accounts.Rows.Add(CInt(account.Number), account.Description)
            Next
            Dim result As DataTable = SyncAccountsSQL(accounts)
            If result.Rows.Count > 0 Then Globals.Logg(String.Format("- Konton: uppdaterat {0}, lagt till {1}", result.Rows(0)("UpdatedRows"), result.Rows(0)("InsertedRows")))
            RaiseEvent StatusEvent("Synkronisering klar", False)
            Return True
        Catch ex As Exception
            Return Failed("Fortnox", ex)
        End Try
    End Function

#End Region

End Class
