Imports BelvoDex.Core
Imports Infragistics.Win.UltraWinToolbars
Imports Microsoft.Win32

''' <summary>
''' A company as the till's company page makes it, sold from as a new user would: its user, a button layer, a typed
''' barcode, a sale's rows, a new article group, the article form, the first start's registry defaults and a split
''' payment. Needs the SQL Server stand-in (stubs/SqlServer/start.sh) and a display (Xvfb).
''' </summary>
Public Class NewCompanyTests

    ''' <summary>Answers a question Yes and an input box OK, with the text given or the one it holds.</summary>
    Private Shared Function Answer(Optional text As String = Nothing) As Action(Of Form)
        ' The returned handler looks only at each top-level control and its direct children, so a
        ' deeper text box is missed and the dialog is taken as a question.
        Return Sub(dialog)
                   Dim box = dialog.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control).Concat({c})).OfType(Of TextBox).FirstOrDefault
                   ' With no text given, the box keeps the text it already holds.
                   If box IsNot Nothing AndAlso text IsNot Nothing Then box.Text = text
                   ' OK for an input box, Yes for a question; the close that follows ends the
                   ' dialog either way.
                   dialog.DialogResult = If(box IsNot Nothing, DialogResult.OK, DialogResult.Yes)
                   dialog.Close()
               End Sub
    End Function

    Private Shared Function Rows(form As MainForm) As DataTable
        Return CType(Member(form, "RowsTable"), DataTable)
    End Function

    <Fact>
    Public Sub NewCompany_UserOneIsLoggedInAndGetsItsButton()
        Using form = OpenTill("Användare20", ""), answerer As New DialogAnswerer
            ' User 1 of a new company is named "Användare".
            Run(form, "SetUser", 1)
            Assert.Equal("Användare", Globals.UserName)
            ' Logging in adds a user tool keyed by the user's id.
            Assert.True(CType(Member(form, "UltraToolbarsManager1"), UltraToolbarsManager).Tools.Exists("mnuUser.User1"))
        End Using
    End Sub

    <Fact>
    Public Sub NewButtons_MakeALayerWithItsPaymentButton_WhichF5OnTheTillsTabShows()
        Using form = OpenTill("Knapplager20", "")
            ' Answer() with no text accepts every question and input box as it stands.
            Using New DialogAnswerer(Answer())
                Run(form, "CreateNewButtonsToolStripMenuItem_Click", Nothing, EventArgs.Empty)
            End Using
            Dim buttons = Query("SELECT Name, Command, CreatedBy FROM CashButtonsTable WHERE LayerID=0")
            ' Worked: the new layer gets 29 buttons, and the one whose command is the payment
            ' dialog is named Button29.
            Assert.Equal(29, buttons.Rows.Count)
            Assert.Equal("Button29", buttons.Select("Command='PaymentDialog()'").Single()("Name"))
            Assert.EndsWith("\dbo", CStr(buttons.Rows(0)("CreatedBy")))
            ' F5 typed on the till's tab of the shown window, with the keyboard in it as in CtrlF5_TypedOnTheTill_OpensTheSqlWindow.
            Using New DialogAnswerer
                Dim ribbon = CType(Member(form, "UltraToolbarsManager1"), UltraToolbarsManager).Ribbon
                ' The real window is shown and focused so the key reaches it through the keyboard
                ' path, not a direct call.
                form.Show()
                ribbon.SelectedTab = ribbon.Tabs("HomeTab")
                form.Focus()
                ' Focus moves to the first selectable control inside the form, so the key has a
                ' target.
                form.SelectNextControl(form, True, True, True, True)
                ' The condition never holds, so WaitFor simply waits about a second for the window
                ' to paint and take focus.
                WaitFor(Function() False, 1)
                Dim middle = form.PointToScreen(New Drawing.Point(form.ClientSize.Width \ 2, form.ClientSize.Height \ 2))
                ' An external process moves the pointer to the window's middle and types F5, so
                ' the key arrives through the display as a user's would.
                Process.Start("xdotool", $"mousemove {middle.X} {middle.Y} key F5").WaitForExit()
                ' F5 reloads the button panel; a count of 29 shows it now shows the new layer.
                Assert.True(WaitFor(Function() CType(Member(form, "myCashButtonsPanel"), CashButtonPanel).Buttons.Count = 29))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ChangeButton_AnArticlePickedForAnEmptyButtonOfANewLayer_IsItsReadableCaption()
        ' One unassigned button on layer 0 whose fore and back colours are both 218,218,218, so
        ' its caption stays unreadable unless the change sets new colours.
        Const Empty As String = "; INSERT INTO CashButtonsTable (LayerID, LayerParentID, Type, Enabled, Name, Text, Position, Size, LayerSize, Font, ForeColor, BackColor, BackColor2, Command) " &
            "VALUES (0, -1, 1, 1, 'Button1', '', '1,1', '1,1', '1,1', 'MS Sans Serif,13,False', '218,218,218', '218,218,218', '218,218,218', 'NotAssigned()')"
        Using form = OpenTill("Knapptext20", Articles & Empty, load:=True)
            ' Design mode is turned on, which the button's change menu is used in.
            Tool(form, "tabFile.DesignClick")
            Dim button = CType(Member(form, "myCashButtonsPanel"), CashButtonPanel).Buttons.Single()
            ' A right-click (WM_CONTEXTMENU) opens the button's menu; its "Ändra knapp…" opens the wizard, whose "Välj vara…" picks Te.
            GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(button, {Message.Create(button.Handle, &H7B, button.Handle, New IntPtr(-1))})
            Dim pickTe As Action(Of Form) = Sub(dialog)
                                                ' The search dialog gets "Te" and OK; any other
                                                ' dialog is the wizard, whose article button is
                                                ' clicked through BeginInvoke after the dialog is
                                                ' shown, so the answerer then sees the search that
                                                ' the click opens.
                                                If TypeOf dialog Is SearchArticlesDialog Then
                                                    CType(Member(dialog, "SearchUltraTextEditor"), Control).Text = "Te"
                                                    dialog.DialogResult = DialogResult.OK
                                                Else
                                                    dialog.BeginInvoke(Sub()
                                                                           CType(Member(dialog, "ArticleUltraButton"), Button).PerformClick()
                                                                           dialog.DialogResult = DialogResult.OK
                                                                       End Sub)
                                                End If
                                            End Sub
            Using New DialogAnswerer(pickTe)
                CType(Member(form, "ButtonChangePopUpToolStripMenuItem"), ToolStripMenuItem).PerformClick()
            End Using
            ' The menu is closed so it does not stay open over later steps.
            CType(Member(form, "ButtonContextMenuStrip"), ContextMenuStrip).Close()
            Assert.Equal("Te", button.Text)
            ' The picked caption is readable: its fore and back colours now differ.
            Assert.NotEqual(button.Appearance.BackColor, button.Appearance.ForeColor)
            ' The new caption is saved to the table as well.
            Assert.Equal("Te", CStr(Query("SELECT Text FROM CashButtonsTable").Rows(0)(0)))
        End Using
    End Sub

    <Fact>
    Public Sub ButtonMenu_OnThePanelOfALayerWithNoButtons_OffersNoButtonChange()
        Using form = OpenTill("Panelmeny20", "", load:=True)
            Tool(form, "tabFile.DesignClick")
            Dim panel = CType(Member(form, "myCashButtonsPanel"), CashButtonPanel)
            ' The same keyboard right-click, sent to the panel itself, which holds no button.
            GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(panel, {Message.Create(panel.Handle, &H7B, panel.Handle, New IntPtr(-1))})
            CType(Member(form, "ButtonContextMenuStrip"), ContextMenuStrip).Close()
            ' With no button to change, the change item is disabled.
            Assert.False(CType(Member(form, "ButtonChangePopUpToolStripMenuItem"), ToolStripMenuItem).Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Lock_OnALayerWithoutACancelReceiptButton_AsksForThePin()
        ' User 1 has no pin code, so an empty one unlocks.
        Using form = OpenTill("Lås20", ""), answerer As New DialogAnswerer(Sub(dialog) CType(Member(dialog, "OKDialogButton"), Button).PerformClick())
            ' The lock tool asks for the pin, and the answerer clicks OK with the empty pin.
            Tool(form, "tabHome.Logout")
            ' The unlock starts the logout timer again, which would tick on into later tests' logs after the window is gone.
            CType(Member(form, "myLogoutTimer"), Windows.Forms.Timer).Dispose()
            ' Exactly one dialog opened: the pin prompt.
            Assert.Equal({"Ange pinkod för att låsa upp programmet"}, answerer.Titles)
            ' The caption is back to "Lås" once the program is unlocked.
            Assert.Equal("Lås", CType(Member(form, "UltraToolbarsManager1"), UltraToolbarsManager).Tools("tabHome.Logout").SharedProps.Caption)
        End Using
    End Sub

    <Fact>
    Public Sub TypedBarcode_EnterInTheReceipt_RingsUpItsArticle()
        Using form = OpenTill("Streckkod20"), answerer As New DialogAnswerer
            Dim ribbon = CType(Member(form, "UltraToolbarsManager1"), UltraToolbarsManager).Ribbon
            ' The home tab is selected so the typed keys go to the till.
            ribbon.SelectedTab = ribbon.Tabs("homeTab")
            ' Each digit goes through the form's key press handler, as a scanner would type it.
            For Each key As Char In "7310000000011"
                Run(form, "MainForm_KeyPress", form, New KeyPressEventArgs(key))
            Next
            ' Enter comes through the receipt control's command key processing, as it does when
            ' that control has focus.
            Run(Member(form, "ReceiptControl"), "ProcessCmdKey", New Message, Keys.Enter)
            ' Barcode 7310000000011 belongs to article 1001, and Single shows it was rung up once.
            Assert.Equal("1001", CStr(Rows(form).Rows.Cast(Of DataRow).Single()("Number")))
        End Using
    End Sub

    <Fact>
    Public Sub TypedBarcode_EnterWhereTheReceiptHasNoFocus_RingsUpItsArticle()
        Using form = OpenTill("Streckkod21"), answerer As New DialogAnswerer
            Dim ribbon = CType(Member(form, "UltraToolbarsManager1"), UltraToolbarsManager).Ribbon
            ribbon.SelectedTab = ribbon.Tabs("homeTab")
            ' Here Enter arrives as a carriage return through the form's own handler.
            For Each key As Char In "7310000000011" & vbCr
                Run(form, "MainForm_KeyPress", form, New KeyPressEventArgs(key))
            Next
            Assert.Equal("1001", CStr(Rows(form).Rows.Cast(Of DataRow).Single()("Number")))
        End Using
    End Sub

    <Fact>
    Public Sub NavOrderGuide_WithOneCustomer_CanCreateTheOrder()
        Using form = OpenTill("NavKund20", Articles & "; INSERT INTO CustomersTable (Number, Name) VALUES ('K1', 'Kund Ett')", apps:="NAV2015")
            Dim picked As String = Nothing
            Using New DialogAnswerer(Sub(dialog)
                                         Dim guide = TryCast(dialog, NavCreateOrderGuideDialog)
                                         ' picked is set only while the guide's OK is enabled, so
                                         ' K1 shows the guide allowed the order with its one
                                         ' customer.
                                         If guide IsNot Nothing AndAlso CType(Member(guide, "OKUltraButton"), Control).Enabled Then picked = guide.CustomerNumber
                                         dialog.Close()
                                     End Sub)
                Run(form, "NavCreateSalesOrder")
            End Using
            Assert.Equal("K1", picked)
        End Using
    End Sub

    <Fact>
    Public Sub CashSale_OnANewCompany_StoresItsRows()
        Using form = OpenTill("Rader20"), answerer As New DialogAnswerer
            Press(form, "GetArticleByNumber(1001)")
            PayCash(form)
            Dim cash = Query("SELECT * FROM CashTable WHERE State=@id", CInt(Globals.ReceiptStatus.Normal))
            ' Single: exactly one Normal receipt was saved.
            Dim rows = Query("SELECT * FROM CashRowsTable WHERE CashID=@id", CLng(cash.Rows.Cast(Of DataRow).Single()("ID")))
            Assert.Equal("1001", CStr(rows.Rows.Cast(Of DataRow).Single()("Number")))
            ' The sale's row is counted in statistics.
            Assert.True(CBool(rows.Rows(0)("IncludeInStatitics")))
        End Using
    End Sub

    <Fact>
    Public Sub Cash_OnANewCompany_OpensTheAmountPage_WhichShowsTheChange()
        Using form = OpenTill("HBKontant"), answerer As New DialogAnswerer
            form.Show()
            With CType(Member(form, "UltraToolbarsManager1"), UltraToolbarsManager).Ribbon
                .SelectedTab = .Tabs("homeTab")
            End With
            For i As Integer = 1 To 3
                ' Worked: three of 1002 are rung up; paying 100 gives 40 back, so the three cost
                ' 60.
                Press(form, "GetArticleByNumber(1002)")
            Next
            Press(form, "Payment(Cash)")
            Dim page = CType(Member(form, "myPayAmountUserControl"), PayAmountUserControl)
            Assert.True(page.Visible)
            For Each key As Char In "100"
                ' The digits are typed by clicking the page's own buttons Key1, Key0 and Key0.
                CType(Member(page, $"Key{key}UltraButton"), Button).PerformClick()
            Next
            Assert.EndsWith("Tillbaka: 40,00 SEK", CType(Member(page, "InfoLabel"), Control).Text)
        End Using
    End Sub

    <Fact>
    Public Sub NewArticleGroup_GetsItsAccounts_AndAnAccountTypedInTheGridIsSaved()
        Using form = OpenTill("Varugrupp20", "", load:=True)
            Dim articles = CType(Member(form, "myArticlesUserControl"), ArticleUserControl)
            Tool(form, "tabArticle.New")
            Dim pickNew As Action(Of Form) = Sub(dialog)
                                                 If TypeOf dialog Is ArticleGroupsDialog Then
                                                     ' Clicked after this answer returns, so that the answerer sees the input box the click opens.
                                                     dialog.BeginInvoke(Sub() CType(Member(dialog, "NewUltraButton"), Infragistics.Win.Misc.UltraButton).PerformClick())
                                                 Else
                                                     ' Any other dialog is the input box for the group's
                                                     ' name, which is answered with "Bakverk".
                                                     Answer("Bakverk")(dialog)
                                                 End If
                                             End Sub
            Using New DialogAnswerer(pickNew)
                articles.ShowArticleGroups()
            End Using
            Dim group = Query("SELECT * FROM ArticleGroupsTable WHERE Description='Bakverk'").Rows(0)
            ' The new group gets 3051 as its sales account, the same account for take-away, and
            ' VAT id 1 for take-away.
            Assert.Equal(3051, CInt(group("SalesAccountNumber")))
            Assert.Equal(1, CInt(group("TakeAwayVatID")))
            Assert.Equal(3051, CInt(group("TakeAwaySalesAccountNumber")))
            ' The article form selects the new group and shows its account.
            Assert.Equal(CInt(group("ID")), CInt(CType(Member(articles, "GroupUltraComboEditor"), Infragistics.Win.UltraWinEditors.UltraComboEditor).Value))
            Assert.Equal("3051", CType(Member(articles, "SalesAccountNumberLabel"), Control).Text)

            Dim typeAnAccount As Action(Of Form) = Sub(dialog)
                                                       Dim table = CType(Member(dialog, "FilterGrid1"), FilterGrid).Table
                                                       ' The grid's bound table is edited directly, and OK
                                                       ' then saves the change.
                                                       table.Select("Description='Bakverk'")(0)("SalesAccountNumber") = 3052
                                                       CType(Member(dialog, "OKButton"), IButtonControl).PerformClick()
                                                   End Sub
            Using New DialogAnswerer(typeAnAccount)
                articles.ShowArticleGroups()
            End Using
            Assert.Equal(3052, CInt(Query("SELECT * FROM ArticleGroupsTable WHERE Description='Bakverk'").Rows(0)("SalesAccountNumber")))
        End Using
    End Sub

    <Fact>
    Public Sub ArticleForm_EditingAFieldOfAShownArticle_EnablesSave()
        Using form = OpenTill("Aktiv20", load:=True)
            Dim articles = CType(Member(form, "myArticlesUserControl"), ArticleUserControl)
            Dim ribbon = CType(Member(form, "UltraToolbarsManager1"), UltraToolbarsManager).Ribbon
            ribbon.SelectedTab = ribbon.Tabs("ArticlesTab")
            Dim grid = CType(Member(Member(articles, "FilterGrid"), "Grid"), Infragistics.Win.UltraWinGrid.UltraGrid)
            grid.ActiveRow = grid.Rows(0)
            grid.Selected.Rows.Add(grid.Rows(0))
            Dim save = CType(Member(form, "UltraToolbarsManager1"), UltraToolbarsManager).Tools("tabArticle.Save").SharedProps
            Dim edits As New Dictionary(Of String, Action(Of Control)) From {
                {"ActiveUltraCheckEditor", Sub(c) CType(c, CheckBox).Checked = Not CType(c, CheckBox).Checked},
                {"TagsUltraTextEditor", Sub(c) c.Text = "fika"},
                {"CombiQuantityUltraNumericEditor", Sub(c) CType(c, Infragistics.Win.UltraWinEditors.UltraNumericEditor).Value = 2D}}
            For Each edit In edits
                ' Each edit starts with Save disabled, so only that edit can enable it; the
                ' control's name is the message if it fails.
                save.Enabled = False
                edit.Value.Invoke(CType(Member(articles, edit.Key), Control))
                Assert.True(save.Enabled, edit.Key)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ArticleForm_ChooseAPhotoOpensItsFileDialog_TheHotKitchenPrinterIsStored_AndABarcodeIsCopiedAndPasted()
        Using form = OpenTill("Bild20", load:=True), answerer As New DialogAnswerer
            Dim articles = CType(Member(form, "myArticlesUserControl"), ArticleUserControl)
            Tool(form, "tabArticle.New")
            ' OnClick is raised directly; the answerer closes the file dialog and records its
            ' title.
            Run(Member(articles, "ImageUltraButton"), "OnClick", EventArgs.Empty)
            Assert.Contains("Lägg till bild på vara", answerer.Titles)
            Dim printer = CType(Member(articles, "HotBongPrinterNameComboBox"), ComboBox)
            printer.Text = "PDF"
            ' The printer name is stored when the box loses focus.
            Run(printer, "OnLeave", EventArgs.Empty)
            Assert.Equal("PDF", CStr(Query("SELECT BongHotPrinterName FROM SettingsTable").Rows(0)(0)))
            Dim barCode = CType(Member(articles, "BarCodeTextEditor"), Control)
            barCode.Text = "7350000000101"
            ' A right-click (WM_CONTEXTMENU) opens the box's own menu; Mono's text box menu, where it opens instead, holds the call until the guard clicks beside it.
            Dim clickBeside As New Action(Sub() Run(form, "WndProc", Message.Create(form.Handle, &H201, New IntPtr(1), IntPtr.Zero)))
            ' The timer fires once after 3 s and posts a click beside the menu; disposing it when
            ' the call returns first means it never fires.
            Using guard As New Threading.Timer(Sub() form.BeginInvoke(clickBeside), Nothing, 3000, Threading.Timeout.Infinite)
                Run(barCode, "WndProc", Message.Create(barCode.Handle, &H7B, barCode.Handle, New IntPtr(-1)))
            End Using
            Dim menu = CType(Member(articles, "BarCodeContextMenuStrip"), ContextMenuStrip)
            Assert.True(menu.Visible)
            menu.Close()
            ' Copy, clear, then paste, which goes round through the clipboard.
            CType(Member(articles, "BarCodeCopyToolStripMenuItem"), ToolStripMenuItem).PerformClick()
            barCode.Text = ""
            CType(Member(articles, "BarCodePasteToolStripMenuItem"), ToolStripMenuItem).PerformClick()
            Assert.Equal("7350000000101", barCode.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FirstStart_WritesTheLogDefaults()
        Using form = OpenTill("Start20", "")
            ' The log key is deleted so CheckRegistry finds it missing, as on a first start; False
            ' means no error if the key is absent.
            Registry.CurrentUser.DeleteSubKeyTree("Software\BelvoDex\Log", False)
            Run(form, "CheckRegistry")
            ' Destination defaults to 1, and the path to the log folder under My Documents.
            Assert.Equal(1, CInt(Tools.GetRegistryValue("Destination", 0, "Log", "BelvoDex")))
            Assert.Equal(Globals.MyDocumentsLoggPath, Tools.GetRegistryValue("Path", "", "Log", "BelvoDex"))
        End Using
    End Sub

    <Fact>
    Public Sub SplitPayment_GiftCardThenTooLittleCashThenCashAgain_KeepsTheGiftCardRow()
        Using form = OpenTill("Delbetalning20"), answerer As New DialogAnswerer
            Press(form, "GetArticleByNumber(1001)")
            Press(form, "GetArticleByNumber(1001)")
            ' Worked: two of 1001 make 99,00, and 50 of that goes on a gift card.
            Run(form, "GiftCard", 50, "")
            Dim amount = CType(Member(Member(form, "myPayAmountUserControl"), "AmountUltraCurrencyEditor"), Infragistics.Win.UltraWinEditors.UltraNumericEditor)
            ' Cash of 20, then of 100, both entered through the amount page and confirmed.
            For Each cash As Decimal In {20D, 100D}
                Press(form, "Payment(Cash)")
                amount.Value = cash
                Run(form, "myPayAmountUserControl_OkClicked", Globals.PayType.Cash)
            Next
            Dim receipt = Query("SELECT * FROM CashTable WHERE State=@id", CInt(Globals.ReceiptStatus.Normal)).Rows.Cast(Of DataRow).Single()
            Dim pays = Query("SELECT * FROM CashPayTable WHERE CashID=@id ORDER BY PayType", CLng(receipt("ID")))
            ' One row per pay type: cash, gift card, and the change as a cash refund, compared in
            ' PayType order.
            Assert.Equal({CInt(Globals.PayType.Cash), CInt(Globals.PayType.GiftCard), CInt(Globals.PayType.CashRefund)}.OrderBy(Function(t) t).ToArray, pays.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("PayType"))).ToArray)
            ' Whatever the two cash entries became, the rows net to the receipt's 99,00.
            Assert.Equal(99D, pays.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("Amount"))))
        End Using
    End Sub

End Class
