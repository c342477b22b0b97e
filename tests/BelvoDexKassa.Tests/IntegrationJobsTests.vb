Imports BelvoDex.Core

''' <summary>
''' The till's kiosk, Sync Center start, error and user-log reports, Sparakvittot, ZalneRia member cards and the Clock
''' kiosk's websocket, through MainForm's own code and ribbon on a company made for the run with a licence of no apps.
''' Needs the SQL Server stand-in and a display (Xvfb).
''' </summary>
Public Class IntegrationJobsTests

    ''' <summary>
    ''' Builds an ownerless button that carries the command text, then raises the kiosk panel's
    ''' click handler with a left click, as a touch on that button would.
    ''' </summary>
    Private Shared Sub Kiosk(form As MainForm, command As String)
        Dim button As New CashTouchUltraButton(Nothing) With {.Command = New CashTouchUltraButton.ButtonCommand(command)}
        Run(form, "myKioskButtonPanel_CashButtonClick", button, MouseButtons.Left)
    End Sub

    <Fact>
    Public Sub Kiosk_StartedFromTheRibbon_SellsAnArticlePaidWithAGiftCard()
        ' A long idle time keeps the kiosk's idle job from clearing the sale mid-test; the test
        ' calls that job itself further down.
        Tools.SetRegistryValue("IdleSeconds", 3600, "Kiosk", "BelvoDex")
        UseCleanCash()
        Using form As MainForm = OpenTill("Kiosken24", CardArticles)
            ShutDownTimer(form)
            SaleJobsTests.LogInCashier(form)
            AddApps("KIOSK", "MAGCARD")
            ' The card is credited before the kiosk starts; the balance rows checked below begin
            ' with this credit of 60.
            SaleJobsTests.CreditGiftCard(form, "GC-77", 3)
            Tool(form, "Kiosk")
            ' KioskMode shows that the ribbon tool switched the receipt control into the kiosk.
            Assert.True(CType(Member(form, "ReceiptControl"), ReceiptUserControl1).KioskMode)
            Kiosk(form, "GetArticleByNumber(1001)")
            Assert.Equal(1, CType(Member(form, "RowsTable"), DataTable).Rows.Count)
            ' The gift card payment asks for a card, and this answerer swipes GC-77 into that
            ' dialog.
            Using New DialogAnswerer(Sub(dialog) SaleJobsTests.SwipeCard(dialog, "GC-77"))
                Kiosk(form, "KioskGiftcardPayment()")
            End Using
            ' Worked: the card's rows are the credit of 60, then -49,50 for article 1001, which
            ' leaves 10,50.
            Assert.Equal({60D, -49.5D}, Query("SELECT Balance FROM MagneticCardTable WHERE CardData='GC-77' ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))).ToArray)
            Dim paid As DataTable = Query("SELECT c.Total, p.Amount, p.PayType FROM CashTable c JOIN CashPayTable p ON p.CashID=c.ID WHERE c.Total>0")
            Assert.Equal(1, paid.Rows.Count)
            Assert.Equal(49.5D, CDec(paid.Rows(0)("Total")))
            Assert.Equal(49.5D, CDec(paid.Rows(0)("Amount")))
            Assert.Equal(CInt(Globals.PayType.GiftCard), CInt(paid.Rows(0)("PayType")))
            ' The paid sale leaves the kiosk's receipt empty.
            Assert.Equal(0, CType(Member(form, "RowsTable"), DataTable).Rows.Count)

            ' The idle job clears an unpaid sale left on the kiosk.
            Kiosk(form, "GetArticleByNumber(1002)")
            ' The idle job is called directly instead of waiting an hour for it.
            Run(form, "KioskIdle")
            Assert.Equal(0, CType(Member(form, "RowsTable"), DataTable).Rows.Count)
        End Using
    End Sub

    ''' <summary>The Sync Center processes running from the test's folder (under Mono their name is the runtime's).</summary>
    Private Shared Function SyncCenters() As List(Of Process)
        ' The Sync Center executable sits beside the test assembly.
        Dim exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BelvoDex Sync Center.exe")
        Return Process.GetProcesses.Where(Function(p)
                                              Try
                                                  ' On Linux, /proc/<id>/cmdline holds a process's
                                                  ' command line; a process that ends between listing
                                                  ' and reading, or cannot be read, throws and is left
                                                  ' out.
                                                  Return IO.File.ReadAllText($"/proc/{p.Id}/cmdline").Contains(exe)
                                              Catch ex As Exception
                                                  Return False
                                              End Try
                                          End Function).ToList
    End Function

    <Fact>
    Public Sub SyncCenter_IsStartedFromBesideTheTill_AtTheFirstStartAfterAnUpgrade()
        ' Processes that are already running are noted, so only one started by this till counts.
        Dim before = SyncCenters().Select(Function(p) p.Id).ToList
        Tools.SetRegistryValue("StartupAfterUpgrade", True, "Sync", "BelvoDex")
        Using form As MainForm = OpenTill("Uppgraderat", "", load:=True)
            ' The till clears the upgrade flag once it has acted on it.
            Assert.False(CBool(Tools.GetRegistryValue("StartupAfterUpgrade", True, "Sync", "BelvoDex")))
            Dim started As Process = Nothing
            ' Polls up to 50 times at 200 ms, about ten seconds.
            For i = 1 To 50
                started = SyncCenters().FirstOrDefault(Function(p) Not before.Contains(p.Id))
                If started IsNot Nothing Then Exit For
                Threading.Thread.Sleep(200)
            Next
            Assert.NotNull(started)
            ' The process must still be running a second later, so one that starts and crashes
            ' does not pass; it is then killed so it does not outlive the test.
            Threading.Thread.Sleep(1000)
            Assert.False(started.HasExited)
            started.Kill()
        End Using
    End Sub

    <Fact>
    Public Sub Reports_TheTillsErrorsAndUserLog_GoToTheMakersServices()
        ' Port 0 lets the OS pick a free loopback port; the listener is stopped at once so the
        ' server can bind that port.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start() : Dim port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port : probe.Stop()
        Dim store As String = IO.Path.Combine(IO.Path.GetTempPath(), "makerservices-" & Guid.NewGuid.ToString("N"))
        Dim server As New MakerServices.Server($"http://127.0.0.1:{port}/", store)
        server.Start()
        Dim settings = CType(GetType(MainForm).Assembly.GetType("BelvoDex.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        settings("BelvoDex_wsExecptions_Exceptions") = $"http://127.0.0.1:{port}/Exceptions.asmx"
        settings("BelvoDex_wsLog_Log") = $"http://127.0.0.1:{port}/Log.asmx"
        ' A file with the DLL's name but no assembly inside makes LoadPlugins fail on it, and the
        ' till reports that failure as an error.
        Dim broken As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "Plugins", "BelvoDex.PluginBroken.DLL")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(broken))
        IO.File.WriteAllText(broken, "no assembly")
        Try
            Using form As MainForm = OpenTill("Loggbolaget")
                ' An earlier test's window that closes late leaves the process "closing", which silences ErrorHandler.
                Globals.ClosingSoftwareState = False
                form.LoadPlugins()
                Press(form, "GetArticleByNumber(1001)")
                Dim log As String = ""
                ' Worked: the first pattern wants one line holding an Exceptions Save call that
                ' names LoadPlugins and the broken DLL; the second wants a Log Save2 line that
                ' records the button press "Sök vara på nummer".
                Dim patterns = {"service=""Exceptions""[^\n]*<Save [^\n]*LoadPlugins [^\n]*BelvoDex.PluginBroken.DLL", "service=""Log""[^\n]*<Save2 [^\n]*Kassaknapp: Sök vara på nummer"}
                ' Reports are sent in the background, so the store's log is polled up to 150 times
                ' at 200 ms, about 30 seconds, until both patterns match.
                For i = 1 To 150
                    If IO.File.Exists(IO.Path.Combine(store, "log.xml")) Then log = IO.File.ReadAllText(IO.Path.Combine(store, "log.xml"))
                    If patterns.All(Function(p) Text.RegularExpressions.Regex.IsMatch(log, p)) Then Exit For
                    Threading.Thread.Sleep(200)
                Next
                ' Asserted one by one so that a failure shows which pattern is missing.
                Assert.Matches(patterns(0), log)
                Assert.Matches(patterns(1), log)
            End Using
        Finally
            ' Deleted in Finally so later tests that load plugins do not meet it.
            IO.File.Delete(broken)
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub Sparakvittot_AReceiptPickedInTheHistory_GetsTheAccount_ButTheLibraryRefusesTheTillsRedactedKey()
        Tools.SetRegistryValue("PartyId", "4711", "Sparakvittot", "BelvoDex")
        Using form As MainForm = OpenTill("Kvittobolaget")
            Press(form, "GetArticleByNumber(1001)")
            PayCash(form)
            ' The receipt is picked in today's history, so the tool acts on it.
            ShowTodaysHistory(form)
            Using New DialogAnswerer(Sub(dialog)
                                         CType(Member(dialog, "AccountTextBox"), TextBox).Text = "4670123456"
                                         dialog.DialogResult = DialogResult.OK
                                     End Sub)
                Tool(form, "Sparakvittot")
            End Using
            ' The receipt gets the account; BelvoDex.Sparakvittot takes only its own auth key, and both keys are redacted
            ' placeholders that differ, so it posts nothing (no reply code is stored).
            Dim receipt As DataRow = Query("SELECT SparakvittotRecipientAccount, SparakvittotResponseStatusCode FROM CashTable WHERE Number=1").Rows(0)
            ' Number 1 is the company's first receipt, which is the one just paid.
            Assert.Equal("4670123456", receipt(0))
            Assert.Equal(DBNull.Value, receipt(1))
        End Using
    End Sub

    <Fact>
    Public Sub ZalneRia_AMemberCardReadInAnOpenMeeting_IsRegisteredOnce()
        ' Adds article 20, the member card, with a price of 0, which the registration row's total
        ' of 0 below matches.
        Using form As MainForm = OpenTill("Mötesbolaget", Articles & "; INSERT INTO ArticlesTable (Active, Number, Description, PurchasePrice, SellPrice, SellPriceInclVat, ArticleGroupID, VatID, InStock, StockProduct) VALUES (1, '20', 'Medlemskort', 0, 0, 0, 1, 1, 0, 0)")
            Using New DialogAnswerer(Sub(dialog)
                                         ' The meeting dialog is given number 12, which the
                                         ' registered row then carries as its MeetingId.
                                         If TypeOf dialog Is frmMeeting2 Then CType(Member(dialog, "MeetingNumberUltraNumericEditor"), Control).Text = "12"
                                         If TypeOf dialog Is wwMemberCardDialog2 Then
                                             CType(Member(dialog, "NumberUltraTextEditor"), Control).Text = "4711"
                                             ' The expiry is set a year ahead.
                                             CType(Member(dialog, "UltraDateTimeEditor1"), Infragistics.Win.UltraWinEditors.UltraDateTimeEditor).Value = Date.Today.AddYears(1)
                                         End If
                                         ' The card info dialog is cancelled; every other dialog
                                         ' is answered OK.
                                         dialog.DialogResult = If(TypeOf dialog Is wwCardInfo, DialogResult.Cancel, DialogResult.OK)
                                     End Sub)
                Tool(form, "wwMeeting")
                ' The first read registers the card in the meeting just opened.
                Tool(form, "wwMemberCard")
                ' The same card again in the meeting is turned away.
                Tool(form, "wwMemberCard")
            End Using
            Dim registered As DataTable = Query("SELECT c.State, r.MeetingId, r.TotalInclVat, r.MemberCardNumber FROM CashTable c JOIN CashRowsTable r ON r.CashID=c.ID WHERE r.MemberCardNumber IS NOT NULL")
            ' The card was read twice, but only one row is registered.
            Assert.Equal(1, registered.Rows.Count)
            ' Worked: state Registration, meeting 12 and total 0, the first three columns each
            ' cast to Integer.
            Assert.Equal({CInt(Globals.ReceiptStatus.Registration), 12, 0}, registered.Rows(0).ItemArray.Take(3).Select(Function(v) CInt(v)))
            ' The stored number is the card number followed by the expiry as MMddyy, two digits
            ' each for month, day and year.
            Assert.Equal("4711" & Date.Today.AddYears(1).ToString("MMddyy"), registered.Rows(0)(3))
        End Using
    End Sub

    <Fact>
    Public Sub ClockKiosk_AnOrderSentOverTheWebsocket_IsRungUp_AndCancelClearsIt()
        ' All three flags are turned off before the tool reads them.
        For Each name In {"Dev", "Test", "OpenBrowser"}
            Tools.SetRegistryValue(name, False, "Integration\Clock", "BelvoDex")
        Next
        Using form As MainForm = OpenTill("Klockan")
            ShutDownTimer(form)
            ' The Clock tool opens a websocket listener on the fixed port 8999 that the client
            ' below connects to.
            Tool(form, "Clock")
            Dim rows As DataTable = Member(form, "RowsTable")
            ' The connect is retried up to 50 times at 100 ms, since the listener may not be up
            ' yet.
            Using client As New WebSocketSharp.WebSocket("ws://127.0.0.1:8999/")
                For i = 1 To 50
                    If client.ReadyState <> WebSocketSharp.WebSocketState.Open Then client.Connect()
                    If client.ReadyState = WebSocketSharp.WebSocketState.Open Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                ' Worked: after three header fields, each "number,quantity" pair becomes one row,
                ' giving 1001 × 2 and 1002 × 1.
                client.Send("indoor;take-away;5;1001,2;1002,1")
                For i = 1 To 50
                    ' DoEvents pumps the form's messages, so work posted to the window's thread
                    ' from the socket runs while the test thread waits.
                    Application.DoEvents() : Threading.Thread.Sleep(50)
                    If rows.Rows.Count = 2 Then Exit For
                Next
                Assert.Equal({("1001", 2D), ("1002", 1D)}, rows.Rows.Cast(Of DataRow).Select(Function(r) (CStr(r("Number")), CDec(r("Quantity")))))
                Assert.Equal(99, CInt(Member(form, "myTableState")))
                ' "cancel" over the same socket clears the rung-up order.
                client.Send("cancel")
                For i = 1 To 50
                    Application.DoEvents() : Threading.Thread.Sleep(50)
                    If rows.Rows.Count = 0 Then Exit For
                Next
                Assert.Equal(0, rows.Rows.Count)
            End Using
            ' Disposed explicitly so the fixed port 8999 is freed for later tests.
            CType(Member(form, "websocketListener"), IDisposable).Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ZalneRia_Sync_FetchesTheServicesArticlesAndButtonsIntoTheCompany()
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start() : Dim port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port : probe.Stop()
        Dim data As String = IO.Path.Combine(IO.Path.GetTempPath(), "zalneria-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(data)
        ' The service's client has org number 556165-9565, the one the company is given below.
        IO.File.WriteAllText(IO.Path.Combine(data, "clients.xml"), "<Clients><Client><number>556165-9565</number></Client></Clients>")
        ' One article, number 30, priced 195 in group 9 "Medlemsavgifter".
        IO.File.WriteAllText(IO.Path.Combine(data, "articles.xml"), "<Articles><Article><number>30</number><barCode>7310000000301</barCode><description>Medlemsavgift</description><active>true</active><price>195</price><unit>st</unit><groupNumber>9</groupNumber><groupName>Medlemsavgifter</groupName><groupVatProcent>1</groupVatProcent></Article></Articles>")
        ' One button on layer 0 whose command rings up article 30.
        IO.File.WriteAllText(IO.Path.Combine(data, "buttons.xml"), "<Buttons><Buttons><layerId>0</layerId><type>1</type><enabled>true</enabled><text>Avgift</text><position>1,1</position><size>1,1</size><command>GetArticleByNumber(30)</command></Buttons></Buttons>")
        Dim server As New Global.ZalneRia.Server($"http://127.0.0.1:{port}/", data)
        server.Start()
        Dim settings = CType(GetType(MainForm).Assembly.GetType("BelvoDex.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        settings("BelvoDex_wsZalneRia_ZalneRia") = $"http://127.0.0.1:{port}/ZalneRia.asmx"
        Try
            Using form As MainForm = OpenTill("Medlemsbolaget", Articles & "; UPDATE ClientTable SET OrgNumber='556165-9565'")
                ' SayYes answers every dialog affirmatively.
                Using answerer As New DialogAnswerer(AddressOf SayYes)
                    Tool(form, "wwGetData")
                    ' Asked whether to fetch, then told it is done (the receipts are sent only with the WWATCH2 app).
                    Assert.Equal({"Synkronisera", "Synkronisera"}, answerer.Titles)
                End Using
                ' Article 30 arrives with its price as the price including VAT and joined to the
                ' fetched group.
                Dim article As DataRow = Query("SELECT a.SellPriceInclVat, g.Description FROM ArticlesTable a JOIN ArticleGroupsTable g ON g.ID=a.ArticleGroupID WHERE a.Number='30'").Rows(0)
                Assert.Equal(195D, CDec(article(0)))
                Assert.Equal("Medlemsavgifter", article(1))
                ' Single: exactly one button is fetched.
                Assert.Equal("GetArticleByNumber(30)", Query("SELECT Command FROM CashButtonsTable").Rows.Cast(Of DataRow).Single()(0))
            End Using
        Finally
            ' Stopped in Finally so the port is freed whatever the outcome.
            server.Stop()
        End Try
    End Sub

End Class
