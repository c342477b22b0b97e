' Recomputes the sale's totals and prints receipts for the point-of-sale form.
' SumTotalsAndRecalcPayedAmount first applies combination discounts, when the COMBIDISCOUNT app is
' licensed and the first sale row has a CombiDiscount value. It loads the combi definitions for
' the articles in RowsTable into myCombiArticlesView, counts how many units of each combi group
' are in the sale, and adds or updates one discount row per group. It then re-sums myReceiptValue,
' myReceiptVAT and myReceiptCurrencyTotal over RowsTable, and adjusts the card-payment toolbar and
' the width of the total column to the new total. PrintOneReceipt builds the receipt document and
' packs its options into a ReceiptPrintParams, and ReceiptPrintUI unpacks them into ReceiptPrint.
Imports BBS.BAXI
Imports Infragistics.Win.UltraWinToolbars
Imports edtFTPnet
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TrayNotify
Imports BelvoDex.Core
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports BelvoDex.Design

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


#Region "MEMBER FIELDS"

#End Region

#Region "PROPERTIES"
    ''' <summary>
    ''' Reads the PaymentTotal summary of the payment grid and converts it to Decimal. Any
    ''' exception, for example a summary that cannot be found or converted, makes the result 0.
    ''' </summary>
    Private Function PaymentTotal() As Decimal
        Try
            Return CDec(ReceiptControl.UltraGrid2.Rows.SummaryValues(ReceiptControl.PaymentTotal).Value)
        Catch ex As Exception
            Return 0
        End Try
    End Function
#End Region

#Region "METHODS - SHARED"

    ''' <summary>
    ''' Runs the combi-discount pass first and the totals pass second, because the first pass can
    ''' add or change sale rows through AddRow and CalcRow. A failure inside the combi pass is
    ''' reported, and the totals are still summed afterwards.
    ''' </summary>
    Private Sub SumTotalsAndRecalcPayedAmount(Optional ByVal recalcPayedAmounts As Boolean = True)

        Tools.WriteConsole("")

        Const _procName As String = "SumTotalsAndRecalcPayedAmount"
        Try
            Globals.DebugLogg("SumTotalsAndRecalcPayedAmount")
            Try
                If Not LicenseInfo Is Nothing Then
                    If LicenseInfo.IsAppPresent("COMBIDISCOUNT") Then
                        If RowsTable.Rows.Count > 0 Then
                            If Not RowsTable.Rows(0).Item("CombiDiscount") Is DBNull.Value Then
                                Globals.DebugLogg("CombiDiscount=Active")

                                ' Builds the SQL IN list from distinct article numbers, doubling
                                ' quotes inside each one. For example, numbers A1, B'2 and A1 give
                                ' 'A1','B''2'. The duplicate test wraps the list in commas, so it
                                ' matches only whole entries.
                                Dim sArticleNumberList As String = ""
                                Dim r As DataRow
                                For Each r In RowsTable.Rows
                                    'Construct sql string for article retrieval.
                                    If r("Number").ToString.Length > 0 Then
                                        Dim sArticleNumber As String = r("Number").ToString.Replace("'", "''")
                                        If Not ("," & sArticleNumberList & ",").Contains(",'" & sArticleNumber & "',") Then
                                            sArticleNumberList = sArticleNumberList & IIf(sArticleNumberList.Length > 0, ",", "") & "'" & sArticleNumber & "'"
                                        End If

                                    End If

                                Next
                                ' The view is rebuilt on every call, so quantities from the
                                ' previous pass never carry over.
                                myCombiArticlesView = New SqlTable(ConnectionString, "CombiArticlesView", CombiArticlesSqlString & " AND ArticleNumber IN (" & sArticleNumberList & ")", False)
                                'Add columns and data that will be needed for calculations.
                                Try
                                    ' A failure to add the column, such as when it already exists,
                                    ' is ignored.
                                    myCombiArticlesView.Columns.Add(New DataColumn("RowsQuantity", GetType(Decimal)))
                                Catch ex2 As Exception
                                End Try

                                ' Sets every accumulator to 0 before counting starts. Rows that
                                ' cannot be written are skipped.
                                For Each rCombi As DataRow In myCombiArticlesView.Rows
                                    Try
                                        rCombi.Item("RowsQuantity") = 0
                                    Catch ex As DeletedRowInaccessibleException
                                        Exit Try
                                    Catch ex As RowNotInTableException
                                        Exit Try
                                    Catch ex As Exception
                                        Exit Try
                                    End Try
                                Next

                                ' For each sale row with a positive ArticleID, finds that
                                ' article's first combi entry. It then adds the row's quantity to
                                ' the first view row of the same CombiID. As a result, each
                                ' group's total is kept only on that first row, and the other rows
                                ' of the group stay at 0.
                                For Each rRow As DataRow In Me.RowsTable.Rows
                                    Try
                                        If Not rRow.Item("ArticleID") Is DBNull.Value Then
                                            If rRow.Item("ArticleID") > 0 Then
                                                'Look for combiID(s)
                                                Dim rCombis() As DataRow = myCombiArticlesView.Select(String.Format("ArticleID={0}", rRow.Item("ArticleID")))
                                                'Could it be more than one ?
                                                If rCombis.Length > 0 Then
                                                    Dim rCombiArticles() As DataRow = myCombiArticlesView.Select(String.Format("CombiID={0}", rCombis(0).Item("CombiID")))
                                                    If rCombiArticles.Length > 0 Then
                                                        ' A null quantity counts as 0, and the row is marked
                                                        ' as part of a combi discount.
                                                        If rRow.Item("Quantity") Is DBNull.Value Then rRow.Item("Quantity") = 0
                                                        rRow.Item("CombiDiscount") = True
                                                        rCombiArticles(0).Item("RowsQuantity") += rRow.Item("Quantity")
                                                    Else
                                                        ' Stops only when a debugger is attached. Otherwise
                                                        ' the row is left uncounted.
                                                        If Debugger.IsAttached Then
                                                            Debugger.Break()
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Catch ex As DeletedRowInaccessibleException

                                        Exit Try
                                    Catch ex As RowNotInTableException
                                        ErrorHandler(ex, "SumTotalsAndRecalcPayedAmount.Increase.System.Data.RowNotInTableException")
                                        Exit Try
                                    Catch ex As Exception

                                        Exit Try
                                    End Try
                                Next

                                ' Checks every view row against its CombiQuantity threshold. Only
                                ' the first row of each group carries a nonzero RowsQuantity, so
                                ' only that row can reach the threshold.
                                For Each rCombiArticles As DataRow In myCombiArticlesView.Rows
                                    Try
                                        Dim sArticles As String = ""
                                        Dim selectedArticleGroupID As Integer = -1
                                        Dim articleFound As Boolean = False
                                        ' Starts at 1, the number of combi units when RowsQuantity
                                        ' equals CombiQuantity exactly.
                                        Dim rowsquantityCalculated As Integer = 1

                                        If Not rCombiArticles.Item("RowsQuantity") Is DBNull.Value Then
                                            If Not rCombiArticles.Item("CombiQuantity") Is DBNull.Value Then

                                                ' Above the threshold, the unit count is truncated.
                                                ' For example, RowsQuantity 5 and CombiQuantity 2
                                                ' give Fix(2.5) = 2 combis, and 7 and 3 give 2.
                                                ' Equal values give 1, and a count below the
                                                ' threshold sets nothing. A CombiQuantity of 0 makes
                                                ' the division throw, and that exception is reported
                                                ' by the generic catch.
                                                If (rCombiArticles.Item("RowsQuantity") > rCombiArticles.Item("CombiQuantity")) And (rCombiArticles.Item("RowsQuantity") > 0) Then
                                                    rowsquantityCalculated = Fix(rCombiArticles.Item("RowsQuantity") / rCombiArticles.Item("CombiQuantity"))
                                                    articleFound = True
                                                ElseIf (rCombiArticles.Item("RowsQuantity") = rCombiArticles.Item("CombiQuantity")) And (rCombiArticles.Item("RowsQuantity") > 0) Then
                                                    articleFound = True
                                                End If

                                                If articleFound Then
                                                    ' Looks up the combi itself as an article whose ID
                                                    ' is CombiID, to get its group and number. If it is
                                                    ' not found, the values stay -1 and empty.
                                                    Dim combiArticleCandidates() As DataRow = ArticlesTable.Select(String.Format("ID={0}", rCombiArticles.Item("CombiID")))

                                                    If combiArticleCandidates.Length > 0 Then
                                                        selectedArticleGroupID = combiArticleCandidates(0).Item("ArticleGroupID")
                                                        sArticles = combiArticleCandidates(0).Item("Number")

                                                    End If

                                                    'article(s) exists in current sales. Update quantity.
                                                    Dim cusalRow As DataRow = GetCashRow(rCombiArticles.Item("CombiID"), "ArticleID")
                                                    ' If the sale already has a row for this combi, its
                                                    ' quantity is overwritten rather than added to, and
                                                    ' a state of 0 is raised to 1. CalcRow then
                                                    ' recomputes the row. If there is no such row,
                                                    ' AddRow creates one, passing CombiDiscountAmount
                                                    ' and the computed quantity among its arguments.
                                                    If Not cusalRow Is Nothing Then
                                                        cusalRow.Item("Quantity") = rowsquantityCalculated
                                                        If cusalRow.Item("State") = 0 Then cusalRow.Item("State") = 1
                                                        CalcRow(cusalRow, cusalRow.Item("Quantity"), Nothing, Nothing)

                                                    Else
                                                        'Olika...
                                                        Dim VatID As Integer = 0
                                                        If Not rCombiArticles.Item("VatID") Is DBNull.Value Then VatID = rCombiArticles.Item("VatID")
                                                        AddRow(rCombiArticles.Item("CombiID"), sArticles, rCombiArticles.Item("Description"), rCombiArticles.Item("CombiDiscountAmount"), 0, rowsquantityCalculated, 0, selectedArticleGroupID, "", False, 0, 0, 8, 0, False, Nothing, True, False, VatID, "")
                                                    End If
                                                ElseIf myCombiArticlesView.Select(String.Format("CombiID={0}", rCombiArticles.Item("CombiID")))(0) Is rCombiArticles Then
                                                    Dim staleRow As DataRow = GetCashRow(rCombiArticles.Item("CombiID"), "ArticleID")
                                                    If Not staleRow Is Nothing Then
                                                        staleRow.Item("Quantity") = 0
                                                        CalcRow(staleRow, staleRow.Item("Quantity"), Nothing, Nothing)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Catch ex As DeletedRowInaccessibleException

                                        Exit Try
                                    Catch ex As RowNotInTableException

                                        Exit Try
                                    Catch ex As Exception
                                        ErrorHandler(ex, "SumTotalsAndRecalcPayedAmount.CombiDiscount")
                                        Exit Try
                                    End Try
                                Next
                            End If

                        End If
                    End If
                End If
            Catch ex As Exception
                ErrorHandler(ex, "SumTotalsAndRecalcPayedAmount.CombiArticles")
            End Try

            ' The totals are cleared so that repeated calls never add to old values.
            myReceiptValue = 0
            myReceiptVAT = 0
            myReceiptCurrencyTotal = 0

            ' Rows in state 2 are left out. Rows with a null Price, Quantity or Discount add
            ' nothing. Value is Quantity times Price, so 3 × 12.50 adds 37.50. VAT and
            ' CurrencyTotal are added only when they are not null. Discount is checked for null
            ' but not used in the sum.
            For Each rRow As DataRow In RowsTable.Rows
                Try
                    If Not rRow.Item("State") = 2 Then
                        If Not rRow.Item("Price") Is DBNull.Value Then
                            If Not rRow.Item("Quantity") Is DBNull.Value Then
                                If Not rRow.Item("Discount") Is DBNull.Value Then
                                    myReceiptValue += rRow.Item("Quantity") * rRow.Item("Price")
                                    If Not rRow.Item("Vat") Is DBNull.Value Then
                                        myReceiptVAT += rRow.Item("Vat")
                                    End If
                                    If Not rRow.Item("CurrencyTotal") Is DBNull.Value Then
                                        myReceiptCurrencyTotal += rRow.Item("CurrencyTotal")
                                    End If
                                End If
                            End If
                        End If
                    End If
                Catch ex As RowNotInTableException
                    ErrorHandler(ex, "SumTotalsAndRecalcPayedAmount.SumTotals.System.Data.RowNotInTableException")
                Catch ex As Exception
                    ' Any other error skips only the current row.
                    Continue For
                End Try
            Next

            ' Callers pass False to update totals without recalculating paid amounts.
            If recalcPayedAmounts Then
                ReCalcPayedAmount("SEK")
            End If

            ' The toolbar is changed only for a nonzero total, and kiosk mode leaves it untouched.
            If ReceiptTotal(False) <> 0 Then

                If ReceiptControl.KioskMode Then

                Else
                    ' When a BAXI terminal object exists, manual card payment is disabled and
                    ' cash-back is shown.
                    If Not myBaxiTerminal Is Nothing Then

                        UltraToolbarsManager1.Tools("Xenta.ManualCardPayment").SharedProps.Enabled = False
                        UltraToolbarsManager1.Tools("Xenta.CashBack").SharedProps.Visible = True
                        UltraToolbarsManager1.Tools("Xenta.CashBack").SharedProps.Enabled = IIf(ReceiptTotal(False) <> 0, True, False)

                    Else

                        ' When customers may set their own card, a setInCard command is sent
                        ' before the manual card tool is shown. Otherwise that tool is hidden.
                        If XentaAllowCustomerToSetIncard.Checked Then

                            Bpti_Function(New Bpti_FunctionParamenters() With {.Command = Bpti_FunctionParamenters.Commands.setInCard})
                            UltraToolbarsManager1.Tools("Xenta.ManualCardPayment").SharedProps.Visible = True
                            UltraToolbarsManager1.Tools("Xenta.ManualCardPayment").SharedProps.Enabled = IIf(ReceiptTotal(False) <> 0, True, False)
                        ElseIf Not XentaAllowCustomerToSetIncard.Checked Then


                            UltraToolbarsManager1.Tools("Xenta.ManualCardPayment").SharedProps.Visible = False

                        End If
                    End If

                    ' This runs on both the terminal path and the non-terminal path.
                    UltraToolbarsManager1.Tools("Bambora.ManualCardPayment").SharedProps.Enabled = ReceiptTotal(False) <> 0

                End If

            End If

            ' Widens the total column as the amount grows. For example, 150000 gives 92 and
            ' 9999.99 gives 70, and negative totals fall to 70. The resize call applies the new
            ' width to the grid layout.
            If ReceiptTotal(False) >= 1000000 Then
                ReceiptControl.UltraGrid1.DisplayLayout.Bands(0).Columns("TotalInclVat").Width = 104

            ElseIf ReceiptTotal(False) >= 100000 Then
                ReceiptControl.UltraGrid1.DisplayLayout.Bands(0).Columns("TotalInclVat").Width = 92

            ElseIf ReceiptTotal(False) >= 10000 Then
                ReceiptControl.UltraGrid1.DisplayLayout.Bands(0).Columns("TotalInclVat").Width = 82

            Else
                ReceiptControl.UltraGrid1.DisplayLayout.Bands(0).Columns("TotalInclVat").Width = 70
            End If

            ReceiptControl.UltraGrid1_Resize(Nothing, Nothing)

        Catch ex As Exception
            ErrorHandler(ex, _procName)
        Finally

            ' Runs after success or failure, so the status-bar panel is always switched off.
            StatusbarDataPanel(False)

        End Try

    End Sub

#End Region

#Region "METHODS - PRIVATE"

    ''' <summary>
    ''' A control slip is always drawn into ReceiptPictureBox with the title Kontrollremsa. A normal
    ''' receipt is titled Kvitto and goes into the history tab's picture box while in history mode.
    ''' Because ReceiptPrintUI catches its own errors, False is returned only when building the
    ''' document or its parameters throws.
    ''' </summary>
    Private Function PrintOneReceipt(Optional ByVal id As Object = Nothing, Optional ByVal printHeader As Boolean = True, _
             Optional ByVal printRows As Boolean = True, Optional ByVal printFooter As Boolean = True, Optional ByVal printToPrinter As Boolean = True, Optional ByVal copyPrint As Boolean = False, Optional ByVal controlSlip As Boolean = False, _
             Optional ByVal isRefund As Boolean = False, Optional ByVal printCardInfo As Boolean = True, Optional ByVal noCode As Boolean = False, Optional ByVal extraText As String = "", Optional ByVal customerSignForInvoice As Boolean = False, Optional ByVal printerName As String = Nothing)
        Try

            Dim receipt As BelvoDex.Pos.StarReceiptDocument = Nothing
            If controlSlip Then
                receipt = New Pos.StarReceiptDocument(ReceiptPictureBox, "Kontrollremsa")
            Else
                receipt = New Pos.StarReceiptDocument(IIf(myIsInHistoryMode, myHistoryTabUserControl.HistoryReceiptPictureBox, ReceiptPictureBox), "Kvitto")
            End If


            Dim params As ReceiptPrintParams = New ReceiptPrintParams With {
                .Receipt = receipt,
                .id = id,
                .printHeader = printHeader,
                .printRows = printRows,
                .printFooter = printFooter,
                .printToPrinter = printToPrinter,
                .copyPrint = copyPrint,
                .controlSlip = controlSlip,
                .isRefund = isRefund,
                .printCardInfo = printCardInfo,
                .noCode = noCode,
                .extraText = extraText,
                .customerSignForInvoice = customerSignForInvoice,
                .printerName = printerName
            }

            ReceiptPrintUI(params)

            Return True
        Catch ex As Exception
            ErrorHandler(ex, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Takes its argument as Object and casts it. Anything other than a ReceiptPrintParams makes
    ''' the cast throw, and ErrorHandler reports it. The fields are passed to ReceiptPrint in the
    ''' same order as PrintOneReceipt's parameters.
    ''' </summary>
    Private Sub ReceiptPrintUI(ByVal params As Object)
        Try
            Dim params2 As ReceiptPrintParams = CType(params, ReceiptPrintParams)


            With params2

                ReceiptPrint(
                    .Receipt,
                    .id,
                    .printHeader,
                    .printRows,
                    .printFooter,
                    .printToPrinter,
                    .copyPrint,
                    .controlSlip,
                    .isRefund,
                    .printCardInfo,
                    .noCode,
                    .extraText,
                    .customerSignForInvoice,
                    .printerName
                )

            End With
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

#End Region

End Class
