Imports System.Data.SqlClient
Imports BelvoDex.Core
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' The till's ribbon tools, table panels and timers that its start joins to their jobs: the customer who buys, the
''' customer's screen, the history dialog, the plug-in page, the Valnonia and table-note panels, Personalkollen (stubs/
''' Personalkollen in process) and the Xenta terminal connected from the card payment (stubs/BPTI in process).
''' </summary>
Public Class RibbonToolsTests

    <Fact>
    Public Sub CustomerPurchase_TheCustomerPickedInTheRegisterBecomesTheReceiptsCustomer()
        Using form = OpenTill("Kundköp22", load:=True)
            Dim customers = Member(form, "myCustomersUserControl")
            ' A customer is created through the ribbon's New and Save, as a user would do it.
            Tool(form, "tabCustomers.New")
            CType(Member(customers, "NameTextBox"), Control).Text = "Eva Ek"
            Tool(form, "tabCustomers.Save")
            Dim grid = CType(Member(Member(customers, "FilterGrid"), "Grid"), UltraGrid)
            ' The new customer's grid row is made active, and Purchase then reads it.
            grid.ActiveRow = grid.Rows.Cast(Of UltraGridRow).Single(Function(r) CStr(r.Cells("Name").Value) = "Eva Ek")
            Tool(form, "tabCustomers.Purchase")
            ' The till's current customer ID equals the active row's ID, and the receipt header
            ' shows the name.
            Assert.Equal(CInt(grid.ActiveRow.Cells("ID").Value), CInt(Member(form, "myCustomerID")))
            Assert.Equal("Eva Ek", CType(Member(Member(form, "ReceiptControl"), "HeaderLabel"), Control).Text)
        End Using
    End Sub

    <Fact>
    Public Sub ScreenHistoryAndPlugins_TheCustomersScreenFollowsItsTool_TheHistoryListsTheSale_TheAddOnsPageOpens()
        ' The customer screen app is switched on for this till.
        Using form = OpenTill("Skärm22", apps:="EXTERNALDISPLAY")
            Press(form, "GetArticleByNumber(1001)")
            Tool(form, "tabFile.Screen")
            ' Single fails unless the tool opened exactly one display form.
            Dim display = Application.OpenForms.OfType(Of ExternalDisplayForm).Single
            Dim receipt = display.Controls.OfType(Of BongTabReceiptControl).Single
            ' The display's receipt grid holds the one row rung up before.
            Assert.Equal(1, CType(CType(Member(receipt, "UltraGrid1"), UltraGrid).DataSource, DataTable).Rows.Count)
            ' The shown state is kept in the registry. Each read passes a default opposite to the
            ' expected value, so neither assertion can pass from a missing value.
            Assert.True(CBool(Tools.GetRegistryValue("Active", False, "ExternalDisplay", "BelvoDex")))
            ' Pressing the tool a second time closes the display form.
            Tool(form, "tabFile.Screen")
            Assert.Empty(Application.OpenForms.OfType(Of ExternalDisplayForm))
            Assert.False(CBool(Tools.GetRegistryValue("Active", True, "ExternalDisplay", "BelvoDex")))

            ' The payment button is driven for cash and the amount is taken, giving one paid sale.
            Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.Cash)
            TakeTheAmount(form)
            ' The value stays −1 if the history dialog never opens, so the count check below fails
            ' in that case.
            Dim listed As Integer = -1
            Using New DialogAnswerer(Sub(dialog)
                                         ' The history grid's row count is noted and the dialog is
                                         ' closed, so that the tool returns.
                                         listed = CType(CType(Member(dialog, "UltraGrid1"), UltraGrid).DataSource, DataTable).Rows.Count
                                         dialog.Close()
                                     End Sub)
                Tool(form, "tabFile.PrintHistory")
            End Using
            Assert.Equal(1, listed)

            ' Plug-ins are loaded before the tool that opens their page.
            form.LoadPlugins()
            Tool(form, "PluginManagerDialog")
            ' The tool selects the Plugins tab of the file tab control.
            Assert.Equal("Plugins", CType(Member(form, "FileUltraTabControl"), Infragistics.Win.UltraWinTabControl.UltraTabControl).SelectedTab.Key)
        End Using
    End Sub

    ''' <summary>The control's own Visible, which its window, not shown in a test, leaves out of Visible (Mono's field).</summary>
    Private Shared Function SetVisible(control As Control) As Boolean
        ' is_visible is the private field behind a control's own Visible setting in this runtime,
        ' and it is read through reflection.
        Return CBool(GetType(Control).GetField("is_visible", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(control))
    End Function

    <Fact>
    Public Sub TablePanels_ValnoniasAndTheTableNotesOpenATable_AndMakeWayForTheItemButtons()
        ' Each pass opens a till with one panel's app, and the table-note app is on in both
        ' passes.
        For Each app In {"VALNONIA", "TABLENOTE"}
            Using form = OpenTill("Bord22", apps:=app & ",TABLENOTE")
                Dim panel = CType(Member(form, If(app = "VALNONIA", "ValnoniaTableButtonUserControl", "TableButtonUserControl")), Control)
                ' The table layer shows the panel on the home buttons area.
                Press(form, "TableNoteShowTableButtonLayer()")
                Assert.True(SetVisible(panel))
                Assert.Same(CType(Member(Member(Member(form, "homeUserControl"), "HomeButtonsUltraPanel"), "ClientArea"), Control), panel.Parent)
                ' Table 4 is added. The first panel's add also takes a second argument, passed as
                ' 0.
                If app = "VALNONIA" Then Run(form, "ValnoniaTableButtonUserControl_AddTable", 4D, 0) Else Run(form, "TableButtonUserControl_AddTable", 4D)
                Run(form, If(app = "VALNONIA", "ValnoniaTableButtonUserControl_OpenTable", "TableButtonUserControl_OpenTable"), 4D)
                Assert.Equal(4D, CDec(Member(form, "myTableNumber")))
                ' Opening a table hides the panel so that the item buttons show again.
                Assert.False(SetVisible(panel))
            End Using
        Next
    End Sub

    <Fact>
    Public Sub Personalkollen_TheTimerSendsTheSaleToTheServiceOnce()
        ' A fresh temp folder is made for each run, and the service writes what it receives there.
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "personalkollen-" & Guid.NewGuid.ToString("N"))
        ' The service listens on a free local port, and the till finds it through BaseUrl in the
        ' registry, which is set before the till opens.
        Dim url = $"http://127.0.0.1:{FreePort()}/api/v1/"
        Dim service As New Personalkollen.Server(url, folder, "tok22")
        service.Start()
        Tools.SetRegistryValue("BaseUrl", url, "Integration\Personalkollen", "BelvoDex")
        Try
            Using form = OpenTill("Personal22", apps:="PERSONALKOLLEN")
                ' The till's token matches the one the service was started with.
                CType(Member(Member(form, "myPersonalkollenSettingsUserControl"), "Token"), TextBox).Text = "tok22"
                Press(form, "GetArticleByNumber(1001)")
                Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.Cash)
                TakeTheAmount(form)
                Dim timer = CType(Member(form, "myPersonalkollenTimer"), Windows.Forms.Timer)
                ' After a paid sale the sync timer is running, and Tick is called directly instead
                ' of being waited for.
                Assert.True(timer.Enabled)
                Run(form, "myPersonalkollenTimer_Tick", timer, EventArgs.Empty)
                Dim sales = IO.Path.Combine(folder, "sales.json")
                ' The wait ends when the service has written the sales file and no receipt is left
                ' without a sync time.
                Assert.True(WaitFor(Function() IO.File.Exists(sales) AndAlso Query("SELECT ID FROM CashTable WHERE PersonalkollenSyncDateTime IS NULL").Rows.Count = 0))
                Run(form, "myPersonalkollenTimer_Tick", timer, EventArgs.Empty)
                ' The second tick has nothing unsent, and the pause gives any send it might make
                ' time to reach the service.
                Threading.Thread.Sleep(1000)
                Dim sent = IO.File.ReadAllText(sales)
                ' The file holds one sale_time, so the sale went out once.
                Assert.Equal(1, Text.RegularExpressions.Regex.Matches(sent, """sale_time""").Count)
                ' The price is sent without VAT: 39,60 × 1,25 = 49,50, the till's price.
                Assert.Contains("""price_per_unit"":39.60,""vat"":0.2500,""product"":{""uid"":""1"",""name"":""Kaffe""", sent)
            End Using
        Finally
            ' The service is stopped and the BaseUrl value removed even when an assertion fails.
            ' DeleteValue with False does not throw if the value is missing.
            service.Stop()
            My.Computer.Registry.CurrentUser.OpenSubKey("Software\BelvoDex\Integration\Personalkollen", True).DeleteValue("BaseUrl", False)
        End Try
    End Sub

    <Fact>
    Public Sub XentaNotConnected_PayingByCardAsksAndYesConnectsTheTerminalSavedOnTheSettingsPage()
        Using form = OpenTill("Xenta22", apps:="JCAH")
            ' Reading Handle creates the form's window handle before the terminal code runs.
            Dim handle = form.Handle
            CType(Member(form, "TerminalIpNumberUltraMaskedEdit"), Control).Text = "127.0.0.1"
            ' The terminal address is saved as on the settings page.
            Run(form, "XentaSaveTable")
            ' The terminal is disconnected and its table cleared, so paying by card finds no
            ' connected terminal.
            Run(form, "Bpti_Function", New MainForm.Bpti_FunctionParamenters With {.Command = MainForm.Bpti_FunctionParamenters.Commands.disconnect})
            GetType(MainForm).GetField("myXentaTable", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(form, Nothing)
            Press(form, "GetArticleByNumber(1001)")
            Using answerer As New DialogAnswerer(AddressOf SayYes)
                ' The card payment asks one question, and answering Yes connects the saved
                ' terminal.
                Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.Card)
                Assert.Equal({"Terminal ej ansluten"}, answerer.Titles)
            End Using
            ' WaitFor polls until the terminal client exists and reports itself open.
            Assert.True(WaitFor(Function()
                                    Dim terminal = CType(Member(form, "bptiTerminal"), BelvoDex.Xenta.Emv.Client)
                                    Return terminal IsNot Nothing AndAlso terminal.Status = BelvoDex.Xenta.Emv.Client.StatusValues.Opened
                                End Function))
            ' The terminal is disconnected again before the form closes.
            Run(form, "Bpti_Function", New MainForm.Bpti_FunctionParamenters With {.Command = MainForm.Bpti_FunctionParamenters.Commands.disconnect})
        End Using
    End Sub

    <Fact>
    Public Sub ZReport_RunsTheDatabaseMaintenanceWithoutError_ThenAsksForABackup()
        ' This answers Yes to the Z confirmation, No to the backup question and OK to the rest.
        Using form = OpenTill("Underhåll22"), answerer As New DialogAnswerer(Sub(f) f.DialogResult = If(f.Text = "Z dagrapport", DialogResult.Yes, If(TypeOf f Is BackupQuestionDialog, DialogResult.No, DialogResult.OK)))
            Press(form, "GetArticleByNumber(1001)")
            PayCash(form)
            ' Free processes are allowed only around the Z report and switched off right after it.
            Tools.SetRegistryValue("FreeProc", True, "Sql", "BelvoDex")
            Tool(form, "tabFile.PrintZSlip")
            Tools.SetRegistryValue("FreeProc", False, "Sql", "BelvoDex")
            ' With free processes allowed, the maintenance (SqlDatabase.SqlMaintenance on master) runs with no error reported.
            Assert.Equal({"Z dagrapport", "Print", "Säkerhetskopiering"}, answerer.Titles)
        End Using
    End Sub

    <Fact>
    Public Sub ValnoniaPush_TheGuestOfThePickedKitchenTicketIsToldOnThePhone()
        Dim url = $"http://127.0.0.1:{FreePort()}/Push/"
        ' The settings class is reached through reflection on MainForm's assembly, and its Default
        ' instance is read from the static property.
        Dim settings = CType(GetType(MainForm).Assembly.GetType("BelvoDex.My.MySettings").GetProperty("Default", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(Nothing), Configuration.ApplicationSettingsBase)
        ' The push address the till uses is pointed at the local listener.
        settings("BelvoDex_iPhone_Push") = url
        Dim pushed As String = Nothing
        Using listener As New Net.HttpListener
            listener.Prefixes.Add(url)
            listener.Start()
            ' One request is awaited. Its body is kept in pushed, and the response is closed so
            ' the sender's call completes.
            listener.BeginGetContext(Sub(result)
                                         Dim context = listener.EndGetContext(result)
                                         pushed = New IO.StreamReader(context.Request.InputStream).ReadToEnd
                                         context.Response.Close()
                                     End Sub, Nothing)
            ' A ticket of a guest who ordered on the phone, as the Valnonia order service leaves it.
            Using form = OpenTill("Push22", Articles & "; INSERT INTO BongTable (CashID, PrinterWord, Status, CreatedDateTime, TableNumber, DeviceToken, Category, TableState) VALUES (1, 'Kok', 1, GETDATE(), 7, 'phone-22', 'Kök', 1)", apps:="VALNONIA")
                ' The refresh callback loads the inserted ticket into the kitchen-ticket grid.
                Run(form, "ValnoniaBongRefreshTimerCallback")
                Dim grid = CType(Member(Member(form, "myValnoniaBongTabUserControl"), "UltraGrid1"), UltraGrid)
                ' Single fails unless the grid holds just that ticket.
                grid.ActiveRow = grid.Rows.Cast(Of UltraGridRow).Single
                Tool(form, "Valnonia.Push")
                ' The test polls until the listener has received the body.
                Assert.True(WaitFor(Function() pushed IsNot Nothing))
                Assert.Contains("""deviceToken"":""phone-22""", pushed)
                ' The body carries the ticket's device token and the Swedish ready message.
                Assert.Contains("din beställning är klar", pushed)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CustomerOrder_TheVismaOrderPickedOnTheCustomersOrderTab_IsOpenedOnANewReceipt()
        ' Each run works in a new company folder under the temp path.
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "adk-order22-" & Guid.NewGuid.ToString("N"))).FullName
        ' The folder gets a company.xml with edition and version attributes before the library
        ' object is made on it.
        IO.File.WriteAllText(IO.Path.Combine(folder, "company.xml"), "<Company Edition=""2"" Major=""2018"" Minor=""1""/>")
        Dim adk As New Sync.Visma.VismaAdk(folder, IO.Path.GetTempPath())
        Try
            ' The company's settings, VAT rates and accounting code 01, as ServiceJobsTests seeds them.
            Dim seed = GetType(ServiceJobsTests).GetMethod("Seed", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
            ' Seed is a private shared method of ServiceJobsTests, invoked through reflection with
            ' its arguments as given.
            seed.Invoke(Nothing, {27, New Object() {0, "Visma AB", 67, "01"}})
            seed.Invoke(Nothing, {58, New Object() {0, 25.0, 1, 12.0, 2, 6.0, 3, 0.0}})
            seed.Invoke(Nothing, {23, New Object() {0, "01", 2, "3010", 5, "4010", 9, "1"}})
            ' A customer K1 and the article 1002 are created for the order, and each call must
            ' report success.
            Assert.True(adk.UpdateCustomer("K1", "Kund Ett", "Gatan 1", "22100", "Lund", "", "", "", "", "", "") AndAlso adk.AddArticle("1002") AndAlso adk.UpdateArticle("1002", "Te", "", 5, 20, "10", "Dryck", "st", "1", 0D))
            Dim rows As New DataTable
            For Each c In {"Number", "Description", "SalesAccountNumber"} : rows.Columns.Add(c) : Next
            For Each c In {"Quantity", "PriceInclVat", "TotalInclVat", "Discount"} : rows.Columns.Add(c, GetType(Double)) : Next
            ' There is one order row: 3 × 20 = 60 including VAT, with no discount, on sales
            ' account 3010.
            rows.Rows.Add("1002", "Te", "3010", 3, 20, 60, 0)
            ' CreateOrder must return a value above 0 for the stored order.
            Assert.True(adk.CreateOrder(Today, "K1", "Kassa 1", "Anna", "", rows) > 0)
        Finally
            ' The library object is closed before the till opens, even if a step above failed.
            adk.Close()
        End Try
        Using form = OpenTill("Order22", Articles & "; INSERT INTO CustomersTable (Number, Name) VALUES ('K1', 'Kund Ett')", load:=True, apps:="VISMAADMIN")
            ' Registry values point the till at the database and the company folder, and both are
            ' cleared in Finally.
            Tools.SetRegistryValue("ConnectionString", Globals.ConnectionString, "Sync", "BelvoDex")
            Tools.SetRegistryValue("CompanyPath", folder, "Integration\Visma Administration\Connection", "BelvoDex")
            For Each node In {"", "Wow6432Node\"}
                ' The program path is set in both the native and the 32-bit registry view.
                My.Computer.Registry.SetValue($"HKEY_LOCAL_MACHINE\SOFTWARE\{node}Microsoft\Windows\CurrentVersion\App Paths\SpcsAdm.exe", "CommonFiles", IO.Path.GetTempPath())
            Next
            ' The answerer is made here and disposed in Finally, before the registry values are
            ' reset.
            Dim answerer As New DialogAnswerer
            Try
                Dim customers = Member(form, "myCustomersUserControl")
                ' The customer grid is reloaded so that it holds the K1 inserted by the setup SQL.
                Run(customers, "ReloadGrid")
                Dim grid = CType(Member(Member(customers, "FilterGrid"), "Grid"), UltraGrid)
                grid.ActiveRow = grid.Rows.Cast(Of UltraGridRow).Single
                ' The customer row is made both active and selected.
                grid.Selected.Rows.Add(grid.ActiveRow)
                With CType(Member(customers, "UltraTabControl1"), Infragistics.Win.UltraWinTabControl.UltraTabControl)
                    .SelectedTab = .Tabs("Orders")
                End With
                Dim orders = CType(Member(Member(customers, "OrderFilterGrid"), "Grid"), UltraGrid)
                ' WaitFor waits until the orders grid shows the single order.
                Assert.True(WaitFor(Function() orders.Rows.Count = 1))
                orders.ActiveRow = orders.Rows(0)
                ' The Order tool opens the picked order on a new receipt.
                Tool(form, "tabCustomers.Order")
                Dim receipt = CType(Member(form, "RowsTable"), DataTable)
                ' The receipt holds the order's row: article 1002 with quantity 3.
                Assert.Equal({("1002", 3D)}, receipt.Rows.Cast(Of DataRow).Select(Function(r) (CStr(r("Number")), CDec(r("Quantity")))).ToArray)
                ' No dialog may have been shown.
                Assert.Empty(answerer.Titles)
            Finally
                answerer.Dispose()
                Tools.SetRegistryValue("ConnectionString", "", "Sync", "BelvoDex")
                Tools.SetRegistryValue("CompanyPath", "", "Integration\Visma Administration\Connection", "BelvoDex")
            End Try
        End Using
    End Sub

End Class
