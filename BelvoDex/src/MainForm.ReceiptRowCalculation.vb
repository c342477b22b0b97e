' Recalculates the money side of the current receipt in the main form. Edits to quantity, price,
' discount or text find the selected receipt row through myRowID and move it from order state to
' receipt state. For the number edits, CalcRow then derives VAT, net price, totals and currency
' amounts, and the totals, button state and changed flag are refreshed. ReCalcPayedAmount rebuilds
' the per-payment-type sums from PayTable and the remaining balance from ReceiptTotal, which reads
' the receipt grid's summary value rather than the data table. CalcRow needs at least one row in
' CashTable, whose first row supplies the exchange rate and currency.
#Region "Imports"

Imports Microsoft.Win32
Imports System.IO.Ports
Imports System.Xml.Serialization
Imports System.Drawing.Printing
Imports System.Security
Imports BelvoDex.Apps.Integration.IWebServiceSync
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports System.DirectoryServices.AccountManagement
Imports System.ServiceProcess
Imports System.Data
Imports BelvoDex.Apps.Integration
Imports BelvoDex.Plugins
Imports BelvoDex.Apps
Imports BelvoDex.iPhone
Imports BelvoDex.CashGuard.Terminal
Imports BelvoDex.Design
Imports System.IO.Compression
Imports BelvoDex.Framework.UI.Images
Imports System.Drawing
Imports System.Web
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinDock
Imports BelvoDex.Core
Imports BelvoDex.Core.Tools
Imports BelvoDex.Framework.UI.UserControls
Imports BBS.BAXI

#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IBaxiEvents, BelvoDex.Plugins.IPluginHost

#Region "Variables"


#End Region

#Region "Kassahantering"
    ''' <summary>
    ''' Zeroes every per-type paid sum and the balance, then adds up the PayTable rows by their
    ''' PayType. With no payment rows it collapses the payment panel on the main view and on any
    ''' external display. Deleted rows and rows with a null Amount are skipped, and a PayType
    ''' matching no case adds to no sum.
    ''' </summary>
    Private Sub ReCalcPayedAmount(Optional ByVal currency As String = "SEK")
        Tools.WriteConsole("")


        Try
            'Summering av angivna belopp per betalsätt
            myPayedCardAmount = 0
            myPayedCashAmount = 0
            myPayedCashRefundAmount = 0
            myPayedGiftCardAmount = 0
            myPayedInvoiceAmount = 0
            myPayedAutoGiroAmount = 0
            myPayedCouponAmount = 0
            myPayedSveaEkonomiAmount = 0
            myPayedKlarnaAmount = 0
            myPayedSwishAmount = 0
            myPayedTip = 0
            myPayedWithDrawalAmount = 0
            myReceiptBalanceAmount = 0


            If PayTable.Rows.Count = 0 Then
                'Dölj övre del av kassaskrovyn om inga betalningsposter finns
                ReceiptControl.ReceiptSplitContainer.Panel2Collapsed = True

                If myExternalDisplayReceiptControl IsNot Nothing Then
                    myExternalDisplayReceiptControl.ReceiptSplitContainer.Panel2Collapsed = True
                End If

            End If


            ' The early exit leaves the balance at zero rather than at the full receipt total when
            ' nothing has been paid.
            If PayTable.Rows.Count = 0 Then Exit Sub

            For Each PayRow As DataRow In PayTable.Rows

                ' A failure while reading one payment row is ignored silently, so only that row's
                ' amount is left out of the sums.
                Try
                    If PayRow.RowState <> DataRowState.Deleted Then
                        If PayRow("Amount") IsNot DBNull.Value Then
                            Select Case PayRow("PayType")
                                Case PayType.Cash
                                    myPayedCashAmount += PayRow("Amount")
                                Case PayType.Card
                                    myPayedCardAmount += PayRow("Amount")
                                Case PayType.GiftCard
                                    myPayedGiftCardAmount += PayRow("Amount")
                                Case PayType.CashRefund
                                    myPayedCashRefundAmount += PayRow("Amount")
                                Case PayType.Invoice
                                    myPayedInvoiceAmount += PayRow("Amount")
                                Case PayType.Autogiro
                                    myPayedAutoGiroAmount += PayRow("Amount")
                                Case PayType.Coupon
                                    myPayedCouponAmount += PayRow("Amount")
                                Case PayType.SveaEkonomi
                                    myPayedSveaEkonomiAmount += PayRow("Amount")
                                Case PayType.Klarna
                                    myPayedKlarnaAmount += PayRow("Amount")
                                Case PayType.Swish
                                    myPayedSwishAmount += PayRow("Amount")
                                Case PayType.Withdrawl
                                    myPayedWithDrawalAmount += PayRow("Amount")
                                Case PayType.Tip
                                    myPayedTip += PayRow("Amount")
                            End Select
                        End If
                    End If
                Catch ex As RowNotInTableException
                Catch ex As Exception
                End Try
            Next

            ' A receipt of 200 with 150 paid leaves a balance of 50. ReceiptTotal may round and
            ' also switches myRoundTotalAmount on, so this call can change how later totals are
            ' rounded.
            myReceiptBalanceAmount = ReceiptTotal() - PaymentTotal()
            If PayTable.Rows.Count = 0 Then
                'Dölj övre del av kassaskrovyn om inga betalningsposter finns
                ReceiptControl.ReceiptSplitContainer.Panel2Collapsed = True

                If myExternalDisplayReceiptControl IsNot Nothing Then
                    myExternalDisplayReceiptControl.ReceiptSplitContainer.Panel2Collapsed = True
                End If

            End If

        Catch ex As Exception
            ErrorHandler(ex, "ReCalcPayedAmount")
        End Try
    End Sub

    ''' <summary>
    ''' Sets a new quantity on the selected row and does nothing when no row matches myRowID. With
    ''' the DISCOUNTQUANTITY license, the matching article row is first passed to
    ''' IncreaseDiscountQuantity with the new quantity. CalcRow then recomputes the row before the
    ''' totals and paid amounts are refreshed.
    ''' </summary>
    Private Sub SetQuantity(quantity As Decimal)
        Tools.WriteConsole("")

        Try
            Dim row As DataRow = GetCashRow(myRowID, "RowID")
            If row IsNot Nothing Then
                If row("State") = RowStates.Order Then row("State") = RowStates.Reciept

                If LicenseInfo.IsAppPresent("DISCOUNTQUANTITY") Then
                    Dim articleRows() As DataRow = ArticlesTable.Select(String.Format("ID={0}", row("ArticleID")))
                    If articleRows.Length > 0 Then
                        Dim discountIncreased As Boolean = IncreaseDiscountQuantity(articleRows(0), row, quantity)
                    End If
                End If
                CalcRow(row, quantity)
                SumTotalsAndRecalcPayedAmount(True)
                SetButtonState()
                myTableHasChanged = True
            End If

        Catch ex As Exception
            ErrorHandler(ex, "Quantity")
        End Try
    End Sub

    ''' <summary>
    ''' Sets a new VAT-inclusive price on the selected row. A row whose current price is zero has
    ''' its discount cleared here, and CalcRow clears it too when the new price is zero. The
    ''' discount is therefore kept only when both the old and the new price are non-zero.
    ''' </summary>
    Private Sub SetPrice(price As Decimal)
        Tools.WriteConsole("")


        Try
            Dim row As DataRow = GetCashRow(myRowID, "RowID")
            If row IsNot Nothing Then
                If row("State") = RowStates.Order Then row("State") = RowStates.Reciept
                If row("PriceInclVat") = 0 Then row("Discount") = 0
                CalcRow(row, , price)
                SumTotalsAndRecalcPayedAmount(True)
                SetButtonState()
                myTableHasChanged = True
            End If
        Catch ex As Exception
            ErrorHandler(ex, "Price")
        End Try
    End Sub

    Private Sub SetDiscountProcentOnRow(Procent As Decimal)
        Tools.WriteConsole("")

        Try
            ' And binds tighter than Or, so the cap applies when either FORTNOX or EEKONOMI is
            ' licensed and the percentage exceeds 100. A value of 150 becomes 100 after the
            ' message.
            If LicenseInfo.IsAppPresent("FORTNOX") And Procent > 100 Or LicenseInfo.IsAppPresent("EEKONOMI") And Procent > 100 Then
                MsgBox("Du kan bara ange 100% rabatt som max!", MsgBoxStyle.OkOnly, "För hög rabatt")
                Procent = 100
            End If
            Dim row As DataRow = GetCashRow(myRowID, "RowID")
            If row IsNot Nothing Then
                ' ArticlesTable is loaded on demand because the article lookup below reads it.
                If ArticlesTable Is Nothing Then GetArticlesTable()

                ' With TABLENOTE or PINCHOS, an article flagged NeverDiscountThisArticle makes the
                ' method return without touching the row, its state or the totals. A missing
                ' article or a null flag lets the discount through.
                If (LicenseInfo.IsAppPresent("TABLENOTE") Or LicenseInfo.IsAppPresent("PINCHOS")) Then
                    Dim articleRows() As DataRow = ArticlesTable.Select(String.Format("ID={0}", row("ArticleID")))
                    If articleRows.Length > 0 Then
                        If articleRows(0)("NeverDiscountThisArticle") IsNot DBNull.Value AndAlso CBool(articleRows(0)("NeverDiscountThisArticle")) Then
                            Exit Sub
                        End If
                    End If
                End If

                If row("State") = RowStates.Order Then row("State") = RowStates.Reciept
                CalcRow(row, , , Procent)
                SumTotalsAndRecalcPayedAmount(True)
                SetButtonState()
                myTableHasChanged = True
            End If

        Catch ex As Exception
            ErrorHandler(ex, "SetDiscountProcentOnRow")
        End Try
    End Sub

    ''' <summary>
    ''' Applies one percentage to every row in RowsTable, capped at 100 under the same license rule
    ''' as the single-row version. Every row is moved out of order state, even when it ends up not
    ''' discounted.
    ''' </summary>
    Private Sub SetDiscountProcentOnAllRows(Procent As Decimal)
        Tools.WriteConsole("")


        Try
            If LicenseInfo.IsAppPresent("FORTNOX") And Procent > 100 Or LicenseInfo.IsAppPresent("EEKONOMI") And Procent > 100 Then
                MsgBox("Du kan bara ange 100% rabatt som max!", MsgBoxStyle.OkOnly, "För hög rabatt")
                Procent = 100
            End If

            For Each Row As DataRow In RowsTable.Rows
                If Row("State") = RowStates.Order Then Row("State") = RowStates.Reciept

                ' With TABLENOTE or PINCHOS, a row is discounted unless its article is flagged
                ' NeverDiscountThisArticle, and a missing article or null flag counts as not
                ' flagged. Without those licenses, only rows with a positive VAT-inclusive price
                ' are discounted, so zero-priced and negative rows keep their current discount.
                If (LicenseInfo.IsAppPresent("TABLENOTE") = True Or LicenseInfo.IsAppPresent("PINCHOS") = True) Then
                    Dim articleRows() As DataRow = ArticlesTable.Select(String.Format("ID={0}", Row("ArticleID")))
                    If articleRows.Length > 0 Then
                        If articleRows(0)("NeverDiscountThisArticle") IsNot DBNull.Value Then
                            If articleRows(0)("NeverDiscountThisArticle") = False Then CalcRow(Row, , , Procent)
                        Else
                            CalcRow(Row, , , Procent)
                        End If
                    Else
                        CalcRow(Row, , , Procent)
                    End If
                Else
                    If Row("PriceInclVat") > 0 Then CalcRow(Row, , , Procent)
                End If
            Next
            SumTotalsAndRecalcPayedAmount(True)
            SetButtonState()
            myTableHasChanged = True
        Catch ex As Exception
            ErrorHandler(ex, "SetDiscountProcentOnAllRows")
        End Try
    End Sub

    ''' <summary>
    ''' Turns a fixed discount amount into one percentage spread over the rows. Grid painting is
    ''' suspended for the whole run and resumed in Finally, even after an error.
    ''' </summary>
    Private Sub SetDiscountAmountOnAllRows(amount As Decimal)
        Tools.WriteConsole("")


        Try

            ReceiptControl.UltraGrid1.BeginUpdate()
            For Each Row As DataRow In RowsTable.Rows
                ' All discounts are cleared and the rows and totals recomputed first, so that
                ' ReceiptTotal below is the undiscounted total the percentage is measured against.
                Row("Discount") = 0
            Next
            CalcAllRows()
            SumTotalsAndRecalcPayedAmount(True)


            ' For example, 50 off a total of 200 gives 25 percent. Exempt rows still count in that
            ' total, so with exempt articles the discount actually taken comes out below the
            ' amount. A zero total makes the Decimal division throw, which leaves all discounts
            ' cleared and reports the error.
            Dim Procent As Decimal = (amount / ReceiptTotal()) * 100

            For Each Row As DataRow In RowsTable.Rows
                If Row("State") = RowStates.Order Then Row("State") = RowStates.Reciept

                If (LicenseInfo.IsAppPresent("TABLENOTE") = True Or LicenseInfo.IsAppPresent("PINCHOS")) Then
                    Dim articleRows() As DataRow = ArticlesTable.Select(String.Format("ID={0}", Row("ArticleID")))

                    If articleRows.Length > 0 Then
                        If articleRows(0)("NeverDiscountThisArticle") IsNot DBNull.Value Then
                            If articleRows(0)("NeverDiscountThisArticle") = False Then CalcRow(Row, , , Procent)
                        Else
                            CalcRow(Row, , , Procent)
                        End If
                    Else
                        CalcRow(Row, , , Procent)
                    End If
                Else
                    ' Unlike the percentage version, rows are discounted here without those
                    ' licenses whatever their price.
                    CalcRow(Row, , , Procent)
                End If
            Next

            SumTotalsAndRecalcPayedAmount(True)
            SetButtonState()
            myTableHasChanged = True
        Catch ex As Exception
            ErrorHandler(ex, "SetDiscountProcentOnAllRows")
        Finally
            ReceiptControl.UltraGrid1.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Clears any earlier sort on the receipt grid's first band and sorts it on SellPrice, where
    ''' False means not descending, so the lowest price comes first. It then reselects the grid row,
    ''' and it does nothing when the grid is empty.
    ''' </summary>
    Private Sub SortAllRowsOnLowestPrice()
        Try
            If ReceiptControl.UltraGrid1.Rows.Count > 0 Then
                With ReceiptControl.UltraGrid1
                    With .DisplayLayout.Bands(0).SortedColumns
                        .Clear()
                        .Add(ReceiptControl.UltraGrid1.DisplayLayout.Bands(0).Columns("SellPrice"), False)
                    End With
                    .Refresh()
                End With
                SelectReceiptGridRow()
            End If
        Catch ex As Exception
            ErrorHandler(ex, "SortAllRowsOnLowestPrice")
        End Try
    End Sub
    ''' <summary>
    ''' Appends a line of text to the selected row's description.
    ''' </summary>
    Private Sub SetTextOnRow(text As String)
        Tools.WriteConsole("")

        Try
            Dim row As DataRow = GetCashRow(myRowID, "RowID")

            If row IsNot Nothing Then
                ' One double quote is removed from each end, so a value wrapped in quotes is
                ' stored without them while inner quotes stay.
                If text.StartsWith("""") Then
                    text = text.Substring(1)
                End If
                If text.EndsWith("""") Then
                    text = text.Substring(0, text.Length - 1)
                End If

                row.BeginEdit()
                If row("State") = RowStates.Order Then row("State") = RowStates.Reciept

                Dim descText As String = row("Description").ToString
                ' The new text goes on its own line after the existing description. Anything over
                ' 255 characters is cut to the first 254, so a combined 300-character text keeps
                ' 254 characters, while exactly 255 is kept whole.
                Dim newText As String = String.Concat(descText, vbCrLf, text)
                If newText.Length > 255 Then
                    row("Description") = newText.Substring(0, 254)
                Else
                    row("Description") = newText
                End If

                row.EndEdit()
                myTableHasChanged = True
            End If
        Catch ex As Exception
            ErrorHandler(ex, String.Format("SetTextOnRow={0}", text))
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes every row from its stored quantity, price and discount by calling CalcRow without
    ''' overrides. Rows with State 2, and rows where Price, Quantity or Discount is null, are left
    ''' as they are. A row removed from its table is skipped silently; any other row error is
    ''' reported and the loop continues.
    ''' </summary>
    Private Sub CalcAllRows()
        Tools.WriteConsole("")


        Try
            For Each Row As DataRow In RowsTable.Rows
                Try
                    If Not Row("State") = 2 Then
                        If Row("Price") IsNot DBNull.Value Then
                            If Row("Quantity") IsNot DBNull.Value Then
                                If Row("Discount") IsNot DBNull.Value Then
                                    CalcRow(Row)
                                End If
                            End If
                        End If
                    End If
                Catch ex As RowNotInTableException
                Catch ex As Exception
                    ErrorHandler(ex, "CalcAllRows.Ex2")
                End Try
            Next
        Catch ex As Exception
            ErrorHandler(ex, "CalcAllRows")
        End Try
    End Sub

    ''' <summary>
    ''' Derives a row's VAT, net unit price, totals and currency amounts from its quantity,
    ''' VAT-inclusive price and discount percentage. Any argument passed replaces the stored value
    ''' first and moves the row from order to receipt state. Nothing happens when CashTable is
    ''' empty, because its first row holds the exchange rate.
    ''' </summary>
    Private Sub CalcRow(row As DataRow, Optional ByVal quantity As Object = Nothing, Optional ByVal price As Object = Nothing, Optional ByVal discount As Object = Nothing)
        Tools.WriteConsole("")

        Dim infoStr As String

        Try
            If CashTable.Rows.Count = 0 Then Exit Sub
            row.BeginEdit()

            ' Null inputs get defaults: quantity 1, price and discount 0, and VAT of 25 percent,
            ' with 0.2 as the VAT share of a gross price.
            If row("Quantity") Is DBNull.Value Then row("Quantity") = 1
            If row("PriceInclVat") Is DBNull.Value Then row("PriceInclVat") = 0
            If row("Discount") Is DBNull.Value Then row("Discount") = 0
            If row("VatAddProcent") Is DBNull.Value Then row("VatAddProcent") = 25
            If row("VatSubtractProcent") Is DBNull.Value Then row("VatSubtractProcent") = 0.2
            If row("VatID") Is DBNull.Value Then row("VatID") = 1

            ' A null or zero exchange rate is set to 1, so the currency divisions at the end
            ' cannot divide by zero.
            If CashTable.Rows(0)("CurrencyExchange") Is DBNull.Value Then CashTable.Rows(0)("CurrencyExchange") = 1
            If CashTable.Rows(0)("CurrencyExchange") = 0 Then CashTable.Rows(0)("CurrencyExchange") = 1
            If CashTable.Rows(0)("Currency") Is DBNull.Value Then CashTable.Rows(0)("Currency") = myCurrency

            If quantity IsNot Nothing Then
                row("Quantity") = quantity
                If row("State") = RowStates.Order Then row("State") = RowStates.Reciept
            End If

            If price IsNot Nothing Then
                row("PriceInclVat") = price
                If row("State") = RowStates.Order Then row("State") = RowStates.Reciept
                If price = 0 Then row("Discount") = 0
            End If

            If discount IsNot Nothing Then
                row("Discount") = discount
                If row("State") = RowStates.Order Then row("State") = RowStates.Reciept
            End If

            ' The log entry records the inputs after overrides and defaults are applied, before
            ' anything is derived.
            infoStr = String.Format("Summerat rad Nummer:{0} Antal: {1} Pris: {2} Rabatt: {3}", row("Number").ToString(), row("Quantity").ToString(), row("PriceInclVat").ToString(), row("Discount").ToString())

            Globals.Logg(infoStr, "BelvoDex")

            ' As an example, PriceInclVat 125, Discount 20 and Quantity 2 give PriceExclDisc 100
            ' and Vat 100 × 0.2 × 2 = 40. Price is then 100 − 40 / 2 = 80, giving Total 160 and
            ' TotalInclVat 200. A discount of exactly 100 forces the price to zero.
            Dim PriceExclDisc As Decimal = (row("PriceInclVat") * (1 - (row("Discount") / 100)))
            If row("Discount") = 100 Then PriceExclDisc = 0
            If row("VatAddProcent") > 0 Then
                row("Vat") = PriceExclDisc * row("VatSubtractProcent") * row("Quantity")
                If PriceExclDisc = 0 Then
                    row("Price") = 0
                    row("Vat") = 0
                ElseIf row("Vat") <> 0 And row("Quantity") <> 0 Then
                    row("Price") = PriceExclDisc - (row("Vat") / row("Quantity"))
                Else
                    row("Price") = row("PriceInclVat")
                End If
            Else
                row("Vat") = 0
                row("Price") = PriceExclDisc
            End If

            ' Total is the net amount. TotalInclVat adds Vat and is rounded to two decimals, with
            ' halves rounded away from zero.
            row("Total") = row("Quantity") * row("Price")
            row("TotalInclVat") = Math.Round(row("Total") + row("Vat"), 2, MidpointRounding.AwayFromZero)

            ' CurrencyPrice uses the undiscounted gross unit price and is not rounded.
            ' CurrencyTotal is the rounded, discounted gross total divided by the rate, so at rate
            ' 10 a total of 200 becomes 20.
            row("CurrencyPrice") = row("PriceInclVat") / CashTable.Rows(0)("CurrencyExchange")
            row("CurrencyTotal") = Math.Round(row("TotalInclVat") / CashTable.Rows(0)("CurrencyExchange"), 2, MidpointRounding.AwayFromZero)
            row.EndEdit()
        Catch ex As Exception
            ErrorHandler(ex, "CalcRow")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the receipt total from the grid's ReceiptTotal summary rather than from RowsTable.
    ''' RoundOffAmount is used when rounding is asked for, is already switched on, or a CashGuard is
    ''' present, and this leaves myRoundTotalAmount on for all later calls. Otherwise the value is
    ''' rounded to two decimals, and any error returns 0.
    ''' </summary>
    Private Function ReceiptTotal(Optional ByVal roundAmount As Boolean = False) As Decimal
        Try
            If roundAmount Or myRoundTotalAmount Or CashGuard IsNot Nothing Then
                myRoundTotalAmount = True
                Return RoundOffAmount(ReceiptControl.UltraGrid1.Rows.SummaryValues(ReceiptControl.ReceiptTotal).Value)
            Else
                Return Math.Round(ReceiptControl.UltraGrid1.Rows.SummaryValues(ReceiptControl.ReceiptTotal).Value, 2, MidpointRounding.AwayFromZero)
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

#End Region

End Class
