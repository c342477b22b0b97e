Imports System.Reflection
Imports BelvoDex.Core

''' <summary>
''' Payments through MainForm's own code: Nets BAXI card payments (stubs/BBS.BAXI), Swish against its stand-in on a
''' loopback port (with the maker's log service, stubs/MakerServices) and CashGuard on a socat pseudo-terminal.
''' </summary>
Public Class PaymentJobsTests
    Implements IDisposable

    ''' <summary>
    ''' Shared by every test in the class and started once in the shared constructor. The field
    ''' initializer calls StandInUrl before that constructor's body runs, so the server's BaseUrl is
    ''' already in the registry when Start is called. Its Payers and Payments dictionaries live
    ''' across tests, which is why PayBySwish resets them before each payment.
    ''' </summary>
    Private Shared ReadOnly mySwish As New Swish.Server(StandInUrl("Swish"))
    Private Shared ReadOnly mySvea As New Svea.Server(StandInUrl("SveaEkonomi"))
    ''' <summary>
    ''' Dispose runs these actions in list order. Most are appended, but
    ''' CashGuardCashPayment_KeepsTheTotalAndPaysOutTheChange inserts its CashGuardLogin call at
    ''' index 0. That call therefore runs before the socat.Kill it appended earlier, while the
    ''' device line still exists.
    ''' </summary>
    Private ReadOnly myCleanUp As New List(Of Action)

    ''' <summary>
    ''' Runs once, before the class is first used. It starts the MakerServices server on a loopback
    ''' port with a temp folder of its own, and points the till's log web service at that server. It
    ''' then starts the two payment servers.
    ''' </summary>
    Shared Sub New()
        Dim makerUrl As String = $"http://127.0.0.1:{FreePort()}/"
        Call New MakerServices.Server(makerUrl, IO.Path.Combine(IO.Path.GetTempPath(), "makerservices-pay")).Start()
        ' MainForm's assembly is searched by name for BelvoDex.My.MySettings, and its shared
        ' Default property is read through reflection; GetValue takes Nothing because the property
        ' is shared.
        Dim settings = CType(GetType(MainForm).Assembly.GetType("BelvoDex.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        ' The LimeLog web service URL becomes the MakerServices address plus LimeLog.asmx, so
        ' calls the till makes to that service reach the local server.
        settings("BelvoDex_wsLimeLog_LimeLog") = makerUrl & "LimeLog.asmx"
        mySwish.Start()
        mySvea.Start()
    End Sub

    ''' <summary>A free loopback address for the service's stand-in, set as the till's setting for it.</summary>
    Private Shared Function StandInUrl(service As String) As String
        Dim url As String = $"http://127.0.0.1:{FreePort()}/"
        ' Written under Integration\<service>, where the till reads the service's BaseUrl; the
        ' same URL is handed back to build the server.
        Tools.SetRegistryValue("BaseUrl", url, "Integration\" & service, "BelvoDex")
        Return url
    End Function

    ''' <summary>Receipts are signed by the CleanCash control unit, as Till.OpenTill sets it.</summary>
    Public Sub New()
        ' xUnit makes a new instance for each test, so this runs before every test.
        UseCleanCash()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Cleanup runs first, while connections may still be in use. Pools are cleared afterwards.
        myCleanUp.ForEach(Sub(a) a())
        ' Each run's company has its own pool of connections: they go back to the server.
        System.Data.SqlClient.SqlConnection.ClearAllPools()
    End Sub

    ''' <summary>
    ''' Reads the form's PayTable through Member and filters it on the enum's integer value, e.g.
    ''' "PayType=" &amp; CInt(Card). An empty array means the form holds no payment of that type.
    ''' </summary>
    Private Shared Function PayRows(form As MainForm, payType As Globals.PayType) As DataRow()
        Return CType(Member(form, "PayTable"), DataTable).Select("PayType=" & CInt(payType))
    End Function

#Region "Nets BAXI"

    ''' <summary>The till's log folder for this test: its day's file gets the errors that the jobs log.</summary>
    Private ReadOnly myLogFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "BelvoDexLog-" & Guid.NewGuid.ToString("N"))

    ''' <summary>
    ''' The till with the BAXI terminal switched on in its settings and started as the licence's NETS branch starts it
    ''' (InitilizeBaxi); the card holder's choice.
    ''' </summary>
    Private Function OpenTillWithBaxi(card As String) As MainForm
        ' Each till gets a fresh folder through BAXI_TERMINAL, so batch.txt and the card file from
        ' one test cannot leak into another.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "BAXI-" & Guid.NewGuid.ToString("N"))
        Environment.SetEnvironmentVariable("BAXI_TERMINAL", folder)
        ' The card file holds the card holder's choice, such as approve or decline, and is read
        ' from BaxiCtrl.TerminalFolder.
        IO.File.WriteAllText(IO.Path.Combine(BBS.BAXI.BaxiCtrl.TerminalFolder, "card"), card)
        Tools.SetRegistryValue("Activate", True, "Baxi", "BelvoDex")
        Dim form As MainForm = OpenTill("Netsbolaget", CardArticles)
        ' Reading Handle creates the window handle, which Control.Invoke and BeginInvoke calls
        ' from the terminal's jobs need.
        Dim handle = form.Handle
        SaleJobsTests.LogInCashier(form)
        ' The log folder is redirected only for this till. The cleanup puts back
        ' Globals.MyDocumentsLoggPath.
        Tools.SetRegistryValue("Path", myLogFolder, "Log", "BelvoDex")
        myCleanUp.Add(Sub() Tools.SetRegistryValue("Path", Globals.MyDocumentsLoggPath, "Log", "BelvoDex"))
        AddApps("NETS")
        ' InitilizeBaxi runs after the NETS app is added. The cleanup switches the terminal off
        ' again through the settings control's handler with False.
        Run(form, "InitilizeBaxi")
        myCleanUp.Add(Sub() Run(form, "myBaxiSettingsUserControl_Activate", False))
        ' The till is returned only once BaxiState reads 1. Because the WaitFor result is
        ' asserted, a terminal that never gets there fails here rather than in the purchase.
        Assert.True(WaitFor(Function() CInt(Member(form, "BaxiState")) = 1))
        Return form
    End Function

    ''' <summary>
    ''' Fails on an error that a job logged (ErrorHandler's "Exception:" lines in the day's log), but for Mono's refusal
    ''' to print with no CUPS printer on the machine (README).
    ''' </summary>
    Private Sub AssertNoErrorLogged()
        ' The condition is never met, so this only waits out a timeout of 1, giving the jobs time
        ' to write to the log.
        WaitFor(Function() False, 1)
        Dim log As String = IO.Path.Combine(myLogFolder, $"BelvoDex {Date.Now:yyyy-MM-dd}.log")
        ' A missing day's file counts as no errors logged.
        Assert.Empty(If(IO.File.Exists(log), IO.File.ReadAllLines(log), {}).Where(Function(line) line.Contains("Exception:") AndAlso Not line.Contains("Settings to access printer")))
    End Sub

    <Fact>
    Public Sub BaxiPurchase_SavesTheReceiptWithTheTerminalsCardData()
        Using form As MainForm = OpenTillWithBaxi("approve"), answerer As New DialogAnswerer
            Press(form, "GetArticleByNumber(1001)")
            Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.Card)
            ' The purchase finishes on the terminal's job, so the test waits for the saved receipt
            ' instead of expecting it straight after the click.
            Assert.True(WaitFor(Function() Query("SELECT ID FROM CashTable").Rows.Count = 1))

            Dim cash As DataRow = Query("SELECT * FROM CashTable").Rows(0)
            Assert.Contains("GODKÄND", CStr(cash("SlipInfo")))
            Dim pay As DataRow = Query("SELECT * FROM CashPayTable WHERE CashID=@id", CLng(cash("ID"))).Rows(0)
            Assert.Equal(49.5D, CDec(pay("Amount")))
            ' PayType is compared as text, using the enum's integer. The terminal id, purchase
            ' type and masked number must all come from the terminal's answer.
            Assert.Equal({CStr(CInt(Globals.PayType.Card)), BBS.BAXI.BaxiCtrl.TerminalId, "Köp", "************4711"},
                         {CStr(pay("PayType")), CStr(pay("CardTermId")), CStr(pay("CardPurchaseType")), CStr(pay("CardMaskedNumber"))})
            AssertNoErrorLogged()
        End Using
    End Sub

    <Fact>
    Public Sub BaxiRefund_SavesTheNegativeReceiptRefundedToTheCard()
        Using form As MainForm = OpenTillWithBaxi("approve"), answerer As New DialogAnswerer
            ' Article 1003 makes the sale a refund. The payment is saved as -20, and the
            ' terminal's batch.txt starts with the fields 49 and -2000, the amount -20,00 in
            ' hundredths.
            Press(form, "GetArticleByNumber(1003)")
            Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.Card)
            Assert.True(WaitFor(Function() Query("SELECT ID FROM CashTable").Rows.Count = 1))

            Dim pay As DataRow = Query("SELECT * FROM CashPayTable").Rows(0)
            Assert.Equal(-20D, CDec(pay("Amount")))
            Assert.Equal("Retur", CStr(pay("CardPurchaseType")))
            Assert.Equal("49;-2000", String.Join(";", IO.File.ReadAllText(IO.Path.Combine(BBS.BAXI.BaxiCtrl.TerminalFolder, "batch.txt")).Split(";"c).Take(2)))
            AssertNoErrorLogged()
        End Using
    End Sub

    <Fact>
    Public Sub BaxiDeclinedCard_LeavesTheReceiptUnpaid()
        Using form As MainForm = OpenTillWithBaxi("decline"), answerer As New DialogAnswerer
            Press(form, "GetArticleByNumber(1001)")
            Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.Card)
            ' A declined card ends with myUseCardTerminal turned off, which is the signal that the
            ' job is done.
            Assert.True(WaitFor(Function() Not CBool(Member(form, "myUseCardTerminal"))))

            Assert.Equal(0, Query("SELECT ID FROM CashTable").Rows.Count)
            Assert.Empty(PayRows(form, Globals.PayType.Card))
            ' The sale row stays on the open receipt, so the cashier can try another payment.
            Assert.Equal(1, CType(Member(form, "RowsTable"), DataTable).Rows.Count)
            AssertNoErrorLogged()
        End Using
    End Sub

    <Fact>
    Public Sub BaxiCancelledDuringThePurchase_TheTerminalsAnswerTakesTheCardPaymentOff()
        Using form As MainForm = OpenTillWithBaxi("approve"), answerer As New DialogAnswerer
            Press(form, "GetArticleByNumber(1001)")
            Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.Card)
            ' The card payment row is on the form as soon as the click returns, before the
            ' terminal has answered.
            Assert.Single(PayRows(form, Globals.PayType.Card))
            Run(form, "CancelBaxi")
            ' CancelBaxi changes BaxiState at once, to 4, while the terminal's answer comes later.
            Assert.Equal(4, CInt(Member(form, "BaxiState")))

            Assert.True(WaitFor(Function() Not CBool(Member(form, "myUseCardTerminal"))))
            Assert.Empty(PayRows(form, Globals.PayType.Card))
            Assert.Equal(0, Query("SELECT ID FROM CashTable").Rows.Count)
            ' No batch.txt means the terminal recorded no transaction.
            Assert.False(IO.File.Exists(IO.Path.Combine(BBS.BAXI.BaxiCtrl.TerminalFolder, "batch.txt")))
            AssertNoErrorLogged()
        End Using
    End Sub

#End Region

    <Fact>
    Public Sub BamboraNotConnected_ACardPaymentBookedWithoutIt_KeepsTheTerminalsSavedActivation()
        ' Active is set to True before the till opens, and the assertion below checks that the
        ' payment left it True.
        Tools.SetRegistryValue("Active", True, "Bambora", "BelvoDex")
        Using form As MainForm = OpenTill("Bamborabolaget24"), answerer As New DialogAnswerer
            AddApps("SAMPORT")
            Press(form, "GetArticleByNumber(1001)")
            Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.Card)

            ' A dialog titled Terminal ej ansluten is shown, yet the card payment of 49,50 is
            ' still booked.
            Assert.Contains("Terminal ej ansluten", answerer.Titles)
            Assert.Equal(49.5D, CDec(Query("SELECT Amount FROM CashPayTable WHERE PayType=@id", CInt(Globals.PayType.Card)).Rows(0)(0)))
            Assert.True(CBool(Tools.GetRegistryValue("Active", False, "Bambora", "BelvoDex")))
        End Using
    End Sub

#Region "Swish"

    ''' <summary>Types the customer's number into the number dialog; the payment dialog is left to the polling thread.</summary>
    Private Shared Sub AnswerPhone(dialog As Form)
        ' "070-123 45 67" is typed into the number dialog. Any other dialog is closed, except
        ' MobileWebRequestDialog, which stays open for the polling thread.
        If TypeOf dialog Is PhoneNumberDialog Then
            CType(dialog, PhoneNumberDialog).Number = "070-123 45 67"
            dialog.DialogResult = DialogResult.OK
        ElseIf Not TypeOf dialog Is MobileWebRequestDialog Then
            dialog.Close()
        End If
    End Sub

    ''' <summary>Pays Till.Articles' Te (20,00) by Swish; the payer's answer in the app, Nothing for none; the payment dialog's cashier.</summary>
    Private Shared Function PayBySwish(answer As String, Optional paymentDialog As Action(Of Form) = Nothing) As MainForm
        Dim unused As String = Nothing
        ' TryRemove needs a variable for its out argument. With the payer removed, the server
        ' never answers, which is the Nothing case. The key 46701234567 is the typed number with
        ' its leading 0 replaced by 46, and it is the payerAlias asserted later.
        If answer Is Nothing Then mySwish.Payers.TryRemove("46701234567", unused) Else mySwish.Payers("46701234567") = answer
        ' Cleared so each test can look its payment up as "1".
        mySwish.Payments.Clear()
        ' SwishNumber 1231181189 is appended to Till.Articles' SQL and must come back as
        ' payeeAlias.
        Dim form As MainForm = OpenTill("Swishbolaget", Till.Articles & "; UPDATE SettingsTable SET SwishNumber=1231181189")
        Using answerer As New DialogAnswerer(Sub(dialog)
                                                 ' A given paymentDialog takes over the payment
                                                 ' dialog. Every other dialog goes to AnswerPhone.
                                                 If TypeOf dialog Is MobileWebRequestDialog AndAlso paymentDialog IsNot Nothing Then paymentDialog(dialog) Else AnswerPhone(dialog)
                                             End Sub)
            Press(form, "GetArticleByNumber(1002)")
            Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.Swish)
            Assert.Contains("Betalning med swish", answerer.Titles)
        End Using
        Return form
    End Function

    <Fact>
    Public Sub SwishPaid_KeepsTheSwishPaymentOnTheSavedReceipt()
        Using form As MainForm = PayBySwish("PAID")
            Dim payment = mySwish.Payments("1")
            ' Article 1002 makes the amount "20" and the message "Te".
            Assert.Equal({"1231181189", "46701234567", "20", "Te"}, {payment("payeeAlias"), payment("payerAlias"), payment("amount"), payment("message")})
            Assert.Equal(20D, CDec(PayRows(form, Globals.PayType.Swish).Single()("Amount")))

            ' The swish row stays through the cash payment and is saved on the receipt with 20.
            PayCash(form)
            Dim pays As DataTable = Query("SELECT * FROM CashPayTable WHERE PayType=@id", CInt(Globals.PayType.Swish))
            Assert.Equal(20D, CDec(pays.Rows(0)("Amount")))
        End Using
    End Sub

    <Fact>
    Public Sub SwishDeclinedInTheApp_TakesTheSwishPaymentOff()
        Using form As MainForm = PayBySwish("DECLINED")
            Assert.Equal("DECLINED", CStr(mySwish.Payments("1")("status")))
            ' Rows are counted only where Amount is nonzero, so a row that is removed and a row
            ' that is zeroed both pass.
            Assert.Empty(PayRows(form, Globals.PayType.Swish).Where(Function(r) CDec(r("Amount")) <> 0))
            Assert.Equal(0, Query("SELECT ID FROM CashTable").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SwishPayerNeverAnswers_PollsUntilTheCashierClosesTheDialog_AndTakesThePaymentOff()
        Using form As MainForm = PayBySwish(Nothing, Sub(dialog)
                                                         ' The test waits up to 5 for the first poll of
                                                         ' payment "1" and another 2 before closing. This
                                                         ' proves the polling kept going without an answer.
                                                         WaitFor(Function() mySwish.Payments.ContainsKey("1") AndAlso mySwish.Payments("1").ContainsKey("polled"), 5)
                                                         WaitFor(Function() False, 2)
                                                         dialog.Close()
                                                     End Sub)
            ' The payer never answered, so the server's status stays CREATED.
            Assert.Equal("CREATED", CStr(mySwish.Payments("1")("status")))
            Assert.Empty(PayRows(form, Globals.PayType.Swish).Where(Function(r) CDec(r("Amount")) <> 0))
            Assert.Equal(0, Query("SELECT ID FROM CashTable").Rows.Count)
        End Using
    End Sub

#End Region

#Region "Svea Ekonomi"

    Private Shared Function PayBySvea(answer As String, Optional paymentDialog As Action(Of Form) = Nothing) As MainForm
        ' The customer's key is the typed number without the dash and spaces.
        mySvea.Customers("0701234567") = answer
        mySvea.Orders.Clear()
        ' The merchant id and password in SettingsTable, and the company's organisation and
        ' address data in ClientTable, are set for the order.
        Dim form As MainForm = OpenTill("Sveabolaget", Till.Articles & "; UPDATE SettingsTable SET SveaEkonomiMerchantId='4711', SveaEkonomiMerchantPassword='hemligt'; UPDATE ClientTable SET OrgNumber='556000-0016', OrgName='Sveabolaget AB', PostalAddress1='Storgatan 1', PostalZipCode='11122', PostalCity='Stockholm'")
        Using answerer As New DialogAnswerer(Sub(dialog)
                                                 If TypeOf dialog Is MobileWebRequestDialog AndAlso paymentDialog IsNot Nothing Then paymentDialog(dialog) Else AnswerPhone(dialog)
                                             End Sub)
            Press(form, "GetArticleByNumber(1002)")
            Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.SveaEkonomi)
            Assert.Contains("Betalning med Svea Ekonomi", answerer.Titles)
            ' A closed dialog aborts the polling thread, which takes the payment off on the window's thread.
            Assert.True(WaitFor(Function() Not CType(Member(form, "sveaEkonomiThread"), Threading.Thread).IsAlive))
        End Using
        Return form
    End Function

    <Fact>
    Public Sub SveaCompletedOnThePhone_SavesTheParkedReceiptPaidBySvea()
        Using form As MainForm = PayBySvea("Completed")
            Dim order = mySvea.Orders("1")
            Assert.Equal("Completed", CStr(order("orderStatus")))
            ' One Te at 20,00 goes out as quantity 100 and unitPrice 2000, both in hundredths: 1 ×
            ' 100 and 20,00 × 100.
            Assert.Equal({"1002", "Te", "100", "2000"}, CType(order("orderItems"), ArrayList).Cast(Of Dictionary(Of String, Object)).SelectMany(Function(i) {CStr(i("articleNumber")), CStr(i("name")), CStr(i("quantity")), CStr(i("unitPrice"))}))
            Dim cash As DataRow = Query("SELECT * FROM CashTable").Rows(0)
            Assert.Equal(CInt(Globals.ReceiptStatus.Normal), CInt(cash("State")))
            Assert.Equal(20D, CDec(Query("SELECT Amount FROM CashPayTable WHERE PayType=@id", CInt(Globals.PayType.SveaEkonomi)).Rows(0)(0)))
        End Using
    End Sub

    <Fact>
    Public Sub SveaClosedBeforeTheCustomerAnswers_CancelsTheOrderAndTakesThePaymentOff()
        Using form As MainForm = PayBySvea("", Sub(dialog)
                                                   ' The dialog is closed as soon as order "1" exists,
                                                   ' before the customer answers.
                                                   WaitFor(Function() mySvea.Orders.ContainsKey("1"))
                                                   dialog.Close()
                                               End Sub)
            Assert.True(WaitFor(Function() CStr(mySvea.Orders("1")("orderStatus")) = "Cancelled"))
            ' The cancelled order leaves the receipt parked.
            Assert.Equal(CInt(Globals.ReceiptStatus.Parked), CInt(Query("SELECT State FROM CashTable").Rows(0)(0)))
            Assert.Empty(PayRows(form, Globals.PayType.SveaEkonomi).Where(Function(r) CDec(r("Amount")) <> 0))
        End Using
    End Sub

#End Region

    <Fact>
    Public Sub CashGuardCashPayment_KeepsTheTotalAndPaysOutTheChange()
        ' The device's line: a socat pseudo-terminal pair, the till's end named as its port.
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "CashGuard-" & Guid.NewGuid.ToString("N"))).FullName
        ' socat links two pseudo-terminals, so bytes written to the device end come out at the
        ' till end, and the other way round.
        Dim socat As Process = Process.Start("socat", $"pty,raw,echo=0,link={folder}/till pty,raw,echo=0,link={folder}/device")
        myCleanUp.Add(Sub() socat.Kill())
        ' The links appear a moment after socat starts.
        Assert.True(WaitFor(Function() IO.File.Exists(folder & "/till") AndAlso IO.File.Exists(folder & "/device")))
        Tools.SetRegistryValue("ComPort", folder & "/till", "CashGuard", "BelvoDex")
        Using form As MainForm = OpenTill("Kontantbolaget"), answerer As New DialogAnswerer,
              device As New IO.FileStream(folder & "/device", IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite, 1)
            Dim handle = form.Handle
            Run(form, "CashGuardLogin")
            ' Runs CashGuardLogin again at cleanup, ahead of the socat kill.
            myCleanUp.Insert(0, Sub() Run(form, "CashGuardLogin"))
            Press(form, "GetArticleByNumber(1001)")
            Dim line As New IO.StreamWriter(device) With {.AutoFlush = True, .NewLine = vbLf}
            ' INSERT 10000 means 100,00 in hundredths, and the form's cash rows must sum to 100.
            line.WriteLine("INSERT 10000")
            Assert.True(WaitFor(Function() PayRows(form, Globals.PayType.Cash).Sum(Function(r) CDec(r("Amount"))) = 100D))
            ' The read starts before Payment(Cash), so the device's payout line cannot be missed.
            Dim payout = New IO.StreamReader(device).ReadLineAsync()

            Press(form, "Payment(Cash)")

            Assert.True(payout.Wait(5000))
            ' 100 inserted less the receipt's total of 50 leaves 50 in change, written as 5000.
            Assert.Equal("PAYOUT 5000", payout.Result)
            Dim cash As DataRow = Query("SELECT * FROM CashTable").Rows(0)
            Assert.Equal({50D, 50D}, {CDec(cash("Total")), CDec(cash("CashAmount"))})
        End Using
    End Sub

End Class
