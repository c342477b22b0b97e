' Saves and deletes articles edited in the form. SaveArticle first checks the combination-discount
' dates and that the article number is unique. For a new article it inserts a minimal row to get
' an ID, then reloads the row by ID, copies the editor values into it and saves. Delete removes
' the rows selected in the grid with one SQL statement each, unless an accounting integration
' license is present. ResetForm runs after a completed save, and UndoChanges shows myUndoDataRow
' again. The class-level ID holds the state: zero or below means a new article, and SaveArticle
' changes it as the save goes on.
Imports BelvoDex.Core
Imports BelvoDex.Design
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports System.Text.RegularExpressions
Imports Infragistics.Win.UltraWinTabControl
Imports System.IO

Partial Public Class ArticleUserControl
    Inherits UserControl

#Region " Functions "

    ''' <summary>
    ''' r stays True unless the save runs to its end, and the Finally block checks it. So every
    ''' early Return or Exit Sub (missing dates, number bump, missing group) leaves the form in
    ''' editing state, with no reset or grid refresh.
    ''' </summary>
    Public Sub SaveArticle()
        Dim r As Boolean = True
        Dim newRow As Boolean = False

        Try
            Globals.DebugLogg("SaveArticle")

            ' Only in the combination-discount filter view: an amount or quantity above zero needs
            ' both dates. Otherwise the Combi tab opens, the start date gets focus and nothing is
            ' written.
            If FilterGrid.FilterComboBox.SelectedItem.ToString.Contains("kombinationsrabatt") Then

                If CombiDiscountAmountUltraNumericEditor.Value > 0 Or
                    CombiQuantityUltraNumericEditor.Value > 0 Then

                    ' Kombinationsrabatt kräver Start- och Slutdatum
                    If CombiStartDateUltraDateTimeEditor.Value = Nothing Or
                        CombiEndDateUltraDateTimeEditor.Value = Nothing Then

                        UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("Combi")

                        CombiStartDateUltraDateTimeEditor.Focus()
                        Return

                    End If

                End If
            End If

            ' DoEvents processes pending UI messages before the database work starts.
            Application.DoEvents()

            ' The uniqueness check runs only for new articles (ID <= 0) that have a number typed
            ' in.
            If NumberTextBox.TextLength > 0 And ID <= 0 Then

                ' Testar om angivet varunummer redan finns
                ' Om varunummer redan finns
                ' Skapa nytt varunummer automagiskt genom + 1 tills det inte finns
                '
                Dim myRegEx As New Regex("\d")
                ' The number is split into two strings. myLetters keeps every non-digit character
                ' and myNumbers every digit, each in order. Example: "A1B2" gives letters "AB" and
                ' numbers "12".
                Dim myLetters As String = myRegEx.Replace(NumberTextBox.Text, "")

                myRegEx = New Regex("[^0-9]")
                Dim myNumbers As String = myRegEx.Replace(NumberTextBox.Text, "")

                ' A number with no digits cannot be counted up, so it skips the check and is saved
                ' even if another article already uses it.
                If myNumbers.Length > 0 Then
                    Globals.DebugLogg("SaveArticle.NumberCheck")

                    ' Apostrophes are doubled so the typed number fits inside the quoted SQL
                    ' literal.
                    Dim countTable As New SqlTable(Globals.ConnectionString, "ArticlesTable", String.Format("SELECT TOP 1 ID FROM ArticlesTable WHERE Number='{0}'", NumberTextBox.Text.Replace("'", "''")), False)

                    If countTable.Rows.Count > 0 Then
                        ' If the digits are more than a Long can hold, CLng throws and the Catch
                        ' block reports the error.
                        Dim myNum As Long = CLng(myNumbers)
                        Dim myNumberDo As New SQLData(Globals.ConnectionString)
                        Dim myNewNumber As String = ""

                        ' Tries at most ten candidates. Each step adds one and looks for any
                        ' number that starts with letters plus the candidate, so "AB13" also
                        ' counts as taken if "AB130" exists. Example: "AB12" is typed, AB13 is
                        ' used and AB14 is not, so the loop stops at 14. If all ten are taken,
                        ' myNum ends at the original plus ten.
                        For myNumberStep As Long = 1 To 10

                            myNum += 1

                            myNewNumber = myNumberDo.RunQuery(String.Format("SELECT TOP 10 Number FROM ArticlesTable WHERE Number  LIKE '{0}{1}%'", myLetters.Replace("'", "''"), myNum), True, False, 0)

                            ' A Nothing result from RunQuery counts as no match, so the candidate
                            ' is taken as free.
                            If myNewNumber Is Nothing Then
                                Exit For
                            End If

                        Next

                        MsgBox(String.Format("Varunummret {0} du angett finns redan på en annan vara!", NumberTextBox.Text) & vbNewLine &
                               String.Format("Nästa lediga nummer är {0}{1}", myLetters, myNum) & vbNewLine & vbNewLine &
                               "Den här kontrollen görs när du skapar nya varor och använder varunummer. Nummret kontrolleras och räknas upp högst 10 gånger för varje gång du trycker på knappen Spara.",
                               vbInformation + vbOKOnly,
                               "Kontroll av varunummer")

                        ' The suggested number is written back and the save stops. The user
                        ' presses Save again, which runs the check again on the new value. The
                        ' letters are joined in front of the digits, so "A1B2" becomes "AB13".
                        NumberTextBox.Text = String.Format("{0}{1}", myLetters, myNum)
                        Application.DoEvents()

                        Exit Sub

                    End If
                End If
            End If


            Globals.DebugLogg("SaveArticle.New.Schema")
            Dim myTable As SqlTable = Nothing

            ' A new article gets a bare row (Active true, StockProduct false, creator and time
            ' stamp). Saving it gives myTable.ID, so the rest of the method treats the article as
            ' an existing one.
            If ID <= 0 Then
                myTable = New SqlTable(Globals.ConnectionString, "ArticlesTable", True, "*", "", "", True)
                newRow = True

                Dim myDataRow As DataRow = myTable.NewRow
                myDataRow("Active") = True
                myDataRow("StockProduct") = False
                myDataRow("CreatedBy") = Environment.MachineName & "\" & Environment.UserName
                myDataRow("CreatedDateTime") = DateTime.Now

                myTable.Rows.Add(myDataRow)

                myTable.Save(True)
                ID = myTable.ID

            End If

            Globals.DebugLogg("SaveArticle.Get")
            ' The row is reloaded by ID into a new table. If no row comes back, nothing is written
            ' and r stays True.
            myTable = New SqlTable(Globals.ConnectionString, "ArticlesTable", True, "*", String.Format("ID={0}", ID), "", False)

            If myTable.Rows.Count > 0 Then

                Globals.DebugLogg("SaveArticle.SaveInfo")

                Dim myDataRow As DataRow = myTable.Rows(0)

                myDataRow("Description") = DescriptionTextBox.Text
                myDataRow("Number") = NumberTextBox.Text.ToString.Trim()

                myDataRow("BarCode") = BarCodeTextEditor.Text

                Globals.DebugLogg("SaveArticle.Group")

                ' With no group chosen, the user may open the group list, but the save stops
                ' either way.
                If GroupUltraComboEditor.Value Is Nothing Then
                    If MsgBox("Varugrupp saknas och måste väljas för att intäktskonto och mervärdesskatt skall kunna hanteras." & vbNewLine &
                              vbNewLine &
                              "Vill du välja varugrupp nu?",
                              vbInformation + vbYesNo, "Spara") = MsgBoxResult.Yes Then

                        ShowArticleGroups()

                    End If
                    myDataRow("ArticleGroupID") = 1
                    ' A new article's bare row, inserted above for its ID, goes with the refused save.
                    If newRow Then
                        myDataRow.Delete()
                        myTable.Save(False)
                        ' ID goes back to 0, so the next Save treats the article as new and
                        ' inserts a fresh row.
                        ID = 0
                    End If
                    Exit Sub
                Else

                    ' A group value that is not numeric falls back to group 1.
                    If IsNumeric(GroupUltraComboEditor.Value) Then
                        myDataRow("ArticleGroupID") = GroupUltraComboEditor.Value
                    Else
                        myDataRow("ArticleGroupID") = 1
                    End If
                End If

                Globals.DebugLogg("SaveArticle.Unit")

                ' UnitCode stores the combo's text, not its value.
                myDataRow("UnitCode") = UnitUltraComboEditor.Text


                ' If the unit text is not among the Description values of the shared
                ' Globals.UnitTable, a new unit row is added and saved there, so the unit list has
                ' it from then on.
                If UnitUltraComboEditor.Value IsNot Nothing Then
                    Dim myRows() As DataRow = Globals.UnitTable.Select(String.Format("Description='{0}'", UnitUltraComboEditor.Text.Replace("'", "''")))

                    If myRows.Length = 0 And UnitUltraComboEditor.Text.Length > 0 Then

                        Dim myNewRow As DataRow = Globals.UnitTable.NewRow

                        myNewRow("Description") = UnitUltraComboEditor.Text
                        myNewRow("CreatedBy") = Environment.MachineName & "\" & Environment.UserName
                        myNewRow("CreatedDateTime") = DateTime.Now

                        Globals.UnitTable.Rows.Add(myNewRow)

                        Globals.UnitTable.Save(True)

                    End If

                End If

                ' InStock is only written when the stock editor is editable. A read-only field
                ' leaves the stored quantity as it was.
                If Not StockQuantityUltraNumericEditor.ReadOnly Then
                    myDataRow("InStock") = IIf(StockQuantityUltraNumericEditor.Value Is Nothing, 0, StockQuantityUltraNumericEditor.Value)
                End If

                myDataRow("PlaceInStock") = PlaceInStockUltraTextEditor.Text

                myDataRow("PurchasePrice") = IIf(PurchasePriceNumericEditor.Value Is Nothing, 0, PurchasePriceNumericEditor.Value)

                ' SellPrice is the price including VAT minus that price times
                ' myVatSubstractProcent. Example: 125 with a factor of 0.2 gives 125 − 25 = 100.
                ' SellPriceInclVat stores the entered price as it is.
                myDataRow("SellPrice") = IIf(SellPriceInclNumericEditor.Value Is Nothing, 0, SellPriceInclNumericEditor.Value - (SellPriceInclNumericEditor.Value * myVatSubstractProcent))
                myDataRow("SellPriceInclVat") = IIf(SellPriceInclNumericEditor.Value Is Nothing, 0, SellPriceInclNumericEditor.Value)


                myDataRow("Tags") = TagsUltraTextEditor.Text

                myDataRow("ModifiedBy") = Environment.MachineName & "\" & Environment.UserName
                myDataRow("ModifiedDateTime") = DateTime.Now

                ' Campaign and combination fields are written only when their editor has a value.
                ' An empty editor leaves the stored value as it was and does not clear it.
                If CampaignStartDateUltraDateTimeEditor.Value IsNot Nothing Then myDataRow("CampaignStartDate") = CampaignStartDateUltraDateTimeEditor.Value
                If CampaignEndDateUltraDateTimeEditor.Value IsNot Nothing Then myDataRow("CampaignEndDate") = CampaignEndDateUltraDateTimeEditor.Value
                If CampaignPriceUltraNumericEditor.Value IsNot Nothing Then myDataRow("CampaignPrice") = CampaignPriceUltraNumericEditor.Value

                If CombiStartDateUltraDateTimeEditor.Value IsNot Nothing Then myDataRow("CombiStartDate") = CombiStartDateUltraDateTimeEditor.Value
                If CombiEndDateUltraDateTimeEditor.Value IsNot Nothing Then myDataRow("CombiEndDate") = CombiEndDateUltraDateTimeEditor.Value
                If CombiQuantityUltraNumericEditor.Value IsNot Nothing Then myDataRow("CombiQuantity") = CombiQuantityUltraNumericEditor.Value
                If CombiDiscountAmountUltraNumericEditor.Value IsNot Nothing Then myDataRow("CombiDiscountAmount") = CombiDiscountAmountUltraNumericEditor.Value

                myDataRow("Advertisement") = AdvertisementUltraTextEditor.Text

                ' If the Active checkbox is hidden, the article is saved as active.
                myDataRow("Active") = IIf(ActiveUltraCheckEditor.Visible, ActiveUltraCheckEditor.Checked, True)

                ' Any exception while setting these optional fields is swallowed, so the rest of
                ' the save goes on.
                Try
                    myDataRow("BongHot") = BongHotUltraCheckEditor.Checked
                Catch ex As Exception

                End Try

                Try
                    ' HotValue is 1, 2 or 3 depending on the checked radio button. With none
                    ' checked, the stored value stays as it was.
                    If HotValueOvenRadioButton.Checked Then
                        myDataRow("HotValue") = 1
                    ElseIf HotValueStoveRadioButton.Checked Then
                        myDataRow("HotValue") = 2
                    ElseIf HotValueFrierRadioButton.Checked Then
                        myDataRow("HotValue") = 3
                    End If
                Catch ex As Exception

                End Try

                Try
                    myDataRow("NeverDiscountThisArticle") = NeverDiscountThisArticleUltraCheckEditor.Checked
                Catch ex As Exception

                End Try

                Try
                    myDataRow("ExtraInfo") = IIf(wwNotShowInSalesInfoUltraCheckEditor.Checked, "16", "0")
                Catch ex As Exception

                End Try

                Try
                    myDataRow("WeightThisArticle") = WeightArticleUltraCheckEditor.Checked
                Catch ex As Exception

                End Try

                ' With the PINCHOS app licensed, an empty ImageModifiedDateTime gets a fixed
                ' value. A failure here only breaks into an attached debugger.
                If Globals.LicenseInfo.IsAppPresent("PINCHOS") Then

                    Try
                        If myDataRow("ImageModifiedDateTime") Is DBNull.Value Then
                            myDataRow("ImageModifiedDateTime") = "2016-02-13"
                        End If

                    Catch ex As Exception

                        If Debugger.IsAttached Then
                            Debugger.Break()
                        End If
                    End Try


                End If

                myDataRow("CampaignDiscount") = CampaignDiscountUltraCheckEditor.Checked
                If CampaignDiscountAmountUltraNumericEditor.Value IsNot Nothing Then myDataRow("CampaignDiscountAmount") = CampaignDiscountAmountUltraNumericEditor.Value
                If CampaignDiscountPercentUltraNumericEditor.Value IsNot Nothing Then myDataRow("CampaignDiscountProcent") = CampaignDiscountPercentUltraNumericEditor.Value

                ' A non-empty myImageFileName means an image change is waiting. The marker
                ' "nothing" clears Photo, and a path to an existing file loads its bytes. This
                ' goes through its own table of id and photo and is saved before the main row. If
                ' the file is missing, Photo stays as it was, but that table is still saved.
                If myImageFileName.Length > 0 Then
                    Globals.DebugLogg("SaveArticle.Image")

                    Dim myImageDataTable As SqlTable = New SqlTable(Globals.ConnectionString, "ArticlesTable", True, "id, photo", String.Format("ID={0}", ID), "", False)

                    If myImageDataTable.Rows.Count > 0 Then

                        If myImageFileName = "nothing" Then
                            myImageDataTable.Rows(0).Item("Photo") = DBNull.Value
                        Else
                            If File.Exists(myImageFileName) Then

                                Dim mystream As New FileStream(myImageFileName, FileMode.OpenOrCreate, FileAccess.Read)
                                ' The buffer has the file's length, converted with CInt, so a file
                                ' over Integer range throws here.
                                Dim mybytes(CInt(mystream.Length) - 1) As Byte

                                mystream.Read(mybytes, 0, mystream.Length)
                                mystream.Close()

                                myImageDataTable.Rows(0).Item("Photo") = mybytes
                                mystream = Nothing
                            End If
                        End If

                        myImageDataTable.Save(False)

                    End If

                    ' The name is cleared so the next save does not apply the same image again.
                    myImageFileName = ""

                End If

                If DiscountQuantityUltraNumericEditor.Value IsNot Nothing Then myDataRow("DiscountQuantity") = DiscountQuantityUltraNumericEditor.Value
                If DiscountPriceUltraNumericEditor.Value IsNot Nothing Then myDataRow("DiscountPrice") = DiscountPriceUltraNumericEditor.Value

                myDataRow("PackageArticleNumber2") = PackageArticleNumberUltraTextEditor.Text

                myDataRow("PrintLunchBong") = LunchBongUltraCheckEditor.Checked

                MessageLabel.Text = "" ' Dölj meddelande

                ' Saves the reloaded row with all the values copied from the editors.
                myTable.Save(True)


                ' Stores the package number that was just saved in myOldPackageArticleNumber.
                myOldPackageArticleNumber = PackageArticleNumberUltraTextEditor.Text

                If Globals.LicenseInfo.IsAppPresent("VISMAADMIN") = True Then
                    ' With the VISMAADMIN license present, VismaUpdateArticle runs after the local
                    ' save has finished.
                    VismaUpdateArticle()

                End If

                ' The combination discount counts as complete here: amount not zero, quantity
                ' above zero, both dates set. If the filter is not on the combination view, it
                ' switches to index 1 so the article is listed there. ID is kept across the switch
                ' so the refresh in Finally still finds the saved article.
                If CombiDiscountAmountUltraNumericEditor.Value <> 0 And
                    CombiQuantityUltraNumericEditor.Value > 0 And
                    Not CombiStartDateUltraDateTimeEditor.Value = Nothing And
                    Not CombiEndDateUltraDateTimeEditor.Value = Nothing Then

                    If Not FilterGrid.FilterComboBox.SelectedItem.ToString.Contains("kombinationsrabatt") Then

                        Dim myId As Long = ID

                        FilterGrid.FilterComboBox.SelectedIndex = 1

                        ID = myId

                    End If

                End If

                ' Reloads the global articles table so other parts of the program see the saved
                ' values.
                Globals.GetArticlesTable()

                ' Marks the save as complete. Finally then resets the form, enables the list again
                ' and refreshes the grid.
                r = False

            End If


        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        Finally
            If Not r Then
                ResetForm()
                RaiseEvent ArticlesEnable(True)

                ' A new article, with the registry value FilterTimer.Article at 0, makes the grid
                ' filter on the new ID. In every other case the grid refreshes and finds the row
                ' by ID.
                If newRow And Tools.GetRegistryValue("FilterTimer.Article", True, "Settings", "BelvoDex") = 0 Then
                    FilterGrid.RunFilter(String.Format("ID={0}", ID), True, False)
                Else
                    FilterGrid.RefreshGrid("ID", ID, True, False)
                End If

            End If
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every selected grid row by its ID cell once the user confirms. With an integration
    ''' license present, it only shows a message telling the user to delete the article in the other
    ''' system.
    ''' </summary>
    Public Sub [Delete]()

        Try

            Dim myLine As String = ""

            If Globals.LicenseInfo.IsAppPresent("VISMAADMIN") = True Then
                MsgBox("Artikeln måste du ta bort i Visma Administration och göra en fullständig synkronisering med BelvoDex Sync Center." & vbNewLine & vbNewLine & "Tryck på Uppdatera i Verktygsfältet när du har synroniserat så att den tas bort ur den här listan.", vbInformation + vbOKOnly, "Ta bort")
                Exit Sub
            ElseIf Globals.LicenseInfo.IsAppPresent("FORTNOX") = True Then
                MsgBox("Artikeln måste du ta bort i Fortnox och göra en fullständig synkronisering med BelvoDex Sync Center." & vbNewLine & vbNewLine & "Tryck på Uppdatera i Verktygsfältet när du har synroniserat så att den tas bort ur den här listan.", vbInformation + vbOKOnly, "Ta bort")
                Exit Sub
            End If

            ' myLine is empty. The question gives a count only when more than one row is selected.
            If MsgBox("Vill du ta bort " & IIf(FilterGrid.Grid.Selected.Rows.Count > 1,
                                               "de " & FilterGrid.Grid.Selected.Rows.Count & " markerade varorna",
                                               "markerad vara") & "?" & myLine,
                                               vbQuestion + vbYesNo,
                                               "Ta bort") = MsgBoxResult.Yes Then

                Dim myDo As New SQLData(Globals.ConnectionString)

                Dim myEnumerator As RowEnumerator
                myEnumerator = FilterGrid.Grid.Selected.Rows.GetEnumerator

                Dim myRow As UltraGridRow

                ' Each selected row gets its own DELETE. If one fails, the loop stops in Catch,
                ' and the statements already run have taken effect.
                Do While (myEnumerator.MoveNext())
                    myRow = myEnumerator.Current
                    myDo.RunQuery("DELETE FROM ArticlesTable WHERE ID=" & myRow.Cells("ID").Value.ToString, False, True, 0)
                Loop

                ' After deleting, the form is blanked, enabled again and the grid is refreshed.
                BlankForm()
                Me.Enabled = True

                RefreshGrid()
            End If

        Catch ex As Exception
            Globals.ErrorHandler(ex, "Articles.Delete")
        End Try

    End Sub

    ''' <summary>
    ''' Sets UseOsThemes back to True on every editor. SaveArticle calls it after a completed save.
    ''' The optional checkboxes sit in their own Try blocks so one failure does not skip the rest,
    ''' and CombiFilterGrid is enabled again at the end.
    ''' </summary>
    Public Sub ResetForm()
        Try


            NumberTextBox.UseOsThemes = DefaultableBoolean.True
            BarCodeTextEditor.UseOsThemes = DefaultableBoolean.True
            GroupUltraComboEditor.UseOsThemes = DefaultableBoolean.True
            UnitUltraComboEditor.UseOsThemes = DefaultableBoolean.True


            DescriptionTextBox.UseOsThemes = DefaultableBoolean.True
            StockQuantityUltraNumericEditor.UseOsThemes = DefaultableBoolean.True
            PlaceInStockUltraTextEditor.UseOsThemes = DefaultableBoolean.True
            PurchasePriceNumericEditor.UseOsThemes = DefaultableBoolean.True
            SellPriceInclNumericEditor.UseOsThemes = DefaultableBoolean.True
            TagsUltraTextEditor.UseOsThemes = DefaultableBoolean.True
            CampaignStartDateUltraDateTimeEditor.UseOsThemes = DefaultableBoolean.True
            CampaignEndDateUltraDateTimeEditor.UseOsThemes = DefaultableBoolean.True
            CampaignPriceUltraNumericEditor.UseOsThemes = DefaultableBoolean.True
            AdvertisementUltraTextEditor.UseOsThemes = DefaultableBoolean.True
            ActiveUltraCheckEditor.UseOsThemes = DefaultableBoolean.True

            DiscountQuantityUltraNumericEditor.UseOsThemes = DefaultableBoolean.True
            DiscountPriceUltraNumericEditor.UseOsThemes = DefaultableBoolean.True

            PackageArticleNumberUltraTextEditor.UseOsThemes = DefaultableBoolean.True

            CombiStartDateUltraDateTimeEditor.UseOsThemes = DefaultableBoolean.True
            CombiEndDateUltraDateTimeEditor.UseOsThemes = DefaultableBoolean.True
            CombiQuantityUltraNumericEditor.UseOsThemes = DefaultableBoolean.True
            CombiDiscountAmountUltraNumericEditor.UseOsThemes = DefaultableBoolean.True

            CampaignDiscountUltraCheckEditor.UseOsThemes = DefaultableBoolean.True
            CampaignDiscountAmountUltraNumericEditor.UseOsThemes = DefaultableBoolean.True
            CampaignDiscountPercentUltraNumericEditor.UseOsThemes = DefaultableBoolean.True

            Try
                BongHotUltraCheckEditor.UseOsThemes = DefaultableBoolean.True
            Catch ex As Exception

            End Try

            Try
                NeverDiscountThisArticleUltraCheckEditor.UseOsThemes = DefaultableBoolean.True
            Catch ex As Exception

            End Try

            Try
                LunchBongUltraCheckEditor.UseOsThemes = DefaultableBoolean.True
            Catch ex As Exception

            End Try
            CombiFilterGrid.Enable = True

        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try

    End Sub
    ''' <summary>
    ''' Enables the article list again and turns off the save button through events. Then it shows
    ''' myUndoDataRow in the editors; nothing is written to the database.
    ''' </summary>
    Public Sub UndoChanges()
        Try

            RaiseEvent ArticlesEnable(True)
            RaiseEvent SetSaveButton(False)

            ShowData(myUndoDataRow)

        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try

    End Sub

#End Region

End Class
