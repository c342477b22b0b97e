' The article register's record handling that its other parts call: ShowData fills the fields from an
' article row, ReadOnlyControls locks or opens them, Add starts a new article.
Partial Class ArticleUserControl

    ''' <summary>
    ''' Shows one article: every field the save (SaveArticle) writes is filled from the row, the row is
    ''' kept for UndoChanges and its ID becomes the current article.
    ''' </summary>
    Public Sub ShowData(ByVal row As DataRow)
        If row Is Nothing Then Exit Sub
        Try
            myIsInProgress = True
            myUndoDataRow = row
            ID = CInt(row("ID"))
            NameHeadingLabel.Text = Value(row, "Description", "")
            NumberTextBox.Text = Value(row, "Number", "")
            DescriptionTextBox.Text = Value(row, "Description", "")
            BarCodeTextEditor.Text = Value(row, "BarCode", "")
            GroupUltraComboEditor.Value = Value(row, "ArticleGroupID", 0)
            UnitUltraComboEditor.Text = Value(row, "UnitCode", "")
            StockQuantityUltraNumericEditor.Value = Value(row, "InStock", 0D)
            PlaceInStockUltraTextEditor.Text = Value(row, "PlaceInStock", "")
            PurchasePriceNumericEditor.Value = Value(row, "PurchasePrice", 0D)
            SellPriceInclNumericEditor.Value = Value(row, "SellPriceInclVat", 0D)
            TagsUltraTextEditor.Text = Value(row, "Tags", "")
            CampaignStartDateUltraDateTimeEditor.Value = Value(row, "CampaignStartDate", Nothing)
            CampaignEndDateUltraDateTimeEditor.Value = Value(row, "CampaignEndDate", Nothing)
            CampaignPriceUltraNumericEditor.Value = Value(row, "CampaignPrice", 0D)
            CombiStartDateUltraDateTimeEditor.Value = Value(row, "CombiStartDate", Nothing)
            CombiEndDateUltraDateTimeEditor.Value = Value(row, "CombiEndDate", Nothing)
            CombiQuantityUltraNumericEditor.Value = Value(row, "CombiQuantity", 0D)
            CombiDiscountAmountUltraNumericEditor.Value = Value(row, "CombiDiscountAmount", 0D)
            ' The combination's linked articles; their grid's selection sets the link buttons.
            If CombiFilterGrid.Table IsNot Nothing Then CombiFilterGrid.RunFilter($"ArticlesCombiID={ID}", True, False)
            AdvertisementUltraTextEditor.Text = Value(row, "Advertisement", "")
            ActiveUltraCheckEditor.Checked = Value(row, "Active", True)
            BongHotUltraCheckEditor.Checked = Value(row, "BongHot", False)
            NeverDiscountThisArticleUltraCheckEditor.Checked = Value(row, "NeverDiscountThisArticle", False)
            WeightArticleUltraCheckEditor.Checked = Value(row, "WeightThisArticle", False)
            CampaignDiscountUltraCheckEditor.Checked = Value(row, "CampaignDiscount", False)
            CampaignDiscountAmountUltraNumericEditor.Value = Value(row, "CampaignDiscountAmount", 0D)
            CampaignDiscountPercentUltraNumericEditor.Value = Value(row, "CampaignDiscountProcent", 0D)
            DiscountQuantityUltraNumericEditor.Value = Value(row, "DiscountQuantity", 0D)
            DiscountPriceUltraNumericEditor.Value = Value(row, "DiscountPrice", 0D)
            PackageArticleNumberUltraTextEditor.Text = Value(row, "PackageArticleNumber2", "")
            LunchBongUltraCheckEditor.Checked = Value(row, "PrintLunchBong", False)
            CreatedDateLabel.Text = Value(row, "CreatedDateTime", "").ToString
            ModifiedDateLabel.Text = Value(row, "ModifiedDateTime", "").ToString
            MessageLabel.Text = ""
        Catch ex As Exception
            Globals.ErrorHandler(ex, "ArticleUserControl.ShowData")
        Finally
            myIsInProgress = False
        End Try
    End Sub

    ''' <summary>The row's value, or defaultValue where the row has no such column or holds DBNull.</summary>
    Private Shared Function Value(ByVal row As DataRow, ByVal column As String, ByVal defaultValue As Object) As Object
        If Not row.Table.Columns.Contains(column) OrElse row.IsNull(column) Then Return defaultValue
        Return row(column)
    End Function

    ''' <summary>Locks (True) or opens (False) the article's fields for editing; the list stays usable.</summary>
    Public Sub ReadOnlyControls(ByVal locked As Boolean)
        For Each control As Control In New Control() {NumberTextBox, DescriptionTextBox, BarCodeTextEditor, GroupUltraComboEditor, UnitUltraComboEditor,
                                                      SellPriceInclNumericEditor, PurchasePriceNumericEditor, StockQuantityUltraNumericEditor,
                                                      PlaceInStockUltraTextEditor, TagsUltraTextEditor, UltraTabControl1}
            control.Enabled = Not locked
        Next
    End Sub

    ''' <summary>
    ''' Starts a new article with the given barcode: the form is emptied, no article is current (ID 0,
    ''' so the save inserts one) and the user goes on with the number.
    ''' </summary>
    Public Sub Add(ByVal barCode As String)
        Try
            BlankForm()
            ID = 0
            ReadOnlyControls(False)
            BarCodeTextEditor.Text = barCode
            RaiseEvent ArticlesEnable(False)
            NumberTextBox.Focus()
        Catch ex As Exception
            Globals.ErrorHandler(ex, "ArticleUserControl.Add")
        End Try
    End Sub

End Class
