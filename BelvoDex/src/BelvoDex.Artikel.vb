' Handles an article picked at the till by deciding whether it becomes a receipt row, a price
' lookup, a variant choice, a campaign discount or a manual price entry. CheckArticle runs its
' checks in a fixed order, and the first matching mode returns: price-check mode, the WWATCH2
' license, the NAV2015 price and variant lookups, campaign discounts, then the zero-price prompt
' or a normal row via AddDataRowToGrid. The price it passes on is built up in UnitPriceInclVat and
' lineDiscount. The NAV steps adjust these in sequence, so later steps see what earlier ones
' produced. It shares state with the rest of MainForm: RowsTable, the card-payment fields, the
' variant buttons panel and the amount/quantity control.
Imports Infragistics.Win.UltraWinToolbars
Imports BelvoDex.Core

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the article was shown in price mode or written to the receipt, either as a
    ''' row or as a campaign summary row. Returns False when a variant panel or the zero-price entry
    ''' control was opened instead, or when anything throws. unitCode selects a NAV unit of measure
    ''' other than the article's own; left empty, the base unit price is used. ArticleDataRow is
    ''' ByRef but is not reassigned here.
    ''' </summary>
    Public Function CheckArticle(ByRef ArticleDataRow As System.Data.DataRow, Optional ByVal unitCode As String = "") As Boolean
        Tools.WriteConsole("")
        Try
            Dim row As DataRow = ArticleDataRow
            ' Starting price for every later step; a DBNull here cannot convert to Decimal, so the
            ' outer Catch turns it into a False result.
            Dim UnitPriceInclVat As Decimal = ArticleDataRow.Item("SellPriceInclVat")
            Dim lineDiscount As Decimal = 0
            Dim Quantity As Decimal = 1
            ' When a card terminal is attached, its control is reset to the standard message and
            ' the green theme for each article handled.
            If Me.myBaxiTerminal IsNot Nothing Then
                With Me.XentaUserControl
                    .StatusLabel.Text = MainForm.myBaxiStandardMessage
                    .Theeme = Global.BelvoDex.XentaUserControl.ColorTheeme.Green
                End With
            End If

            ' Adding an article after a card amount has been registered removes the card payment
            ' row, turns card-terminal use off and calls EnableButtonsForCreditcardPayment(True,
            ' False). Price mode skips this because it leaves the receipt untouched.
            If Me.myPayedCardAmount > 0 AndAlso Not PriceModeStateButtonTool.Checked Then
                Me.RemovePaymentRow(Globals.PayType.Card)
                Me.myUseCardTerminal = False
                Me.EnableButtonsForCreditcardPayment(True, False)
            End If

            ' Price-check mode only shows number, description, stock and price in the status bar
            ' and through DisplayText, and returns True without touching the receipt.
            If PriceModeStateButtonTool.Checked Then
                Me.SetStatusText(String.Format("Nr: {0}                  Beskrivning: {1}                  Antal: {2}                  Pris {3}", ArticleDataRow.Item("Number"), ArticleDataRow.Item("Description"), ArticleDataRow.Item("InStock").ToString, ArticleDataRow.Item("SellPriceInclVat").ToString))
                ' Both DisplayText arguments are exactly 20 characters: the description is padded
                ' and then cut, so a 25-character name keeps its first 20. The price is formatted
                ' like 5 → 5.00 (separator per current culture) and then left-padded.
                DisplayText(ArticleDataRow.Item("Description").PadRight(20).Substring(0, 20), Format(ArticleDataRow.Item("SellPriceInclVat"), "#0.00").ToString.PadLeft(20))
                Return True
            End If
            ' With the WWATCH2 license the article is added at once at quantity 1 and its stored
            ' price, bypassing the NAV lookups, campaigns and zero-price prompt.
            If Globals.LicenseInfo.IsAppPresent("WWATCH2") Then
                AddDataRowToGrid(ArticleDataRow, 1, ArticleDataRow.Item("SellPriceInclVat"), True, 0, "")
                Return True
            End If
            If Globals.LicenseInfo.IsAppPresent("NAV2015") Then
                ' The internet indicator stays on during the NAV lookups and is switched off again
                ' on both normal exits from this block.
                StatusbarInternetPanel(True)
                Sync.Dynamics.NAV.Data.Initilize()
                Sync.Dynamics.NAV.Data.TimeOut = 5000
                ' Stays 0 unless a unit-of-measure factor is found; the sales-price step below
                ' treats 0 as no factor.
                Dim QtyPerUnitOfMeasure As Decimal = 0
                Dim navItem As Sync.Dynamics.NAV.navCustomer_Card.Customer_Card = Nothing
                ' Runs only when a unitCode was passed and differs from the article's standard
                ' UnitCode. The price is then scaled by the first matching unit's quantity, e.g.
                ' 10.00 per piece with a unit of 12 gives 120.00. Failures are logged and the base
                ' price is kept.
                If Tools.GetRegistryValue("GetQuantityFromItemUnitsOfMeasure", False, "Integration\Dynamics NAV", "BelvoDex") Then
                    Try
                        If unitCode.Length > 0 Then
                            DebugLogg(String.Format("UnitCode: {0}", unitCode))
                            If ArticleDataRow.Item("UnitCode") IsNot Nothing Then
                                DebugLogg(String.Format("Standard UnitCode: {0}", ArticleDataRow.Item("UnitCode")))
                                If ArticleDataRow.Item("UnitCode").ToString() <> unitCode Then
                                    Dim aArticleUnit = Sync.Dynamics.NAV.Data.GetListOfItemUnitsOfMeasure(ArticleDataRow.Item("Number").ToString(), unitCode)
                                    If aArticleUnit IsNot Nothing Then
                                        If aArticleUnit.Count > 0 Then
                                            QtyPerUnitOfMeasure = aArticleUnit.Item(0).Qty_per_Unit_of_Measure
                                            UnitPriceInclVat = UnitPriceInclVat * QtyPerUnitOfMeasure
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        Logg(String.Format("NAV GetQuantityFromItemUnitsOfMeasure ArtNo: {0} UnitCode: {1}): Exception: {2}", ArticleDataRow.Item("Number"), unitCode, ex.Message), "BelvoDex")
                    End Try
                End If
                ' VB And binds tighter than Or, so inside the parentheses this reads (current
                ' customer differs from the default CustomerNo and is non-empty) Or
                ' CheckSalesPriceForAllCustomers. The whole test also needs
                ' CheckSalesPriceForAllItems and a non-empty article number. And does not
                ' short-circuit, so every registry read in it runs.
                If Tools.GetRegistryValue("CheckSalesPriceForAllItems", False, "Integration\Dynamics NAV", "BelvoDex") And ArticleDataRow.Item("Number").ToString.Length > 0 AndAlso (Globals.NavCustomerNo <> Tools.GetRegistryValue("CustomerNo", "", "Integration\Dynamics NAV", "BelvoDex") And Globals.NavCustomerNo.Length > 0 Or Tools.GetRegistryValue("CheckSalesPriceForAllCustomers", False, "Integration\Dynamics NAV", "BelvoDex")) Then

                    Try
                        ' The customer is Globals.NavCustomerNo when set, otherwise the default
                        ' CustomerNo from the registry. Only the first customer returned is used;
                        ' if none is returned, navItem stays Nothing.
                        Dim navCustomerNo As String = Tools.GetRegistryValue("CustomerNo", "", "Integration\Dynamics NAV", "BelvoDex")
                        If Globals.NavCustomerNo.Length > 0 Then
                            navCustomerNo = Globals.NavCustomerNo
                        End If

                        navItem = Sync.Dynamics.NAV.Data.GetCustomerList(navCustomerNo, Nothing, Nothing).FirstOrDefault
                        If navItem IsNot Nothing Then
                            Try
                                If navItem.Customer_Price_Group IsNot Nothing Then
                                    Dim salesPrice As List(Of Sync.Dynamics.NAV.navSales_Prices.Sales_Prices) = Sync.Dynamics.NAV.Data.GetSalesPrices(navItem.Customer_Price_Group, ArticleDataRow.Item("Number").ToString)
                                    If salesPrice IsNot Nothing Then
                                        If salesPrice.Count > 0 Then
                                            ' Prices stored without VAT are grossed up with the
                                            ' article's VAT rate, e.g. 100.00 at AddProcent 25
                                            ' becomes 125.00. If VatID is DBNull, the net price is
                                            ' used as is.
                                            If Not salesPrice(0).Price_Includes_VAT And Not ArticleDataRow.Item("VatID") Is DBNull.Value Then
                                                salesPrice(0).Unit_Price = salesPrice(0).Unit_Price + (salesPrice(0).Unit_Price * (GetVatRow(CInt(ArticleDataRow.Item("VatID"))).Item("AddProcent") / 100))
                                            End If
                                            ' The customer price replaces the unit-of-measure
                                            ' price computed above, so the unit factor is applied
                                            ' again here: 125.00 with a factor of 6 becomes
                                            ' 750.00.
                                            UnitPriceInclVat = salesPrice(0).Unit_Price
                                            If QtyPerUnitOfMeasure > 0 Then
                                                UnitPriceInclVat = UnitPriceInclVat * QtyPerUnitOfMeasure
                                            End If
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                                ErrorHandler(ex, "GetSalesPrices")
                            End Try
                        End If
                    Catch ex As Exception
                        Logg("NAV CheckSalesPriceForAllItems: " & ex.Message, "BelvoDex")
                    End Try

                End If
                If Tools.GetRegistryValue("CheckSalesLineDiscounts", False, "Integration\Dynamics NAV", "BelvoDex") Then
                    Try
                        ' Skipped for zero prices, which go to manual entry below instead.
                        If UnitPriceInclVat <> 0 Then
                            ' Reuses the customer fetched by the sales-price step when there was
                            ' one, otherwise resolves the customer the same way.
                            If navItem Is Nothing Then
                                Dim navCustomerNo As String = Tools.GetRegistryValue("CustomerNo", "", "Integration\Dynamics NAV", "BelvoDex")
                                If Globals.NavCustomerNo.Length > 0 Then
                                    navCustomerNo = Globals.NavCustomerNo
                                End If
                                navItem = Sync.Dynamics.NAV.Data.GetCustomerList(navCustomerNo, Nothing, Nothing).FirstOrDefault
                            End If
                            If navItem IsNot Nothing Then
                                If navItem.Customer_Disc_Group IsNot Nothing Then
                                    Dim salesLineDiscount As List(Of Sync.Dynamics.NAV.navSales_Line_Discounts.Sales_Line_Discounts) = Sync.Dynamics.NAV.Data.GetSalesLineDiscounts(navItem.Customer_Disc_Group, ArticleDataRow.Item("Number").ToString)
                                    If salesLineDiscount IsNot Nothing Then
                                        If salesLineDiscount.Count > 0 Then
                                            ' Only the first discount entry counts. A positive
                                            ' percentage is passed on to AddDataRowToGrid as the
                                            ' line discount. A negative one is folded into the
                                            ' unit price, e.g. 200.00 with -10 becomes 220.00, and
                                            ' the line discount is reset to 0.
                                            lineDiscount = salesLineDiscount(0).Line_Discount_Percent
                                            If lineDiscount < 0 Then ' Om rabatten är negativ så använder vi rabatten mot vanligt pris.
                                                UnitPriceInclVat = UnitPriceInclVat * (1 - (lineDiscount / 100))
                                                lineDiscount = 0
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        Logg("NAV CheckSalesLineDiscounts: " & ex.Message, "BelvoDex")
                    End Try
                End If
                If Globals.LicenseInfo.IsAppPresent("NAV2015VARIANT") Then
                    ' Variants are read for this article number and ordered by Description; single
                    ' quotes are doubled so the number fits the SQL literal.
                    Dim Variants As New SqlTable(ConnectionString, "ArticleVariantTable", True, "*", String.Format("ArticleNumber='{0}'", ArticleDataRow.Item("Number").ToString.Replace("'", "''")), "Description", False)
                    If Variants.Rows.Count > 0 Then
                        ' LayerID and LayerParentID chain each page of buttons to the previous
                        ' one, starting from a root with parent -1. PosX/PosY is the next grid
                        ' cell, counted from 1.
                        Dim LayerID As Integer = 0
                        Dim LayerParentID As Integer = -1
                        Dim PosX As Integer = 1
                        Dim PosY As Integer = 1
                        Dim ButtonCount As Integer = 0
                        Dim NewLayerCreated As Boolean = False
                        Dim LayerCount As Integer = 1
                        Dim Count As Integer = 1
                        ' New button rows are created from this table so they share the
                        ' CashButtonsTable columns.
                        Dim VariantButtons As DataTable = New SqlTable(ConnectionString, "CashButtonsTable", True, "*", "", "", True)
                        Dim NewRow As DataRow

                        ' Template given to the panel as its custom-button layout, using the
                        ' global button colours written as R,G,B strings.
                        NewRow = VariantButtons.NewRow
                        NewRow.Item("Type") = 1
                        NewRow.Item("Size") = "1,1"
                        NewRow.Item("Enabled") = True
                        NewRow.Item("Text") = ""
                        NewRow.Item("Description") = ""
                        NewRow.Item("Font") = "MS Sans Serif,13,False"
                        NewRow.Item("Forecolor") = String.Format("{0},{1},{2}", Globals.ButtonAppearance.ForeColor.R, Globals.ButtonAppearance.ForeColor.G, Globals.ButtonAppearance.ForeColor.B)
                        NewRow.Item("BackColor") = String.Format("{0},{1},{2}", Globals.ButtonAppearance.BackColor.R, Globals.ButtonAppearance.BackColor.G, Globals.ButtonAppearance.BackColor.B)
                        NewRow.Item("BackColor2") = String.Format("{0},{1},{2}", Globals.ButtonAppearance.BackColor2.R, Globals.ButtonAppearance.BackColor2.G, Globals.ButtonAppearance.BackColor2.B)
                        NewRow.Item("Command") = "NotAssigned()"
                        NewRow.Item("MacroCode") = ""
                        NewRow.Item("ImageFileName") = ""
                        NewRow.Item("Photo") = Nothing
                        Me.myVariantButtonsPanel.CustomButtonTemplate = NewRow

                        ' Second template, Type 0, set as the panel's navigation template.
                        NewRow = VariantButtons.NewRow
                        NewRow.Item("Type") = 0
                        NewRow.Item("Size") = "1,1"
                        NewRow.Item("Font") = "MS Sans Serif,13,False"
                        NewRow.Item("Enabled") = True
                        NewRow.Item("Forecolor") = String.Format("{0},{1},{2}", Globals.ButtonAppearance.ForeColor.R, Globals.ButtonAppearance.ForeColor.G, Globals.ButtonAppearance.ForeColor.B)
                        NewRow.Item("BackColor") = String.Format("{0},{1},{2}", Globals.ButtonAppearance.BackColor.R, Globals.ButtonAppearance.BackColor.G, Globals.ButtonAppearance.BackColor.B)
                        NewRow.Item("BackColor2") = String.Format("{0},{1},{2}", Globals.ButtonAppearance.BackColor2.R, Globals.ButtonAppearance.BackColor2.G, Globals.ButtonAppearance.BackColor2.B)
                        NewRow.Item("MacroCode") = ""
                        NewRow.Item("ImageFileName") = ""
                        NewRow.Item("Photo") = Nothing
                        Me.myVariantButtonsPanel.NavigationTemplate = NewRow

                        ' Buttons fill a 6x5 layer column by column: PosY counts 1 to 5, then PosX
                        ' moves on. In column 6 only rows 1 and 2 are used, so a layer holds 5×5+2
                        ' = 27 variant buttons before the next layer starts.
                        For Each VariantRow As DataRow In Variants.Rows
                            NewRow = VariantButtons.NewRow
                            NewRow.Item("LayerID") = LayerID
                            NewRow.Item("LayerParentID") = LayerParentID
                            NewRow.Item("Type") = 1
                            NewRow.Item("Enabled") = True
                            NewRow.Item("Name") = String.Format("Button{0}", Count)
                            ' Commas are stripped from the button text and replaced by # in the
                            ' command, because the command separates its two arguments, code and
                            ' article number, with a comma.
                            NewRow.Item("Text") = VariantRow.Item("Code").ToString.Replace(",", "") & " " & VariantRow.Item("Description")
                            NewRow.Item("Description") = NewRow.Item("Text")
                            NewRow.Item("Position") = String.Format("{0},{1}", PosX, PosY)
                            NewRow.Item("Size") = "1,1"
                            NewRow.Item("LayerSize") = "6,5"
                            NewRow.Item("Font") = "MS Sans Serif,13,False"
                            NewRow.Item("Forecolor") = "255,255,255"
                            NewRow.Item("BackColor") = "0,102,204"
                            NewRow.Item("BackColor2") = "0,102,204"
                            NewRow.Item("Command") = "GetVariantDynamicsNav2015(" & VariantRow.Item("Code").ToString.Replace(",", "#") & "," & VariantRow.Item("ArticleNumber") & ")"
                            VariantButtons.Rows.Add(NewRow)

                            ' Right after the button at cell (6,2) is added, the finished layer is
                            ' passed to AddVariantButtons. A child layer then begins at (1,1),
                            ' since PosY is set to 0 and incremented below.
                            If PosX >= 6 And PosY = 2 Then
                                ' The flag is True while LayerCount is at most Round(rows/27 + 1);
                                ' e.g. with 27 rows in the table Round(2) = 2, so the first layer
                                ' gets True.
                                AddVariantButtons(VariantButtons, LayerID, LayerParentID, IIf((LayerCount <= Math.Round((VariantButtons.Rows.Count / 27) + 1, 0)), True, False))
                                LayerCount = LayerCount + 1
                                NewLayerCreated = True
                                PosX = 1
                                PosY = 0
                                LayerParentID = LayerID
                                LayerID = LayerID + 1
                                NewLayerCreated = False
                            ElseIf PosX = 6 And PosY = 5 Then
                                PosX = 1
                                PosY = 0
                            ElseIf PosY = 5 Then
                                ' A full column moves on to the next one; PosY 0 becomes 1 just
                                ' below.
                                PosX = PosX + 1
                                PosY = 0
                            End If

                            PosY = PosY + 1
                            Count = Count + 1
                            ButtonCount = ButtonCount + 1
                        Next

                        ' NewLayerCreated is set back to False in the same branch that sets it, so
                        ' this closing call runs after every loop and passes the last layer with
                        ' False.
                        If Not NewLayerCreated Then
                            AddVariantButtons(VariantButtons, LayerID, LayerParentID, False)
                        End If
                        ' The panel drops its old buttons, takes the new table and is shown on
                        ' top.
                        With Me.myVariantButtonsPanel
                            .Buttons.Clear()
                            .ButtonTable = VariantButtons
                            .BringToFront()
                            .Visible = True
                        End With
                        StatusbarInternetPanel(False)
                        ' False tells the caller that no receipt row was added; the variant panel
                        ' is left showing.
                        Return False
                    End If
                End If
                StatusbarInternetPanel(False)
            End If

            ' And does not short-circuit, so ReceiptTotal(False) is evaluated even without the
            ' campaign licenses. Campaign articles only act on a receipt whose total is above
            ' zero.
            If Globals.LicenseInfo.IsAppPresent("CAMP") And _
                Globals.LicenseInfo.IsAppPresent("CAMPAIGNDISCOUNT") _
                And ReceiptTotal(False) > 0 Then
                With ArticleDataRow
                    If Not .Item("CampaignStartDate") Is DBNull.Value Then
                        If Not .Item("CampaignEndDate") Is DBNull.Value Then
                            ' Both bounds compare date parts only and are inclusive, so a campaign
                            ' ending today still applies.
                            If CDate(.Item("CampaignStartDate")).Date <= Date.Today _
                                And _
                                CDate(.Item("CampaignEndDate")).Date >= Date.Today Then
                                If Not .Item("CampaignDiscount") Is DBNull.Value Then
                                    If .Item("CampaignDiscount") = True Then
                                        Dim Discount As Decimal
                                        ' A non-null percentage decides the path. When it is 0 or
                                        ' less, the amount field is not checked and the article
                                        ' continues to the normal price handling below.
                                        If Not .Item("CampaignDiscountProcent") Is DBNull.Value Then
                                            If .Item("CampaignDiscountProcent") > 0 Then
                                                SetDiscountProcentOnAllRows(CDec(.Item("CampaignDiscountProcent")))
                                                SetStatusText(Nothing)
                                                ' Removes the first existing row whose description
                                                ' begins with this campaign article's description,
                                                ' so scanning it again replaces the previous summary
                                                ' row instead of adding a second. The removal comes
                                                ' before GetRowsDiscountAmount, so that row is not
                                                ' counted.
                                                For i As Integer = 0 To RowsTable.Rows.Count - 1
                                                    If RowsTable.Rows(i).Item("Description").ToString.StartsWith(.Item("Description")) Then
                                                        RowsTable.Rows(i).Delete()
                                                        Exit For
                                                    End If
                                                Next

                                                Discount = GetRowsDiscountAmount(RowsTable)
                                                ' The summary row carries only text, such as the
                                                ' description followed by -12.50 kr, with zero
                                                ' amounts; the campaign article itself is not added.
                                                AddRow(-1, "", String.Format(.Item("Description") & " -{0:0.00} kr", Discount), 0, 0, 0, 0, 0, "", False, 0, 0, 8, 0, False, Nothing, False, False, 0, "")
                                                Return True
                                            End If
                                        ElseIf Not .Item("CampaignDiscountAmount") Is DBNull.Value Then
                                            If .Item("CampaignDiscountAmount") > 0 Then
                                                ' The fixed amount is spread over the rows instead
                                                ' of a percentage, so the percentage on all rows is
                                                ' set to 0 first.
                                                SetDiscountProcentOnAllRows(0)
                                                SetStatusText(Nothing)
                                                ' The total is taken once, before any row changes,
                                                ' so every row's share uses the same base.
                                                Dim Total As Decimal = ReceiptTotal(False)

                                                Dim discountAmount As Decimal = CDec(.Item("CampaignDiscountAmount"))

                                                For Each receiptRow As DataRow In RowsTable.Rows
                                                    Try
                                                        If Not receiptRow.Item("Quantity") Is DBNull.Value Then
                                                            If Not receiptRow.Item("PriceInclVat") Is DBNull.Value Then
                                                                ' Each row gets a share of the amount in proportion
                                                                ' to its value, stored as a percentage. With Total
                                                                ' 400.00 and an amount of 40.00, a row of 2 × 50.00
                                                                ' = 100.00 has share 0.25, takes 10.00 and gets
                                                                ' Discount 10. A row worth 0 divides by zero, and
                                                                ' the empty catch leaves it unchanged, as it does
                                                                ' for deleted or detached rows.
                                                                Dim lineTotal As Decimal = receiptRow.Item("Quantity") * receiptRow.Item("PriceInclVat")
                                                                Dim lineFraction As Decimal = lineTotal / Total
                                                                Dim lineNewAmount As Decimal = discountAmount * lineFraction
                                                                Dim lineSetDiscountAmount As Decimal = (lineNewAmount / lineTotal) * 100
                                                                receiptRow.Item("Discount") = lineSetDiscountAmount
                                                                CalcRow(receiptRow, Nothing, Nothing, Nothing)
                                                            End If
                                                        End If
                                                    Catch ex1 As DeletedRowInaccessibleException
                                                    Catch ex2 As System.Data.RowNotInTableException
                                                    Catch ex As Exception

                                                    End Try
                                                Next

                                                SetStatusText(Nothing)
                                                ' Here the earlier summary row is removed after the
                                                ' distribution. The new summary shows the configured
                                                ' amount rather than a sum read back from the rows.
                                                For i As Integer = 0 To RowsTable.Rows.Count - 1
                                                    If RowsTable.Rows(i).Item("Description").ToString.StartsWith(.Item("Description")) Then
                                                        RowsTable.Rows(i).Delete()
                                                        Exit For
                                                    End If
                                                Next

                                                AddRow(-1, "", String.Format(.Item("Description") & " -{0:0.00} kr", .Item("CampaignDiscountAmount")), 0, 0, 0, 0, 0, "", False, 0, 0, 8, 0, False, Nothing, False, False, 0, "")
                                                Return True
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End With
            End If

            ' A zero price, whether from the article or after the NAV steps, opens the
            ' amount/quantity control so the operator enters the value. The function then ends
            ' without a Return and so yields False.
            If UnitPriceInclVat = 0 Then
                DebugLogg(String.Format("CheckArticle Number: {0} Price: {1}", row.Item("Number"), row.Item("SellPriceInclVat")))
                With myAmountAndQuantityUserControl
                    .State = AmountAndQuantityUserControl2.States.ArticleZeroPrice
                    ' The control receives the article ID and a 20-character description, with
                    ' count 1 and amount 0 as starting values.
                    .ArticleID = CLng(row.Item("ID"))
                    .TextLabel.Text = row.Item("Description").ToString.PadRight(20).Substring(0, 20)
                    .Count = 1
                    .Amount = 0
                    .Unit = ""
                    .Visible = True
                    If Globals.LicenseInfo.IsAppPresent("WWATCH2") Then
                        .ShowQuantityPage()
                    Else
                        .ShowAmountPage()
                    End If

                    .BringToFront()
                End With
                ' Lets the control paint before the method returns.
                Application.DoEvents()
            Else
                ' Normal path: quantity 1, the price after any NAV adjustment, and the positive
                ' NAV line discount if one was found.
                AddDataRowToGrid(row, Quantity, UnitPriceInclVat, True, lineDiscount, unitCode)
                Return True

            End If

        Catch ex As Exception
            ' Any unhandled error, including a missing column or a DBNull price, ends the call
            ' with False and is not logged here.
            Return False
        End Try
    End Function

End Class
