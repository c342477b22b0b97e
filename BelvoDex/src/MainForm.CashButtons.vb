Imports BelvoDex.Core

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the command of a pressed touch button of the till (a left click outside design mode;
    ''' other buttons are for the button designer's menu). The command's Function picks the sub that does the job,
    ''' with Argument1 and Argument2 as its values; a Macro runs each command of its macro code
    ''' in turn through this same dispatcher.
    ''' </summary>
    Private Sub myCashButtonPanel_CashButtonClick(ByRef button As CashTouchUltraButton, ByVal mouseButton As System.Windows.Forms.MouseButtons) Handles myCashButtonsPanel.CashButtonClick
        ' The Finally below runs on every exit, including the early return for a non-left click or
        ' design mode, so the receipt control always gets focus back.
        Try
            If mouseButton <> System.Windows.Forms.MouseButtons.Left OrElse myDesignStateButtonTool.Checked Then Return
            ' Pressing any button pushes the timer's next tick to 5000 ms from now, repeating
            ' every 5000 ms after that.
            If myShowSumOnDisplayTimer IsNot Nothing Then myShowSumOnDisplayTimer.Change(5000, 5000)

            ' Quotes around the arguments are removed first, so 'A1' and A1 reach the subs below
            ' as the same value.
            Dim argument1 As String = CashButtonArgument(button.Command.Argument1)
            Dim argument2 As String = CashButtonArgument(button.Command.Argument2)
            DebugLogg(String.Format("CashButton {0}({1},{2})", button.Command.Function, argument1, argument2))

            ' The Function text is mapped to a Functions value through myCashButtonsFunctionID;
            ' any exception raised there, or in a case below, goes to the Catch at the end.
            Select Case myCashButtonsFunctionID.Item(button.Command.Function)
                Case CashButtonPanel.Functions.NotAssigned

                Case CashButtonPanel.Functions.Macro
                    ' The macro code holds "Function(arguments)" commands, each ended by "#";
                    ' an older button carries the code quoted in Argument1 instead.
                    Dim code As String = If(button.MacroCode, argument1)
                    ' "GetArticleByID(12)#Payment(Cash)#" splits into two commands plus an empty
                    ' trailing part, which the check below skips.
                    For Each part As String In code.Split("#"c)
                        ' Braces are removed from the command text before it is parsed.
                        Dim commandText As String = part.Replace("{", "").Replace("}", "").Trim
                        If commandText.Length = 0 Then Continue For
                        ' Each command gets its own temporary button, so the macro's button and
                        ' its Command are never changed.
                        Dim macroButton As New CashTouchUltraButton(Nothing)
                        macroButton.Command = New CashTouchUltraButton.ButtonCommand(commandText)
                        ' The macro's caption is copied so an error in one command is reported
                        ' under the button that was pressed.
                        macroButton.Caption = button.Caption
                        ' A Macro command inside a macro is skipped, so a macro cannot run itself
                        ' again through this sub.
                        If macroButton.Command.Function <> CashButtonPanel.Functions.Macro.ToString Then
                            ' The inner call passes the same Left mouse button, so it passes the
                            ' early-return check, and it has its own Catch, SetButtonState and
                            ' focus step.
                            myCashButtonPanel_CashButtonClick(macroButton, mouseButton)
                        End If
                    Next

                Case CashButtonPanel.Functions.ShowLayer, CashButtonPanel.Functions.ShowTabLayer
                    ' Val reads the leading number, so "3" gives layer 3 and text with no number
                    ' gives 0; the layer's buttons are loaded before the layer is shown.
                    CashButtonLoadForLayer(CInt(Val(argument1)))
                    myCashButtonsPanel.ShowLayer(CInt(Val(argument1)))
                    SetButtonState()

                Case CashButtonPanel.Functions.GetArticleByID
                    Logg("Kassaknapp: Sök vara på ID", "BelvoDex")
                    GetArticleByID(CInt(Val(argument1)))
                    ' Totals and the paid amount are recalculated after an article row may have
                    ' been added.
                    SumTotalsAndRecalcPayedAmount(True)

                Case CashButtonPanel.Functions.GetArticleByNumber
                    Logg("Kassaknapp: Sök vara på nummer", "BelvoDex")
                    GetArticleByNumber(argument1)
                    SumTotalsAndRecalcPayedAmount(True)

                Case CashButtonPanel.Functions.GetArticleGroupByID
                    GetArticleGroupByID(CInt(Val(argument1)))

                Case CashButtonPanel.Functions.GetArticleGroupByNumber
                    GetArticleGroupByNumber(argument1)

                Case CashButtonPanel.Functions.CloseVariantPanelDynamicsNav2015
                    myVariantButtonsPanel.Visible = False
                    myCashButtonsPanel.BringToFront()

                Case CashButtonPanel.Functions.GetDynamicsNav2015SalesOrderByNumber
                    NavGetSalesOrder(argument1)

                Case CashButtonPanel.Functions.CancelReceipt
                    Logg("Kassaknapp: Avbryt kvitto", "BelvoDex")
                    CancelReceipt(0)

                Case CashButtonPanel.Functions.ClearRow
                    ClearRow()

                Case CashButtonPanel.Functions.Payment
                    ' Payment(Cash) or Payment(1) pays by that pay type; without one the pay ways
                    ' show.
                    Dim payWay As Globals.PayType
                    ' With ignoreCase True, "cash" and "Cash" both parse, and a plain number such
                    ' as "1" also parses by its enum value.
                    If argument1.Length > 0 AndAlso [Enum].TryParse(argument1, True, payWay) Then
                        myPaywayUserControl_ButtonClicked(payWay)
                    Else
                        ShowPayWay()
                    End If

                Case CashButtonPanel.Functions.PaymentDialog
                    ShowPayWay()

                Case CashButtonPanel.Functions.GiftCard
                    CashButtonGiftCard()

                Case CashButtonPanel.Functions.GiftCardDialog
                    ShowCashButtonAmountPage(AmountAndQuantityUserControl2.States.PurchaseGiftcard, "Ange belopp för presentkortet")

                Case CashButtonPanel.Functions.GiftCardPaymentDialog
                    myPaywayUserControl_ButtonClicked(Globals.PayType.GiftCard)

                Case CashButtonPanel.Functions.AbstractionDialog
                    ShowCashButtonAmountPage(AmountAndQuantityUserControl2.States.CashWidthrawl, "Ange belopp för utlägget")

                Case CashButtonPanel.Functions.CouponDialog
                    myPaywayUserControl_ButtonClicked(Globals.PayType.Coupon)

                Case CashButtonPanel.Functions.PriceAndQuantity
                    ' PriceAndQuantity(quantity,price) sets what it is given on the active row.
                    If argument1.Length > 0 Then SetQuantity(CDec(Val(argument1)))
                    If argument2.Length > 0 Then SetPrice(CDec(Val(argument2)))
                    ' Only when both arguments are empty does the quantity page open, so
                    ' PriceAndQuantity(2,) just sets quantity 2.
                    If argument1.Length = 0 And argument2.Length = 0 Then ShowQuantityAndAmount(False)

                Case CashButtonPanel.Functions.PriceAndQuantityDialog, CashButtonPanel.Functions.ShowQuantity
                    ShowQuantityAndAmount(False)

                Case CashButtonPanel.Functions.ShowPrice
                    ShowQuantityAndAmount(True)

                Case CashButtonPanel.Functions.DiscountRowProcent, CashButtonPanel.Functions.SetDiscountProcent
                    ' An empty argument gives Val 0, so the row gets a 0 percent discount.
                    SetDiscountProcentOnRow(CDec(Val(argument1)))

                Case CashButtonPanel.Functions.DiscountDialog
                    If argument1.Length > 0 Then
                        SetDiscountProcentOnRow(CDec(Val(argument1)))
                    Else
                        ShowQuantityAndAmount(True)
                    End If

                Case CashButtonPanel.Functions.SetDiscountProcentOnAllRows
                    SetDiscountProcentOnAllRows(CDec(Val(argument1)))

                Case CashButtonPanel.Functions.DescriptionAddText, CashButtonPanel.Functions.SetTextOnRow
                    SetTextOnRow(argument1)

                Case CashButtonPanel.Functions.DescriptionAddTextDialog
                    AddTextLine()

                Case CashButtonPanel.Functions.Refund
                    Refund()

                Case CashButtonPanel.Functions.RefundDialog
                    ' An old receipt is picked and refunded.
                    If mySearchReceiptDialog Is Nothing Then mySearchReceiptDialog = New SearchReceiptDialog
                    ' This dialog is kept in a field and reused between presses, and a refund runs
                    ' only on OK with an ID above 0.
                    If mySearchReceiptDialog.ShowDialog(Me) = DialogResult.OK AndAlso mySearchReceiptDialog.ID > 0 Then
                        RefundOldReceipt(mySearchReceiptDialog.ID)
                    End If

                Case CashButtonPanel.Functions.SearchArticles, CashButtonPanel.Functions.SearchAllArticles
                    ' The flag is True only for SearchArticles and False for SearchAllArticles.
                    Using dialog As New SearchArticlesDialog(button.Command.Function = CashButtonPanel.Functions.SearchArticles.ToString)
                        If dialog.ShowDialog(Me) = DialogResult.OK AndAlso dialog.ID > 0 Then
                            GetArticleByID(dialog.ID)
                            SumTotalsAndRecalcPayedAmount(True)
                        End If
                    End Using

                Case CashButtonPanel.Functions.CashierID
                    ' The editor's double-click handler is called directly, with the editor as
                    ' sender, to start the cashier ID entry.
                    CashierIDUltraNumericEditor_DoubleClick(CashierIDUltraNumericEditor, EventArgs.Empty)
                    CashierIDUltraNumericEditor.Focus()

                Case CashButtonPanel.Functions.OpenCashDrawer
                    Logg("Kassaknapp: Öppna kassalådan", "BelvoDex")
                    OpenCashDrawer()

                Case CashButtonPanel.Functions.SortAllRowsOnLowestPrice
                    SortAllRowsOnLowestPrice()

                Case CashButtonPanel.Functions.MergeAllRows
                    MergeAllRows()

                Case CashButtonPanel.Functions.PreviousRow, CashButtonPanel.Functions.NextRow
                    ' PreviousRow steps -1 and NextRow steps +1.
                    MoveActiveReceiptRow(IIf(button.Command.Function = CashButtonPanel.Functions.PreviousRow.ToString, -1, 1))

                Case CashButtonPanel.Functions.Registration
                    ' The rows are stored as a registration of goods, not as a sale.
                    If RowsTable.Rows.Count > 0 Then
                        ' A new receipt starts only if the save returned True; with no rows
                        ' nothing is saved.
                        If SaveReceipt(ReceiptStatus.Registration) Then NewReceipt(True)
                    End If

                Case CashButtonPanel.Functions.EnterBarCodeNumber
                    Using dialog As New FreeTextDialog
                        dialog.Text = "Ange streckkod"
                        ' With AcceptsReturn off, Enter is not taken as a new line in the bar code
                        ' text.
                        dialog.FreeTextUltraTextEditor.AcceptsReturn = False
                        If dialog.ShowDialog(Me) = DialogResult.OK AndAlso dialog.FreeTextUltraTextEditor.Text.Trim.Length > 0 Then
                            ' The typed code takes the same path as a scanned one, trimmed, and
                            ' only when it is not blank.
                            MainForm_BarCodeScanned(dialog.FreeTextUltraTextEditor.Text.Trim)
                        End If
                    End Using

                Case CashButtonPanel.Functions.TableNoteShowTableButtonLayer
                    ' The license decides which table view is shown.
                    If LicenseInfo.IsAppPresent("VALNONIA") Then
                        ValnoniaShowTableButtonUserControl()
                    Else
                        ShowTableButtonUserControl()
                    End If

                Case CashButtonPanel.Functions.TableNoteSaveAndPrintBongs
                    If LicenseInfo.IsAppPresent("VALNONIA") Then
                        SaveAndPrintBongForTablenoteAndValnonia()
                    Else
                        SaveAndPrintBongForTablenoteAndPinchos()
                    End If

                Case CashButtonPanel.Functions.TableNoteSetTakeAwayVat
                    SetTakeAwayVat()

                Case Else
                    ' Functions of the kiosk and variant panels, and those with no job on this
                    ' panel, do nothing here.
                    DebugLogg(String.Format("CashButton {0}: no job on the till's panel", button.Command.Function))
            End Select

            ' This also runs for NotAssigned and unknown functions, but not after the early
            ' return.
            SetButtonState()
        Catch ex As Exception
            ErrorHandler(ex, String.Format("myCashButtonsPanel.CashButtonClick {0} {1} {2}", button.Caption, button.Command.Argument1, button.Command.Argument2))
        Finally
            ReceiptControl.Focus()
        End Try
    End Sub

    ''' <summary>A command's argument without the quotes around it: 'A1' and "A1" give A1.</summary>
    Private Shared Function CashButtonArgument(text As String) As String
        ' Nothing is treated as empty text.
        text = If(text, "").Trim
        ' Both ends must carry the same kind of quote: a lone ' or 'A1" stays unchanged, and
        ' AndAlso binds tighter than OrElse here.
        If text.Length >= 2 AndAlso (text.StartsWith("'") AndAlso text.EndsWith("'") OrElse text.StartsWith("""") AndAlso text.EndsWith("""")) Then
            ' Only one pair is removed, so ''A'' becomes 'A'.
            text = text.Substring(1, text.Length - 2)
        End If
        Return text
    End Function

    ''' <summary>
    ''' The amount page for a gift card bought or an outlay from the drawer; its OK handler
    ''' (myAmountAndQuantityUserControl_OkClicked) adds the row for the state given.
    ''' </summary>
    Private Sub ShowCashButtonAmountPage(state As AmountAndQuantityUserControl2.States, text As String)
        ' Only a gift card purchase sets the gift card mode to Debit; an outlay leaves the mode as
        ' it was.
        If state = AmountAndQuantityUserControl2.States.PurchaseGiftcard Then Globals.GiftCardMode = Globals.DebitMode.Debit
        With myAmountAndQuantityUserControl
            .State = state
            .TextLabel.Text = text
            ' The page starts from a count of 1, amount 0 and no unit each time, so values from
            ' the last use do not carry over.
            .Count = 1
            .Amount = 0
            .Unit = ""
            .Visible = True
            .HideCount()
            .ShowAmountPage()
            .BringToFront()
        End With
        ' DoEvents lets the page paint before control returns to the dispatcher.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Pays the rest with a swiped gift card, or, when the rest is negative, puts the money owed
    ''' back onto the card: the card's new balance row and the gift card payment row are made.
    ''' </summary>
    Private Sub CashButtonGiftCard()
        ' With a total of 300 and 500 paid, rest is -200, so money is owed back; with 300 total
        ' and 150 paid, rest is 150.
        Dim rest As Decimal = ReceiptTotal(True) - PaymentTotal()
        Globals.MagneticCardMode = IIf(rest < 0, Globals.DebitMode.Debit, Globals.DebitMode.Kredit)
        ' The variable is untyped, so the members used below are resolved at run time and both
        ' dialog types must have them.
        Dim giftcardDialog
        If LicenseInfo.IsAppPresent("PINCHOS") Then
            giftcardDialog = New PinchosMagneticCardDialog()
        Else
            giftcardDialog = New MagneticCardDialog
        End If
        With giftcardDialog
            .Text = IIf(rest < 0, "Ange tillgodo belopp på presentkort", "Ange belopp du vill betala med från presentkortet")
            ' The dialog opens with the rest as a positive amount, 200 or 150 in the examples
            ' above.
            .Amount = Math.Abs(rest)
            If .ShowDialog(Me) = DialogResult.OK AndAlso giftcardDialog.myCardData.Trim.Length > 0 Then
                ' Money onto the card is a negative payment; money from it a positive one.
                Dim amount As Decimal = IIf(rest < 0, -giftcardDialog.myCardAmount, giftcardDialog.myCardAmount)
                ' The card is keyed by its trimmed data, while the payment row below keeps the
                ' data with only trailing spaces trimmed.
                Globals.MagneticCard_Add(giftcardDialog.myCardData.Trim, -amount)
                SetPayedAmount(Globals.PayType.GiftCard, "Presentkort", amount, myCurrency, giftcardDialog.myCardData.TrimEnd)
            End If
        End With
        ' The recalculation runs even when the dialog was cancelled.
        ReCalcPayedAmount("SEK")
    End Sub

    ''' <summary>Activates the receipt row step rows above (-1) or below (1) the active one.</summary>
    Private Sub MoveActiveReceiptRow(stepRows As Integer)
        With ReceiptControl.UltraGrid1
            ' On an empty grid nothing is activated and no row is displayed.
            If .Rows.Count = 0 Then Return
            ' With no active row, the last row is picked whatever the step is.
            Dim index As Integer = If(.ActiveRow Is Nothing, .Rows.Count - 1, .ActiveRow.Index + stepRows)
            ' The index is clamped to the grid: with 5 rows and row 4 active, +1 gives 5, which
            ' becomes 4; at row 0, -1 stays at 0.
            index = Math.Max(0, Math.Min(.Rows.Count - 1, index))
            .Rows(index).Activate()
            .Rows(index).Selected = True
            ' myRowID follows the activated row through its RowID cell before that row is
            ' displayed.
            myRowID = .Rows(index).Cells("RowID").Value
        End With
        DisplayCurrentGridRow()
    End Sub

End Class
