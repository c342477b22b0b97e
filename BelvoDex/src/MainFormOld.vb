' Handles three receipt actions of the point-of-sale form: turning a row into a return, voiding a
' row, and opening the payment choice. Each one works on the active row of
' ReceiptControl.UltraGrid1 and the CashTable data behind it. It then recalculates totals so they
' match the edited rows. Refund and ShowPayWay also drive the card terminal objects, which abort
' or resend amounts when the sale changes. Each method catches its own errors and passes them to
' ErrorHandler with the method's name.
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports BelvoDex.Design
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolbars
Imports BBS.BAXI
Imports BelvoDex.Core
Imports BelvoDex.Design.Wizard
Imports BelvoDex.Plugins
Imports BelvoDex.Pos
Imports BelvoDex.Pos.Broadcast
Imports BelvoDex.Integration
Imports BelvoDex.Xenta.Emv
Imports BelvoDex.Framework.Bpti.Core
Imports BelvoDex.Framework.Bambora
Imports BelvoDex.Framework.UI

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IBaxiEvents, IPluginHost

#Region " Kod ingår ej i var@-dll filerna "

#End Region

    ''' <summary>
    ''' Makes the active row a return by negating its quantity, or offers to make it a sale again if
    ''' the quantity is already negative.
    ''' </summary>
    Private Sub Refund()

        WriteConsole("")
        Try

            Dim ActiveRow As UltraGridRow = ReceiptControl.UltraGrid1.ActiveRow

            If ActiveRow Is Nothing Then
                MsgBox("Du måste markera en vara och rad som du vill göra retur på!", MsgBoxStyle.Information, "Retur")
            ElseIf ActiveRow.Cells("Quantity").Value < 0 Then
                If MsgBox("Varan på aktuell rad är markerad för retur. Vill du ångra returen och sätta raden som försäljning", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Retur") = MsgBoxResult.Yes Then
                    ActiveRow.Cells("Quantity").Value *= -1
                    CalcAllRows()
                    SumTotalsAndRecalcPayedAmount(True)
                End If
            Else
                ' Negating undoes itself: 3 becomes -3 here, and the Yes branch above turns -3
                ' back into 3.
                ActiveRow.Cells("Quantity").Value *= -1

                CalcAllRows()
                SumTotalsAndRecalcPayedAmount(True)
            End If

            ' Koppla bort kortterminalen om vi byter till kontantköp.
            Bpti_Function(New Bpti_FunctionParamenters() With {.Command = Bpti_FunctionParamenters.Commands.newCustomer})
            ' The terminal reset and the euro switch-off run on every path, including when no row
            ' was selected.
            EuroStateButtonTool.Checked = False 'Växla tillbaka till vanlig valuta
        Catch ex As Exception
            ErrorHandler(ex, "Refund")
        End Try

    End Sub

    ''' <summary>
    ''' Ta bort en rad från kvittot
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearRow()

        WriteConsole("")
        Try

            ' A receipt with a single grid row is voided as a whole; with two or more rows, only
            ' the active row is cleared.
            Dim DeleteReceipt As Boolean = IIf((ReceiptControl.UltraGrid1.Rows.Count = 1), True, False)
            If LicenseInfo.IsAppPresent("PINCHOS") Then
                ' With PINCHOS, the stored rows for the current CashID are also counted, so one
                ' visible row backed by two stored rows does not void the receipt.
                Dim dt As New SqlTable(ConnectionString, "CashRowsTable", True, "*", $"CashID={CashID}", "", False)
                If dt.Rows.Count > 1 Then
                    DeleteReceipt = False
                End If
            End If
            If DeleteReceipt Then
                ' Alla rader är borta. Vi kan makulera kvittot
                Dim ok As New OkCancelDialog
                With My.Forms.OkCancelDialog
                    .TextLabel.Text = "Det här kvittot innehåller bara en rad och kvittot kommer att makuleras samt visas som avbrutet köp med den här varan i kvittolistan."
                    If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        CancelReceipt(0)
                    End If
                End With
                ' Returns whether or not the dialog was confirmed, so the single row is never
                ' cleared on its own.
                Return
            End If

            Dim ActiveRow As UltraGridRow = ReceiptControl.UltraGrid1.ActiveRow

            If Not (ActiveRow Is Nothing) Then
                myRowID = ActiveRow.Cells("RowID").Value

                For Each Plugin As Plugin In MainPluginManager.EventPluginContainer
                    If Plugin.Active Then
                        Plugin.Core.ReceiptRowRemoved(myRowID)
                    End If
                Next

                Dim CashTableRow As DataRow = GetCashRow(myRowID, "RowID")
                If CashTableRow IsNot Nothing Then
                    If LicenseInfo.IsAppPresent("TABLENOTE") Then
                        Dim SQLData As New BelvoDex.Core.SQLData(ConnectionString)
                        ' With TABLENOTE, the matching bong row gets Status 0 and its bong is
                        ' printed again, using the table data from the first CashTable row.
                        RunSqlQuery($"UPDATE BongRowsTable SET Status=0 WHERE RowID={ActiveRow.Cells("ID").Value}")

                        StatusbarDataPanel(True)

                        Dim BongRowsTable As New SqlTable(ConnectionString, "BongRowsTable", True, "*", $"RowID={ActiveRow.Cells("ID").Value}", "", False)
                        If BongRowsTable.Rows.Count > 0 Then
                            BongPrint(BongRowsTable.Rows(0).Item("BongID"), CashTable.Rows(0).Item("TableNumber"), CashTable.Rows(0).Item("TableState"), CashTable.Rows(0).Item("CreatedDateTime"), "", True, Nothing, ReceiptPrinterComboBox.Text)
                        End If
                    End If

                    If CashTableRow("GiftcardData").ToString.Length > 0 Then
                        ' A gift card on the row is detached by clearing the CardData of the
                        ' MagneticCardTable entry that matches the row's GiftcardData.
                        Dim GiftcardRows() As DataRow = MagneticCardTable.Select($"CardData='{CashTableRow("GiftcardData")}'")
                        If GiftcardRows.Length > 0 Then
                            GiftcardRows(0)("CardData") = ""
                        End If
                    End If
                    ' The row is kept but set to State 2, with amounts zeroed and card fields
                    ' emptied. It stays visible in the grid but adds nothing to the totals.
                    CashTableRow("State") = 2
                    CashTableRow("Quantity") = 0
                    CashTableRow("Price") = 0
                    CashTableRow("PriceInclVat") = 0
                    CashTableRow("Vat") = 0
                    CashTableRow("CurrencyPrice") = 0
                    CashTableRow("CurrencyTotal") = 0
                    CashTableRow("TotalInclVat") = 0
                    CashTableRow("MemberCardNumber") = ""
                    CashTableRow("GiftcardData") = ""

                    myTableHasChanged = True

                    ActiveRow.Appearance = GridDeletedRowAppearance
                    ' Row IDs are renumbered, and a new receipt starts if the grid is left empty.
                    NewRowID = ReceiptControl.SetNewIdOnRows()

                    If ReceiptControl.UltraGrid1.Rows.Count = 0 Then
                        NewReceipt(True)
                    End If
                End If
                SumTotalsAndRecalcPayedAmount(True)

                If myCashButtonsPanel.Visible Then
                    SetButtonState()
                Else
                    KioskSetButtonState(True)
                End If

            End If
        Catch ex As Exception
            ErrorHandler(ex, "ClearRow")
        Finally
            ' Runs even after an error, so the status panel switched on for the bong update is
            ' reset.
            StatusbarDataPanel(False)
        End Try

    End Sub

#Region "Betala-Bankkort-Objekt"

    ''' <summary>
    ''' Visa hur kunden vill betala.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowPayWay()
        Try

            If Not isLocked() Then Return
            ' A receipt with rows but a zero total needs no payment, so it is printed at once.
            If (RowsTable.Rows.Count > 0) And (ReceiptTotal(False) = 0) Then
                If Receipt() Then NewReceipt(True)
                Return
            End If
            ' A pending amount while the terminal waits for card removal aborts the transaction.
            ' With no amount and a card already inserted, the amounts are sent instead. Both cases
            ' end here.
            If bptiTerminal IsNot Nothing Then
                If bptiTerminal.Amount > 0 Then
                    If bptiTerminal.Status = Client.StatusValues.WaitForCustomerToRemoveCard Then
                        Bpti_Function(New Bpti_FunctionParamenters() With {.Command = Bpti_FunctionParamenters.Commands.abort})
                        Return
                    End If
                Else
                    If bptiTerminal.CardIsInserted Then
                        Bpti_Function(New Bpti_FunctionParamenters() With {.Command = Bpti_FunctionParamenters.Commands.sendAmounts})
                        Return
                    End If
                End If
            End If

            ' Leaving a card-terminal payment removes the card payment row, recalculates the paid
            ' amount in SEK and restores the buttons. It then cancels the Baxi transaction, or the
            ' Bambora one if no Baxi terminal exists.
            If myUseCardTerminal Then
                If PayTable.Rows.Count > 0 Then
                    RemovePaymentRow(Globals.PayType.Card)
                    ReCalcPayedAmount("SEK")
                End If
                myUseCardTerminal = False
                EnableButtonsForCreditcardPayment(True, False)

                If myBaxiTerminal IsNot Nothing Then
                    CancelBaxi()
                ElseIf BamboraTerminal IsNot Nothing Then
                    BamboraTerminal.CancelTransaction()
                End If
            End If

            ' With CashGuard, a fully paid receipt with a positive total is finished at once; 100
            ' paid of 100 finishes, but 0 of 0 does not.
            If CashGuard IsNot Nothing Then
                SettingsTable.Rows(0)("WeDontUseCashMoney") = True
                If (PaymentTotal() >= ReceiptTotal(False)) And (ReceiptTotal(False) > 0) Then
                    ' Om allt är betalt skrivs kvittot här.
                    If Receipt() Then NewReceipt(True)
                    Return
                End If
            End If

            With myPaywayUserControl
                .CardUltraButton.Text = " Kort"
                .Visible = True
                .BringToFront()
            End With

            ' When both apps are licensed, the card button is enabled only if a Bambora terminal
            ' exists.
            If LicenseInfo.IsAppPresent("SAMPORT") And LicenseInfo.IsAppPresent("WWATCH2") Then
                If BamboraTerminal Is Nothing Then
                    myPaywayUserControl.CardUltraButton.Enabled = False
                Else
                    myPaywayUserControl.CardUltraButton.Enabled = True
                End If
            End If
            ' Lets pending window messages run so the payment panel is drawn.
            Application.DoEvents()
        Catch ex As Exception
            ErrorHandler(ex, "ShowPayWay")
        End Try
    End Sub

#End Region

End Class
