Imports BelvoDex.Core

''' <summary>
''' Till screens that a new user reads and finishes, through MainForm's own code on a company made for the run: the
''' import guide's pages, the backup guide's restore, the history's receipt preview, the Z report's backup question and
''' the article form. Needs the SQL Server stand-in (stubs/SqlServer/start.sh) and a display (Xvfb).
''' </summary>
Public Class TillScreensTests

    ''' <summary>
    ''' The answerer presses Next on the guide's first page and picks the third action (index 2). It
    ''' then records five facts about the second page: the from-date picker is visible, the file
    ''' name box is hidden, the picker is the child the group box finds at the picker's own centre
    ''' so a click lands on it, the picker lies wholly inside the box's client area, and its label
    ''' is visible.
    ''' </summary>
    <Fact>
    Public Sub ImportGuide_SecondPageShowsTheChosenActionsFieldsInItsBox_WithDatePickersToClick()
        Dim seen As New List(Of Object)
        Using form = OpenTill("Guiden"), answerer As New DialogAnswerer(
            Sub(dialog)
                ' Any other dialog that opens during the import is closed at once, so only the
                ' guide itself is inspected.
                If TypeOf dialog IsNot ImportGuideDialog Then dialog.Close() : Return
                CType(Member(Member(dialog, "WizardTemplate1"), "btnNext"), Button).PerformClick()
                CType(Member(dialog, "ActionComboBox"), ComboBox).SelectedIndex = 2
                Dim box = CType(Member(dialog, "SieGroupBox"), GroupBox), from = CType(Member(dialog, "SieFromDateTimePicker"), DateTimePicker)
                ' The centre is in the group box's client coordinates, which the picker's Left and
                ' Top use when the box is its parent; a picker at 10,20 sized 120 by 20 gives
                ' 70,30.
                Dim center As New Drawing.Point(from.Left + from.Width \ 2, from.Top + from.Height \ 2)
                seen.AddRange({from.Visible, CType(Member(dialog, "DataSourceFileNameTextBox"), TextBox).Visible, box.GetChildAtPoint(center) Is from,
                               box.ClientRectangle.Contains(from.Bounds), CType(Member(dialog, "SieFromDateLabel"), Label).Visible})
                dialog.Close()
            End Sub)
            Tool(form, "tabFile.Import")
        End Using
        ' The comparison runs after the Using block, so if the guide never opened, seen stays
        ' empty and the test fails rather than passing silently.
        Assert.Equal({True, False, True, True, True}, seen.ToArray)
    End Sub

    <Fact>
    Public Sub ZReport_FromTheHistory_AsksForABackupWhenTheDayIsClosed()
        UseCleanCash()
        ' The Z report question is answered Yes and every other dialog OK, including the backup
        ' question whose title is checked below.
        Using form = OpenTill("Dagslut", CardArticles), answerer As New DialogAnswerer(Sub(f) f.DialogResult = If(f.Text = "Z dagrapport", DialogResult.Yes, DialogResult.OK))
            Press(form, "GetArticleByNumber(1001)")
            PayCash(form)
            ShowTodaysHistory(form)
            Tool(form, "tabFile.PrintZSlip")
            ' The day holds one sale, so exactly one CashTable row may carry journal number 1
            ' after the Z report.
            Assert.Equal(1, Query("SELECT * FROM CashTable WHERE JournalNumber=1").Rows.Count)
            Assert.Contains("Säkerhetskopiering", answerer.Titles)
        End Using
        ' A fresh DeviceJobsTests is disposed only to run its Dispose. This comes after the Using
        ' block, once the till form is already closed.
        CType(New DeviceJobsTests, IDisposable).Dispose()
    End Sub

    <Fact>
    Public Sub ArticleForm_LabelsItsFields_HasTheTabsItsCodeSelects_AndShowsTheChosenArticlesPrice()
        Using form = OpenTill("Varorna", Articles, load:=True)
            Dim articles = CType(Member(form, "myArticlesUserControl"), ArticleUserControl)
            Dim ribbon = CType(Member(form, "UltraToolbarsManager1"), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).Ribbon
            ' Selecting the articles tab on the ribbon is the user's way to the article page
            ' before a row is chosen.
            ribbon.SelectedTab = ribbon.Tabs("ArticlesTab")
            Dim grid = CType(Member(Member(articles, "FilterGrid"), "Grid"), Infragistics.Win.UltraWinGrid.UltraGrid)
            ' First throws when no row has number 1002, so a missing article fails here and not at
            ' the price check.
            Dim te = grid.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CStr(r.Cells("Number").Value) = "1002")
            ' The row is made both active and selected, as a click on it would do. The price
            ' editor must then show this article's price, 20.
            grid.ActiveRow = te
            grid.Selected.Rows.Add(te)
            Dim price = CType(Member(articles, "SellPriceInclNumericEditor"), Control), label = CType(Member(articles, "SellPriceLabel"), Label)
            Assert.Equal(20D, CDec(CType(price, Infragistics.Win.UltraWinEditors.UltraNumericEditor).Value))
            ' The price's label stands on its left, on its line.
            Assert.Equal("Pris inkl. moms:", label.Text)
            ' The label's right edge must be at or before the editor's left, and their tops must
            ' differ by less than one editor height. The message prints both bounds when this
            ' fails.
            Assert.True(label.Right <= price.Left AndAlso Math.Abs(label.Top - price.Top) < price.Height, $"{label.Bounds} {price.Bounds}")
            Dim tabs = CType(Member(articles, "UltraTabControl1"), Infragistics.Win.UltraWinTabControl.UltraTabControl)
            ' Assert.All checks every key and names the missing one, since a tab that code selects
            ' by key must exist in the tab control.
            Assert.All({"Campain", "DiscountQuantity", "Package", "Combi", "LunchBong", "TableNote", "Identifier"}, Sub(key) Assert.True(tabs.Tabs.Exists(key), key))
            ' Each named control must have some text, so none of them is drawn blank.
            Assert.All({"ImageUltraButton", "AddCombiButton", "RemoveCombiButton", "AddByBarCodeButton"}, Sub(name) Assert.NotEmpty(CType(Member(articles, name), Control).Text))
        End Using
    End Sub

    <Fact>
    Public Sub History_AChosenReceiptIsShownInThePreview_WithItsAmounts()
        Using form = OpenTill("Historiken", Articles), answerer As New DialogAnswerer
            ' Two receipts are made, each one article paid in cash, so the history holds receipt
            ' numbers 1 and 2.
            For Each number In {"1001", "1002"}
                Press(form, $"GetArticleByNumber({number})")
                PayCash(form)
            Next
            ' The form must be shown for the picture box to reach the real display that IsOnScreen
            ' reads back.
            form.Show()
            ShowTodaysHistory(form)
            Dim history = Member(form, "myHistoryTabUserControl"), rows = Member(history, "HistoryFilterGrid")
            Dim box = CType(Member(history, "HistoryReceiptPictureBox"), PictureBox)
            ' Show ran the window's Load, whose Initialize made the pages' controls once more: MainForm's history goes on top.
            CType(history, Control).BringToFront()
            For Each number In {1L, 2L}
                ' DataRows yields the filter grid's rows. First throws if the wanted number is
                ' missing, and making the row active chooses that receipt.
                CType(Member(rows, "Grid"), Infragistics.Win.UltraWinGrid.UltraGrid).ActiveRow = CType(Run(rows, "DataRows"), List(Of Infragistics.Win.UltraWinGrid.UltraGridRow)).First(Function(r) CLng(r.Cells("Number").Value) = number)
                ' Choosing the row loads that receipt into PrintCashTable, whose first row must
                ' carry the same number.
                Assert.Equal(number, CLng(CType(Member(form, "PrintCashTable"), DataTable).Rows(0)("Number")))
                ' The check is handed to WaitFor rather than made once, since painting on the
                ' display can trail the row change.
                Assert.True(WaitFor(Function() IsOnScreen(box)), $"receipt {number} is not on the screen")
            Next
            form.Hide()
        End Using
    End Sub

    ''' <summary>The screen shows the picture's receipt: the right half of its top, where the amounts stand, is dark where the
    ''' drawn receipt is, read back from the X server's screen.</summary>
    Private Shared Function IsOnScreen(box As PictureBox) As Boolean
        ' The area is the top-right quarter of the box in client coordinates; a 300 by 600 box
        ' gives x from 150, width 150, height 300. Image pixels are read at the same coordinates,
        ' one to one with the box.
        Dim image = CType(box.Image, Drawing.Bitmap), half As New Drawing.Rectangle(box.Width \ 2, 0, box.Width \ 2, box.Height \ 2)
        ' Dark means more than half opaque and below half brightness, so transparent pixels count
        ' as light.
        Dim dark = Function(c As Drawing.Color) c.A > 127 AndAlso c.GetBrightness < 0.5
        ' A null name makes Xlib open the display the DISPLAY variable names. The origin is the
        ' quarter's top-left corner on the screen.
        Dim display = XOpenDisplay(IntPtr.Zero), origin = box.PointToScreen(half.Location)
        ' The root window covers the whole screen, so this reads what is actually shown there.
        ' Planes ULong.MaxValue asks for all planes, and format 2 is ZPixmap, one pixel value per
        ' point.
        Dim shot = XGetImage(display, XDefaultRootWindow(display), origin.X, origin.Y, CUInt(half.Width), CUInt(half.Height), ULong.MaxValue, 2)
        Try
            ' Every point of the quarter is listed once, and both checks below walk that list.
            Dim points = Enumerable.Range(0, half.Width).SelectMany(Function(x) Enumerable.Range(0, half.Height).Select(Function(y) New Drawing.Point(x, y))).ToList
            ' The image must hold some dark pixel, so a blank picture cannot pass. Every screen
            ' pixel must also match the image's darkness. Only the screen value's low 24 bits are
            ' taken as RGB, with alpha forced to 255, since XGetPixel carries no alpha.
            Return points.Any(Function(p) dark(image.GetPixel(half.X + p.X, p.Y))) AndAlso
                points.All(Function(p) dark(Drawing.Color.FromArgb(255, Drawing.Color.FromArgb(CInt(XGetPixel(shot, p.X, p.Y) And &HFFFFFFUL)))) = dark(image.GetPixel(half.X + p.X, p.Y)))
        Finally
            ' The image and the display connection are freed in Finally, even when a pixel read
            ' throws.
            XDestroyImage(shot)
            XCloseDisplay(display)
        End Try
    End Function

    ''' <summary>
    ''' These are the Xlib entry points IsOnScreen uses, with every handle passed as a plain
    ''' pointer.
    ''' </summary>
    <Runtime.InteropServices.DllImport("libX11")> Private Shared Function XOpenDisplay(name As IntPtr) As IntPtr
    End Function
    <Runtime.InteropServices.DllImport("libX11")> Private Shared Function XDefaultRootWindow(display As IntPtr) As IntPtr
    End Function
    <Runtime.InteropServices.DllImport("libX11")> Private Shared Function XGetImage(display As IntPtr, drawable As IntPtr, x As Integer, y As Integer, width As UInteger, height As UInteger, planes As ULong, format As Integer) As IntPtr
    End Function
    <Runtime.InteropServices.DllImport("libX11")> Private Shared Function XGetPixel(image As IntPtr, x As Integer, y As Integer) As ULong
    End Function
    <Runtime.InteropServices.DllImport("libX11")> Private Shared Function XDestroyImage(image As IntPtr) As Integer
    End Function
    <Runtime.InteropServices.DllImport("libX11")> Private Shared Function XCloseDisplay(display As IntPtr) As Integer
    End Function

    <Fact>
    Public Sub CtrlF5_TypedOnTheTill_OpensTheSqlWindow()
        Using form = OpenTill("Tangenter", ""), answerer As New DialogAnswerer
            form.Show()
            ' The window has the keyboard, as a window manager gives it to the window it activates, and a control of it the focus.
            form.Focus()
            ' The arguments walk forward through tab stops, into nested controls, and wrap around,
            ' so some control of the form ends up with the focus.
            form.SelectNextControl(form, True, True, True, True)
            ' The condition is never true, so WaitFor only pauses, giving pending window events
            ' time to run before keys are sent.
            WaitFor(Function() False, 1)
            Dim middle = form.PointToScreen(New Drawing.Point(form.ClientSize.Width \ 2, form.ClientSize.Height \ 2))
            ' xdotool puts the pointer over the form's middle and sends Ctrl+F5 as real key events
            ' through the X server. WaitForExit makes sure they were sent before the polling
            ' starts.
            Process.Start("xdotool", $"mousemove {middle.X} {middle.Y} key ctrl+F5").WaitForExit()
            ' On failure, the message lists every dialog title seen, to show what opened instead.
            Assert.True(WaitFor(Function() answerer.Titles.Contains("SQL"), 5), String.Join(",", answerer.Titles))
            form.Hide()
        End Using
    End Sub

End Class
