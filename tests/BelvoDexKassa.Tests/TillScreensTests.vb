Imports BelvoDex.Core

''' <summary>
''' Till screens that a new user reads and finishes, through MainForm's own code on a company made for the run: the
''' import guide's pages, the backup guide's restore, the history's receipt preview, the Z report's backup question and
''' the article form. Needs the SQL Server stand-in (stubs/SqlServer/start.sh) and a display (Xvfb).
''' </summary>
Public Class TillScreensTests

    <Fact>
    Public Sub ImportGuide_SecondPageShowsTheChosenActionsFieldsInItsBox_WithDatePickersToClick()
        Dim seen As New List(Of Object)
        Using form = OpenTill("Guiden"), answerer As New DialogAnswerer(
            Sub(dialog)
                If TypeOf dialog IsNot ImportGuideDialog Then dialog.Close() : Return
                CType(Member(Member(dialog, "WizardTemplate1"), "btnNext"), Button).PerformClick()
                CType(Member(dialog, "ActionComboBox"), ComboBox).SelectedIndex = 2
                Dim box = CType(Member(dialog, "SieGroupBox"), GroupBox), from = CType(Member(dialog, "SieFromDateTimePicker"), DateTimePicker)
                Dim center As New Drawing.Point(from.Left + from.Width \ 2, from.Top + from.Height \ 2)
                seen.AddRange({from.Visible, CType(Member(dialog, "DataSourceFileNameTextBox"), TextBox).Visible, box.GetChildAtPoint(center) Is from,
                               box.ClientRectangle.Contains(from.Bounds), CType(Member(dialog, "SieFromDateLabel"), Label).Visible})
                dialog.Close()
            End Sub)
            Tool(form, "tabFile.Import")
        End Using
        Assert.Equal({True, False, True, True, True}, seen.ToArray)
    End Sub

    <Fact>
    Public Sub ZReport_FromTheHistory_AsksForABackupWhenTheDayIsClosed()
        UseCleanCash()
        Using form = OpenTill("Dagslut", CardArticles), answerer As New DialogAnswerer(Sub(f) f.DialogResult = If(f.Text = "Z dagrapport", DialogResult.Yes, DialogResult.OK))
            Press(form, "GetArticleByNumber(1001)")
            PayCash(form)
            ShowTodaysHistory(form)
            Tool(form, "tabFile.PrintZSlip")
            Assert.Equal(1, Query("SELECT * FROM CashTable WHERE JournalNumber=1").Rows.Count)
            Assert.Contains("Säkerhetskopiering", answerer.Titles)
        End Using
        CType(New DeviceJobsTests, IDisposable).Dispose()
    End Sub

    <Fact>
    Public Sub ArticleForm_LabelsItsFields_HasTheTabsItsCodeSelects_AndShowsTheChosenArticlesPrice()
        Using form = OpenTill("Varorna", Articles, load:=True)
            Dim articles = CType(Member(form, "myArticlesUserControl"), ArticleUserControl)
            Dim ribbon = CType(Member(form, "UltraToolbarsManager1"), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).Ribbon
            ribbon.SelectedTab = ribbon.Tabs("ArticlesTab")
            Dim grid = CType(Member(Member(articles, "FilterGrid"), "Grid"), Infragistics.Win.UltraWinGrid.UltraGrid)
            Dim te = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("Number").Value) = "1002")
            grid.ActiveRow = te
            grid.Selected.Rows.Add(te)
            Dim price = CType(Member(articles, "SellPriceInclNumericEditor"), Control), label = CType(Member(articles, "SellPriceLabel"), Label)
            Assert.Equal(20D, CDec(CType(price, Infragistics.Win.UltraWinEditors.UltraNumericEditor).Value))
            ' The price's label stands on its left, on its line.
            Assert.Equal("Pris inkl. moms:", label.Text)
            Assert.True(label.Right <= price.Left AndAlso Math.Abs(label.Top - price.Top) < price.Height, $"{label.Bounds} {price.Bounds}")
            Dim tabs = CType(Member(articles, "UltraTabControl1"), Infragistics.Win.UltraWinTabControl.UltraTabControl)
            Assert.All({"Campain", "DiscountQuantity", "Package", "Combi", "LunchBong", "TableNote", "Identifier"}, Sub(key) Assert.True(tabs.Tabs.Exists(key), key))
            Assert.All({"ImageUltraButton", "AddCombiButton", "RemoveCombiButton", "AddByBarCodeButton"}, Sub(name) Assert.NotEmpty(CType(Member(articles, name), Control).Text))
        End Using
    End Sub

    <Fact>
    Public Sub History_AChosenReceiptIsDrawnInThePreview_WithItsAmounts()
        Using form = OpenTill("Historiken", Articles)
            For Each number In {"1001", "1002"}
                Press(form, $"GetArticleByNumber({number})")
                PayCash(form)
            Next
            ShowTodaysHistory(form)
            Dim history = Member(form, "myHistoryTabUserControl"), rows = Member(history, "HistoryFilterGrid")
            Dim first = CType(Run(rows, "DataRows"), List(Of Infragistics.Win.UltraWinGrid.UltraGridRow)).First(Function(r) CLng(r.Cells("Number").Value) = 1)
            CType(Member(rows, "Grid"), Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow = first
            Assert.Equal(1L, CLng(CType(Member(form, "PrintCashTable"), DataTable).Rows(0)("Number")))
            ' The amounts stand in the right half of the drawn receipt.
            Dim preview = CType(CType(Member(history, "HistoryReceiptPictureBox"), PictureBox).Image, Drawing.Bitmap)
            Assert.Contains(Enumerable.Range(preview.Width \ 2, preview.Width \ 2).SelectMany(Function(x) Enumerable.Range(0, preview.Height \ 2).Select(Function(y) preview.GetPixel(x, y).GetBrightness)), Function(b) b < 0.5)
        End Using
    End Sub

    <Fact>
    Public Sub CtrlF5_TypedOnTheTill_OpensTheSqlWindow()
        Using form = OpenTill("Tangenter", ""), answerer As New DialogAnswerer
            form.Show()
            ' The window has the keyboard, as a window manager gives it to the window it activates, and a control of it the focus.
            form.Focus()
            form.SelectNextControl(form, True, True, True, True)
            WaitFor(Function() False, 1)
            Dim middle = form.PointToScreen(New Drawing.Point(form.ClientSize.Width \ 2, form.ClientSize.Height \ 2))
            Process.Start("xdotool", $"mousemove {middle.X} {middle.Y} key ctrl+F5").WaitForExit()
            Assert.True(WaitFor(Function() answerer.Titles.Contains("SQL"), 5), String.Join(",", answerer.Titles))
            form.Hide()
        End Using
    End Sub

End Class
