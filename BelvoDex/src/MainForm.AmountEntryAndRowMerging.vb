' Handles confirmation of the amount and quantity entry control by branching on its state.
' Depending on that state it edits the active receipt row, adds a cash withdrawal, article,
' article group or gift card row, or registers a gift card payment. Most branches then run CalcRow
' on the row, call SumTotalsAndRecalcPayedAmount(True) and finally SetButtonState. It also merges
' rows that share an article, unit price and discount into one row with their quantities summed.
' This is done either for the open receipt held in RowsTable or for a receipt picked in the
' history grid, whose stored rows are replaced in the database. The remaining handlers save the
' autogiro caption to the registry and keep the external display toggle and maximize setting in
' step with that window.
Option Explicit On

Imports BelvoDex.Sync.Visma
Imports BelvoDex.Core

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form
	Implements BBS.BAXI.IBaxiEvents, Plugins.IPluginHost

#Region "AmountAndQuantityUserControl OkClicked"

	''' <summary>
	''' Every branch runs inside one Try, so any failure goes to ErrorHandler and the closing
	''' SetButtonState is skipped. A state with no matching Case does nothing but still reaches
	''' SetButtonState.
	''' </summary>
	Private Sub myAmountAndQuantityUserControl_OkClicked() Handles myAmountAndQuantityUserControl.OkClicked
		Try
			Select Case myAmountAndQuantityUserControl.State
				Case AmountAndQuantityUserControl2.States.Standard
					' Standard works only on the grid's active row; with no active row nothing
					' changes. The form field myRowID is set here as a side effect before the
					' matching cash row is fetched.
					Dim myActiveRow As Infragistics.Win.UltraWinGrid.UltraGridRow = ReceiptControl.UltraGrid1.ActiveRow
					If Not myActiveRow Is Nothing Then
						myRowID = CInt(myActiveRow.Cells("RowID").Value)
						Dim myRow As DataRow = GetCashRow(myRowID, "RowID")
						If myRow("State") = RowStates.Order Then myRow("State") = RowStates.Reciept
						myTableHasChanged = True

						' With the DISCOUNTQUANTITY licence and a count above 1,
						' IncreaseDiscountQuantity decides the path. When it returns True, CalcRow
						' gets only the count and no amount; otherwise it also gets the entered
						' amount. If no article matches the row's ArticleID, the plain count and
						' amount path is used.
						If LicenseInfo.IsAppPresent("DISCOUNTQUANTITY") And myAmountAndQuantityUserControl.CountUltraNumericEditor.Value > 1 Then
							DebugLogg($"Has discountquantity Count.Value:{myAmountAndQuantityUserControl.CountUltraNumericEditor.Value} Amount.Value:{myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value}")
							Dim myArticleRows() As DataRow = Globals.ArticlesTable.Select($"ID={myRow("ArticleID")}")
							If myArticleRows.Length > 0 Then
								Dim myIncreaseDiscountQuantity As Boolean = IncreaseDiscountQuantity(myArticleRows(0), myRow, myAmountAndQuantityUserControl.CountUltraNumericEditor.Value)
								If myIncreaseDiscountQuantity Then
									DebugLogg($"Has discountquantity and will increase Count.Value:{myAmountAndQuantityUserControl.CountUltraNumericEditor.Value} Amount.Value:{myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value}")
									CalcRow(myRow, myAmountAndQuantityUserControl.CountUltraNumericEditor.Value, Nothing, Nothing)
								Else
									DebugLogg($"Has discountquantity and will not increase Count.Value:{myAmountAndQuantityUserControl.CountUltraNumericEditor.Value} Amount.Value:{myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value}")
									CalcRow(myRow, myAmountAndQuantityUserControl.CountUltraNumericEditor.Value, myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value, Nothing)
								End If
							Else
								CalcRow(myRow, myAmountAndQuantityUserControl.CountUltraNumericEditor.Value, myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value, Nothing)
							End If
						Else
							DebugLogg($"No discountquantity Count.Value:{myAmountAndQuantityUserControl.CountUltraNumericEditor.Value} Amount.Value:{myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value}")
							' Under the WWATCH2 licence the article is looked up by Number, with
							' single quotes doubled so the filter expression stays valid. The row
							' is recalculated with the entered count and amount only when the
							' article's group Number is "M".
							If LicenseInfo.IsAppPresent("WWATCH2") Then
								'3551
								'OPERATION Betalning på Websida
								'NUMBER ARTICLE WWatch2
								'Omblockning av tablå
								'M OK
								'3552
								If Globals.ArticlesTable Is Nothing Then GetArticlesTable()
								If Globals.ArticleGroupsTable Is Nothing Then GetArticleGroupRow(0)
								Dim myCopyRowAfterQuestion As Boolean = False
								Dim myArticleRows() As DataRow = Globals.ArticlesTable.Select($"Number='{myRow("Number").ToString.Replace("'", "''")}'")
								If myArticleRows.Length > 0 Then
									Dim myGroups() As DataRow = Globals.ArticleGroupsTable.Select($"ID={myArticleRows(0)("ArticleGroupID")}")
									If Not myGroups Is Nothing AndAlso myGroups.Length > 0 Then

										If myGroups(0)("Number") = "M" Then
											CalcRow(myRow, myAmountAndQuantityUserControl.CountUltraNumericEditor.Value, myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value, Nothing)
											myCopyRowAfterQuestion = True
										End If
									End If
								End If

								' For any other found article the edited row keeps its values and
								' count minus one extra rows of quantity 1 are added. For example,
								' a count of 3 adds two rows; a count of 1 adds none.
								If Not myCopyRowAfterQuestion AndAlso myArticleRows.Length > 0 Then
									Dim myQuentity As Integer = myAmountAndQuantityUserControl.CountUltraNumericEditor.Value - 1
									For i As Integer = 1 To myQuentity
										AddDataRowToGrid(myArticleRows(0), 1, Nothing, True, 0, "")
									Next
								End If
							Else
								CalcRow(myRow, myAmountAndQuantityUserControl.CountUltraNumericEditor.Value, myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value, Nothing)
							End If
						End If

						' Runs after every Standard edit: the row is logged, totals are resummed,
						' and the status line shows the description with line breaks removed.
						DebugLogg($"myAmountAndQuantityUserControl.OkClicked {myRow("Number")} {myRow("Description")} {myRow("Quantity").ToString} {myRow("PriceInclVat").ToString} {myRow("Discount").ToString}")
						SumTotalsAndRecalcPayedAmount(True)
						SetRowStatusInfo(myRow("Description").ToString.Replace(vbNewLine, ""), CType(myRow("Quantity"), Decimal), CType(myRow("Unit"), String), CType(myRow("Number"), String))

					End If

				' A cash withdrawal first asks for a note; if the dialog is cancelled no row is
				' added and no payment is set.
				Case AmountAndQuantityUserControl2.States.CashWidthrawl
					Using ftd As New FreeTextDialog()
					With ftd
						.Text = "Ange notering till ditt utlägg"
						With .FreeTextUltraTextEditor
							.Text = ""
							.AlwaysInEditMode = True
						End With
						If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
							Logg($"Kassaknapp: Utlägg med {myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value} {System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol}", "BelvoDex")
							'Lägg till en rad med utläggsbeloppet
							Dim myCashGroupID As Integer = -1
							Dim myArticleGroupNumber As String = ""
							' Padding to 245 characters before Substring lets shorter notes pass
							' without an out-of-range error, and Trim removes the padding again. A
							' 10-character note stays 10 characters, while a 300-character note is
							' cut to 245.
							Dim myCashGroupDescription As String = "Utlägg: " & vbNewLine & .FreeTextUltraTextEditor.Text.PadRight(245).Substring(0, 245).Trim
							' The entered amount is negated, so entering 100 adds a row of -100
							' that lowers the receipt total. The price excluding VAT gets the same
							' value because the row carries no VAT.
							Dim myPriceInclVat As Decimal = myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value * -1
							Dim myDiscount As Decimal = 0.0
							Dim myQuantity As Decimal = 1
							Dim myVat As Decimal = 0.0
							Dim myVatGroupID As Integer = 1				'32614[J]
							Dim myUnit As String = ""
							Dim myPrintAbleNoReceipt As Boolean = False
							Dim myVatID As Integer = 0
							Dim myPriceexkVat As Decimal = myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value * -1
							Dim myRowType As Integer = 8		'Ska ha egna värden
							Dim myCostAccountNumber As Integer = 0			'v32507
							Dim myKeepCashGroupOnDelete As Boolean = False

							Dim myDataRow = AddRow(myCashGroupID, myArticleGroupNumber, myCashGroupDescription, myPriceInclVat, myDiscount, myQuantity, myVat, myVatGroupID, myUnit, myPrintAbleNoReceipt, 0, myPriceexkVat, myRowType, myCostAccountNumber, myKeepCashGroupOnDelete, Nothing, False, False, 4, "")
							' AddRow's VAT values are overwritten so the row has zero VAT and
							' posts to the accounts chosen in the two combo editors. TotalInclVat
							' can copy PriceInclVat because quantity is 1 and discount is 0.
							myDataRow.BeginEdit()
							myDataRow("VatID") = 4
							myDataRow("Vat") = 0
							myDataRow("VatAddProcent") = 0
							myDataRow("VatSubtractProcent") = 0
							myDataRow("VatAccountNumber") = Vat1AccountNumerUltraComboEditor.Value
							myDataRow("SalesAccountNumber") = AbstractionAccountNumberUltraComboEditor.Value	'v31362
							myDataRow("CostAccountNumber") = 0
							myDataRow("TotalInclVat") = myDataRow("PriceInclVat")
							myDataRow.EndEdit()

							'Ändra till kontant
							SetPayedAmount(PayType.Cash, "Kontant", myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value * -1, myCurrency, "")

							' The cash payment has just been set to the same negated amount, so
							' after recalculation the paid amount matches the negative receipt
							' total.
							CalcRow(myDataRow, Nothing, Nothing, Nothing)
							SumTotalsAndRecalcPayedAmount(True)
							SelectReceiptGridRow()

							' DoEvents and the 500 ms pause let the form repaint before the drawer
							' opens. The receipt is closed and a new one started only when
							' Receipt() returns True.
							Application.DoEvents()
							Threading.Thread.Sleep(500)
							OpenCashDrawer()
							If Receipt() Then NewReceipt(True)
						End If
					End With
					End Using

				' The articles table is loaded on first use. An ArticleID with no matching article
				' adds nothing.
				Case AmountAndQuantityUserControl2.States.ArticleZeroPrice
					If Globals.ArticlesTable Is Nothing Then GetArticlesTable()
					Dim myArticleRows() As DataRow = Globals.ArticlesTable.Select($"ID={myAmountAndQuantityUserControl.ArticleID}")
					If myArticleRows.Length > 0 Then
						AddDataRowToGrid(myArticleRows(0), myAmountAndQuantityUserControl.CountUltraNumericEditor.Value, myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value, True, 0, "")
					End If

				' Builds a free row from the chosen article group, creating ArticleGroupsTable on
				' first use. The group's own ID is passed as the VAT group ID, with the entered
				' amount and count.
				Case AmountAndQuantityUserControl2.States.Group
					If ArticleGroupsTable Is Nothing Then ArticleGroupsTable = New BelvoDex.Core.SqlTable(ConnectionString, "ArticleGroupsTable", True, "*", "", "Description", False)
					Dim drc() As DataRow = ArticleGroupsTable.Select($"ID={myAmountAndQuantityUserControl.GroupID}")
					If drc.Length > 0 Then
						Dim myNewRow As DataRow = drc(0)
						Dim myVatID As DataRow = Globals.GetVatRow(CInt(myNewRow("VatID")))
						Dim myCashGroupID = -1
						Dim myArticleGroupNumber As String = CStr(-1)
						Dim myCashGroupDescription As String = myNewRow("Description").ToString
						Dim myPriceInclVat As Decimal = myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value
						Dim myDiscount As Decimal = 0
						Dim myQuantity As Decimal = myAmountAndQuantityUserControl.CountUltraNumericEditor.Value
						Dim myVat As Decimal = 0.0
						Dim myVatGroupID As Integer = CInt(myNewRow("ID"))
						Dim myUnit As String = ""
						Dim myPrintAbleNoReceipt As Boolean = False
						Dim myReceiptSystemID As Integer = 0
						Dim myPriceexkVat As Decimal = 0.00
						Dim myRowType As Integer = 8		'Ska ha egna värden
						Dim myCostAccountNumber As Integer = 0			'v32507
						Dim myKeepCashGroupOnDelete As Boolean = False
						Dim NewRow = AddRow(myCashGroupID, myArticleGroupNumber, myCashGroupDescription, myPriceInclVat, myDiscount, myQuantity, myVat, myVatGroupID, myUnit, myPrintAbleNoReceipt, myReceiptSystemID, myPriceexkVat, myRowType, myCostAccountNumber, myKeepCashGroupOnDelete, Nothing, False, False, 0, "")
						CalcRow(NewRow, Nothing, Nothing, Nothing)
						SumTotalsAndRecalcPayedAmount(True)
						SelectReceiptGridRow()
						' When this is the first row on the receipt, the buttons are refreshed
						' straight away.
						If ReceiptControl.UltraGrid1.Rows.Count = 1 Then
							SetButtonState()
						End If
						' A non-empty NotifyMessage on the group is shown once the row has been
						' added.
						If myNewRow("NotifyMessage").ToString.Length > 0 Then
							MsgBox(myNewRow("NotifyMessage").ToString, MsgBoxStyle.Information, "Meddelande för varugrupp " & myNewRow("Number").ToString)
						End If
					End If

				' The entered amount is registered as a gift card payment, paid amounts are
				' recalculated and GiftCardAmount takes the resulting gift card total.
				Case AmountAndQuantityUserControl2.States.PayWithGiftcard
					SetPayedAmount(PayType.GiftCard, "Presentkort", myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value, myCurrency, "")
					ReCalcPayedAmount("SEK")
					GiftCardAmount = myPayedGiftCardAmount
					' And binds tighter than Or, so this reads as (paid >= total And total <> 0)
					' Or total < 0. A total of 200 with 250 paid finishes the receipt, a total of
					' 0 never does, and a total of -50 always does.
					If (PaymentTotal() >= ReceiptTotal(False)) And (ReceiptTotal(False) <> 0) Or (ReceiptTotal(False) < 0) Then
						If Receipt() Then NewReceipt(True)
					End If

				' Purchase and refund build the same positive gift card row from the entered
				' amount.
				Case AmountAndQuantityUserControl2.States.PurchaseGiftcard, AmountAndQuantityUserControl2.States.RefundWithGiftcard

					GiftCardAmount = myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value
					Dim myArticleNumber As String = ""
					' These licence checks run in order and each one overwrites the last. When
					' several licences are present, the last matching one decides the article
					' number, and most of them clear it to "".
					If LicenseInfo.IsAppPresent("VBS") Then myArticleNumber = "PRESENTKORT"
					If LicenseInfo.IsAppPresent("NAV2015") Then myArticleNumber = ""
					If LicenseInfo.IsAppPresent("EEKONOMI") Then myArticleNumber = CStr(Core.Tools.GetRegistryValue("ArticleNumberForGiftCard", "", "Integration\Visma eEkonomi", "BelvoDex"))
					If LicenseInfo.IsAppPresent("VISMAADMIN") Then myArticleNumber = ""
					If LicenseInfo.IsAppPresent("FORTNOX") Then myArticleNumber = ""
					If LicenseInfo.IsAppPresent("FORTNOXLIGHT") Then myArticleNumber = ""
					If LicenseInfo.IsAppPresent("VISMANET") Then myArticleNumber = ""

					' AddRow is followed by clearing VAT and setting fixed accounts. The sales
					' account comes from the combo editor unless a later licence check replaces
					' it.
					Dim myDataRow = AddRow(-1, myArticleNumber, "Presentkort", myAmountAndQuantityUserControl.AmountUltraNumericEditor.Value, 0, 1, 0, 1, "", False, 0, 0, 8, 0, False, Nothing, False, False, 0, "")
					myDataRow.BeginEdit()
					myDataRow("VatID") = 4
					myDataRow("Vat") = 0
					myDataRow("VatAddProcent") = 0
					myDataRow("VatSubtractProcent") = 0
					myDataRow("VatAccountNumber") = 2611
					myDataRow("SalesAccountNumber") = GiftCertificateAccountNumberUltraComboEditor.Value
					' The registry value, with its default "2421", goes through CInt. A
					' non-numeric entry throws and ends up in ErrorHandler.
					If LicenseInfo.IsAppPresent("NAV2015") Then myDataRow("SalesAccountNumber") = CInt(Core.Tools.GetRegistryValue("GiftcardAtSale", "2421", "Integration\Dynamics NAV", "BelvoDex"))	'v33600[G]
					If LicenseInfo.IsAppPresent("EEKONOMI") Then myDataRow("SalesAccountNumber") = 2421

					myDataRow("CostAccountNumber") = 0
					myDataRow.EndEdit()
					CalcRow(myDataRow, Nothing, Nothing, Nothing)
					SumTotalsAndRecalcPayedAmount(True)
					SelectReceiptGridRow()
					' A refund finishes the receipt only when the payments exactly equal the
					' receipt total.
					If myAmountAndQuantityUserControl.State = AmountAndQuantityUserControl2.States.RefundWithGiftcard Then
						If PaymentTotal() = ReceiptTotal(False) Then
							If Receipt() Then NewReceipt(True)
						End If
					End If

			End Select
			SetButtonState()
		Catch ex As Exception
			ErrorHandler(ex, "MainForm.myAmountAndQuantityUserControl.OkClicked")
		End Try
	End Sub
#End Region

#Region "MergeAllRows"
	''' <summary>
	''' When the receipt already has a CashID, its rows are saved first, because the stored rows for
	''' that CashID are deleted further down.
	''' </summary>
	Private Sub MergeAllRows()
		Try
			If CashID > 0 Then SaveRows()

			Dim myDataTable As DataTable = RowsTable.Clone(True)
			myDataTable.Clear()
			' Columns.Add throws if State already exists; the empty Catch lets the merge go on
			' either way.
			Try
				myDataTable.Columns.Add(New System.Data.DataColumn("State", GetType(Integer)))
			Catch ex As Exception
			End Try
			For Each myRow As DataRow In RowsTable.Rows
				Dim myAddNewRow As Boolean = True
				' Only article rows (ArticleID > 0) can merge, and all other rows are copied
				' unchanged. When the row has a BongDeviceToken, the match also needs the same
				' token. When it has none, any earlier row with the same article is a candidate.
				If myRow("ArticleID") > 0 Then
					Dim myFoundRows() As DataRow = Nothing
					If Not myRow("BongDeviceToken") Is DBNull.Value Then
						myFoundRows = myDataTable.Select($"ArticleID={myRow("ArticleID")} AND BongDeviceToken='{myRow("BongDeviceToken")}'")
					Else
						myFoundRows = myDataTable.Select($"ArticleID={myRow("ArticleID")}")
					End If
					If myFoundRows.Length > 0 Then
						' Only the first match is compared, and it absorbs the quantity only if
						' price and discount are equal. Rows for article 5 at price 10 with
						' quantities 1 and 2 become one row of 3. If the first match has a
						' different price, a new row is added even when a later match would fit.
						If myFoundRows(0)("PriceInclVat") = myRow("PriceInclVat") And myFoundRows(0)("Discount") = myRow("Discount") Then
							myFoundRows(0)("Quantity") += myRow("Quantity")
							myAddNewRow = False
						End If
					End If
				End If
				If myAddNewRow Then
					myDataTable.ImportRow(myRow)
				End If
			Next
			' The merged rows replace RowsTable with State set to 3, the stored rows for this
			' CashID are deleted, and all rows are recalculated. If nothing was collected,
			' RowsTable is left as it is.
			If myDataTable.Rows.Count > 0 Then
				RowsTable.Rows.Clear()
				For Each myRow As DataRow In myDataTable.Rows
					myRow("State") = 3
					RowsTable.ImportRow(myRow)
				Next
				RunSqlQuery($"DELETE FROM CashRowsTable WHERE CashID={CashID}")
				CalcAllRows()
				SumTotalsAndRecalcPayedAmount(True)
				ReceiptControl.UltraGrid1.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
			End If
			Application.DoEvents()
		Catch ex As Exception
			ErrorHandler(ex, "MergeAllRows")
		End Try
	End Sub
#End Region

#Region "Merge Old Receipt"

	''' <summary>
	''' Needs an active row in the history grid and a Yes answer. A new receipt is started first,
	''' and the merge then works on the rows in PrintCashRowsTable.
	''' </summary>
	Private Sub MergeOldReceipt()
		Try
			Dim ActiveRow As Infragistics.Win.UltraWinGrid.UltraGridRow = myHistoryTabUserControl.HistoryFilterGrid.Grid.ActiveRow
			If Not ActiveRow Is Nothing Then
				If MsgBox("Vill du bunta ihop raderna på det här kvittot?", MsgBoxStyle.YesNo, "Bunta") = MsgBoxResult.Yes Then
					NewReceipt(True)
					Dim myDataTable As DataTable = PrintCashRowsTable.Clone()
					myDataTable.Clear()
					Dim mySQLQuery As String = ""
					Dim myCount As Integer = 0
					StatusbarDataPanel(True)
					For Each myRow As DataRow In PrintCashRowsTable.Rows
						Dim myAddNewRow As Boolean = True
						If myRow("ArticleID") > 0 Then
							Dim myFoundRows() As DataRow = Nothing
							' Matching uses ArticleID, price and discount only, with the same
							' first-match rule as MergeAllRows.
							myFoundRows = myDataTable.Select($"ArticleID={myRow("ArticleID")}")
							If myFoundRows.Length > 0 Then
								If myFoundRows(0)("PriceInclVat") = myRow("PriceInclVat") And myFoundRows(0)("Discount") = myRow("Discount") Then
									myFoundRows(0)("Quantity") += myRow("Quantity")
									myAddNewRow = False
								End If
							End If
						End If
						If myAddNewRow Then
							myDataTable.ImportRow(myRow)
						End If
						' The ID of every source row goes into one batch of DELETE statements,
						' whether that row was merged or kept.
						mySQLQuery &= $"DELETE FROM CashRowsTable WHERE ID={myRow("ID")}" & vbNewLine
						myCount += 1
						SetStatusText($"Beräknar {myCount} av {PrintCashRowsTable.Rows.Count} rader")
						System.Windows.Forms.Application.DoEvents()
					Next
					If myDataTable.Rows.Count > 0 Then
						myCount = 0
						For Each myRow As DataRow In myDataTable.Rows
							' Each merged row is inserted on its own, copying every column except
							' id, so the stored row gets a new ID. The old rows are deleted only
							' after all inserts are done, and only when there was at least one
							' row.
							Dim myTable = New SqlTable(ConnectionString, "CashRowsTable", True, "*", "", "", True)
							Dim myNewRow = myTable.NewRow
							For Each myColumn As DataColumn In myTable.Columns
								If myColumn.Caption.ToLower = "id" Then Continue For
								myNewRow(myColumn.Caption) = myRow(myColumn.Caption)
							Next
							myTable.Rows.Add(myNewRow)
							myTable.Save(True)
							myCount += 1
							SetStatusText($"Sparar {myCount} av {myDataTable.Rows.Count} nya rader ")
						Next
						Dim MySqlData As New SQLData(ConnectionString)
						MySqlData.RunQuery(mySQLQuery, False, True, 0)

						HistoryGridRefreshGrid()
					End If
				End If
			End If
			StatusbarDataPanel(False)
		Catch ex As Exception
			ErrorHandler(ex, "MergeAllRows")
		End Try
	End Sub

#End Region

	''' <summary>
	''' The caption is saved to the registry whenever focus leaves the editor.
	''' </summary>
	Private Sub AutogiroUltraTextEditor_Leave(sender As Object, e As EventArgs) Handles AutogiroUltraTextEditor.Leave
		Try
			Core.Tools.SetRegistryValue("AutogiroCaption", AutogiroUltraTextEditor.Text, "Settings", "BelvoDex")
		Catch ex As Exception
			ErrorHandler(ex, "Mainform.AutogiroUltraTextEditor.Leave")
		End Try
	End Sub

	''' <summary>
	''' When the external display closes for any reason other than its owner closing, the screen
	''' toggle is unchecked to match. When the owner closes, the toggle keeps its state.
	''' </summary>
	Private Sub myExternalDisplayForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles myExternalDisplayForm.FormClosing
		If Not e.CloseReason = CloseReason.FormOwnerClosing Then
			myScreenStateButtonTool.Checked = False
		End If
	End Sub

	''' <summary>
	''' The menu item's checked state is passed straight to MaximizeWindow on the external display.
	''' </summary>
	Private Sub ExternalScreenMaximizeToolStripMenuItem_CheckedChanged(sender As Object, e As EventArgs) Handles ExternalScreenMaximizeToolStripMenuItem.CheckedChanged
		myExternalDisplayForm.MaximizeWindow(ExternalScreenMaximizeToolStripMenuItem.Checked)
	End Sub

	Private Sub myExternalDisplayForm_SizeChanged(sender As Object, e As EventArgs) Handles myExternalDisplayForm.SizeChanged
	End Sub

End Class
