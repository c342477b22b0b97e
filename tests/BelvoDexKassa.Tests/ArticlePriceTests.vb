''' <summary>
''' A price typed into the article register's box as a user types it: a real click (xdotool) into the shown window's
''' box, then the keys. Needs the SQL Server stand-in and a display (Xvfb) with a window manager.
''' </summary>
Public Class ArticlePriceTests

    <Fact>
    Public Sub ArticlePrice_TypedAfterAClickIntoItsBox_IsStoredAsTyped()
        Using form = OpenTill("HA Pris"), answerer As New DialogAnswerer
            Dim ribbon = CType(Member(form, "UltraToolbarsManager1"), Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).Ribbon
            form.Show()
            ' Show runs the window's Load, whose Initialize makes the register anew behind the one made before it.
            Dim articles = CType(Member(form, "myArticlesUserControl"), ArticleUserControl)
            articles.BringToFront()
            ribbon.SelectedTab = ribbon.Tabs("ArticlesTab")
            Tool(form, "tabArticle.New")
            CType(Member(articles, "NumberTextBox"), Control).Text = "2001"
            CType(Member(articles, "DescriptionTextBox"), Control).Text = "Te"
            CType(Member(articles, "GroupUltraComboEditor"), Infragistics.Win.UltraWinEditors.UltraComboEditor).Value = 1
            Dim price = CType(Member(articles, "SellPriceInclNumericEditor"), Control)
            form.Focus()
            WaitFor(Function() False, 1)
            For Each typed In {"25", "32,50"}
                Dim middle = price.PointToScreen(New Drawing.Point(price.Width \ 2, price.Height \ 2))
                Process.Start("xdotool", $"mousemove {middle.X} {middle.Y} click 1 sleep 0.3 type {typed}").WaitForExit()
                Assert.True(WaitFor(Function() price.Text.Contains(typed), 5), price.Text)
                Tool(form, "tabArticle.Save")
                Assert.Equal(CDec(typed), CDec(Query("SELECT SellPriceInclVat FROM ArticlesTable WHERE Number='2001'").Rows(0)(0)))
            Next
            form.Hide()
        End Using
    End Sub

End Class
