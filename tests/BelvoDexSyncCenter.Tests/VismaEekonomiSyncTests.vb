Imports System.Data.SqlClient
Imports System.Web.Script.Serialization
Imports BelvoDex.Core
Imports BelvoDex.Sync.Center

''' <summary>
''' The Visma eEkonomi sync: each unsynced receipt becomes a voucher, posted to the eEkonomi stand-in (stubs/VismaEEkonomi)
''' after a token refresh, the articles sold lose their stock there, and the receipt is marked synced.
''' </summary>
<Trait("Category", "Database")>
Public Class VismaEekonomiSyncTests

    Private folder As String

    ''' <summary>
    ''' Inserts one row and returns its identity. The SELECT of SCOPE_IDENTITY() is appended to the
    ''' same batch, so ExecuteScalar yields the id just generated by this statement. Callers that
    ''' insert into tables they never refer back to simply ignore the result.
    ''' </summary>
    Private Shared Function Insert(connectionString As String, sql As String, ParamArray values As Object()) As Long
        Using connection As New SqlConnection(connectionString), command As New SqlCommand(sql & "; SELECT CAST(SCOPE_IDENTITY() AS bigint)", connection)
            ' The values bind by position as @p0, @p1 and so on, so the SQL must name its
            ' parameters in that order. A value may be used more than once, as Receipt does with
            ' @p5.
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("@p" & i, values(i))
            Next
            connection.Open()
            Return CLng(command.ExecuteScalar())
        End Using
    End Function

    ''' <summary>A receipt paid in cash (1910) with rows of (description, article number, quantity, total incl. VAT, VAT, VAT %).</summary>
    Friend Shared Function Receipt(cs As String, number As Integer, state As Integer, synced As Boolean, ParamArray rows As Object()()) As Long
        ' A receipt marked synced gets today's date in SyncDateTime, and any other receipt gets
        ' NULL. SyncedReceipts later tells the two apart by that column. State is stored as given,
        ' and the tests use 0, 1 and 3.
        Dim id = Insert(cs, "INSERT INTO CashTable (Number, State, CreatedDate, SyncDateTime) VALUES (@p0, @p1, @p2, @p3)", number, state, Today, If(synced, CObj(Today), DBNull.Value))
        For Each row In rows
            ' ArticleID is -1 for an empty article number and 1 otherwise. Both PriceInclVat and
            ' TotalInclVat take row(3), so the price equals the row total whatever the quantity.
            ' For example, {"Kaffe","K1",2,250D,50D,25} stores quantity 2, price and total 250,
            ' VAT 50 and VatAddProcent 25.
            Insert(cs, "INSERT INTO CashRowsTable (CashID, State, Description, ArticleID, Number, Quantity, PriceInclVat, TotalInclVat, Vat, VatAddProcent) VALUES (@p0, 0, @p1, @p2, @p3, @p4, @p5, @p5, @p6, @p7)",
                   id, row(0), If(CStr(row(1)) = "", -1, 1), row(1), row(2), row(3), row(4), row(5))
        Next
        ' Each receipt gets one cash payment on account 1910 equal to the sum of its row totals.
        ' For example, rows of 100, 50 and -30 give a payment of 120, which is the 1910 debit
        ' expected in the merge test.
        Insert(cs, "INSERT INTO CashPayTable (CashID, CurrencyAmount, AccountNumber) VALUES (@p0, @p1, 1910)", id, rows.Sum(Function(r) CDec(r(3))))
        Return id
    End Function

    Private Function StartEekonomi(cs As String, Optional refreshToken As String = "refresh", Optional files As Dictionary(Of String, Byte()) = Nothing) As VismaEEkonomiStandIn.Server
        ' When the caller passes a dictionary, the fiscal-year and account files are added to that
        ' same dictionary, and any entries of the same name are overwritten.
        files = If(files, New Dictionary(Of String, Byte()))
        Dim fiscalYear As Guid = Guid.NewGuid
        ' The doubled braces are literal JSON braces for String.Format. {1} is used twice, so the
        ' one fiscal year runs from the first to the last day of the current calendar year, and
        ' the receipts dated Today fall inside it.
        files("fiscalyears.json") = Utf8(String.Format("[{{""Id"":""{0}"",""StartDate"":""{1}-01-01"",""EndDate"":""{1}-12-31""}}]", fiscalYear, Today.Year))
        ' These are the four accounts the vouchers in these tests use: 1689 for rows without an
        ' article, 1910 for the cash payment, 2611 for VAT and 3051 for sales.
        files("accounts.json") = Utf8("[{""Number"":""1689"",""Name"":""Utlägg""},{""Number"":""1910"",""Name"":""Kassa""},{""Number"":""2611"",""Name"":""Moms""},{""Number"":""3051"",""Name"":""Varor""}]")
        folder = DataFolder(files)
        Dim port As Integer = FreePort()
        Dim server As New VismaEEkonomiStandIn.Server(port, folder, "token", "refresh")
        server.Start()
        Dim location As String = "Integration\Visma eEkonomi\Connection"
        Tools.SetRegistryValue("BaseUrl", "http://127.0.0.1:" & port & "/v1/", location, "BelvoDex")
        Tools.SetRegistryValue("TokenUrl", "http://127.0.0.1:" & port & "/connect/token", location, "BelvoDex")
        Tools.SetRegistryValue("Sandbox", False, location, "BelvoDex")
        Tools.SetRegistryValue("ApiVersion", 1, location, "BelvoDex")
        Tools.SetRegistryValue("AccessToken", "token", location, "BelvoDex")
        Tools.SetRegistryValue("RefreshToken", refreshToken, location, "BelvoDex")
        ' The access token is stored as expired a minute ago, so a run must refresh it at the
        ' token address before it posts anything. The refused-refresh test depends on this.
        Tools.SetRegistryValue("Expires", Date.Now.AddMinutes(-1).ToString, location, "BelvoDex")
        ' This is the company database the sync reads receipts from and marks them synced in.
        Tools.SetRegistryValue("ConnectionString", cs, "Integration\Visma eEkonomi\Client", "BelvoDex")
        Tools.SetRegistryValue("TransferReceipts", True, "Integration\Visma eEkonomi", "BelvoDex")
        Tools.SetRegistryValue("InvoiceCount", 0, "Integration\Visma eEkonomi", "BelvoDex")
        ' Receipts go as vouchers by default. The invoice tests overwrite this setting with
        ' "invoice" after calling StartEekonomi.
        Tools.SetRegistryValue("HowToTransferReceipts", "voucher", "Integration\Visma eEkonomi", "BelvoDex")
        Tools.SetRegistryValue("CostCenterItemId1", "", "Integration\Visma eEkonomi", "BelvoDex")
        Return server
    End Function

    Private Function Vouchers() As List(Of Visma_eAccounting.Voucher)
        Dim file As String = Path.Combine(folder, "vouchers.json")
        If Not System.IO.File.Exists(file) Then Return New List(Of Visma_eAccounting.Voucher)
        Return New JavaScriptSerializer().Deserialize(Of List(Of Visma_eAccounting.Voucher))(System.IO.File.ReadAllText(file))
    End Function

    Private Shared Function SyncedReceipts(cs As String) As IEnumerable(Of Long)
        ' Returns the numbers of the receipts whose SyncDateTime is set, ordered by Number. The
        ' tests compare this as an ordered sequence such as {1L, 2L}.
        Return New SqlTable(cs, "CashTable", True, "*", "SyncDateTime IS NOT NULL", "Number", False).Rows.Cast(Of DataRow).Select(Function(r) CLng(r("Number")))
    End Function

    ''' <summary>
    ''' In the dialog, picks the company file that holds the connection string given with the browse button, answers the first
    ''' question about its unsynced receipts No and the second as given, then presses OK.
    ''' </summary>
    Private Sub PickCompany(connectionString As String, secondAnswer As DialogResult)
        Dim file As String = Path.Combine(folder, "Företag.belvodex")
        System.IO.File.WriteAllText(file, "[Database]" & vbNewLine & "ConnectionString=" & connectionString)
        Using dialog As New Visma_eAccounting_SettingsDialog
            ' The first question, about unsynced receipts, is answered No and the second with
            ' secondAnswer. ChooseCompanyFile closes any later question and then presses OK.
            ChooseCompanyFile(dialog, file, {DialogResult.No, secondAnswer}, True)
        End Using
    End Sub

    ''' <summary>
    ''' Receipt 1 (state 0, unsynced) is posted. Receipt 2 is already synced and receipt 3 has state
    ''' 1, and neither yields a voucher. Receipt 1 is 250 incl. VAT with 50 VAT, which gives 3051
    ''' credit 200, 2611 credit 50 and 1910 debit 250. The stock of K1 falls from 10 by the 2 sold
    ''' to 8.
    ''' </summary>
    <Fact>
    Public Sub MenuSyncPostsOnlyUnsyncedReceiptsAsVouchersAndLowersStock()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim cs As String = db.ConnectionString
        Dim article As Guid = Guid.NewGuid, coding As Guid = Guid.NewGuid
        Dim eEkonomi = StartEekonomi(cs, files:=New Dictionary(Of String, Byte()) From {
            {"articles.json", Utf8(String.Format("[{{""Id"":""{0}"",""Number"":""K1"",""Name"":""Kaffe"",""CodingId"":""{1}"",""StockBalance"":10}}]", article, coding))},
            {"articleaccountcodings.json", Utf8(String.Format("[{{""Id"":""{0}"",""VatRatePercent"":0.25,""DomesticSalesSubjectToVatAccountNumber"":3051}}]", coding))}})
        Try
            Insert(cs, "INSERT INTO ArticlesTable (Number, Description, ExtraInfo) VALUES ('K1', 'Kaffe', @p0)", article.ToString)
            Receipt(cs, 1, 0, False, {"Kaffe", "K1", 2, 250D, 50D, 25})
            Receipt(cs, 2, 0, True, {"Kaffe", "K1", 1, 125D, 25D, 25})
            Receipt(cs, 3, 1, False, {"Kaffe", "K1", 1, 125D, 25D, 25})

            ' The run goes through the tray menu, and the tray icon's text must report success
            ' once the run is over.
            Assert.Equal("Visma eEkonomi: Synkronisering klar", RunFromTray("Visma eEkonomi"))

            Dim rows = Vouchers().Single().Rows
            Assert.Equal({"3051 0 200", "2611 0 50", "1910 250 0"}, rows.Select(Function(r) String.Format("{0} {1} {2}", r.AccountNumber, r.DebitAmount, r.CreditAmount)))
            Assert.Contains("""StockBalance"":8", System.IO.File.ReadAllText(Path.Combine(folder, "articles.json")))
            ' Receipt 3 stays unsynced because of its state, and receipt 2 was synced already.
            Assert.Equal({1L, 2L}, SyncedReceipts(cs))
            ' The test expects receipt 1's CustomerIdentification to read "A1" after the run.
            Assert.Equal("A1", New SqlTable(cs, "CashTable", True, "*", "Number=1", "", False).Rows(0)("CustomerIdentification"))
        Finally
            eEkonomi.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub

    ''' <summary>
    ''' The receipt has rows of 100, 50 and -30 on 1689, with no article and no VAT. The two credits
    ''' merge to 150 on 1689. The negative row becomes a separate debit of 30 rather than reducing
    ''' the credit. The cash payment of 120 is debited on 1910.
    ''' </summary>
    <Fact>
    Public Sub VoucherRowsMergeOnlyOnTheSameAccountAndSide()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim eEkonomi = StartEekonomi(db.ConnectionString)
        Try
            Receipt(db.ConnectionString, 1, 0, False, {"Utlägg", "", 1, 100D, 0D, 0}, {"Utlägg", "", 1, 50D, 0D, 0}, {"Utlägg", "", -1, -30D, 0D, 0})

            ' This calls Sync.Run directly instead of going through the tray, and True stands for
            ' a run that succeeded.
            Assert.True(New Sync().Run("Visma eEkonomi"))

            Dim rows = Vouchers().Single().Rows
            Assert.Equal({"1689 0 150", "1689 30 0", "1910 120 0"}, rows.Select(Function(r) String.Format("{0} {1} {2}", r.AccountNumber, r.DebitAmount, r.CreditAmount)))
        Finally
            eEkonomi.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub

    <Fact>
    Public Sub QuitingStopsTheRunBeforeTheNextReceipt()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim eEkonomi = StartEekonomi(db.ConnectionString)
        Try
            SetLogFolder()
            ' The log e-mail address is cleared for this run. The refused-token test instead sets
            ' an address and expects a mail.
            Tools.SetRegistryValue("Email", "", "Log", "BelvoDex")
            Receipt(db.ConnectionString, 1, 0, False, {"Utlägg", "", 1, 100D, 0D, 0})
            Receipt(db.ConnectionString, 2, 0, False, {"Utlägg", "", 1, 50D, 0D, 0})
            Dim sync As New Sync
            ' Quiting is set as soon as the first receipt is announced. The run is then expected
            ' to finish that receipt and stop before the second one, returning False.
            AddHandler sync.StatusEvent, Sub(message, busy) If message.StartsWith("Skickar kvitto") Then sync.Quiting = True

            Assert.False(sync.Run("Visma eEkonomi"))

            ' Only the receipt in progress when Quiting was set is marked synced.
            Assert.Equal({1L}, SyncedReceipts(db.ConnectionString))
        Finally
            eEkonomi.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub

    <Fact>
    Public Sub RefusedRefreshTokenFailsTheRunMailsTheLogAndLeavesReceiptsUnsynced()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim eEkonomi = StartEekonomi(db.ConnectionString, refreshToken:="wrong")
        Dim port As Integer = FreePort()
        Dim mails As String = DataFolder(New Dictionary(Of String, Byte()))
        Dim gateway As New EmailGatewayStandIn.Server(port, mails)
        gateway.Start()
        Try
            SetLogFolder()
            Tools.SetRegistryValue("Email", "support@example.test", "Log", "BelvoDex")
            ' LogfileSent is set to a day back before the run, and the test then expects a log
            ' mail to arrive.
            Tools.SetRegistryValue("LogfileSent", Date.Now.AddDays(-1).ToString, "Integration", "BelvoDex")
            Tools.SetRegistryValue("EmailGateway", "http://127.0.0.1:" & port & "/EmailGateway.asmx", "WebServices", "BelvoDex")
            Receipt(db.ConnectionString, 1, 0, False, {"Utlägg", "", 1, 100D, 0D, 0})

            Assert.False(New Sync().Run("Visma eEkonomi"))

            Assert.Empty(SyncedReceipts(db.ConnectionString))
            Assert.Empty(Vouchers())
            Dim mail As String = System.IO.File.ReadAllText(Path.Combine(mails, "mail-1.eml"))
            Assert.Contains("To: support@example.test", mail)
            Assert.Contains("400 BadRequest", System.IO.File.ReadAllText(Directory.GetFiles(mails, "mail-1-*.log").Single()))
        Finally
            gateway.Stop()
            eEkonomi.Stop()
            ' The address is cleared again so later tests that run with logging find no address
            ' set.
            Tools.SetRegistryValue("Email", "", "Log", "BelvoDex")
            RemoveCompany(db, name)
        End Try
    End Sub

    <Fact>
    Public Sub ReceiptOfAnArticleMadeInTheTillBecomesAVoucher()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim cs As String = db.ConnectionString
        Dim coding As Guid = Guid.NewGuid
        Dim eEkonomi = StartEekonomi(cs, files:=New Dictionary(Of String, Byte()) From {
            {"articles.json", Utf8(String.Format("[{{""Id"":""{0}"",""Number"":""T1"",""Name"":""Te"",""CodingId"":""{1}"",""StockBalance"":5}}]", Guid.NewGuid, coding))},
            {"articleaccountcodings.json", Utf8(String.Format("[{{""Id"":""{0}"",""VatRatePercent"":0.25,""DomesticSalesSubjectToVatAccountNumber"":3051}}]", coding))}})
        Try
            ' As the till saves an article: no eEkonomi id in ExtraInfo.
            Insert(cs, "INSERT INTO ArticlesTable (Number, Description) VALUES ('T1', 'Te')")
            Receipt(cs, 1, 0, False, {"Te", "T1", 1, 125D, 25D, 25})

            Assert.True(New Sync().Run("Visma eEkonomi"))

            Assert.Equal({"3051 0 100", "2611 0 25", "1910 125 0"}, Vouchers().Single().Rows.Select(Function(r) String.Format("{0} {1} {2}", r.AccountNumber, r.DebitAmount, r.CreditAmount)))
            Assert.Contains("""StockBalance"":4", System.IO.File.ReadAllText(Path.Combine(folder, "articles.json")))
        Finally
            eEkonomi.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub

    <Fact>
    Public Sub ReceiptRowOfAnArticleMissingInEekonomiIsBookedOnTheSalesAccount()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim eEkonomi = StartEekonomi(db.ConnectionString)
        Try
            Receipt(db.ConnectionString, 1, 0, False, {"Te", "X1", 1, 125D, 25D, 0.25D})

            Assert.True(New Sync().Run("Visma eEkonomi"))

            Assert.Equal({"3051 0 100", "2611 0 25", "1910 125 0"}, Vouchers().Single().Rows.Select(Function(r) String.Format("{0} {1} {2}", r.AccountNumber, r.DebitAmount, r.CreditAmount)))
        Finally
            eEkonomi.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub

    <Fact>
    Public Sub PostedVoucherIsReportedAsPosted()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim eEkonomi = StartEekonomi(db.ConnectionString)
        Try
            Receipt(db.ConnectionString, 1, 0, False, {"Utlägg", "", 1, 100D, 0D, 0})
            ' The global connection string is set to the test company before the client is created
            ' and the fiscal years and accounts are fetched through it.
            Globals.ConnectionString = db.ConnectionString
            Dim visma As New Visma_eAccounting
            Dim arguments As Object() = {New SqlTable(db.ConnectionString, "CashTable", True, "*", "", "", False).Rows(0), New SqlTable(db.ConnectionString, "SettingsTable", True, "*", "", "", False),
                visma, New List(Of Visma_eAccounting.Articles), visma.GetAccounts(visma.GetFiscalYears().Single)}

            Assert.True(CBool(GetType(Sync).GetMethod("Visma_eAccounting_AddAsVoucher", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(New Sync, arguments)))

            Assert.Single(Vouchers())
        Finally
            eEkonomi.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub

    ''' <summary>At the /v1/ address the dialog lists the company's bank accounts, and stores the one chosen for cash payments.</summary>
    <Fact>
    Public Sub DialogListsTheBankAccountsAtV1AndStoresTheOneChosen()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim bank As Guid = Guid.NewGuid
        Dim eEkonomi = StartEekonomi(db.ConnectionString, files:=New Dictionary(Of String, Byte()) From {
            {"bankaccounts.json", Utf8(String.Format("[{{""Id"":""{0}"",""Name"":""Företagskonto"",""IsActive"":true}}]", bank))}})
        Try
            SetLogFolder()
            ' As a first OK with receipts as invoices stored it: the bank accounts are listed for that choice.
            Tools.SetRegistryValue("HowToTransferReceipts", "invoice", "Integration\Visma eEkonomi", "BelvoDex")
            Dim messages As New List(Of String)
            ' OpenSettings shows the settings dialog modally. WhileOpen runs the step once the
            ' dialog is shown and collects the text of any message box that appears.
            Using hidden As New HiddenForm
                Assert.Equal(DialogResult.OK, WhileOpen(Of Form, DialogResult)(Function() hidden.OpenSettings("Visma eEkonomi"),
                    Sub(dialog)
                        Dim cash = Find(Of Infragistics.Win.UltraWinGrid.UltraCombo)(dialog, "BankCashUltraCombo")
                        cash.ActiveRow = cash.Rows(1)
                        Find(Of Button)(dialog, "OkUltraButton").PerformClick()
                    End Sub, messages))
            End Using
            ' No message box may have appeared while the dialog loaded the bank accounts or stored
            ' the choice.
            Assert.Empty(messages)
            Assert.Equal(bank.ToString, Setting("BankAccountForCash", "Integration\Visma eEkonomi\BankAccounts"))
        Finally
            eEkonomi.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub

    ''' <summary>
    ''' With "invoice" chosen, receipt 7 goes to customer 99 as a customer invoice with the
    ''' reference "Kassakvitto 7". A payment of the receipt's 250 on the stored bank account follows
    ''' under that invoice's id. No voucher is posted, and the receipt is still marked synced.
    ''' </summary>
    <Fact>
    Public Sub PaidCustomerInvoiceChoiceSendsTheReceiptAsAnInvoiceAndItsPayment()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim cs As String = db.ConnectionString
        Dim customer As Guid = Guid.NewGuid, bank As Guid = Guid.NewGuid
        Dim eEkonomi = StartEekonomi(cs, files:=New Dictionary(Of String, Byte()) From {
            {"customers.json", Utf8(String.Format("[{{""Id"":""{0}"",""CustomerNumber"":""99""}}]", customer))},
            {"articles.json", Utf8(String.Format("[{{""Id"":""{0}"",""Number"":""T1"",""Name"":""Te""}}]", Guid.NewGuid))}})
        Try
            Tools.SetRegistryValue("HowToTransferReceipts", "invoice", "Integration\Visma eEkonomi", "BelvoDex")
            Tools.SetRegistryValue("CustomerNumber", "99", "Integration\Visma eEkonomi", "BelvoDex")
            Tools.SetRegistryValue("BankAccountForCash", bank.ToString, "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")
            Insert(cs, "INSERT INTO ArticlesTable (Number, Description) VALUES ('T1', 'Te')")
            Receipt(cs, 7, 0, False, {"Te", "T1", 2, 250D, 50D, 25})

            Assert.Equal("Visma eEkonomi: Synkronisering klar", RunFromTray("Visma eEkonomi"))

            Dim json As New JavaScriptSerializer
            Dim invoice = json.Deserialize(Of List(Of Dictionary(Of String, Object)))(System.IO.File.ReadAllText(Path.Combine(folder, "customerinvoices.json"))).Single()
            Assert.Equal(customer.ToString, invoice("CustomerId"))
            Assert.Equal("Kassakvitto 7", invoice("OurReference"))
            Dim payment = json.Deserialize(Of List(Of Dictionary(Of String, Object)))(System.IO.File.ReadAllText(Path.Combine(folder, "customerinvoices_" & CStr(invoice("Id")) & "_payments.json"))).Single()
            Assert.Equal(bank.ToString, payment("CompanyBankAccountId"))
            Assert.Equal(250D, CDec(payment("PaymentAmount")))
            Assert.Empty(Vouchers())
            Assert.Equal({7L}, SyncedReceipts(cs))
        Finally
            eEkonomi.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub

    <Fact>
    Public Sub InvoicePaymentWithoutABankAccountIsNotLoggedAsMade()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim eEkonomi = StartEekonomi(db.ConnectionString, files:=New Dictionary(Of String, Byte()) From {{"customers.json", Utf8(String.Format("[{{""Id"":""{0}"",""CustomerNumber"":""99""}}]", Guid.NewGuid))}})
        Try
            Tools.SetRegistryValue("Path", folder, "Log", "BelvoDex")
            Tools.SetRegistryValue("HowToTransferReceipts", "invoice", "Integration\Visma eEkonomi", "BelvoDex")
            Tools.SetRegistryValue("CustomerNumber", "99", "Integration\Visma eEkonomi", "BelvoDex")
            ' The empty bank account setting means the payment cannot be made. The run still
            ' succeeds, and the log is expected to state that receipt 7 was sent but not its
            ' payment.
            Tools.SetRegistryValue("BankAccountForCash", "", "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")
            Receipt(db.ConnectionString, 7, 0, False, {"Utlägg", "", 1, 100D, 0D, 0})

            Assert.True(New Sync().Run("Visma eEkonomi"))

            Assert.Contains("kassakvitto 7 men inte betalningen", String.Join("", Directory.GetFiles(folder, "*.log").Select(Function(f) System.IO.File.ReadAllText(f))))
        Finally
            SetLogFolder()
            eEkonomi.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub

    ''' <summary>Told not to send a picked company's unsynced receipts, the dialog marks the finished ones it counted and leaves a table's open order.</summary>
    <Fact>
    Public Sub DialogMarksOnlyTheFinishedReceiptsOfAPickedCompanySynced()
        ' Receipt 1 has state 0 and receipt 2 has state 3. After the first question is answered No
        ' and the second Yes, only receipt 1 is marked synced, and receipt 2 is left unsynced.
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim cs As String = db.ConnectionString
        Dim eEkonomi = StartEekonomi(cs)
        Try
            SetLogFolder()
            Receipt(cs, 1, 0, False, {"Utlägg", "", 1, 100D, 0D, 0})
            Receipt(cs, 2, 3, False, {"Utlägg", "", 1, 50D, 0D, 0})

            PickCompany(cs, DialogResult.Yes)

            Assert.Equal({1L}, SyncedReceipts(cs))
        Finally
            eEkonomi.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub

    ''' <summary>Cancelled at the question about a picked company's receipts, the dialog keeps the company it had.</summary>
    <Fact>
    Public Sub CancellingAPickedCompanyKeepsTheCompanyTheSettingsHad()
        ' A different connection string is stored before the company is picked. Cancel at the
        ' second question must leave that stored string unchanged.
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim eEkonomi = StartEekonomi(db.ConnectionString)
        Try
            SetLogFolder()
            Dim previous As String = "Data Source=(local);Initial Catalog=Tidigare;"
            Tools.SetRegistryValue("ConnectionString", previous, "Integration\Visma eEkonomi\Client", "BelvoDex")
            Receipt(db.ConnectionString, 1, 0, False, {"Utlägg", "", 1, 100D, 0D, 0})

            PickCompany(db.ConnectionString, DialogResult.Cancel)

            Assert.Equal(previous, Setting("ConnectionString", "Integration\Visma eEkonomi\Client"))
        Finally
            eEkonomi.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub
End Class
