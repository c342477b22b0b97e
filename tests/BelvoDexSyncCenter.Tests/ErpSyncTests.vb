Imports System.Net
Imports BelvoDex.Core
Imports BelvoDex.Sync.Center
Imports BelvoDex.Sync.Visma

''' <summary>
''' The Visma Administration, Dynamics NAV and Fortnox syncs as the tray program runs them, each against its stand-in
''' (stubs/AdkNetWrapper, NavServer, Fortnox) holding data made for the run, into a company on the SQL Server stand-in.
''' </summary>
<Trait("Category", "Database")>
Public Class ErpSyncTests

    ''' <summary>
    ''' xUnit creates a new instance for every test, so this runs before each one: the log folder is
    ''' set again and the Email value under Log is overwritten, so no test inherits what an earlier
    ''' one stored there.
    ''' </summary>
    Public Sub New()
        SetLogFolder()
        Tools.SetRegistryValue("Email", "", "Log", "BelvoDex")
    End Sub

    ''' <summary>
    ''' Reads the rows of table that match the SQL condition in where through SqlTable and copies
    ''' them into an array, so the tests can apply Single, First or Select to them directly.
    ''' </summary>
    Private Shared Function Rows(cs As String, table As String, where As String) As DataRow()
        Return New SqlTable(cs, table, True, "*", where, "", False).Rows.Cast(Of DataRow).ToArray
    End Function

    ''' <summary>
    ''' A receipt counts as synced once its SyncDateTime is filled in; the tests use this to see
    ''' which receipts a sync sent or a dialog flagged.
    ''' </summary>
    Private Shared Function SyncedReceipts(cs As String) As DataRow()
        Return Rows(cs, "CashTable", "SyncDateTime IS NOT NULL")
    End Function

    ''' <summary>A Visma Administration 1000 company in a new folder: VAT, accounting code 01, the cash customer K1 on price list 1.</summary>
    Private Shared Function VismaCompany() As String
        ' DataFolder lays out FTG23/company.xml in a new folder; the FTG23 subfolder is the
        ' company path that the sync and the dialogs are given.
        Dim folder As String = Path.Combine(DataFolder(New Dictionary(Of String, Byte()) From {{"FTG23/company.xml", Utf8("<Company Edition=""2"" Major=""2018"" Minor=""1""/>")}}), "FTG23")
        Dim adk As New VismaAdk(folder, folder)
        ' The Finally closes the company whatever a setup call does, before the folder is handed
        ' to a test that opens it again.
        Try
            ' Each record lists the structure kind first and then field and value pairs; the
            ' values keep their types here because the type decides which setter is used.
            For Each record In {New Object() {27, 0, "Test23 Visma AB", 67, "01"}, New Object() {58, 0, 25.0, 1, 12.0, 2, 6.0, 3, 0.0}, New Object() {23, 0, "01", 2, "3010", 5, "4010", 9, "1"}}
                Dim h = AdkNetWrapper.Api.AdkCreateData(CInt(record(0)))
                ' Walks the pairs from index 1. A five-element record gives i = 1 and 3 (two
                ' fields), and a nine-element one gives i = 1, 3, 5 and 7 (four fields).
                For i = 1 To record.Length - 1 Step 2
                    ' Strings go through AdkSetStr and every other value through AdkSetDouble, so
                    ' the second record's values are passed as doubles and the third record's
                    ' codes as strings.
                    If TypeOf record(i + 1) Is String Then AdkNetWrapper.Api.AdkSetStr(h, CInt(record(i)), record(i + 1)) Else AdkNetWrapper.Api.AdkSetDouble(h, CInt(record(i)), record(i + 1))
                Next
                ' The handle is freed only after AdkAdd has stored the record; each record gets
                ' its own handle from AdkCreateData.
                AdkNetWrapper.Api.AdkAdd(h)
                AdkNetWrapper.Api.AdkDeleteStruct(h)
            Next
            ' Customer K1 is the one the menu-sync test names in CustomerNumber and expects back
            ' with City Lund. Payway K is the one its Cash setting maps to, and the dialog test
            ' expects it as the only listed payway.
            adk.UpdateCustomer(New Customer With {.Number = "K1", .Name = "Kassakund", .City = "Lund", .PriceListCode = "1"})
            adk.AddPayway("K", "Kontant", "1910")
            adk.AddArticle("A1")
            ' Article A1 with price 125 and bar code 7310001 is what the menu sync must copy into
            ' ArticlesTable.
            adk.UpdateArticle("A1", "Kaffe", "7310001", 10, 125, "10", "Dryck", "st", "1", 7D)
        Finally
            adk.Close()
        End Try
        Return folder
    End Function

    <Fact>
    Public Sub VismaAdministrationMenuSyncTakesArticlesPricesCustomersAndSendsReceiptsAsPaidInvoices()
        ' NewCompany fills db through its argument and returns the name that RemoveCompany needs
        ' to drop the company again.
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim cs As String = db.ConnectionString
        Dim folder As String = VismaCompany()
        Try
            ' The Client connection string points the sync at the SQL Server company, and
            ' CompanyPath points it at the Visma folder built by VismaCompany.
            Tools.SetRegistryValue("ConnectionString", cs, "Integration\Visma Administration\Client", "BelvoDex")
            Tools.SetRegistryValue("CompanyPath", folder, "Integration\Visma Administration\Connection", "BelvoDex")
            Tools.SetRegistryValue("ConnectionString", "", "Integration\Visma Administration\Connection", "BelvoDex")
            Tools.SetRegistryValue("CustomerNumber", "K1", "Integration\Visma Administration\Other", "BelvoDex")
            ' Turns on sending receipts; the Cash setting below maps cash payment to payway K,
            ' which VismaCompany created.
            Tools.SetRegistryValue("TransferReceiptsToVisma", 1, "Integration\Visma Administration\Other", "BelvoDex")
            Tools.SetRegistryValue("Cash", "K", "Integration\Visma Administration\Payway", "BelvoDex")
            ' Receipt 1 in state 0 with an A1 line worth 250, the total the resulting invoice must
            ' carry.
            VismaEekonomiSyncTests.Receipt(cs, 1, 0, False, {"Kaffe", "A1", 2, 250D, 50D, 25})

            ' RunFromTray returns the status text the tray reports; this text is what a finished
            ' Visma Administration sync gives.
            Assert.Equal("Visma Administration: Synkronisering klar", RunFromTray("Visma Administration"))

            Dim article = Rows(cs, "ArticlesTable", "Number='A1'").Single()
            Assert.Equal({"Kaffe", "7310001"}, {article("Description"), article("BarCode")})
            ' The Visma price 125 includes VAT. At 25 % the price without VAT is 125 / 1.25 = 100,
            ' which is the pair asserted.
            Assert.Equal({125D, 100D}, {CDec(article("SellPriceInclVat")), CDec(article("SellPrice"))})
            Assert.Equal("Lund", Rows(cs, "CustomersTable", "Number='K1'").Single()("City"))
            ' The synced receipt records the number of the Visma invoice it became; the company is
            ' reopened to read that invoice back.
            Dim invoiceNumber = SyncedReceipts(cs).Single()("CustomerInvoiceNumber")
            Dim adk As New VismaAdk(folder, folder)
            Try
                Dim invoice = adk.GetInvoice(CDbl(invoiceNumber))
                ' A total of 250 with a balance of 0 shows that the receipt went over as an
                ' invoice already paid in full.
                Assert.Equal({250.0, 0.0}, {invoice.Total, invoice.Balance})
            Finally
                adk.Close()
            End Try
        Finally
            ' The company is dropped in Finally, so a failing assertion still removes it.
            RemoveCompany(db, name)
        End Try
    End Sub

    <Fact>
    Public Sub VismaAdministrationDialogListsCompaniesAndPaywaysAndSavesTheIntegrationInTheCompany()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim folder As String = VismaCompany()
        Try
            Tools.SetRegistryValue("ConnectionString", db.ConnectionString, "Integration\Visma Administration\Client", "BelvoDex")
            ' CompanyRootPath is the parent of the company folder, so the companies combo can list
            ' the company found there; CompanyPath selects it.
            Tools.SetRegistryValue("CompanyRootPath", Path.GetDirectoryName(folder), "Integration\Visma Administration\Connection", "BelvoDex")
            Tools.SetRegistryValue("CompanyPath", folder, "Integration\Visma Administration\Connection", "BelvoDex")
            ' Values read inside the dialog are kept here and asserted only after WhileOpen has
            ' returned.
            Dim shown As Object() = Nothing
            Using hidden As New HiddenForm
                Assert.Equal(DialogResult.OK, WhileOpen(Of Form, DialogResult)(Function() hidden.OpenSettings("Visma Administration"),
                    Sub(dialog)
                        Dim cash = Find(Of RequiredComboBox)(dialog, "PaywayCashRequiredComboBox")
                        ' The combo text and the number of cash payways are captured. Only one
                        ' payway, K, was added by VismaCompany, so the count must be 1.
                        shown = {Find(Of Infragistics.Win.UltraWinGrid.UltraCombo)(dialog, "CompaniesUltraCombo").Text, CType(cash.DataSource, ICollection).Count}
                        cash.Value = "K"
                        ' Gift card account 2421 is what GiftCertificateAccountNumber must hold
                        ' after OK saves.
                        Find(Of Control)(dialog, "GiftcardAccountRequiredTextEditor").Text = "2421"
                        Find(Of Control)(dialog, "AbstractionAccountRequiredTextEditor").Text = "1689"
                        Find(Of Button)(dialog, "OkUltraButton").PerformClick()
                    End Sub, New List(Of String)))
            End Using
            Assert.Equal(New Object() {"Test23 Visma AB", 1}, shown)
            ' OK saves into the company's own SettingsTable. The Integration column holds the
            ' payway mapping as JSON text, and the gift card account has a column of its own.
            Dim settings = Rows(db.ConnectionString, "SettingsTable", "").First()
            Assert.Contains("""PaymentCash"":""K""", CStr(settings("Integration")))
            Assert.Equal(2421, CInt(settings("GiftCertificateAccountNumber")))
        Finally
            RemoveCompany(db, name)
        End Try
    End Sub

    ''' <summary>Reopened on the company, the dialog shows its outlay account (Utlägg), so a change is saved into the company again.</summary>
    <Fact>
    Public Sub VismaAdministrationDialogReopenedShowsTheCompanysOutlayAccountAndSavesAChange()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Try
            ' Only the client connection string is set; no Visma folder is given, and the dialog
            ' reads the outlay account from this company.
            Tools.SetRegistryValue("ConnectionString", db.ConnectionString, "Integration\Visma Administration\Client", "BelvoDex")
            Dim shown As String = Nothing
            Using hidden As New HiddenForm
                Assert.Equal(DialogResult.OK, WhileOpen(Of Form, DialogResult)(Function() hidden.OpenSettings("Visma Administration"),
                    Sub(dialog)
                        shown = Find(Of Control)(dialog, "AbstractionAccountRequiredTextEditor").Text
                        ' Only the gift card account is changed, so the outlay account must be
                        ' saved back exactly as it was shown.
                        Find(Of Control)(dialog, "GiftcardAccountRequiredTextEditor").Text = "2422"
                        Find(Of Button)(dialog, "OkUltraButton").PerformClick()
                    End Sub, New List(Of String)))
            End Using
            Assert.Equal("1689", shown)
            Dim settings = Rows(db.ConnectionString, "SettingsTable", "").First()
            ' 2422 is the change made above and 1689 is the outlay account the dialog showed; both
            ' are in the same settings row.
            Assert.Equal({2422, 1689}, {CInt(settings("GiftCertificateAccountNumber")), CInt(settings("AbstractionAccountNumber"))})
        Finally
            RemoveCompany(db, name)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the Visma Administration dialog on the company file stored (none: ""), chooses the company file of cs with its
    ''' Bläddra, answers the two questions about unsynced receipts in turn, and then presses OK (ok) or closes the dialog.
    ''' </summary>
    Private Shared Sub ChooseVismaAdministrationCompanyFile(stored As String, cs As String, first As DialogResult, second As DialogResult, ok As Boolean)
        ' The company file has a [Database] section whose ConnectionString line points at cs; this
        ' is the file the dialog's browse is made to choose.
        Dim file As String = Path.Combine(DataFolder(New Dictionary(Of String, Byte())), "Företag.belvodex")
        System.IO.File.WriteAllText(file, "[Database]" & vbCrLf & "ConnectionString=" & cs & vbCrLf)
        ' stored is the company the dialog opens on before the new file is chosen.
        Tools.SetRegistryValue("ConnectionString", stored, "Integration\Visma Administration\Client", "BelvoDex")
        Tools.SetRegistryValue("CompanyRootPath", "", "Integration\Visma Administration\Connection", "BelvoDex")
        ' SettingsDialogs maps the target name to a function that builds the dialog; the function
        ' is called here, and Using disposes the dialog.
        Using dialog As Form = HiddenForm.SettingsDialogs("Visma Administration")()
            ' first and second answer the two questions in the order they are asked.
            ChooseCompanyFile(dialog, file, {first, second}, ok)
        End Using
    End Sub

    ''' <summary>Flagging the receipts of a newly chosen company file flags only the unsynced ones it counted (State 0), not a parked one.</summary>
    <Fact>
    Public Sub VismaAdministrationDialogFlagsOnlyTheCountedReceiptsOfTheChosenCompany()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Try
            ' Receipt 1 is unsynced in state 0 and receipt 2 is parked in state 3.
            VismaEekonomiSyncTests.Receipt(db.ConnectionString, 1, 0, False, {"Kaffe", "A1", 1, 125D, 25D, 25})
            VismaEekonomiSyncTests.Receipt(db.ConnectionString, 2, 3, False, {"Kaffe", "A1", 1, 125D, 25D, 25})

            ' The answers are No (do not send them) and then Yes (flag them). The dialog is then
            ' closed without OK, so the flagging must already follow from the answers.
            ChooseVismaAdministrationCompanyFile("", db.ConnectionString, DialogResult.No, DialogResult.Yes, False)

            ' Only receipt 1 has its SyncDateTime set.
            Assert.Equal({1L}, SyncedReceipts(db.ConnectionString).Select(Function(r) CLng(r("Number"))))
        Finally
            RemoveCompany(db, name)
        End Try
    End Sub

    ''' <summary>Cancelled at the question whether to flag its receipts, a newly chosen company file is not the one OK then saves.</summary>
    <Fact>
    Public Sub VismaAdministrationDialogCancelledOnANewCompanyFileSavesThePreviousOne()
        Dim db As SqlDatabase = Nothing, other As SqlDatabase = Nothing
        Dim name As String = NewCompany(db), otherName As String = NewCompany(other)
        Try
            ' Only the other company has an unsynced receipt, so choosing its file raises the
            ' questions.
            VismaEekonomiSyncTests.Receipt(other.ConnectionString, 1, 0, False, {"Kaffe", "A1", 1, 125D, 25D, 25})

            ' Starts on db, chooses the file of other, answers No and then Cancel, and finally
            ' presses OK.
            ChooseVismaAdministrationCompanyFile(db.ConnectionString, other.ConnectionString, DialogResult.No, DialogResult.Cancel, True)

            ' The stored connection string is still the one for db, because the cancelled choice
            ' was not the one OK saved.
            Assert.Equal(db.ConnectionString, Setting("ConnectionString", "Integration\Visma Administration\Client"))
        Finally
            RemoveCompany(db, name)
            RemoveCompany(other, otherName)
        End Try
    End Sub

    <Fact>
    Public Sub VismaAdministrationWithoutItsCompanyFailsAndLeavesTheCompanyAsItWas()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Try
            Tools.SetRegistryValue("ConnectionString", db.ConnectionString, "Integration\Visma Administration\Client", "BelvoDex")
            ' CompanyPath names a folder in the temp directory that nothing creates, so the
            ' company cannot be opened.
            Tools.SetRegistryValue("CompanyPath", Path.Combine(Path.GetTempPath(), "saknas23"), "Integration\Visma Administration\Connection", "BelvoDex")
            VismaEekonomiSyncTests.Receipt(db.ConnectionString, 1, 0, False, {"Kaffe", "A1", 1, 125D, 25D, 25})

            ' Run reports the failure by returning False.
            Assert.False(New Sync().Run("Visma Administration"))

            ' Nothing is half done: the receipt stays unsynced and no article was taken in.
            Assert.Empty(SyncedReceipts(db.ConnectionString))
            Assert.Empty(Rows(db.ConnectionString, "ArticlesTable", "Number='A1'"))
            ' The newest .log file in the folder stored as the Log Path must carry the message
            ' that the company could not be opened.
            Assert.Contains("Företaget kunde inte öppnas", File.ReadAllText(Directory.GetFiles(CStr(Tools.GetRegistryValue("Path", "", "Log", "BelvoDex")), "*.log").OrderBy(Function(f) File.GetLastWriteTime(f)).Last()))
        Finally
            RemoveCompany(db, name)
        End Try
    End Sub

    ''' <summary>
    ''' The NAV stand-in on a free port with the company, items, customers and VAT setup of the run, signing in as kassa/hemligt,
    ''' and the settings that point the sync at it (none when it is to be set up in the dialog, on dialogPort).
    ''' </summary>
    Private Shared Function StartNav(password As String, Optional dialogPort As Integer = 0) As Process
        ' A dialog test types its own port into the dialog, so it passes that port in; otherwise a
        ' free port is taken.
        Dim port As Integer = If(dialogPort > 0, dialogPort, FreePort())
        ' The data holds one company, item 1000 with Unit_Price 4000 in VAT group VARA25, customer
        ' 10000 in Lund, and a VAT setup giving VARA25 25 %.
        Dim data As String = Path.Combine(DataFolder(New Dictionary(Of String, Byte()) From {{"nav.xml", Utf8(
            "<NavData company=""Test23 Cykel AB""><Page name=""Item_Card""><Item_Card><No>1000</No><Description>Cykel</Description><Unit_Price>4000</Unit_Price><VAT_Prod_Posting_Group>VARA25</VAT_Prod_Posting_Group><Blocked>false</Blocked></Item_Card></Page>" &
            "<Page name=""Customer_Card""><Customer_Card><No>10000</No><Name>Cykelhuset AB</Name><City>Lund</City><Phone_No>070-1111111</Phone_No></Customer_Card></Page>" &
            "<Page name=""VAT_Posting_Setup""><VAT_Posting_Setup><VAT_Prod_Posting_Group>VARA25</VAT_Prod_Posting_Group><VAT_Percent>25</VAT_Percent></VAT_Posting_Setup></Page></NavData>")}}), "nav.xml")
        ' The server runs under mono with the port, the data file, and the user and password it is
        ' started with. StartNav's password only sets what the sync sends, so a different value
        ' gives a sign-in that does not match.
        Dim server = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" {1} ""{2}"" kassa hemligt", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NavServer.exe"), port, data)) With {.UseShellExecute = False})
        ' Waits up to 100 tries of 100 ms each for the port to accept a connection, and closes
        ' each successful probe at once. After the last try the loop simply ends.
        For i = 1 To 100
            Try
                Using c As New Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        ' Settings that other tests of the run left (other web services, another server) are not this run's.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\BelvoDex\Integration\Dynamics NAV", False)
        ' For a dialog test the NAV settings are left cleared, so the dialog starts on a new
        ' setup.
        If dialogPort > 0 Then Return server
        Dim location As String = "Integration\Dynamics NAV\Connection"
        ' The connection settings match the server started above, except for the password, which
        ' is the one passed in.
        For Each pair In New Dictionary(Of String, String) From {{"Server", "127.0.0.1"}, {"Port", CStr(port)}, {"Instance", "DynamicsNAV80"}, {"Company", "Test23 Cykel AB"}, {"Username", "kassa"}, {"Password", password}, {"Version", "2015"}}
            Tools.SetRegistryValue(pair.Key, pair.Value, location, "BelvoDex")
        Next
        ' Each web service the sync uses is enabled and published under its own name.
        For Each service In {"Item_Card", "Customer_Card", "VAT_Posting_Setup", "Sales_Invoice"}
            Tools.SetRegistryValue(service, True, "Integration\Dynamics NAV\WebServices", "BelvoDex")
            Tools.SetRegistryValue(service, service, "Integration\Dynamics NAV\WebServices\Names", "BelvoDex")
        Next
        Tools.SetRegistryValue("Post_Sales_Doc", "Post_Sales_Doc", "Integration\Dynamics NAV\WebServices\Names", "BelvoDex")
        ' With UnitPriceIsInclVat at 0, the tests expect Unit_Price 4000 as the price without VAT
        ' and 4000 × 1.25 = 5000 as the price with it.
        Tools.SetRegistryValue("UnitPriceIsInclVat", 0, "Integration\Dynamics NAV", "BelvoDex")
        ' Invoices are to be posted, receipts go to customer 10000, and cash is booked on account
        ' 1910.
        Tools.SetRegistryValue("PostSalesInvoices", True, "Integration\Dynamics NAV", "BelvoDex")
        Tools.SetRegistryValue("CustomerNo", "10000", "Integration\Dynamics NAV", "BelvoDex")
        Tools.SetRegistryValue("CashAtPayment", "1910", "Integration\Dynamics NAV\Accounts", "BelvoDex")
        Return server
    End Function

    <Fact>
    Public Sub ScheduledNavSyncTakesItemsAndCustomersAndPostsReceiptsAsInvoices()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim cs As String = db.ConnectionString
        ' The sync signs in with the password the server was started with.
        Dim nav = StartNav("hemligt")
        Try
            Tools.SetRegistryValue("ConnectionString", cs, "Integration\Dynamics NAV\Client", "BelvoDex")
            ' Receipt 1 with a line for item 1000 worth 5000, of which 1000 is VAT.
            VismaEekonomiSyncTests.Receipt(cs, 1, 0, False, {"Cykel", "1000", 1, 5000D, 1000D, 25})

            ' fromSchedule makes the tray run the sync as a scheduled run instead of a menu
            ' choice.
            Assert.Equal("Dynamics NAV: Synkronisering klar", RunFromTray("Dynamics NAV", fromSchedule:=True))

            Dim article = Rows(cs, "ArticlesTable", "Number='1000'").Single()
            ' 4000 from Unit_Price times 1.25 for VARA25's 25 % gives 5000.
            Assert.Equal({5000D, 4000D}, {CDec(article("SellPriceInclVat")), CDec(article("SellPrice"))})
            Assert.Equal("Lund", Rows(cs, "CustomersTable", "Number='10000'").Single()("City"))
            ' The invoice number the receipt recorded is used below to try posting that invoice a
            ' second time.
            Dim invoice As String = CStr(SyncedReceipts(cs).Single()("CustomerInvoiceNumber"))
            ' Posted: the invoice is no longer among the open ones, and posting it again is refused.
            BelvoDex.Sync.Dynamics.NAV.Data.Initilize()
            Assert.False(BelvoDex.Sync.Dynamics.NAV.Data.CheckIfSalesInvoiceExistsByExternalDocumentNo("Kassakvitto 1", ""))
            Assert.False(BelvoDex.Sync.Dynamics.NAV.Data.PostSalesDocument(invoice, BelvoDex.Sync.Dynamics.NAV.Data.DocumentType.Invoice).Success)
        Finally
            ' The server process is killed in Finally so that a failed test does not leave it
            ' listening.
            nav.Kill()
            RemoveCompany(db, name)
        End Try
    End Sub

    ''' <summary>
    ''' The NAV dialog on a new setup lists the server's companies (its SystemService) and stores the web services' standard
    ''' names and its fetch size and timeout, so the sync runs on what its fields alone set.
    ''' </summary>
    <Fact>
    Public Sub NavDialogListsTheServersCompanyAndStoresTheSettingsTheSyncRunsOn()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        ' The port is chosen here because the dialog fields are typed with it; passing it in makes
        ' StartNav write no connection settings.
        Dim port As Integer = FreePort()
        Dim nav = StartNav("hemligt", port)
        Try
            Tools.SetRegistryValue("ConnectionString", db.ConnectionString, "Integration\Dynamics NAV\Client", "BelvoDex")
            VismaEekonomiSyncTests.Receipt(db.ConnectionString, 1, 0, False, {"Cykel", "1000", 1, 5000D, 1000D, 25})
            Using hidden As New HiddenForm
                Assert.Equal(DialogResult.OK, WhileOpen(Of Form, DialogResult)(Function() hidden.OpenSettings("Dynamics NAV"),
                    Sub(dialog)
                        ' The connection fields are typed as a user would, matching what the
                        ' server was started with.
                        For Each field In New Dictionary(Of String, String) From {{"ServerUltraTextEditor", "127.0.0.1"}, {"PortUltraTextEditor", CStr(port)}, {"InstanceUltraTextEditor", "DynamicsNAV80"}, {"UserNameUltraTextEditor", "kassa"}, {"PasswordUltraTextEditor", "hemligt"}}
                            Find(Of Control)(dialog, field.Key).Text = field.Value
                        Next
                        Dim companies = Find(Of Infragistics.Win.UltraWinGrid.UltraCombo)(dialog, "CompaniesUltraCombo")
                        ' The list is dropped down and its first row is picked; the server's data
                        ' has one company, so row 0 is that company.
                        companies.Controls.OfType(Of ComboBox).Single.DroppedDown = True
                        companies.ActiveRow = companies.Rows(0)
                        ' Turns on the three web services, the posting of sales documents, and the
                        ' posting of invoices.
                        For Each box In {"Item_CardUltraCheckEditor", "Customer_CardUltraCheckEditor", "Sales_InvoiceUltraCheckEditor", "PostSalesDocUltraCheckEditor", "PostInvoicesUltraCheckEditor"}
                            Find(Of CheckBox)(dialog, box).Checked = True
                        Next
                        Find(Of Control)(dialog, "CustomerNumberUltraTextEditor").Text = "10000"
                        Find(Of Control)(dialog, "CashAccountNoRequiredTextEditor").Text = "1910"
                        Find(Of Button)(dialog, "OkUltraButton").PerformClick()
                    End Sub, New List(Of String)))
            End Using
            ' The company that was saved is the one picked from the list.
            Assert.Equal("Test23 Cykel AB", Setting("Company", "Integration\Dynamics NAV\Connection"))
            ' The defaults the till and the schedule read: orders in real time, 09:00-19:00 every hour.
            Assert.True(CBool(Setting("CreateOrderInRealtime", "Integration\Dynamics NAV")))
            Assert.Equal({"60", "09:00", "19:00"}, {"Interval", "Start", "Stop"}.Select(Function(v) CStr(Setting(v, "Integration\Dynamics NAV\Schedule"))))

            ' The sync now runs on the dialog's settings alone, since StartNav wrote none for this
            ' test.
            Assert.True(New Sync().Run("Dynamics NAV"))

            ' Item 1000 came in and the receipt was sent.
            Assert.Single(Rows(db.ConnectionString, "ArticlesTable", "Number='1000'"))
            Assert.Single(SyncedReceipts(db.ConnectionString))
        Finally
            nav.Kill()
            RemoveCompany(db, name)
        End Try
    End Sub

    ''' <summary>
    ''' The NAV dialog's company file with an unsent and a parked receipt: answering No (do not send them) and Yes (flag
    ''' them as synced) flags the unsent one it counted, and the parked one is still to be sent once it is paid.
    ''' </summary>
    <Fact>
    Public Sub NavDialogFlagsOnlyTheCountedReceiptsAsSynced()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim cs As String = db.ConnectionString
        Try
            VismaEekonomiSyncTests.Receipt(cs, 1, 0, False, {"Cykel", "1000", 1, 5000D, 1000D, 25})
            VismaEekonomiSyncTests.Receipt(cs, 2, 3, False, {"Cykel", "1000", 1, 5000D, 1000D, 25})
            ' This company file is written with bare line feeds, where the Visma helper uses CR
            ' LF; both point at cs.
            Dim file As String = Path.Combine(DataFolder(New Dictionary(Of String, Byte()) From {{"Sync23.belvodex", Utf8("[Database]" & vbLf & "ConnectionString=" & cs & vbLf)}}), "Sync23.belvodex")
            ' The dialog is built directly rather than through SettingsDialogs.
            Using dialog As New Nav2015Settings
                ' Answers No and then Yes, and closes the dialog without OK.
                ChooseCompanyFile(dialog, file, {DialogResult.No, DialogResult.Yes}, False)
            End Using

            ' Only receipt 2, the parked one, is still unsynced.
            Assert.Equal({"2"}, Rows(cs, "CashTable", "SyncDateTime IS NULL").Select(Function(r) r("Number").ToString))
        Finally
            RemoveCompany(db, name)
        End Try
    End Sub

    <Fact>
    Public Sub NavWithAWrongPasswordFailsAndLeavesTheCompanyAsItWas()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        ' The server expects the password it was started with, while the sync is set to sign in
        ' with a different one.
        Dim nav = StartNav("fel")
        Try
            Tools.SetRegistryValue("ConnectionString", db.ConnectionString, "Integration\Dynamics NAV\Client", "BelvoDex")
            VismaEekonomiSyncTests.Receipt(db.ConnectionString, 1, 0, False, {"Cykel", "1000", 1, 5000D, 1000D, 25})

            Assert.False(New Sync().Run("Dynamics NAV"))

            ' The failed run took in no item and flagged no receipt.
            Assert.Empty(Rows(db.ConnectionString, "ArticlesTable", "Number='1000'"))
            Assert.Empty(SyncedReceipts(db.ConnectionString))
        Finally
            nav.Kill()
            RemoveCompany(db, name)
        End Try
    End Sub

    Private Shared Function StartFortnox() As FortnoxStandIn.Server
        Dim port As Integer = FreePort()
        ' One article, F1, at SalesPrice 40 with VAT 25; one customer, C1, in Ystad; and accounts
        ' 1910 and 3051. An authorization code and a token are handed to the server along with its
        ' data.
        Dim server As New FortnoxStandIn.Server(port, DataFolder(New Dictionary(Of String, Byte()) From {
            {"articles.json", Utf8("[{""ArticleNumber"":""F1"",""Description"":""Te"",""EAN"":""7310002"",""SalesPrice"":""40"",""PurchasePrice"":""10"",""VAT"":""25"",""QuantityInStock"":""12"",""Unit"":""st"",""Active"":true}]")},
            {"customers.json", Utf8("[{""CustomerNumber"":""C1"",""Name"":""Teboden"",""City"":""Ystad"",""Active"":true}]")},
            {"accounts.json", Utf8("[{""Number"":1910,""Description"":""Kassa"",""Active"":true},{""Number"":3051,""Description"":""Försäljning 25 %"",""Active"":true}]")}}), "kod23", "token23")
        server.Start()
        ' BaseUrl points every call the sync makes at this server under /3/.
        Tools.SetRegistryValue("BaseUrl", "http://127.0.0.1:" & port & "/3/", "Integration\Fortnox\Connection", "BelvoDex")
        Return server
    End Function

    <Fact>
    Public Sub FortnoxMenuSyncGetsATokenAndTakesArticlesCustomersAndAccounts()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim cs As String = db.ConnectionString
        Dim fortnox = StartFortnox()
        Try
            Tools.SetRegistryValue("ConnectionString", cs, "Integration\Fortnox\Client", "BelvoDex")
            ' With no stored token and only the authorization code given to the server, the sync
            ' must obtain a token before it can fetch anything.
            Tools.SetRegistryValue("AccessToken", "", "Integration\Fortnox\Connection", "BelvoDex")
            Tools.SetRegistryValue("AuthorizationCode", "kod23", "Integration\Fortnox\Connection", "BelvoDex")

            Assert.Equal("Fortnox: Synkronisering klar", RunFromTray("Fortnox"))

            Dim article = Rows(cs, "ArticlesTable", "Number='F1'").Single()
            Assert.Equal({"Te", "7310002"}, {article("Description"), article("BarCode")})
            ' SalesPrice 40 plus 25 % VAT gives 40 × 1.25 = 50.
            Assert.Equal(50D, CDec(article("SellPriceInclVat")))
            Assert.Equal("Ystad", Rows(cs, "CustomersTable", "Number='C1'").Single()("City"))
            Assert.Equal("Försäljning 25 %", Rows(cs, "AccountTable", "Number=3051").Single()("Name"))
            ' The token the sync obtained is stored back under Connection.
            Assert.NotEqual("", CStr(Tools.GetRegistryValue("AccessToken", "", "Integration\Fortnox\Connection", "BelvoDex")))
        Finally
            ' The server is stopped in Finally so its port is released even when the test fails.
            fortnox.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub

    <Fact>
    Public Sub FortnoxWithAWrongTokenFailsAndLeavesTheCompanyAsItWas()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        Dim fortnox = StartFortnox()
        Try
            Tools.SetRegistryValue("ConnectionString", db.ConnectionString, "Integration\Fortnox\Client", "BelvoDex")
            ' This token is not the one the server was given, so the sync's calls are refused.
            Tools.SetRegistryValue("AccessToken", "fel", "Integration\Fortnox\Connection", "BelvoDex")

            Assert.False(New Sync().Run("Fortnox"))

            ' Nothing was taken in from the refused calls.
            Assert.Empty(Rows(db.ConnectionString, "ArticlesTable", "Number='F1'"))
        Finally
            fortnox.Stop()
            RemoveCompany(db, name)
        End Try
    End Sub

    <Fact>
    Public Sub UnreachableFortnoxFailsWithTheNetworkErrorInTheLog()
        Dim db As SqlDatabase = Nothing
        Dim name As String = NewCompany(db)
        ' A fresh log folder ensures that only this test's log files are searched.
        Dim folder As String = DataFolder(New Dictionary(Of String, Byte()))
        Try
            ' The port is free and no server is started on it, so connections to this URL fail.
            Dim url As String = "http://127.0.0.1:" & FreePort() & "/3/"
            Tools.SetRegistryValue("ConnectionString", db.ConnectionString, "Integration\Fortnox\Client", "BelvoDex")
            Tools.SetRegistryValue("AccessToken", "token23", "Integration\Fortnox\Connection", "BelvoDex")
            Tools.SetRegistryValue("BaseUrl", url, "Integration\Fortnox\Connection", "BelvoDex")
            Tools.SetRegistryValue("Path", folder, "Log", "BelvoDex")
            ' Fetching the same URL with a plain WebClient gives the exact error text the sync is
            ' expected to log.
            Dim refused As String = Assert.Throws(Of WebException)(Function() New WebClient().DownloadData(url)).Message

            Assert.False(New Sync().Run("Fortnox"))

            ' Every log file in the folder is read, since the name of the one written is not
            ' known.
            Assert.Contains(refused, String.Join("", Directory.GetFiles(folder, "*.log").Select(Function(f) File.ReadAllText(f))))
        Finally
            ' Points logging back at the folder the other tests use.
            SetLogFolder()
            RemoveCompany(db, name)
        End Try
    End Sub
End Class
