Imports System.Data.SqlClient
Imports System.Reflection
Imports BelvoDex.Core

''' <summary>
''' Selling and paying on the till through MainForm's own code, on a company database made for the run:
''' barcode, row edits, removing a row, cancel, and a gift card and cash split payment.
''' Needs the SQL Server stand-in (stubs/SqlServer/start.sh) and a display (Xvfb).
''' </summary>
Public Class SaleJobsTests


    ''' <summary>
    ''' Every test reads the receipt through this helper. It fetches MainForm's RowsTable by member
    ''' name, and the asserts count and sum that table's rows.
    ''' </summary>
    Private Shared Function Rows(form As MainForm) As DataTable
        Return CType(Member(form, "RowsTable"), DataTable)
    End Function

    <Fact>
    Public Sub Barcode_RingsUpTheArticleOfEachScannedCode()
        ' In the plain article list 1001 rings up at 49,50 and 1002 at 20,00. The two scans must
        ' therefore give rows 1002 then 1001, in scan order, and 49,50 + 20,00 = 69,50 in all.
        Using form As MainForm = OpenTill("Kassabolaget"), answerer As New DialogAnswerer
            Run(form, "MainForm_BarCodeScanned", "7310000000028")
            ' The second code ends in a carriage return, as a scanner may send it. The article
            ' must still be found with that character on the end.
            Run(form, "MainForm_BarCodeScanned", "7310000000011" & vbCr)
            Dim table As DataTable = Rows(form)
            Assert.Equal({"1002", "1001"}, table.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Number"))).ToArray)
            Assert.Equal(69.5D, table.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("TotalInclVat"))))
        End Using
    End Sub

    <Fact>
    Public Sub Barcode_ATypedNumberWithAnApostrophe_RingsUpItsArticle()
        ' The SQL literal 'T''1' stores the number T'1 with a single apostrophe. Typing that
        ' number must find the article, so the lookup has to cope with a quote inside the text it
        ' searches for.
        Using form As MainForm = OpenTill("Kassabolaget", Articles & "; INSERT INTO ArticlesTable (Active, Number, Description, SellPrice, SellPriceInclVat, ArticleGroupID, VatID) VALUES (1, 'T''1', 'Te', 20, 25, 1, 1)"), answerer As New DialogAnswerer
            Run(form, "MainForm_BarCodeScanned", "T'1")
            Assert.Equal({"T'1"}, Rows(form).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Number"))).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub RowEdits_QuantityPriceAndDiscount_GiveVatAndRoundedTotal()
        Using form As MainForm = OpenTill("Kassabolaget"), answerer As New DialogAnswerer
            Press(form, "GetArticleByNumber(1001)")
            ' Sets three units at 19,99 on the active row, in place of the article's own price,
            ' before the 15 % row discount is applied to that price.
            Press(form, "PriceAndQuantity(3,19.99)")
            Press(form, "DiscountRowProcent(15)")
            Dim row As DataRow = Rows(form).Rows(0)
            ' 19.99 less 15 % is 16.9915 a unit; 25 % VAT is a fifth of the price incl. VAT.
            Assert.Equal(3D, CDec(row("Quantity")))
            ' 16,9915 × 3 = 50,9745, which is kept as 50,97.
            Assert.Equal(50.97D, CDec(row("TotalInclVat")))
            ' The VAT comes from the unrounded total: 50,9745 / 5 = 10,1949. Taking it from the
            ' rounded 50,97 would give 10,194 and fail here.
            Assert.Equal(10.1949D, Math.Round(CDec(row("Vat")), 4))
            ' The receipt total must agree with the row's rounded total, not with the unrounded
            ' 50,9745.
            Assert.Equal(50.97D, CDec(Run(form, "ReceiptTotal", False)))
        End Using
    End Sub

    <Fact>
    Public Sub ClearRow_RemovesTheActiveRowOfTwo()
        Using form As MainForm = OpenTill("Kassabolaget"), answerer As New DialogAnswerer
            Press(form, "GetArticleByNumber(1001)")
            Press(form, "GetArticleByNumber(1002)")
            ' ClearRow acts on the active row, which after the two presses is the one added last,
            ' 1002.
            Press(form, "ClearRow()")
            ' Removing a row must bring up no dialog, so the answerer has recorded no titles.
            Assert.Empty(answerer.Titles)
            ' The removed row stays on the receipt with State 2 and nothing to pay.
            Assert.Equal(2, CInt(Rows(form).Rows(1)("State")))
            ' 49,50 for Kaffe plus 0 for the voided 1002 row.
            Assert.Equal(49.5D, Rows(form).Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("TotalInclVat"))))
        End Using
    End Sub

    <Fact>
    Public Sub CancelReceipt_StoresTheReceiptAsCancelledAndStartsANewOne()
        Using form As MainForm = OpenTill("Kassabolaget"), answerer As New DialogAnswerer
            Press(form, "GetArticleByNumber(1001)")
            Press(form, "CancelReceipt()")
            ' An @id of 0 takes every CashTable row, so in the new company the cancel must have
            ' stored exactly one receipt.
            Dim cash As DataTable = Query("SELECT * FROM CashTable WHERE ID>@id", 0)
            Assert.Equal(1, cash.Rows.Count)
            Assert.Equal(CInt(Globals.ReceiptStatus.Cancelled), CInt(cash.Rows(0)("State")))
            ' After the cancel the till must stand on a new, empty receipt.
            Assert.Equal(0, Rows(form).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub GiftCardUsedUp_IsRefusedWithAMessage_AndPaysNothing()
        UseCleanCash()
        Using form As MainForm = OpenTill("Kassabolaget24", CardArticles)
            LogInCashier(form)
            AddApps("MAGCARD")
            ' One returned 1003 at 20,00 loads the card with 20,00 before the sale.
            CreditGiftCard(form, "GC-24", 1)
            Press(form, "GetArticleByNumber(1002)")
            Using New DialogAnswerer(Sub(dialog) SwipeCard(dialog, "GC-24"))
                Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.GiftCard)
            End Using
            ' The card's rows, oldest first, are the 20,00 credit and the 20,00 taken by this
            ' sale, which leave nothing on it.
            Assert.Equal({20D, -20D}, Query("SELECT Balance FROM MagneticCardTable WHERE CardData='GC-24' ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))).ToArray)

            ' The dialog stays open on the refusal: its message is closed, then the dialog.
            Press(form, "GetArticleByNumber(1002)")
            Dim messages As New List(Of String)
            ' This is a second gift card payment on the now empty card, with one answer for the
            ' card dialog and another for the message it raises.
            Using New DialogAnswerer(Sub(dialog)
                                         If TypeOf dialog Is MagneticCardDialog Then
                                             CType(Member(dialog, "CardTextBox"), TextBox).Text = "GC-24"
                                             ' OK is set through BeginInvoke, so it happens after
                                             ' the answerer returns and is handled by the dialog's
                                             ' own message loop.
                                             dialog.BeginInvoke(Sub() dialog.DialogResult = DialogResult.OK)
                                         Else
                                             ' Any other form is taken to be the refusal message.
                                             ' The text of its controls is kept so the number of
                                             ' messages can be checked, and then the form is
                                             ' closed.
                                             messages.Add(String.Join(" ", dialog.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                             dialog.Close()
                                             ' The card dialog is still open beneath the message.
                                             ' Single fails the test if there is none, or more
                                             ' than one.
                                             Dim cardDialog = Application.OpenForms.OfType(Of MagneticCardDialog).Single
                                             ' The card dialog is cancelled from a timer 300 ms
                                             ' later, once the message is gone. The timer disposes
                                             ' itself on its first tick, so it fires just once.
                                             Dim later As New Windows.Forms.Timer With {.Interval = 300}
                                             AddHandler later.Tick, Sub()
                                                                        later.Dispose()
                                                                        cardDialog.DialogResult = DialogResult.Cancel
                                                                    End Sub
                                             later.Start()
                                         End If
                                     End Sub)
                Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.GiftCard)
            End Using
            ' Exactly one message: the refusal is shown once, not repeated.
            Assert.Single(messages)
            ' No row of PayTable has the gift card pay type, so the refused card added no payment.
            Assert.Empty(CType(Member(form, "PayTable"), DataTable).Select("PayType=" & CInt(Globals.PayType.GiftCard)))
        End Using
    End Sub

    <Fact>
    Public Sub CombiMadeInTheArticleRegister_GivesItsDiscountRowAtTheTill()
        ' load:=True opens the till with its article register. The answerer types 1001 into the
        ' search dialog that the combi add button opens and presses OK; every other dialog is
        ' closed.
        Using form As MainForm = OpenTill("Kombi24", Till.Articles, load:=True), answerer As New DialogAnswerer(
            Sub(dialog)
                If TypeOf dialog Is SearchArticlesDialog Then
                    CType(Member(dialog, "SearchUltraTextEditor"), Control).Text = "1001"
                    dialog.DialogResult = DialogResult.OK
                Else
                    dialog.Close()
                End If
            End Sub)
            ' COMBIDISCOUNT is granted only after the till is open, and the article control is
            ' then pointed at the company.
            AddApps("COMBIDISCOUNT")
            Dim articles = CType(Member(form, "myArticlesUserControl"), ArticleUserControl)
            articles.ChangeClientDatabase()
            ' An article is shown first, as in the register: its combi grid has already shown no rows.
            Dim ribbon = CType(Member(form, "UltraToolbarsManager1"), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).Ribbon
            ribbon.SelectedTab = ribbon.Tabs("ArticlesTab")
            Dim grid = CType(Member(Member(articles, "FilterGrid"), "Grid"), Infragistics.Win.UltraWinGrid.UltraGrid)
            grid.ActiveRow = grid.Rows(0)
            Tool(form, "tabArticle.New")
            CType(Member(articles, "NumberTextBox"), Control).Text = "5001"
            CType(Member(articles, "DescriptionTextBox"), Control).Text = "Två kaffe"
            CType(Member(articles, "GroupUltraComboEditor"), Infragistics.Win.UltraWinEditors.UltraComboEditor).Value = 1
            CType(Member(articles, "CombiUltraCheckEditor"), Infragistics.Win.UltraWinEditors.UltraCheckEditor).Checked = True
            ' The combi gives -9,00 for each set of 2 of its articles and runs from yesterday to
            ' 30 days ahead, so it is valid today.
            CType(Member(articles, "CombiDiscountAmountUltraNumericEditor"), Infragistics.Win.UltraWinEditors.UltraNumericEditor).Value = -9D
            CType(Member(articles, "CombiQuantityUltraNumericEditor"), Infragistics.Win.UltraWinEditors.UltraNumericEditor).Value = 2D
            CType(Member(articles, "CombiStartDateUltraDateTimeEditor"), Infragistics.Win.UltraWinEditors.UltraDateTimeEditor).Value = Today.AddDays(-1)
            CType(Member(articles, "CombiEndDateUltraDateTimeEditor"), Infragistics.Win.UltraWinEditors.UltraDateTimeEditor).Value = Today.AddDays(30)
            Tool(form, "tabArticle.Save")
            Dim addButton = CType(Member(articles, "AddCombiButton"), Button)
            ' Adding articles to the combi must be possible once the new combi article is saved.
            Assert.True(addButton.Enabled)
            ' The window is not shown in the test: the button's click is raised as a press raises it.
            Run(addButton, "OnClick", EventArgs.Empty)
            ' The search, answered with 1001, links just that article to the combi.
            Assert.Equal({"1001"}, Query("SELECT ArticleNumber FROM CombiArticlesTable").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))

            Press(form, "GetArticleByNumber(1001)")
            ' Two 1001 rows make one set of 2, so exactly one 5001 row appears, with -9,00 and
            ' quantity 1.
            Press(form, "GetArticleByNumber(1001)")
            Dim discount As DataRow = Rows(form).Select("Number='5001'").Single
            Assert.Equal({-9D, 1D}, {CDec(discount("TotalInclVat")), CDec(discount("Quantity"))})
        End Using
    End Sub

    ''' <summary>Logs in the new company's user 1: a card movement is saved with who sold it.</summary>
    Friend Shared Sub LogInCashier(form As MainForm)
        ' Sets the till's user to user 1 of the company made for the run.
        Run(form, "SetUser", 1)
    End Sub

    ''' <summary>Swipes the card in the gift card dialog (MagneticCardDialog, the kiosk's GiftcardScanForm) and presses OK; other dialogs close.</summary>
    Friend Shared Sub SwipeCard(dialog As Form, card As String)
        ' The two gift card forms name their text box differently. Any other form is closed and
        ' left without a DialogResult.
        If TypeOf dialog Is MagneticCardDialog OrElse TypeOf dialog Is GiftcardScanForm Then
            CType(Member(dialog, If(TypeOf dialog Is MagneticCardDialog, "CardTextBox", "CardNoTextBox")), TextBox).Text = card
        Else
            dialog.Close()
            Return
        End If
        ' Setting DialogResult on a modal form closes it, which hands control back to the payment
        ' code waiting on it.
        dialog.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>Returns articles 1003 (20,00 each) and puts what the till owes onto the gift card: the MAGCARD gift card payment of a negative rest.</summary>
    Friend Shared Sub CreditGiftCard(form As MainForm, card As String, returns As Integer)
        For i As Integer = 1 To returns
            ' Each pass adds one 1003 row, so returns of 1 puts 20,00 on the card. The card tests
            ' rely on exactly that amount.
            Press(form, "GetArticleByNumber(1003)")
        Next
        Using New DialogAnswerer(Sub(dialog) SwipeCard(dialog, card))
            ' Runs the gift card button while the swipe answerer is in place, so the card dialog
            ' this opens is given the card number.
            Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.GiftCard)
        End Using
    End Sub

    <Fact>
    Public Sub GiftCardThenCash_TheCardPaysAtMostItsBalance_AndCashTheRest()
        UseCleanCash()
        Using form As MainForm = OpenTill("Kassabolaget24", CardArticles)
            LogInCashier(form)
            AddApps("MAGCARD")
            CreditGiftCard(form, "GC-24", 1)
            Press(form, "GetArticleByNumber(1001)")
            ' Two Kaffe at 49,50 make 99,00, against 20,00 on the card.
            Press(form, "GetArticleByNumber(1001)")
            Using New DialogAnswerer(Sub(dialog) SwipeCard(dialog, "GC-24"))
                Run(form, "myPaywayUserControl_ButtonClicked", Globals.PayType.GiftCard)
                ' Cash is paid inside the same answerer, so any dialog it opens is closed rather
                ' than left blocking.
                PayCash(form)
            End Using
            ' Total>0 picks the sale out from the receipt CreditGiftCard made, and exactly one
            ' such sale must exist.
            Dim cash As DataTable = Query("SELECT * FROM CashTable WHERE Total>0")
            Assert.Equal(1, cash.Rows.Count)
            Dim pays As DataTable = Query("SELECT * FROM CashPayTable WHERE CashID=@id ORDER BY ID", CLng(cash.Rows(0)("ID")))
            Assert.Equal({CInt(Globals.PayType.GiftCard), CInt(Globals.PayType.Cash)}, pays.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("PayType"))).ToArray)
            ' The card pays 20,00, all it holds, and cash pays 99,00 − 20,00 = 79,00, in that
            ' order by ID.
            Assert.Equal({20D, 79D}, pays.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("Amount"))).ToArray)
            ' The card's rows are the same as in the used-up case: the 20,00 credit and the 20,00
            ' now taken.
            Assert.Equal({20D, -20D}, Query("SELECT Balance FROM MagneticCardTable WHERE CardData='GC-24' ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub ClearedRow_StaysVoidedWhenTheReceiptIsSavedTwice()
        Using form As MainForm = OpenTill("Kassabolaget"), answerer As New DialogAnswerer
            Press(form, "GetArticleByNumber(1001)")
            Press(form, "GetArticleByNumber(1002)")
            Press(form, "ClearRow()")
            ' The receipt is parked twice in a row, so the second save runs on a receipt already
            ' written once.
            Assert.True(CBool(Run(form, "SaveReceipt", Globals.ReceiptStatus.Parked)))
            Assert.True(CBool(Run(form, "SaveReceipt", Globals.ReceiptStatus.Parked)))
            ' The second save must not bring the cleared row back to life in memory.
            Assert.Equal(2, CInt(Rows(form).Rows(1)("State")))
            ' The database holds exactly one voided row for the receipt, so the second save
            ' neither dropped it nor wrote it again.
            Assert.Equal(1, Query("SELECT * FROM CashRowsTable WHERE State=2 AND CashID=@id", Globals.CashID).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub CombiQuantityLoweredBelowTheSet_TakesTheDiscountRowOffTheReceipt()
        ' The combi 5001 is seeded directly: -9 for each 2, running from yesterday to 30 days on.
        ' It is linked to 1001 by joining ArticlesTable with itself.
        Const Combi As String = Till.Articles & "; INSERT INTO ArticlesTable (Active, Number, Description, SellPrice, SellPriceInclVat, ArticleGroupID, VatID, CombiQuantity, CombiDiscountAmount, CombiStartDate, CombiEndDate) " &
            "VALUES (1, '5001', 'Två kaffe', 0, 0, 1, 1, 2, -9, DATEADD(day, -1, GETDATE()), DATEADD(day, 30, GETDATE())); " &
            "INSERT INTO CombiArticlesTable (ArticlesCombiID, ArticleID, ArticleNumber) SELECT c.ID, a.ID, a.Number FROM ArticlesTable c, ArticlesTable a WHERE c.Number='5001' AND a.Number='1001'"
        Using form As MainForm = OpenTill("Kombi44", Combi, apps:="COMBIDISCOUNT"), answerer As New DialogAnswerer
            Press(form, "GetArticleByNumber(1001)")
            ' The coffee row is taken before the quantity change. Its RowID is needed once the
            ' discount row exists.
            Dim coffee As DataRow = Rows(form).Rows(0)
            Press(form, "PriceAndQuantity(2)")
            Assert.Equal(-9D, CDec(Rows(form).Select("Number='5001'").Single()("TotalInclVat")))
            ' myRowID is set to the coffee's RowID so that SetQuantity changes the coffee row and
            ' not the discount row.
            GetType(MainForm).GetField("myRowID", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(form, CLng(coffee("RowID")))
            Run(form, "SetQuantity", 1D)
            ' One coffee no longer makes a set of 2, so the rows not voided sum to 49,50, with no
            ' -9,00 among them.
            Assert.Equal(49.5D, Rows(form).Rows.Cast(Of DataRow).Where(Function(r) CInt(r("State")) <> 2).Sum(Function(r) CDec(r("TotalInclVat"))))
        End Using
    End Sub

    <Fact>
    Public Sub CampaignDiscount_RunningToday_IsGivenWhereTheShortDateStartsWithTheDay()
        ' A till set to a culture whose short date starts with the day (17.12.2026).
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' The culture is put into the till's registry settings before it opens.
        Tools.SetRegistryValue("Culture", "de-DE", "Settings", "BelvoDex")
        Try
            ' The campaign dates are yyyy-MM-dd literals that span today. CAMP and
            ' CAMPAIGNDISCOUNT are both granted.
            Using form As MainForm = OpenTill("Kampanjen", Articles & "; INSERT INTO ArticlesTable (Active, Number, Description, SellPrice, SellPriceInclVat, ArticleGroupID, VatID, CampaignStartDate, CampaignEndDate, CampaignDiscount, CampaignDiscountProcent) " &
                                              "VALUES (1, '1004', 'Kampanj', 0, 0, 1, 1, '1999-12-31', '2099-01-01', 1, 10)", apps:="CAMP,CAMPAIGNDISCOUNT"), answerer As New DialogAnswerer
                Press(form, "GetArticleByNumber(1001)")
                Press(form, "GetArticleByNumber(1004)")
                ' 10 % off Kaffe at 49,50 gives 44,55.
                Assert.Equal(44.55D, CDec(Run(form, "ReceiptTotal", False)))
            End Using
        Finally
            ' Puts sv-SE back in the registry and restores the thread's culture, because the tests
            ' that follow share both.
            Tools.SetRegistryValue("Culture", "sv-SE", "Settings", "BelvoDex")
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

End Class
