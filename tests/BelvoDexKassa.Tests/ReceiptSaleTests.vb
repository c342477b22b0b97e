Imports System.Data.SqlClient
Imports System.Reflection
Imports BelvoDex.Core

''' <summary>
''' A sale on the till, through MainForm's own code on a company database made for the run: articles
''' rung up by cash button, paid in cash with change, saved (SaveReceipt) and printed (PrintOneReceipt
''' into the preview). Needs the SQL Server stand-in (stubs/SqlServer/start.sh) and a display (Xvfb).
''' </summary>
Public Class ReceiptSaleTests

    <Fact>
    Public Sub CashButtonsRingUpAndCashWithChange_SaveReceiptStoresReceiptRowsAndPayments()
        Using form As MainForm = OpenTill("Kassabolaget")
            ' The quoted and the bare article number are pressed in turn, and the total below
            ' shows that both forms rang up the article.
            Press(form, "GetArticleByNumber('1001')")
            Press(form, "GetArticleByNumber(1001)")
            Dim rows As DataTable = Member(form, "RowsTable")
            ' Two rings of an article at 49,50 each give 2 × 49,50 = 99 on the receipt's rows
            ' before anything is paid.
            Assert.Equal(99D, rows.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("TotalInclVat"))))

            ' Cash of 200 against the total of 99 leaves 200 − 99 = 101 to hand back, which is the
            ' change asserted below.
            Run(form, "SetPayedAmount", Globals.PayType.Cash, "Kontant", 200D, "SEK", "")
            ' SaveReceipt reports success as True, and Globals.CashID then holds the stored
            ' receipt's ID, which the queries below look up.
            Assert.True(CBool(Run(form, "SaveReceipt", Globals.ReceiptStatus.Normal)))

            Dim cash As DataTable = Query("SELECT * FROM CashTable WHERE ID=@id", Globals.CashID)
            Assert.Equal(1, cash.Rows.Count)
            Assert.Equal(CInt(Globals.ReceiptStatus.Normal), CInt(cash.Rows(0)("State")))
            ' On a company made for the run this is the first numbered receipt, so its number is
            ' 1.
            Assert.Equal(1L, CLng(cash.Rows(0)("Number")))
            Assert.Equal(99D, CDec(cash.Rows(0)("Total")))
            Assert.Equal(101D, CDec(cash.Rows(0)("BackToCustomerAmount")))
            Assert.Equal(99D, CDec(cash.Rows(0)("CashAmount")))
            Assert.Equal(2D, CDec(cash.Rows(0)("Quantity")))
            Assert.Equal(99D, Query("SELECT * FROM CashRowsTable WHERE CashID=@id", Globals.CashID).Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("TotalInclVat"))))
            Dim pays As DataTable = Query("SELECT * FROM CashPayTable WHERE CashID=@id ORDER BY ID", Globals.CashID)
            ' The payments are stored as the tender and the change, 200 and −101 in ID order. They
            ' sum to 99, the amount stored as CashAmount.
            Assert.Equal({200D, -101D}, pays.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("Amount"))).ToArray)

            ' A second save of the same receipt updates it and adds nothing.
            Assert.True(CBool(Run(form, "SaveReceipt", Globals.ReceiptStatus.Normal)))
            ' There are still two payment rows and the same number, so the second save neither
            ' repeats the payments nor takes a new receipt number.
            Assert.Equal(2, Query("SELECT * FROM CashPayTable WHERE CashID=@id", Globals.CashID).Rows.Count)
            Assert.Equal(1L, CLng(Query("SELECT * FROM CashTable WHERE ID=@id", Globals.CashID).Rows(0)("Number")))

            ' The receipt printed into the preview reads the stored receipt back.
            Run(form, "PrintOneReceipt", Globals.CashID, True, True, True, False)
            ' PrintOneReceipt fills its print tables from the database, so these counts come from
            ' the stored rows and not from the receipt in memory.
            Assert.Equal(2, CType(Member(form, "PrintCashPayTable"), DataTable).Rows.Count)
            Assert.Equal(1L, CLng(CType(Member(form, "PrintCashTable"), DataTable).Rows(0)("Number")))
        End Using
    End Sub

    <Fact>
    Public Sub ParkedReceipt_IsStoredWithoutNumberAndOpensAgainWithItsRows()
        Using form As MainForm = OpenTill("Kassabolaget")
            Press(form, "GetArticleByNumber(1001)")
            Run(form, "ParkReceipt", True)
            ' This test reads a parked receipt by state 3. ID>0 matches every row, so exactly one
            ' parked receipt must exist.
            Dim parked As DataTable = Query("SELECT * FROM CashTable WHERE State=3 AND ID>@id", 0)
            Assert.Equal(1, parked.Rows.Count)
            ' A parked receipt gets no number and stores 0.
            Assert.Equal(0L, CLng(parked.Rows(0)("Number")))

            ' Reopening by the parked ID loads its one row back into RowsTable, and the save below
            ' updates that same database row.
            Run(form, "OpenParkedReceipt", CLng(parked.Rows(0)("ID")), "")
            Assert.Equal(1, CType(Member(form, "RowsTable"), DataTable).Rows.Count)
            Assert.True(CBool(Run(form, "SaveReceipt", Globals.ReceiptStatus.Normal)))
            Dim paid As DataTable = Query("SELECT * FROM CashTable WHERE ID=@id", CLng(parked.Rows(0)("ID")))
            Assert.Equal(CInt(Globals.ReceiptStatus.Normal), CInt(paid.Rows(0)("State")))
            ' The number is given only at payment, so the reopened receipt becomes number 1 and
            ' parking leaves no gap.
            Assert.Equal(1L, CLng(paid.Rows(0)("Number")))
            ' One row under the parked ID shows that the save replaced the parked rows instead of
            ' adding a second copy.
            Assert.Equal(1, Query("SELECT * FROM CashRowsTable WHERE CashID=@id", CLng(parked.Rows(0)("ID"))).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SaveReceipt_WhoseRowsCannotBeStored_ReportsTheFailure()
        ' With the gift certificate account empty, comparing each row's sales account with it fails.
        Using form As MainForm = OpenTill("Kassabolaget", Till.Articles & "; UPDATE SettingsTable SET GiftCertificateAccountNumber=NULL")
            Press(form, "GetArticleByNumber(1001)")
            ' The failure shows as a False result from SaveReceipt; an exception would fail the
            ' test instead.
            Assert.False(CBool(Run(form, "SaveReceipt", Globals.ReceiptStatus.Parked)))
        End Using
    End Sub

    <Fact>
    Public Sub TableNoteThatFailsToOpen_LeavesTheReceiptGridUpdating()
        ' The note has no TableCode, so reading it fails while the grid's painting is suspended.
        Using form As MainForm = OpenTill("Kassabolaget", Till.Articles & "; INSERT INTO CashTable (State, Number, Total, TableNumber, TableState) VALUES (3, 0, 0, 5, 1)")
            ' Table 5 exists only as the inserted note, so opening it reaches the failing read
            ' described above.
            Run(form, "ValnoniaTableButtonUserControl_OpenTableByDeviceToken", 5D, "", "")
            Dim grid = CType(Member(Member(form, "ReceiptControl"), "UltraGrid1"), Control)
            Dim laidOut As Boolean
            AddHandler grid.Layout, Sub() laidOut = True
            grid.PerformLayout()
            ' PerformLayout raises Layout only while layout is not suspended, so the handler
            ' running shows the grid's suspension was undone after the failure.
            Assert.True(laidOut)
        End Using
    End Sub

    <Fact>
    Public Sub CancelOfAnEmptyReceipt_StoresNothing()
        Using form As MainForm = OpenTill("Kassabolaget")
            ' With no rows, a cancel stores nothing and SaveReceipt returns False.
            Assert.False(CBool(Run(form, "SaveReceipt", Globals.ReceiptStatus.Cancelled)))
            Assert.Equal(0, Query("SELECT * FROM CashTable WHERE ID>@id", 0).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub PaymentOfAnEmptyReceipt_InCashOrByCard_StoresNothing()
        Using form As MainForm = OpenTill("Kassabolaget"), answerer As New DialogAnswerer
            Press(form, "Payment(Cash)")
            Press(form, "Payment(Card)")
            ' The query has no filter, so a stored receipt from either payment way would fail it;
            ' no dialog may be shown either.
            Assert.Equal(0, Query("SELECT * FROM CashTable").Rows.Count)
            Assert.Empty(answerer.Titles)
        End Using
    End Sub

    <Theory>
    <InlineData(49.5, 50)>
    <InlineData(-49.5, -50)>
    <InlineData(49.49, 49)>
    <InlineData(-49.51, -50)>
    Public Sub RoundOff_ToTheNearestKrona_HalvesAwayFromZeroSoARefundMirrorsItsSale(amount As Double, rounded As Double)
        ' The culture is set on the test thread so that RoundOffAmount runs under Swedish number
        ' rules, as on the till.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("sv-SE")
        ' InlineData cannot carry Decimal, so the Doubles are converted here. 49,5 rounds to 50
        ' and −49,5 to −50, while 49,49 goes down to 49 and −49,51 to −50.
        Assert.Equal(CDec(rounded), Globals.RoundOffAmount(CDec(amount)))
    End Sub

    <Fact>
    Public Sub SearchArticles_RingsUpTheArticleFoundByItsText()
        Dim search As Action(Of Form) = Sub(dialog)
                                            ' The dialog's search box gets "te" and the dialog
                                            ' closes with OK, as if the user searched and
                                            ' confirmed.
                                            CType(Member(dialog, "SearchUltraTextEditor"), Control).Text = "te"
                                            dialog.DialogResult = DialogResult.OK
                                        End Sub
        Using form As MainForm = OpenTill("Kassabolaget"), answerer As New DialogAnswerer(search)
            Press(form, "SearchArticles()")
            ' Only article 1002 is rung up, so the search for "te" found that one article.
            Assert.Equal({"1002"}, CType(Member(form, "RowsTable"), DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Number"))).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub QuantityPrefix_ScannedAfterAnotherArticle_SetsTheQuantityOfTheArticleItRingsUp()
        Using form As MainForm = OpenTill("Kassabolaget"), answerer As New DialogAnswerer
            Run(form, "MainForm_BarCodeScanned", "7310000000028")
            ' The "3*" prefix belongs to this scan. The expected rows show that the earlier
            ' article keeps quantity 1 and the new 1001 row gets 3.
            Run(form, "MainForm_BarCodeScanned", "3*1001")
            Dim rows As DataTable = Member(form, "RowsTable")
            Assert.Equal({"1002 1", "1001 3"}, rows.Rows.Cast(Of DataRow).Select(Function(r) $"{r("Number")} {CDec(r("Quantity")):0}").ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub MacroButton_RunsEachCommandOfItsCode()
        Using form As MainForm = OpenTill("Kassabolaget")
            Dim button As New CashTouchUltraButton(Nothing)
            button.Command = New CashTouchUltraButton.ButtonCommand("Macro()")
            ' Two commands are joined by "#", and each rings up article 1001 once.
            button.MacroCode = "GetArticleByNumber(""1001"")#GetArticleByNumber(""1001"")#"
            Run(form, "myCashButtonPanel_CashButtonClick", button, MouseButtons.Left)
            Dim rows As DataTable = Member(form, "RowsTable")
            ' Summing the quantities passes whether the two commands made one row of 2 or two rows
            ' of 1.
            Assert.Equal(2D, rows.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("Quantity"))))
        End Using
    End Sub

End Class
