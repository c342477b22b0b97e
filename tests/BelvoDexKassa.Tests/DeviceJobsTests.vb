Imports BelvoDex.Core

''' <summary>
''' Card payments on the Xenta terminal (stubs/BPTI in process) with the receipt signed by the CleanCash control unit
''' (stubs/CleanCash's server, run in process on a free loopback port), through MainForm's own code.
''' </summary>
Public Class DeviceJobsTests
    Implements IDisposable

    ''' <summary>
    ''' Holds the form opened by OpenTillWithXenta, so Dispose can disconnect its terminal; it stays
    ''' Nothing in tests that open their till another way, and Dispose then skips the disconnect.
    ''' </summary>
    Private myForm As MainForm

    ''' <summary>The fields of the last receipt the CleanCash unit signed, as its journal keeps them.</summary>
    Private Shared Function LastSigned() As String
        ' The control unit keeps its journal in a temp folder named after its port, with one
        ' signed receipt per line, so the last line belongs to the receipt just paid; reading
        ' throws if the folder or file does not exist yet.
        Return IO.File.ReadAllLines(IO.Path.Combine(IO.Path.GetTempPath(), "CleanCash-" & CleanCashPort, "journal.txt")).Last
    End Function

    ''' <summary>
    ''' xUnit disposes the class after each test, so per-test state is undone here: the terminal
    ''' connection is closed, and the control unit type in the registry is set back to 0 so a later
    ''' test does not inherit the type chosen in this one.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If myForm IsNot Nothing Then Run(myForm, "Bpti_Function", New MainForm.Bpti_FunctionParamenters With {.Command = MainForm.Bpti_FunctionParamenters.Commands.disconnect})
        Tools.SetRegistryValue("Type", 0, "ControlUnit", "BelvoDex")
        ' Each run's company has its own pool of connections: they go back to the server.
        System.Data.SqlClient.SqlConnection.ClearAllPools()
    End Sub

    ''' <summary>The till with the Xenta terminal connected as the Babs option connects it.</summary>
    Private Function OpenTillWithXenta() As MainForm
        ' The control unit is chosen before the till opens, so the form starts already pointed at
        ' it.
        UseCleanCash()
        myForm = OpenTill("Kortbolaget", CardArticles)
        ' Reading Handle creates the window handle before the terminal connects, so work the form
        ' hands to its own thread has a window to go to.
        Dim handle = myForm.Handle
        ' Connects through the form's own handler to the terminal listening on loopback.
        Run(myForm, "Bpti_Connect", New MainForm.Bpti_FunctionParamenters With {.IP = "127.0.0.1"})
        Dim terminal = CType(Member(myForm, "bptiTerminal"), BelvoDex.Xenta.Emv.Client)
        ' The connection opens asynchronously; waiting here makes a terminal that never reaches
        ' Opened fail the test now, not later at payment.
        Assert.True(WaitFor(Function() terminal.Status = BelvoDex.Xenta.Emv.Client.StatusValues.Opened))
        Return myForm
    End Function

    ''' <summary>Rings the article up and pays by card; the saved receipt, once the terminal has answered.</summary>
    Private Shared Function PayByCard(form As MainForm, number As String) As DataRow
        Press(form, $"GetArticleByNumber({number})")
        Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.Card)
        ' The terminal answers on another thread, so the receipt is polled for; the wait's result
        ' is left unchecked, and a timeout fails on the count below with the number actually
        ' found.
        WaitFor(Function() Query("SELECT ID FROM CashTable").Rows.Count = 1)
        Dim cash As DataTable = Query("SELECT * FROM CashTable")
        Assert.Equal(1, cash.Rows.Count)
        Return cash.Rows(0)
    End Function

    <Fact>
    Public Sub XentaCardPurchase_SavesTheReceiptPaidByCardSignedByTheControlUnit()
        ' The presented card's funds are static and shared across tests; 100000 is far above the
        ' 49,50 charged, so the terminal approves.
        BPTI.PresentedCard.AvailableAmount = 100000D
        Using form As MainForm = OpenTillWithXenta(), answerer As New DialogAnswerer
            Dim cash As DataRow = PayByCard(form, "1001")

            Assert.Equal(CInt(Globals.ReceiptStatus.Normal), CInt(cash("State")))
            ' The control code is two upper-case alphanumeric parts joined by a semicolon.
            Assert.Matches("^[A-Z0-9]+;[A-Z0-9]+$", CStr(cash("ControlBoxCode")))
            ' Worked numbers: article 1001 costs 49,50 including 25 % VAT, and 49,50 × 25 / 125 =
            ' 9,90, which is the VAT the signed line carries beside the 25,00 rate; the unused VAT
            ' slots are signed as 0,00;0,00.
            Assert.Contains("|normal|49,50|0,00|25,00;9,90|0,00;0,00|0,00;0,00|0,00;0,00|", LastSigned())
            Dim pay As DataRow = Query("SELECT * FROM CashPayTable WHERE CashID=@id", CLng(cash("ID"))).Rows(0)
            Assert.Equal(49.5D, CDec(pay("Amount")))
            ' The payment row keeps the card details from the terminal's answer: acquirer,
            ' terminal id, and the card number masked down to its last four digits.
            Assert.Equal({CStr(CInt(Globals.PayType.Card)), "BABS", "12345678", "************0010"},
                         {CStr(pay("PayType")), CStr(pay("CardAcquirer")), CStr(pay("CardTermId")), CStr(pay("CardMaskedNumber"))})
            ' No dialog opened during the whole purchase.
            Assert.Empty(answerer.Titles)
        End Using
    End Sub

    <Fact>
    Public Sub XentaCardRefund_SavesTheNegativeReceiptRefundedToTheCard()
        Using form As MainForm = OpenTillWithXenta(), answerer As New DialogAnswerer
            ' Article 1003 has a negative price, so the same card flow becomes a refund to the
            ' card.
            Dim cash As DataRow = PayByCard(form, "1003")

            Assert.Equal(-20D, CDec(cash("Total")))
            ' A refund is signed with its total negative and again as the negative amount, its VAT as 0.
            Assert.Contains("|normal|-20,00|20,00|25,00;0,00|", LastSigned())
            Dim pay As DataRow = Query("SELECT * FROM CashPayTable WHERE CashID=@id", CLng(cash("ID"))).Rows(0)
            Assert.Equal(CInt(Globals.PayType.Card), CInt(pay("PayType")))
            Assert.Equal(-20D, CDec(pay("Amount")))
        End Using
    End Sub

    <Fact>
    Public Sub XentaDeclinedCard_LeavesTheReceiptUnpaid()
        ' 10 is less than the 49,50 of article 1001, so the terminal declines the card.
        BPTI.PresentedCard.AvailableAmount = 10D
        Try
            Using form As MainForm = OpenTillWithXenta(), answerer As New DialogAnswerer
                Press(form, "GetArticleByNumber(1001)")
                Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.Card)
                ' myUseCardTerminal drops back to False once the terminal has answered, which
                ' marks the end of the card attempt.
                Assert.True(WaitFor(Function() Not CBool(Member(form, "myUseCardTerminal"))))
                Assert.Equal(0, Query("SELECT ID FROM CashTable").Rows.Count)
                ' The declined sale keeps its one row on the receipt, and no card payment is added
                ' to it.
                Assert.Equal(1, CType(Member(form, "RowsTable"), DataTable).Rows.Count)
                Assert.Empty(CType(Member(form, "PayTable"), DataTable).Select("PayType=" & CInt(Globals.PayType.Card)))
            End Using
        Finally
            ' Restored in Finally because the amount is static, and the other tests expect an
            ' approving card.
            BPTI.PresentedCard.AvailableAmount = 100000D
        End Try
    End Sub

    <Fact>
    Public Sub PosPlusServerUnit_SignsTheCashReceiptWithItsControlCode()
        Dim url As String = $"http://127.0.0.1:{FreePort()}/"
        Dim services As New MakerServices.Server(url, IO.Path.Combine(IO.Path.GetTempPath(), "makerservices-posplus"))
        services.Start()
        ' The settings class lives in the till's assembly, so its Default instance is reached by
        ' reflection; indexing it by name reads and writes the value in memory for this process.
        Dim settings = CType(GetType(MainForm).Assembly.GetType("BelvoDex.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        ' The old address is kept so Finally can put it back for later tests.
        Dim backOffice As Object = settings("BelvoDex_wsBackOffice_Service2011")
        settings("BelvoDex_wsBackOffice_Service2011") = url & "Service2011.asmx"
        Try
            Using form As MainForm = OpenTill("Kontrollbolaget", CardArticles), answerer As New DialogAnswerer
                ' The type is set after the till opens; ControlUnitGetInfo then makes the form
                ' read it and contact the unit at the address set above.
                Tools.SetRegistryValue("Type", 5, "ControlUnit", "BelvoDex")
                Run(form, "ControlUnitGetInfo")
                Press(form, "GetArticleByNumber(1001)")
                PayCash(form)

                ' The control code is filled in asynchronously, so the receipt is polled for until
                ' it holds a non-empty one.
                Assert.True(WaitFor(Function() Query("SELECT ControlBoxCode FROM CashTable WHERE ControlBoxCode<>''").Rows.Count = 1))
                Dim cash As DataRow = Query("SELECT * FROM CashTable").Rows(0)
                Assert.Equal(MakerServices.PosPlusUnit.UnitNumber, CStr(cash("ControlBoxID")))
                ' Five groups of eight upper-case hex digits, joined by hyphens.
                Assert.Matches("^([0-9A-F]{8}-){4}[0-9A-F]{8}$", CStr(cash("ControlBoxCode")))
                ' The server journals one line per signing request; Single also checks that only
                ' one request was made, and that line ends with the code stored on the receipt.
                Assert.EndsWith("|" & CStr(cash("ControlBoxCode")), services.PosPlus.Journal.Single)
                Assert.Contains("|5560000016|", services.PosPlus.Journal.Single)
            End Using
        Finally
            ' The address is restored and the server stopped whatever the test's outcome.
            settings("BelvoDex_wsBackOffice_Service2011") = backOffice
            services.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ControlUnitUnreachable_CardReceiptIsCancelledWithAMessage()
        Using form As MainForm = OpenTillWithXenta()
            ' Points the control unit at a free port where nothing listens, so signing the receipt
            ' cannot connect.
            Tools.SetRegistryValue("CleanCashServerAddress", $"http://127.0.0.1:{FreePort()}/", "ControlUnit", "BelvoDex")
            Dim texts As New List(Of String)
            ' Each dialog's text is gathered from its top-level controls, joined with spaces,
            ' before the dialog is closed, so the message can be checked after the sale.
            Using answerer As New DialogAnswerer(Sub(f)
                                                     texts.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                                     f.Close()
                                                 End Sub)
                Press(form, "GetArticleByNumber(1001)")
                Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.Card)
                ' A receipt whose signing fails is saved as Cancelled rather than dropped; it is
                ' polled for because the attempt runs off the test's thread.
                Assert.True(WaitFor(Function() Query("SELECT ID FROM CashTable WHERE State=@id", CInt(Globals.ReceiptStatus.Cancelled)).Rows.Count = 1))
            End Using
            Assert.Contains("Kontrollenhet saknas", texts.FirstOrDefault)
            ' The file tab flashes red, on the window's own thread.
            Dim fileTab = CType(Member(form, "UltraToolbarsManager1"), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).Ribbon.Tabs("fileTab")
            ' The colour change is posted to the window's thread, so it shows up only after a
            ' delay; the 3 is the wait passed to WaitFor.
            Assert.True(WaitFor(Function() fileTab.Settings.TabItemAppearance.BackColor = Drawing.Color.Red, 3))
            ' The cancelled receipt has no control code; Trim lets a blank-padded field pass as
            ' well.
            Assert.Equal("", CStr(Query("SELECT ControlBoxCode FROM CashTable").Rows(0)(0)).Trim)
        End Using
    End Sub

    <Fact>
    Public Sub ScaleFrames_TheStartOfTheNextFrameInAChunk_GivesTheNextWeight()
        ' Article 1002 is marked as weighed, so its quantity comes from the scale.
        Using form As MainForm = OpenTill("Vagbolaget", Till.Articles & "; UPDATE ArticlesTable SET WeightThisArticle=1 WHERE Number='1002'"), answerer As New DialogAnswerer
            AddApps("STATHMOS")
            Press(form, "GetArticleByNumber(1002)")
            ' Worked example: the first chunk holds a whole frame for 1.250 kg plus the start of
            ' the next, "w  0."; the second chunk completes it as 0.500 kg, and a quantity of 0,5
            ' shows the split frame was joined across the chunks and replaced the earlier weight.
            Run(form, "StathmosShowInfoInUI", "w  1.250kg 0" & vbCr & "w  0.")
            Run(form, "StathmosShowInfoInUI", "500kg 0" & vbCr)
            Dim row As DataRow = CType(Member(form, "RowsTable"), DataTable).Rows(0)
            Assert.Equal(0.5D, CDec(row("Quantity")))
            ' No dialog opened while reading the scale.
            Assert.Empty(answerer.Titles)
        End Using
    End Sub

End Class
