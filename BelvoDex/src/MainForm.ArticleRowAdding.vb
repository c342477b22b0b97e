' Adds an article to the open receipt grid, either by raising the quantity of a matching row or by
' inserting a new one, and then pushes the result to the attached displays and devices.
' AddDataRowToGrid decides between merging and inserting through a flag. The flag starts from the
' increase-quantity checkbox and is then adjusted by licensed features (WWATCH2, TABLENOTE,
' PACKAGEARTICLE, DISCOUNTQUANTITY), and IncreaseDiscountQuantity supplies the verdict for
' quantity-discount articles. Rows are created through AddRow and priced through CalcRow, and
' receipt totals are refreshed with SumTotalsAndRecalcPayedAmount after each change. Shared form
' state such as myRowID, the card-payment fields and StathmosWeightRowID is updated along the way,
' and the grid stays inside BeginUpdate until the Finally block ends it.
Imports BBS.BAXI
Imports System.Security.AccessControl
Imports System.Threading
Imports System.IO

Imports System.Net.Sockets
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc

Imports Infragistics.Win.UltraWinEditors

Imports BelvoDex.Plugins
Imports System.Runtime.InteropServices

Imports System.Web.Script.Serialization
Imports BelvoDex.Framework.Bambora
Imports BelvoDex.Core

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts one article on the receipt. quantity and discount apply only to an inserted row, and a
    ''' merge adds quantity to the existing row. When price is passed, it overrides the article's
    ''' sell price. increase=False forbids merging. An empty unit falls back to the article's
    ''' UnitCode.
    ''' </summary>
    Private Sub AddDataRowToGrid(ByRef ArticleDataRow As DataRow, Optional ByVal quantity As Decimal = 1, Optional ByVal price As Object = Nothing, Optional ByVal increase As Boolean = True, Optional ByVal discount As Decimal = 0, Optional ByVal unit As String = "")

        BelvoDex.Core.Tools.WriteConsole("")

        Try

            ' While the card terminal is in use, no article can be added. Because this Return is
            ' inside the Try, the Finally block still runs.
            If myUseCardTerminal Then
                Return
            End If

            ' Grid painting is suspended until EndUpdate in Finally, so a path that returns early
            ' or throws cannot leave the grid frozen.
            ReceiptControl.UltraGrid1.BeginUpdate()

            If price IsNot Nothing Then
                Globals.DebugLogg(String.Format("AddDataRowToGrid: {0} {1} x {2}kr - {3}", ArticleDataRow("Number").ToString, quantity, price, ArticleDataRow("Description").ToString))
            Else
                Globals.DebugLogg(String.Format("AddDataRowToGrid: {0} {1} x {2}", ArticleDataRow("Number").ToString, quantity, ArticleDataRow("Description").ToString))
            End If

            ' The logout timer is switched off for the sale in progress, and nothing in this file
            ' switches it back on.
            myLogoutTimer.Enabled = False

            ' An amount already paid by card no longer matches the receipt once another article is
            ' added. The card payment row is therefore removed and the card buttons are reset, so
            ' the payment must be made again against the new total.
            If myPayedCardAmount > 0 Then
                RemovePaymentRow(Globals.PayType.Card)
                myUseCardTerminal = False
                EnableButtonsForCreditcardPayment(True, False)
            End If

            Dim myRow As DataRow

            ' GetCashRow is given the article ID and the ArticleID column. The row it returns, or
            ' Nothing, is the merge candidate used by every later branch.
            myRow = GetCashRow(ArticleDataRow("ID"), "ArticleID")

            ' With the WWATCH2 app licensed, the checkbox itself is cleared, not just the local
            ' flag. It therefore stays off for later adds as well.
            If Globals.LicenseInfo.IsAppPresent("WWATCH2") And IncreaseQuantityCheckBox.Checked = True Then
                IncreaseQuantityCheckBox.Checked = False
            End If
            ' myCheck is the merge flag. True means the quantity is added to myRow, and False
            ' means a new row is inserted.
            Dim myCheck As Boolean = IncreaseQuantityCheckBox.Checked

            If myRow IsNot Nothing Then
                ' A row marked Deleted is never merged into.
                If myRow("State") = Globals.RowState.Deleted Then
                    'Se bara om raden finns men är raderad först ahr man alla värden
                    myCheck = False
                End If
            End If

            ' With TABLENOTE, the merge target becomes the first row for this article whose
            ' BongStatus is 1. The checkbox state then applies again, even if the row found by
            ' GetCashRow was deleted. If no such row exists, merging is turned off.
            If Globals.LicenseInfo.IsAppPresent("TABLENOTE") = True And myRow IsNot Nothing Then
                Dim myFoundRows() As DataRow
                myFoundRows = RowsTable.Select(String.Format("ArticleID={0} AND BongStatus=1", ArticleDataRow("ID")))

                If myFoundRows.Length > 0 Then
                    myRow = myFoundRows(0)

                    myCheck = IncreaseQuantityCheckBox.Checked
                Else
                    myCheck = False
                End If
            End If

            ' An explicit increase=False overrides every earlier decision.
            If Not increase Then
                myCheck = False
            End If

            If Globals.LicenseInfo.IsAppPresent("PACKAGEARTICLE") = True Then
                ' PackageArticleNumber2 holds component article numbers separated by semicolons. A
                ' package article is expanded into component rows, and the method returns without
                ' reaching the normal insert path or the display updates.
                If ArticleDataRow("PackageArticleNumber2") IsNot DBNull.Value Then
                    If ArticleDataRow("PackageArticleNumber2").ToString.Length > 0 Then

                        Dim myNumbers() As String = ArticleDataRow("PackageArticleNumber2").ToString.Split(";")
                        Dim myExistingCashRow As DataRow = GetCashRow(ArticleDataRow("Number"), "Number")

                        ' First time on this receipt: a header row with zero prices is added under
                        ' the package's number and description, followed by one discounted row for
                        ' each component.
                        If myExistingCashRow Is Nothing Then
                            'Hämta första posten
                            AddRow(-1, ArticleDataRow("Number"), ArticleDataRow("Description"), 0, 0, 0, 0, -1, "", False, 0, 0, 8, 0, False, Nothing, False, CBool(ArticleDataRow("PrintLunchBong")), 0, "")
                            Dim myTotalPrice As Decimal = 0
                            For i As Integer = 0 To myNumbers.Count - 1
                                Dim myAdditionalArticleNumber As String = myNumbers(i).Trim

                                Dim myFoundArticleRows() As DataRow
                                ' Single quotes are doubled because that is how DataTable.Select
                                ' filter syntax escapes a quote inside a string literal.
                                myFoundArticleRows = Globals.ArticlesTable.Select(String.Format("Number='{0}'", myAdditionalArticleNumber.Replace("'", "''")))

                                If myFoundArticleRows.Length > 0 Then
                                    myTotalPrice += myFoundArticleRows(0)("SellPriceInclVat")

                                End If
                            Next
                            ' myDiff is the amount by which the components' list prices exceed the
                            ' package price. Component numbers that are not found in ArticlesTable
                            ' add nothing to the total and are skipped again in the next loop.
                            Dim myDiff As Decimal = myTotalPrice - ArticleDataRow("SellPriceInclVat")


                            'Hämta ytterligare poster
                            For i As Integer = 0 To myNumbers.Count - 1
                                Dim myAdditionalArticleNumber As String = myNumbers(i).Trim

                                Dim myFoundArticleRows() As DataRow
                                myFoundArticleRows = Globals.ArticlesTable.Select(String.Format("Number='{0}'", myAdditionalArticleNumber.Replace("'", "''")))

                                If myFoundArticleRows.Length > 0 Then
                                    Dim myPercents As Decimal = (myFoundArticleRows(0)("SellPriceInclVat") / myTotalPrice)

                                    ' Every found component gets the same percent,
                                    ' myDiff/myTotalPrice*100. For example, components priced 60
                                    ' and 40 in a package sold for 90 give myDiff 10: 60 gets
                                    ' (10*0.6/60)*100 = 10 and 40 gets (10*0.4/40)*100 = 10, so
                                    ' the rows sum to 54+36 = 90.
                                    Dim myDiscountsInclVat As Decimal = ((myDiff * myPercents) / myFoundArticleRows(0)("SellPriceInclVat")) * 100

                                    Dim tmpNewRow As DataRow = AddRow(myFoundArticleRows(0)("ID"), myFoundArticleRows(0)("Number"), myFoundArticleRows(0)("Description"), myFoundArticleRows(0)("SellPriceInclVat"), 0, 1, myDiscountsInclVat, myFoundArticleRows(0)("ArticleGroupID"), "", False, 0, 0, 8, 0, False, Nothing, False, CBool(myFoundArticleRows(0)("PrintLunchBong")), 0, "")


                                End If
                            Next


                            ' myRow is the row found earlier by ArticleID. Only when it exists are
                            ' myRowID and the totals updated on this path.
                            If myRow IsNot Nothing Then
                                myRowID = myRow("RowID")
                                SumTotalsAndRecalcPayedAmount(True)
                            End If

                            Return
                        Else
                            ' Package already on the receipt: each component's existing row gains
                            ' exactly one unit, whatever the quantity argument. The header row
                            ' found by the package number is left unchanged.
                            For i As Integer = 0 To myNumbers.Count - 1
                                Dim myAdditionalArticleNumber As String = myNumbers(i).Trim

                                myExistingCashRow = GetCashRow(myAdditionalArticleNumber, "Number")
                                If myExistingCashRow IsNot Nothing Then
                                    CalcRow(myExistingCashRow, myExistingCashRow("Quantity") + 1, Nothing, Nothing)
                                End If
                            Next

                            SumTotalsAndRecalcPayedAmount(True)
                            Return
                        End If
                    End If
                End If
            End If

            Dim doInsertRow As Boolean = True

            ' For quantity-discount articles, the helper receives the quantity the row would have
            ' after the add. A True result on an existing row means that the helper has already
            ' set the row's price and quantity, so no insert is done.
            If Globals.LicenseInfo.IsAppPresent("DISCOUNTQUANTITY") = True Then
                If myRow IsNot Nothing Then
                    myCheck = Me.IncreaseDiscountQuantity(ArticleDataRow, myRow, myRow("Quantity") + quantity)

                    If myCheck Then

                        doInsertRow = False

                    End If

                Else
                    ' With no existing row, the helper falls through to returning the checkbox
                    ' state, because its pricing branch requires a row.
                    myCheck = Me.IncreaseDiscountQuantity(ArticleDataRow, myRow, quantity)
                End If
            End If


            ' A merge happens only when a price was passed, it equals the row's price and the row
            ' has no discount. A call without a price therefore always inserts a new row.
            If myCheck And myRow IsNot Nothing And price IsNot Nothing Then
                If myRow("PriceInclVat") = price And myRow("Discount") = 0 Then

                    myRow("Quantity") = myRow("Quantity") + quantity

                    CalcRow(myRow, myRow("Quantity"), Nothing, Nothing)


                    SumTotalsAndRecalcPayedAmount(True)

                    ' Rows before the match are deactivated, the merged row is activated and
                    ' selected, and the loop stops at that row. DisplayCurrentGridRow then shows
                    ' it.
                    For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In ReceiptControl.UltraGrid1.Rows

                        row.Activated = False
                        If row.Cells("RowID").Value = myRow("RowID") Then
                            row.Activate()
                            row.Selected = True
                            DisplayCurrentGridRow()

                            myRowID = myRow("RowID")
                            Exit For
                        End If
                    Next

                    doInsertRow = False
                End If

            End If

            If doInsertRow Then
                Dim myPrice As Decimal = 0
                Dim myDescription As String = ArticleDataRow("Description")
                ' myPrice is used only when the caller gave no price. Otherwise the caller's price
                ' is passed to AddRow instead.
                If price Is Nothing Then
                    myPrice = ArticleDataRow("SellPriceInclVat")
                End If


                If Globals.LicenseInfo.IsAppPresent("CAMP") = True Then
                    If ArticleDataRow("CampaignStartDate") IsNot DBNull.Value Then
                        If ArticleDataRow("CampaignEndDate") IsNot DBNull.Value Then
                            'Check dates
                            If CDate(ArticleDataRow("CampaignStartDate")).Date <= Date.Today And CDate(ArticleDataRow("CampaignEndDate")).Date >= Date.Today Then
                                If ArticleDataRow("CampaignPrice") IsNot DBNull.Value Then
                                    'Change price!
                                    price = ArticleDataRow("CampaignPrice")
                                    myDescription = String.Format("{0}{1}{2}", myDescription, vbCrLf, String.Format("Kampanjvara - Ordinarie pris {0:0.00}", ArticleDataRow("SellPriceInclVat")))
                                End If
                            End If
                        End If
                    End If
                End If

                ' DBNull values in PrintLunchBong and Tags are replaced in the article row itself
                ' before they are passed to AddRow.
                If ArticleDataRow("PrintLunchBong") Is DBNull.Value Then
                    ArticleDataRow("PrintLunchBong") = False
                End If

                Dim myVatID As Integer = 0
                If ArticleDataRow("VatID") IsNot DBNull.Value Then
                    myVatID = ArticleDataRow("VatID")
                End If


                If ArticleDataRow("Tags") Is DBNull.Value Then
                    ArticleDataRow("Tags") = ""
                End If

                ' IIf evaluates both of its arguments, so UnitCode and PurchasePrice are read
                ' whichever branch is chosen.
                myRow = AddRow(ArticleDataRow("ID"), ArticleDataRow("Number"), myDescription, IIf(price IsNot Nothing, price, myPrice), IIf(ArticleDataRow("PurchasePrice") IsNot DBNull.Value, ArticleDataRow("PurchasePrice"), 0), quantity, discount, ArticleDataRow("ArticleGroupID"), IIf(unit.Length > 0, unit, ArticleDataRow("UnitCode")), False, 0, CDec(ArticleDataRow("SellPrice")), 8, 0, False, Nothing, False, ArticleDataRow("PrintLunchBong"), myVatID, ArticleDataRow("Tags"))


                If myRow IsNot Nothing Then
                    ' myRowID tracks the newly inserted row as the current row. The loop after it
                    ' selects that row in the grid the same way the merge branch does.
                    myRowID = myRow("RowID")
                    CalcRow(myRow, Nothing, Nothing, Nothing)
                    SumTotalsAndRecalcPayedAmount(True)

                    For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In ReceiptControl.UltraGrid1.Rows

                        row.Activated = False
                        If row.Cells("RowID").Value = myRowID Then
                            row.Activate()
                            row.Selected = True
                            Exit For
                        End If
                    Next
                    ' Pending window messages are processed so the grid can redraw before the
                    ' display and device work below.
                    Application.DoEvents()

                End If

            End If

            If myRow IsNot Nothing Then

                If myExternalCustomerDisplayForm IsNot Nothing Then
                    ' The customer display shows the current row's description, its quantity with
                    ' unit and unit price, and the receipt total, all using the current culture's
                    ' currency symbol.
                    With myExternalCustomerDisplayForm
                        .DescriptionLabel.Text = myRow("Description")
                        .QuantityLabel.Text = String.Format("{0} {1} á {2:n} {3}", myRow("Quantity"), myRow("Unit"), myRow("PriceInclVat"), Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol)
                        .PriceLabel.Text = String.Format("Totalt: {0:n} {1}", ReceiptTotal(False), Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol)

                        ' StatusbarDataPanel(True) is paired with the StatusbarDataPanel(False)
                        ' call in Finally.
                        StatusbarDataPanel(True)

                        ' A separate query loads only the Photo column of this article. A DBNull
                        ' photo clears the picture box.
                        Dim myArticleDataTable As New SqlTable(Globals.ConnectionString, "ArticlesTable", True, "Photo", String.Format("ID={0}", ArticleDataRow("ID")), "", False)

                        If myArticleDataTable.Rows.Count > 0 Then


                            If myArticleDataTable.Rows(0)("Photo") Is DBNull.Value Then
                                .UltraPictureBox1.Image = Nothing

                            Else
                                Dim myBytes() As Byte = myArticleDataTable.Rows(0)("Photo")
                                ' The memory stream is left open, because Image.FromStream needs
                                ' its source stream for as long as the image is used.
                                Dim myPhotoStream As New MemoryStream(myBytes)
                                Dim myLogger As Image
                                myLogger = Image.FromStream(myPhotoStream)
                                .UltraPictureBox1.Image = myLogger
                                myPhotoStream = Nothing
                            End If

                        End If

                    End With

                End If


                If myExternalDisplayForm IsNot Nothing Then

                    ' The same photo lookup is repeated for the second external display, and that
                    ' display's receipt control is then refreshed.
                    Dim myArticleDataTable As New SqlTable(Globals.ConnectionString, "ArticlesTable", True, "Photo", String.Format("ID={0}", ArticleDataRow("ID")), "", False)
                    If myArticleDataTable.Rows.Count > 0 Then


                        With myExternalDisplayForm
                            If myArticleDataTable.Rows(0)("Photo") Is DBNull.Value Then
                                .ArticleUltraPictureBox.Image = Nothing
                            Else

                                Dim myBytes() As Byte = myArticleDataTable.Rows(0)("Photo")
                                Dim myPhotoStream As New MemoryStream(myBytes)
                                Dim myLogger As Image
                                myLogger = Image.FromStream(myPhotoStream)
                                .ArticleUltraPictureBox.Image = myLogger
                                myPhotoStream = Nothing

                            End If

                            myExternalDisplayReceiptControl.Refresh()
                        End With

                    End If

                End If

                If Globals.LicenseInfo.IsAppPresent("STATHMOS") Then

                    Try
                        ' For a weighed article, the row is remembered in StathmosWeightRowID and
                        ' its quantity is set to zero. After a wait read from the registry (200 ms
                        ' by default), GetWeight is called. Sleep blocks this thread for the whole
                        ' wait.
                        If ArticleDataRow("WeightThisArticle") IsNot DBNull.Value Then
                            If ArticleDataRow("WeightThisArticle") = True Then
                                StathmosWeightRowID = myRow("RowID")
                                CalcRow(myRow, 0, Nothing, Nothing)

                                Dim myWaitMillisecondsBeforeWeighing As Long = BelvoDex.Core.Tools.GetRegistryValue("WaitMillisecondsBeforeWeight", 200, "Stathmos", "BelvoDex")
                                Thread.Sleep(myWaitMillisecondsBeforeWeighing)

                                StathmosWeighthReader.GetWeight()
                            End If
                        End If

                    Catch ex As Exception

                    End Try
                End If

                If Globals.LicenseInfo.IsAppPresent("REBUY") Then
                    ' A REBUY description carries a macro suffix in the form !( ... )!. Turning !(
                    ' into [{ and )! into }] makes it a JSON array. For example, Coffee
                    ' !("Macro":"SetDiscountProcent","Value":"10")! gives a list of one
                    ' RebuyMacro.
                    If myRow("Description").ToString.Replace(" ", "").Contains("!(") Then
                        Dim myString As String = myRow("Description").ToString.Substring(myRow("Description").ToString.IndexOf("!("))
                        myString = myString.Replace("!(", "[{").Replace(")!", "}]")

                        Dim myJSSerializer As JavaScriptSerializer = New JavaScriptSerializer()
                        Dim myList As List(Of RebuyMacro) = myJSSerializer.Deserialize(Of List(Of RebuyMacro))(myString)
                        ' The description is cut to the text before the marker, dropping the
                        ' character just before !(. For example, "Coffee !(...)!" becomes
                        ' "Coffee".
                        myRow("Description") = myRow("Description").ToString.Substring(0, myRow("Description").ToString.IndexOf("!(") - 1).Trim

                        ' The CashButtonsTable query supplies the row layout for the NewRow calls.
                        ' Each macro becomes an in-memory button row with fixed default appearance
                        ' values.
                        Dim newCashButtonsTable As DataTable = New SqlTable(Globals.ConnectionString, "CashButtonsTable", True, "*", "", "", True)
                        For Each myItem As RebuyMacro In myList

                            Dim myNewRow As DataRow = newCashButtonsTable.NewRow
                            myNewRow("Type") = 1
                            myNewRow("Size") = "1,1"
                            myNewRow("Enabled") = True
                            myNewRow("Text") = ""
                            myNewRow("Description") = ""
                            myNewRow("Font") = "MS Sans Serif,12,False"
                            myNewRow("Forecolor") = "0,0,0"
                            myNewRow("BackColor") = "255,255,255"
                            myNewRow("BackColor2") = "0,0,0"

                            If myItem.Value.ToString.Length > 0 Then
                                ' The command is Macro(Value), or just Macro when Value is empty.
                                myNewRow("Command") = myItem.Macro + "(" + myItem.Value + ")"
                            Else
                                myNewRow("Command") = myItem.Macro
                            End If


                            newCashButtonsTable.Rows.Add(myNewRow)

                        Next

                        For Each NewCashButtonRow As DataRow In newCashButtonsTable.Rows
                            Dim myCashButton As New CashTouchUltraButton(NewCashButtonRow)
                            ' A setdiscountprocent macro runs only on a row with a non-zero price,
                            ' and every other macro always runs. Each command is sent through the
                            ' normal button-click handler and then logged.
                            If myRow("PriceInclVat") <> 0 And myCashButton.Command.Function.ToString.ToLower.Contains("setdiscountprocent") Then
                                myCashButtonPanel_CashButtonClick(myCashButton, System.Windows.Forms.MouseButtons.Left)
                            ElseIf Not myCashButton.Command.Function.ToString.ToLower.Contains("setdiscountprocent") Then
                                myCashButtonPanel_CashButtonClick(myCashButton, System.Windows.Forms.MouseButtons.Left)
                            End If
                            Globals.Logg(String.Format("Rebuy Makro {0}", NewCashButtonRow("Command")), "BelvoDex")
                        Next
                    End If
                End If

                ' Builds the second line of a 20-character text display: quantity and unit on the
                ' left, price on the right. For example, "2 st " padded to 20 and the 8-character
                ' "12.50 kr" combine as 12 + 8 characters.
                Dim mySpaces As String = String.Format("{0:0.##} {1} ", myRow("Quantity"), myRow("Unit")).PadRight(20)
                ' The row price is used when the first CashTable row's Currency equals myCurrency.
                ' Otherwise CurrencyPrice is used.
                Dim myPrices As String = String.Format("{0:0.00} {1}", IIf(CashTable.Rows(0)("Currency").ToString = myCurrency, myRow("PriceInclVat"), myRow("CurrencyPrice")), Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol).Trim
                Dim FullLine As String = mySpaces.Substring(0, 20 - myPrices.Length) + myPrices
                ' The first display line is the description, padded or cut to exactly 20
                ' characters.
                DisplayText(myRow("Description").ToString.PadRight(20).Substring(0, 20), FullLine)

            End If


        Catch ex As Exception
            ' Any error is logged through ErrorHandler, and the article may be only partly added.
            Globals.ErrorHandler(ex, "AddDataRowToGrid")
        Finally
            ' Runs on every exit path, including the early returns: it restores the default
            ' scrollbars, resumes grid painting and resets the status bar panel.
            ReceiptControl.UltraGrid1.DisplayLayout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Default
            ReceiptControl.UltraGrid1.EndUpdate()
            StatusbarDataPanel(False)
        End Try
    End Sub

    ''' <summary>
    ''' Decides the merge flag for articles that have a DiscountQuantity and DiscountPrice, and
    ''' reprices the row as a side effect. For example, with 3 for 100: a total quantity of 3 sets
    ''' the unit price to 33.33, sets the quantity to 3 and returns True. A total of 4 returns
    ''' False, so a new row is inserted. A total of 2 restores the sell price and returns True.
    ''' Without discount data or without a row, it returns the checkbox state, and after an
    ''' exception it returns False.
    ''' </summary>
    Private Function IncreaseDiscountQuantity(ByRef ArticleDataRow As DataRow, ByRef myRow As DataRow, quantity As Decimal) As Boolean
        Try


            If ArticleDataRow("DiscountQuantity") IsNot DBNull.Value Then
                If ArticleDataRow("DiscountPrice") IsNot DBNull.Value Then

                    If ArticleDataRow("DiscountQuantity") > 0 And ArticleDataRow("DiscountPrice") > 0 And myRow IsNot Nothing Then


                        If quantity = ArticleDataRow("DiscountQuantity") Then
                            myRow("PriceInclVat") = ArticleDataRow("DiscountPrice") / ArticleDataRow("DiscountQuantity")

                            myRow("Quantity") = ArticleDataRow("DiscountQuantity")
                            CalcRow(myRow, myRow("Quantity"), Nothing, Nothing)
                            SumTotalsAndRecalcPayedAmount(True)
                            Return True

                        ElseIf quantity > ArticleDataRow("DiscountQuantity") Then
                            Return False

                        ElseIf quantity < ArticleDataRow("DiscountQuantity") Then
                            'Return to sellprice incl vat
                            myRow("PriceInclVat") = ArticleDataRow("SellPriceInclVAT")
                            Return True
                        End If

                    Else
                        Return IncreaseQuantityCheckBox.Checked
                    End If
                Else
                    Return IncreaseQuantityCheckBox.Checked
                End If
            Else
                Return IncreaseQuantityCheckBox.Checked
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try

    End Function

End Class
