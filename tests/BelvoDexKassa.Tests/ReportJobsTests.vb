''' <summary>
''' Refunds, the receipt history and the day's reports on the till, through MainForm's own code and ribbon on a
''' company made for the run, each receipt signed by the CleanCash stand-in.
''' </summary>
Public Class ReportJobsTests
    Implements IDisposable

    ''' <summary>The control unit stops after each test, as after DeviceJobsTests'.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' A new DeviceJobsTests is made only to run its Dispose, so each test here ends with the
        ' same teardown as those tests.
        CType(New DeviceJobsTests, IDisposable).Dispose()
    End Sub

    Private Shared Function OpenSignedTill(Optional setupSql As String = CardArticles) As MainForm
        ' The control unit is started before the till is opened.
        UseCleanCash()
        Dim form = OpenTill("Dagbolaget", setupSql)
        ' The receipt printer chosen as in Inställningar > Kvittoskrivare: the stand-in printer PDF.
        CType(Member(form, "ReceiptPrinterCheckBox"), CheckBox).Checked = True
        Dim printers = CType(Member(form, "ReceiptPrinterComboBox"), ComboBox)
        ' DropDown fills the printer list first, because setting SelectedItem to an entry the list
        ' does not hold would leave nothing selected.
        Run(form, "ReceiptPrinterComboBox_DropDown", printers, EventArgs.Empty)
        printers.SelectedItem = "PDF"
        ' Leave takes the picked printer over, as when the user tabs out of the box.
        Run(form, "ReceiptPrinterComboBox_Leave", printers, EventArgs.Empty)
        Return form
    End Function

    ''' <summary>The company's name, which heads what the till prints.</summary>
    Private Shared Function CompanyName() As String
        ' This reads the first column of the first client row.
        Return CStr(Query("SELECT Name FROM ClientTable").Rows(0)(0))
    End Function

    ''' <summary>Rings the articles up and pays by the pay way; the receipt stored last.</summary>
    Private Shared Function Sell(form As MainForm, payWay As String, ParamArray numbers() As String) As DataRow
        For Each number In numbers
            Press(form, $"GetArticleByNumber({number})")
        Next
        Press(form, $"Payment({payWay})")
        ' Only a cash payment waits for the amount to be taken; a card payment goes on without
        ' that step.
        If payWay = "Cash" Then TakeTheAmount(form)
        ' The highest ID is taken as the receipt saved last. Called with no numbers, Sell pays
        ' whatever is already on the receipt, such as a refund.
        Return Query("SELECT * FROM CashTable WHERE ID=(SELECT MAX(ID) FROM CashTable)").Rows(0)
    End Function

    <Fact>
    Public Sub LunchTicket_OfAPaidReceipt_PrintsItsMarkedRowsOnTheLunchPrinter()
        Using form = OpenSignedTill(CardArticles & "; UPDATE ArticlesTable SET PrintLunchBong=1 WHERE Number='1002'"), answerer As New DialogAnswerer
            ' The time is taken before the sale so that PrintedTexts looks only at what is printed
            ' from here on.
            Dim since As Date = Date.Now
            Sell(form, "Cash", "1001", "1002")
            ' Exactly one printed text starting with "Bong " is expected, which is the lunch
            ' ticket.
            Dim tickets = PrintedTexts(since, "Bong ", 1)
            Assert.Single(tickets)
            Assert.Contains("1x Te" & vbLf, tickets(0))
            ' Only 1002 (Te) is marked, so the Kaffe row must stay off the ticket.
            Assert.DoesNotContain("Kaffe", tickets(0))
        End Using
    End Sub

    <Fact>
    Public Sub RefundFromHistory_PaysTheSaleBackRoundedAsItWasPaid()
        Using form = OpenSignedTill(), answerer As New DialogAnswerer
            Dim sale As DataRow = Sell(form, "Cash", "1001")
            ShowTodaysHistory(form)
            ' Refund puts the sale shown in the history back on the receipt, and the Sell below
            ' pays it with no new articles.
            Tool(form, "tabHistory.Refund")
            Dim refund As DataRow = Sell(form, "Cash")
            ' 49,50 was paid with 50 (round-off 0,50), and 50 goes back (round-off -0,50).
            Assert.Equal({50D, 0.5D}, {CDec(sale("Total")), CDec(sale("RoundOff"))})
            Assert.Equal({-50D, -0.5D}, {CDec(refund("Total")), CDec(refund("RoundOff"))})
            Assert.True(CBool(refund("Refund")))
            ' The refunded row stores a negative quantity, −1 for the one unit sold.
            Assert.Equal(-1D, CDec(Query("SELECT Quantity FROM CashRowsTable WHERE CashID=@id", CLng(refund("ID"))).Rows(0)(0)))
            ' The refund's payments sum to −50, the rounded total, not the row's −49,50.
            Assert.Equal(-50D, CDec(Query("SELECT SUM(Amount) FROM CashPayTable WHERE CashID=@id", CLng(refund("ID"))).Rows(0)(0)))
            ' Stock is read after both the sale and the refund, so the expected count takes in
            ' both moves.
            Assert.Equal(10D, CDec(Query("SELECT InStock FROM ArticlesTable WHERE Number='1001'").Rows(0)(0)))
        End Using
    End Sub

    <Fact>
    Public Sub CorrectionFromHistory_VoidsTheReceiptButKeepsItsTotal()
        Using form = OpenSignedTill(), answerer As New DialogAnswerer(AddressOf SayYes)
            Dim sale As DataRow = Sell(form, "Card", "1002")
            ShowTodaysHistory(form)
            Tool(form, "tabHistory.Correction")
            ' The till sends the receipt's and its rows' UPDATE each on a background thread of its own (RunSqlQuery).
            Assert.True(WaitFor(Function() CInt(Query("SELECT State FROM CashTable WHERE ID=@id", CLng(sale("ID"))).Rows(0)(0)) = Globals.ReceiptStatus.Corrected))
            ' Every row of the corrected receipt gets state 2. WaitFor polls because the update
            ' runs off the test thread.
            Assert.True(WaitFor(Function() CInt(Query("SELECT State FROM CashRowsTable WHERE CashID=@id", CLng(sale("ID"))).Rows(0)(0)) = 2))
            ' Correcting changes only the state, and the total of 20 stays.
            Assert.Equal(20D, CDec(Query("SELECT Total FROM CashTable WHERE ID=@id", CLng(sale("ID"))).Rows(0)(0)))
            ' After the correction, the correction tool is turned off for the receipt shown.
            Assert.False(CType(Member(form, "UltraToolbarsManager1"), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).Tools("tabHistory.Correction").SharedProps.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub HistoryBrowseAndCopy_ShowsEachReceiptAndPrintsOneCopySignedAsACopy()
        ' Every dialog, including the print question for the copy, is answered OK.
        Using form = OpenSignedTill(), answerer As New DialogAnswerer(Sub(f) f.DialogResult = DialogResult.OK)
            Dim since As Date = Date.Now
            Sell(form, "Cash", "1001")
            Sell(form, "Card", "1002")
            ShowTodaysHistory(form)
            Tool(form, "tabHistory.Next")
            ' After one step with Next, the history shows receipt number 1, which is the cash
            ' sale.
            Assert.Equal(1L, CLng(CType(Member(form, "PrintCashTable"), DataTable).Rows(0)("Number")))
            Tool(form, "tabHistory.PrintCopy")
            Dim copies As DataTable = Query("SELECT Number, ControlBoxCode, ControlBoxCodeCopy FROM CashTable WHERE ControlBoxCodeCopy IS NOT NULL")
            Assert.Equal(1, copies.Rows.Count)
            Assert.Equal(1L, CLng(copies.Rows(0)("Number")))
            ' The copy has a control code of its own, stored beside the original's.
            Assert.NotEqual(copies.Rows(0)("ControlBoxCode"), copies.Rows(0)("ControlBoxCodeCopy"))
            ' On the printer: both receipts as paid, then the copy of the first, each with its rows, total and control code.
            Dim printed = PrintedTexts(since, CompanyName() & vbLf, 3)
            Assert.Equal(3, printed.Count)
            For Each receipt In {printed(0), printed(2)}
                ' Kaffe at 49,50 paid in cash shows a total rounded to 50,00, on the original and
                ' on the copy alike.
                Assert.Contains(vbLf & "49,50" & vbLf & "Kaffe" & vbLf, receipt)
                Assert.Contains(vbLf & "Totalt" & vbLf & "50,00kr" & vbLf, receipt)
                Assert.Contains("Kvittonr:" & vbLf & "1" & vbLf, receipt)
            Next
            Assert.Contains(vbLf & "20,00" & vbLf & "Te" & vbLf, printed(1))
            Assert.Contains(CStr(copies.Rows(0)("ControlBoxCode")), printed(0))
            ' The copy is marked with the spaced word and carries the copy's control code, not the
            ' first one.
            Assert.Contains("K O P I A", printed(2))
            Assert.Contains(CStr(copies.Rows(0)("ControlBoxCodeCopy")), printed(2))
        End Using
    End Sub

    <Fact>
    Public Sub XThenZReport_XLeavesTheDayOpen_ZJournalsItAndStoresItsTotals()
        ' The Z confirmation is answered Yes and every other dialog OK.
        Using form = OpenSignedTill(), answerer As New DialogAnswerer(Sub(f) f.DialogResult = If(f.Text = "Z dagrapport", DialogResult.Yes, DialogResult.OK))
            ' 1001 at 49,50 and 1002 at 20 make 69,50, which is paid in cash as 70.
            Dim first As DataRow = Sell(form, "Cash", "1001", "1002")
            Sell(form, "Card", "1002")
            ' RefundOldReceipt puts the first receipt's two rows back as returns, and the cash
            ' Sell below pays the −70.
            Run(form, "RefundOldReceipt", CLng(first("ID")))
            Sell(form, "Cash")
            Dim since As Date = Date.Now
            Tool(form, "tabFile.PrintXSlip")
            ' The X report leaves the day unjournaled and writes no transfer row.
            Assert.Equal(0, Query("SELECT * FROM CashTable WHERE JournalNumber IS NOT NULL").Rows.Count)
            Assert.Equal(0, Query("SELECT * FROM TransferTable").Rows.Count)
            Tool(form, "tabFile.PrintZSlip")
            ' The Z report gives journal number 1 to the day's three receipts: the two sales and
            ' the refund.
            Assert.Equal(3, Query("SELECT * FROM CashTable WHERE JournalNumber=1").Rows.Count)
            ' Sales of 70 and 20, and a refund of the 70 as two returned rows.
            Dim z As String = CStr(Query("SELECT Data FROM TransferTable WHERE Type=1").Rows(0)(0))
            ' The Z data holds label pairs as JSON text. The pattern finds the pair whose Left
            ' starts with the given label and returns its Right. Because the label becomes part of
            ' a regular expression, parentheses in it are escaped below.
            Dim line = Function(left As String) Text.RegularExpressions.Regex.Match(z, """Left"":""" & left & "[^""]*"",""Right"":""([^""]*)""").Groups(1).Value
            ' Worked through: sales of 70 + 20 = 90 gross and a refund of −70 leave a net of 90 −
            ' 70 = 20. The payments likewise sum to 70 + 20 − 70 = 20.
            Assert.Equal({"20,00", "20,00", "3", "70,00", "90,00", "-70,00", "20,00"}, {line("Summa alla betalsätt"), line("f. Total försäljning"), line("l. Antal kassakvitton"), line("p. Antal returer och belopp \(2\)"), line("v. Grand total försäljning"), line("w. Grand total retur"), line("x. Grand total netto")})
            ' On the printer: the X report, then the Z report, each with the day's totals.
            Dim reports = PrintedTexts(since, "a. 556000-0016 - " & CompanyName(), 2)
            Assert.Equal(2, reports.Count)
            Assert.StartsWith("Preliminär X rapport" & vbLf, reports(0))
            Assert.StartsWith("Z dagsavslut" & vbLf, reports(1))
            Assert.All(reports, Sub(report) Assert.Contains("Summa alla betalsätt:" & vbLf & "20,00" & vbLf, report))
            Assert.Contains("v. Grand total försäljning:" & vbLf & "90,00" & vbLf, reports(1))
            Assert.Contains("x. Grand total netto:" & vbLf & "20,00" & vbLf, reports(1))
        End Using
    End Sub

    <Fact>
    Public Sub ZReport_DeletedRowsKeepTheirÖre()
        Using form = OpenSignedTill(), answerer As New DialogAnswerer(Sub(f) f.DialogResult = If(f.Text = "Z dagrapport", DialogResult.Yes, DialogResult.OK))
            ' The Kaffe row (39,60 + 25 % VAT = 49,50), the last one rung up, taken off the receipt before it is paid.
            Press(form, "GetArticleByNumber(1002)")
            Press(form, "GetArticleByNumber(1001)")
            ' ClearRow takes off the row rung up last, the Kaffe row, which leaves 1002 for the
            ' cash payment below.
            Press(form, "ClearRow()")
            Sell(form, "Cash")
            Tool(form, "tabFile.PrintZSlip")
            Dim z As String = CStr(Query("SELECT Data FROM TransferTable WHERE Type=1").Rows(0)(0))
            ' The deleted row is reported at 49,50 with its öre, not rounded as a cash total would
            ' be.
            Assert.Matches("Raderade kvittorader \(1\):"",""Right"":""49,50""", z)
        End Using
    End Sub

    <Fact>
    Public Sub ZReport_JournalsTheDaysCashDrawerOpenings()
        Using form = OpenSignedTill(), answerer As New DialogAnswerer(Sub(f) f.DialogResult = If(f.Text = "Z dagrapport", DialogResult.Yes, DialogResult.OK))
            Sell(form, "Cash", "1001")
            ' The drawer opening is logged in CashDrawerTable.
            Run(form, "OpenCashDrawer")
            Tool(form, "tabFile.PrintZSlip")
            Assert.NotEmpty(Query("SELECT * FROM CashDrawerTable WHERE JournalNumber=1").Rows)
            ' After the Z report every drawer row carries journal number 1, and none stays
            ' unjournaled.
            Assert.Empty(Query("SELECT * FROM CashDrawerTable WHERE JournalNumber IS NULL").Rows)
        End Using
    End Sub

    <Fact>
    Public Sub ControlSlip_ReadsEachReceiptOfItsQueryWithItsControlCode()
        Using form = OpenSignedTill(), answerer As New DialogAnswerer(Sub(f) f.DialogResult = DialogResult.OK)
            Dim cash As DataRow = Sell(form, "Cash", "1001")
            Dim card As DataRow = Sell(form, "Card", "1002")
            ' The slip reads receipts by the given query, here both unjournaled sales in ID order.
            Run(form, "ControlSlip2", "SELECT * FROM CashTable WHERE JournalNumber IS NULL ORDER BY ID", True)
            Dim slip As DataTable = CType(Member(form, "PrintCashTable"), DataTable)
            ' The slip's receipts come back in the query's order, with the control codes stored at
            ' the sale.
            Assert.Equal({cash("ControlBoxCode"), card("ControlBoxCode")}, slip.Rows.Cast(Of DataRow).Select(Function(r) r("ControlBoxCode")).ToArray)
            ' The first payment row read back is the card payment of the later receipt.
            Assert.Equal(CInt(Globals.PayType.Card), CInt(CType(Member(form, "PrintCashPayTable"), DataTable).Rows(0)("PayType")))
            ' The only dialog shown is the print question.
            Assert.Equal({"Print"}, answerer.Titles.ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub ZReport_JournalsAReceiptMadeInTheLastMinuteBeforeTheDayTurns()
        Using form = OpenSignedTill(), answerer As New DialogAnswerer(Sub(f) f.DialogResult = If(f.Text = "Z dagrapport", DialogResult.Yes, DialogResult.OK))
            Dim late As DataRow = Sell(form, "Cash", "1001")
            ' The receipt is moved to 05:59:30 two days back, within the last minute before 06:00.
            ' The trailing SELECT gives Query a result to return.
            Query(String.Format("UPDATE CashTable SET CreatedDateTime='{0:yyyy-MM-dd} 05:59:30' WHERE ID=@id; SELECT 1", Today.AddDays(-2)), CLng(late("ID")))
            Tool(form, "tabFile.PrintZSlip")
            ' The Z report still journals the moved receipt.
            Assert.Equal(1, Query("SELECT * FROM CashTable WHERE JournalNumber IS NOT NULL AND ID=@id", CLng(late("ID"))).Rows.Count)
        End Using
    End Sub

End Class
