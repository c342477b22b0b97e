' Handles restaurant tables and preparation tickets (bongs) on the main form. The table button
' control raises AddTable, MoveTable, OpenTable, OpenTableByDeviceToken and PrintBong, and the
' handlers here load CashTable rows by table number and then save, park, open or clear the current
' receipt. The handlers share the form's table fields (myTableNumber, myTableCode, myTableState),
' the myTableHasChanged flag, the device token and nickname, and the CashTable and RowsTable data.
' The open handlers clear myTableHasChanged, and printing through ValnoniaCreateBongsFromCashRows
' only creates bongs once the flag is set again. A separate filter routine drives the bong queue
' grid.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.IO.FileStream
Imports System.Drawing.Printing
Imports BelvoDex.Core
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports BelvoDex.Pos.CashGuard

Partial Public Class MainForm
    Inherits Form
    Implements BBS.BAXI.IBaxiEvents
    Implements Plugins.IPluginHost

#Region "Declarations"

    ''' <summary>
    ''' Bong queue control whose grid ValnoniaSetBongFilter filters, sorts and selects rows in. It
    ''' must be assigned before that method runs, because every step there goes through it.
    ''' </summary>
    Private WithEvents myValnoniaBongTabUserControl As ValnoniaBongTabUserControl2
    ''' <summary>
    ''' Starts hidden. ValnoniaShowTableButtonUserControl shows it and OpenTable hides it again
    ''' after a successful open. Its table events are handled by the handlers below.
    ''' </summary>
    Public WithEvents ValnoniaTableButtonUserControl As New ValnoniaTableButtonUserControl2 With {.Visible = False}

#End Region

#Region "Functions"


    ''' <summary>
    '''  Läser raderna från cashrowstable och skapar förberedelse etiketter som skrivs ut
    ''' </summary>
    ''' <param name="cashID">Inparameter CashID, vald av användaren.rad från förberedelsekön</param>
    ''' <returns>True or False</returns>
    ''' <remarks>Funktionen används enbart från klasserna Bords- och Valnoniakassan</remarks>
    Private Function ValnoniaCreateBongsFromCashRows(cashID As Long) As Boolean
        ' Returns False when no CashTable row has this ID, when the table has not changed, or when
        ' an outer exception occurs. Otherwise it returns True, even if bong creation or printing
        ' failed, because the inner Try blocks catch those errors.
        Try
            StatusbarDataPanel(True)
            ' Persists the current receipt rows first, so the CashRowsTable query below sees them.
            Dim rowsSummaries As ReceiptRowsSummaries =
              SaveRows()

            ' Loads the single CashTable row whose ID equals cashID. The Long is interpolated
            ' directly into the filter.
            Dim receiptCashTable As SqlTable = New SqlTable(Globals.ConnectionString, "CashTable", True, "*",
                                                     $"ID={cashID}", "", False)
            If receiptCashTable.Rows.Count = 0 Then
                Return False
            End If
            ' When nothing was edited since the table was opened (the open handlers clear the
            ' flag), only Total is reset to 0 and saved, and no bongs are made.
            If Not myTableHasChanged Then
                receiptCashTable.Rows(0)("Total") = 0
                receiptCashTable.Save(False)
                Return False
            End If
            ' CreatedBy and Total are saved before any bong work, so they persist even if printing
            ' later fails.
            receiptCashTable.Rows(0)("CreatedBy") = "" 'NY lapp skigt 
            receiptCashTable.Rows(0)("Total") = 0
            receiptCashTable.Save(False)

            ' Only rows with BongStatus 1 are counted. With zero such rows no bongs are created,
            ' but the function still returns True.
            Dim cashrowsTable As New SqlTable(Globals.ConnectionString, "CashRowsTable", True, "*",
                                              $"CashID={cashID} AND BongStatus={1}",
                                              "", False)
            Try
                If cashrowsTable.Rows.Count > 0 Then
                    Try
                        Dim bongLists As List(Of Valnonia.BongList) = New List(Of Valnonia.BongList)

                        ' Bongs.Create builds the list for this cash, replacing the empty list
                        ' made on the line above.
                        bongLists = Valnonia.Bongs.Create(Globals.ConnectionString, cashID, "")

                        For Each bong As Valnonia.BongList In bongLists
                            Try
                                ' Each bong prints on its own. Only when Print returns True is its
                                ' BongTable Status set to 2. A failure on one bong is logged and
                                ' the loop moves on to the next.
                                If Valnonia.Bongs.Print(Globals.ConnectionString, bong.ID, True) Then
                                    RunSqlQuery(String.Format("UPDATE BongTable SET Status={0} WHERE ID={1}", 2, bong.ID))
                                End If
                            Catch ex As Exception
                                ErrorHandler(ex, "Mainform.ValnoniaCreateBongsFromCashRows.PrintBongs")
                            End Try

                        Next
                    Catch ex As Exception

                        ' Exceptions that carry an inner exception are also emailed before the
                        ' normal error handling.
                        If ex.InnerException IsNot Nothing Then
                            EmailException(ex, "Mainform.ValnoniaCreateBongsFromCashRows.CreateBongs")
                        End If
                        ErrorHandler(ex, "Mainform.ValnoniaCreateBongsFromCashRows.CreateBongs")
                    End Try
                End If
            Catch ex As Exception
                ErrorHandler(ex, "Mainform.ValnoniaCreateBongsFromCashRows.UpdateBongWithDeviceToken")
            End Try

            ' Reached after the inner handlers have swallowed any creation or print errors.
            Return True

        Catch ex As Exception
            ErrorHandler(ex, "Mainform.ValnoniaCreateBongsFromCashRows")
            Return False
        Finally
            ' Runs on every exit, including the early False returns, so the status bar panel is
            ' always switched off.
            StatusbarDataPanel(False)
        End Try
    End Function

    ''' <summary>
    ''' Sätter filter och markera cellen i diplay lögen och visar
    ''' </summary>
    ''' <param name="filter">Text som skall visas i texten</param>
    ''' <param name="setRowIndex"></param>
    ''' <remarks></remarks>
    Private Sub ValnoniaSetBongFilter(filter As String, Optional setRowIndex As Integer = 0)
        ' The filter string is used both as the toolbar tool key and as the Select Case key. The
        ' grid is reset to CreatedDateTime sorting (descending False) with ReadyDateTime hidden,
        ' and then the chosen conditions are added. Push, Print and Ready are disabled, and the
        ' row at setRowIndex among the filtered rows is activated.
        Try
            ' A state button that is already selected is kept, even if it differs from filter.
            ' Only an empty selection is replaced.
            If myValnoniaBongFilterOptionSet.SelectedTool Is Nothing Then 'No button is pressed, select the filter's button
                Dim selectedBongFilterStateButtonTool As Infragistics.Win.UltraWinToolbars.StateButtonTool =
                                                            CType(UltraToolbarsManager1.Tools(filter),
                                                              Infragistics.Win.UltraWinToolbars.StateButtonTool)
                myValnoniaBongFilterOptionSet.SelectedTool = selectedBongFilterStateButtonTool
            End If

            ' Clearing all filters first keeps conditions from piling up over repeated calls.
            Dim band As UltraGridBand = myValnoniaBongTabUserControl.UltraGrid1.DisplayLayout.Bands(0)
            band.ColumnFilters.ClearAllFilters()
            band.Columns("ReadyDateTime").Hidden = True
            With band.SortedColumns
                .Clear()
                .Add("CreatedDateTime", False, False)
            End With
            band = Nothing
            ' Drops the active row, the last selected ID and the shown bong image, so nothing from
            ' the previous filter stays displayed.
            myValnoniaBongTabUserControl.UltraGrid1.ActiveRow = Nothing
            myValnoniaBongTabUserControl.LastSelectedRowID = 0
            myValnoniaBongTabUserControl.BongPictureBox.Image = Nothing

            ' "Valnonia.Filter.All" and any unmatched string add no condition, so all rows stay
            ' visible.
            Select Case filter
                Case "Valnonia.Filter.All"

                ' Food shows Category matching "Mat" AND Status below 3. A Mat row with Status 2
                ' is shown, while one with Status 3 (the Pushed set) is hidden.
                Case "Valnonia.Filter.Food"

                    Dim categoryCondition = New Infragistics.Win.UltraWinGrid.FilterCondition()
                    categoryCondition.CompareValue = "Mat"
                    categoryCondition.ComparisionOperator = Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Match

                    myValnoniaBongTabUserControl.UltraGrid1.DisplayLayout.Bands(0).ColumnFilters("Category").FilterConditions.Add(categoryCondition)

                    Dim statusCondition As New Infragistics.Win.UltraWinGrid.FilterCondition()
                    statusCondition.CompareValue = 3
                    statusCondition.ComparisionOperator = Infragistics.Win.UltraWinGrid.FilterComparisionOperator.LessThan

                    myValnoniaBongTabUserControl.UltraGrid1.DisplayLayout.Bands(0).ColumnFilters("Status").FilterConditions.Add(statusCondition)
                    myValnoniaBongTabUserControl.UltraGrid1.DisplayLayout.Bands(0).ColumnFilters.LogicalOperator = Infragistics.Win.UltraWinGrid.FilterLogicalOperator.And
                ' Same as Food but for Category "Dryck". Status 3 rows are again excluded.
                Case "Valnonia.Filter.Drinks"

                    Dim categoryCondition = New Infragistics.Win.UltraWinGrid.FilterCondition()
                    categoryCondition.CompareValue = "Dryck"
                    categoryCondition.ComparisionOperator = Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Match

                    myValnoniaBongTabUserControl.UltraGrid1.DisplayLayout.Bands(0).ColumnFilters("Category").FilterConditions.Add(categoryCondition)

                    Dim statusCondition As New Infragistics.Win.UltraWinGrid.FilterCondition()
                    statusCondition.CompareValue = 3
                    statusCondition.ComparisionOperator = Infragistics.Win.UltraWinGrid.FilterComparisionOperator.LessThan

                    myValnoniaBongTabUserControl.UltraGrid1.DisplayLayout.Bands(0).ColumnFilters("Status").FilterConditions.Add(statusCondition)
                    myValnoniaBongTabUserControl.UltraGrid1.DisplayLayout.Bands(0).ColumnFilters.LogicalOperator = Infragistics.Win.UltraWinGrid.FilterLogicalOperator.And
                ' Hot ignores Category and shows rows whose Hot column matches True, together with
                ' Status below 3.
                Case "Valnonia.Filter.Hot"

                    Dim hotCondition = New Infragistics.Win.UltraWinGrid.FilterCondition()
                    hotCondition.CompareValue = True
                    hotCondition.ComparisionOperator = Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Match

                    myValnoniaBongTabUserControl.UltraGrid1.DisplayLayout.Bands(0).ColumnFilters("Hot").FilterConditions.Add(hotCondition)

                    Dim statusCondition As New Infragistics.Win.UltraWinGrid.FilterCondition()
                    statusCondition.CompareValue = 3
                    statusCondition.ComparisionOperator = Infragistics.Win.UltraWinGrid.FilterComparisionOperator.LessThan

                    myValnoniaBongTabUserControl.UltraGrid1.DisplayLayout.Bands(0).ColumnFilters("Status").FilterConditions.Add(statusCondition)
                    myValnoniaBongTabUserControl.UltraGrid1.DisplayLayout.Bands(0).ColumnFilters.LogicalOperator = Infragistics.Win.UltraWinGrid.FilterLogicalOperator.And

                ' Pushed un-hides any manually hidden rows and shows only Status equal to 3. It
                ' shows ReadyDateTime and sorts by it with descending True, replacing the
                ' CreatedDateTime sort set above.
                Case "Valnonia.Filter.Pushed"
                    Dim row As UltraGridRow
                    For Each row In myValnoniaBongTabUserControl.UltraGrid1.Rows
                        If row.Hidden Then row.Hidden = False
                    Next

                    Dim statusCondition As New Infragistics.Win.UltraWinGrid.FilterCondition()
                    statusCondition.CompareValue = 3
                    statusCondition.ComparisionOperator = Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Match

                    myValnoniaBongTabUserControl.UltraGrid1.DisplayLayout.Bands(0).ColumnFilters("Status").FilterConditions.Add(statusCondition)

                    Dim band2 As UltraGridBand = myValnoniaBongTabUserControl.UltraGrid1.DisplayLayout.Bands(0)
                    band2.Columns("ReadyDateTime").Hidden = False
                    With band2.SortedColumns
                        .Clear()
                        .Add("ReadyDateTime", True, False)
                    End With
                    band2 = Nothing

            End Select
            ' The last chosen filter is stored under "Valnonia.BongFilter", even for an unmatched
            ' string.
            Tools.SetRegistryValue("Valnonia.BongFilter", filter, "Bong", "BelvoDex")

            ' Counts rows after the conditions are applied, so the panel matches what the grid
            ' shows.
            myResultStatusPanel1.Text = String.Format("Antal: {0}", myValnoniaBongTabUserControl.UltraGrid1.Rows.VisibleRowCount)

            ' These three tools are disabled on every filter change, and nothing in this method
            ' enables them again.
            UltraToolbarsManager1.Tools("Valnonia.Push").SharedProps.Enabled = False
            UltraToolbarsManager1.Tools("Valnonia.Print").SharedProps.Enabled = False
            UltraToolbarsManager1.Tools("Valnonia.Ready").SharedProps.Enabled = False
            If myValnoniaBongTabUserControl.UltraGrid1.Rows.VisibleRowCount > 0 Then
                ' setRowIndex indexes only the filtered-in, non-group-by rows. The default 0
                ' selects the first visible row.
                Dim rows As UltraGridRow() = myValnoniaBongTabUserControl.UltraGrid1.Rows.GetFilteredInNonGroupByRows()
                If rows.Length > 0 Then
                    With rows(setRowIndex)
                        .Activate()
                        .Selected = True
                    End With

                End If

            End If
        Catch ex As Exception
            ErrorHandler(ex, "Mainform.ValnoniaSetBongFilter")
        End Try
    End Sub
    ''' <summary>
    ''' Sätter vilken bonggrupp som skall visas registrets rad
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ValnoniaShowBongFilterButtons()
        ' The registry flag defaults to False. When True, only Drinks is shown among these four
        ' tools. When False, Food, Hot and HotFoodBong are shown and Drinks is hidden. The All
        ' filter tool is not touched.
        Try
            If Tools.GetRegistryValue("Valnonia.ThisComputerForDrinks", False, "Bong", "BelvoDex") Then
                UltraToolbarsManager1.Tools("Valnonia.Filter.Drinks").SharedProps.Visible = True
                UltraToolbarsManager1.Tools("Valnonia.Filter.Food").SharedProps.Visible = False
                UltraToolbarsManager1.Tools("Valnonia.Filter.Hot").SharedProps.Visible = False
                UltraToolbarsManager1.Tools("Valnonia.HotFoodBong").SharedProps.Visible = False
            Else
                UltraToolbarsManager1.Tools("Valnonia.Filter.Drinks").SharedProps.Visible = False
                UltraToolbarsManager1.Tools("Valnonia.Filter.Food").SharedProps.Visible = True
                UltraToolbarsManager1.Tools("Valnonia.Filter.Hot").SharedProps.Visible = True
                UltraToolbarsManager1.Tools("Valnonia.HotFoodBong").SharedProps.Visible = True
            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Visar bord
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ValnoniaShowTableButtonUserControl()
        ' Shows the table control with a cleared instruction and no selected button. Move and
        ' Split start disabled, and the rest depends on whether a table is selected and on
        ' CashTable row 0.
        Try
            With Me.ValnoniaTableButtonUserControl
                .Instruction = ""
                .Visible = True
                .ButtonState = ValnoniaTableButtonUserControl2.SelectedButton.None
                .BringToFront()

                .MoveUltraButton.Enabled = False
                .SplitUltraButton.Enabled = False

                ' Split and the Proforma text are set only when myTableNumber is positive and
                ' CashTable row 0 has a non-null TableNumber above 0. Otherwise those settings are
                ' left from the previous display.
                If myTableNumber > 0 Then 'Ett bord är markerat
                    If Me.CashTable.Rows.Count > 0 Then 'Ett notapost kan redan ha skapats
                        If Me.CashTable.Rows(0)("TableNumber") IsNot DBNull.Value Then 'Ett bord finns visst
                            If Me.CashTable.Rows(0)("TableNumber") > 0 Then 'Bord 0 räknas inte

                                .SplitUltraButton.Visible = True
                                .ProformaUltraButton.Text = "Proforma"

                                ' And evaluates both sides, so myValnoniaDeviceToken must not be
                                ' Nothing here. A table with no device token and existing rows is
                                ' passed True.
                                If myValnoniaDeviceToken.Length = 0 And Me.RowsTable.Rows.Count > 0 Then 'Detta är bara nödvändigt i Android-installationer
                                    'användaren har redan plockat upp artiklar som hör till ett bord och detta bord skall inte kunna kombineras med något annat bord
                                    .SetTableNumber(Me.CashTable.Rows(0)("TableNumber"), True, myValnoniaNickName)

                                Else 'Alla andra fall
                                    .SetTableNumber(Me.CashTable.Rows(0)("TableNumber"), False, myValnoniaNickName)
                                End If

                                ' No line here sets Move or Split back to enabled, so on every
                                ' path they stay disabled. Only Proforma is disabled, and only
                                ' after a change.
                                If myTableHasChanged Then 'Nödvändigt att Parkera notan först efter en förändring
                                    .ProformaUltraButton.Enabled = False
                                    .SplitUltraButton.Enabled = False
                                Else
                                    If myValnoniaDeviceToken.Length > 0 Then
                                        .MoveUltraButton.Enabled = False
                                        .SplitUltraButton.Enabled = False

                                    End If
                                End If
                            End If
                        End If
                    End If
                    .Instruction = ""
                Else 'Inget bordsnummer är ännu markerat

                    ' With no table selected, Split is hidden and Proforma is offered for all
                    ' guests.
                    .SplitUltraButton.Visible = False
                    .ProformaUltraButton.Visible = True
                    .ProformaUltraButton.Text = "Proforma alla gäster"

                End If
            End With

        Catch ex As Exception
            ErrorHandler(ex, "ValnoniaShowTableButtonUserControl")
        End Try
    End Sub

    ''' <summary>
    ''' Lägger till ett nytt bord, ett ett aktuellt bord
    ''' </summary>
    ''' <param name="tableNumber">Bordsnummer, det sk hålls hela</param>
    ''' <param name="code">Bordskod</param>
    ''' <remarks></remarks>
    Private Sub ValnoniaTableButtonUserControl_AddTable(tableNumber As Decimal, code As Integer) Handles ValnoniaTableButtonUserControl.AddTable, PinchosTableButtonUserControl.AddTable
        ' Saves a receipt that already has rows as Normal, then starts fresh and sets the new
        ' table number and code with state 1. It saves that empty note as Parked, then clears the
        ' form again, so the new table exists only as a parked record. The same handler serves the
        ' Pinchos control.
        Try
            If Me.RowsTable.Rows.Count > 0 Then
                SaveReceipt(ReceiptStatus.Normal)
            End If
            NewReceipt(True)

            myTableNumber = tableNumber
            myTableCode = code
            myTableState = 1
            SaveReceipt(ReceiptStatus.Parked)
            NewReceipt(True)

        Catch ex As Exception
            ErrorHandler(ex, "MainForm.ValnoniaTableButtonUserControl.AddTable")
        End Try
    End Sub

    ''' <summary>
    ''' Flyttar bord
    ''' </summary>
    ''' <param name="fromTableNumber">Från</param>
    ''' <param name="toTableNumber">Till</param>
    ''' <remarks></remarks>
    Private Sub ValnoniaTableButtonUserControl_MoveTable(fromTableNumber As Decimal, toTableNumber As Decimal) Handles ValnoniaTableButtonUserControl.MoveTable
        ' Saves rows, then looks up open notes (State=3) at both table numbers. The comma-to-dot
        ' replace keeps the SQL decimal literal valid under a comma culture, for example 12,5
        ' becomes 12.5.
        Try
            StatusbarDataPanel(True)

            Dim cr As ReceiptRowsSummaries =
                SaveRows()
            Dim fromCashTable As SqlTable = New SqlTable(Globals.ConnectionString, "CashTable", True, "*",
                                                     $"State=3 AND TableNumber={fromTableNumber.ToString.Replace(",", ".")}", "", False)
            Dim toCashTable As SqlTable = New SqlTable(Globals.ConnectionString, "CashTable", True, "*",
                                                       $"State=3 AND TableNumber={toTableNumber.ToString.Replace(",", ".")}", "", False)

            ' If the target table is occupied, the user is asked whether to merge. On Yes, every
            ' CashRowsTable row of the source note is re-pointed to the target note's ID, the
            ' source note is cancelled and the form is cleared. Any other answer leaves both
            ' tables unchanged.
            If toCashTable.Rows.Count > 0 Then
                'Kombidning av Bord

                Dim confirmDialog As YesNoCancelDialog = New YesNoCancelDialog
                With confirmDialog
                    .Text = "Bekräfta"
                    .TextLabel.Text =
                        $"{vbCrLf}Bord {Globals.DecimalToIntegerIfNoDecimal(toTableNumber)} innehåller redan en gäst!{vbCrLf}{vbCrLf}Vill du slå ihop dessa två bord?"
                    .ErrorUltraButton.Visible = False
                    .Height = 220

                    If .ShowDialog(Me) = DialogResult.Yes Then
                        RunSqlQuery($"UPDATE CashRowsTable SET CashID={toCashTable.Rows(0)("ID")} WHERE CashID={fromCashTable.Rows(0)("ID")}")
                        Me.CancelReceipt(fromCashTable.Rows(0)("ID"))
                        NewReceipt(True) 'Fresh start
                    End If
                End With

            Else
                'Byte av Tablenumber
                If fromCashTable.Rows.Count > 0 Then
                    ' If the target is free, the source note is renumbered and saved, and
                    ' myTableNumber follows so the bong printed next carries the new number. If
                    ' the source table is not found, nothing happens.
                    fromCashTable.Rows(0)("TableNumber") = toTableNumber
                    fromCashTable.Save(True)
                    myTableNumber = toTableNumber
                    SaveAndPrintBongForTablenoteAndValnonia()
                End If
            End If

        Catch ex As Exception
            ErrorHandler(ex, "MainForm.ValnoniaTableButtonUserControl.MoveTable")
        Finally
            StatusbarDataPanel(False)
        End Try
    End Sub


    ''' <summary>
    ''' Öppnar ett bord
    ''' </summary>
    ''' <param name="tableNumber">Bordsnummer som har valts via Bordsköpknappen</param>
    ''' <remarks></remarks>
    Private Sub ValnoniaTableButtonUserControl_OpenTable(tableNumber As Decimal) Handles ValnoniaTableButtonUserControl.OpenTable
        ' Replaces the form's CashTable with notes at this number whose TableState is above 0,
        ' even when none are found. The first match is opened as a parked receipt with an empty
        ' device token, and its table fields are copied into the form state.
        Try
            StatusbarDataPanel(True)

            CashTable = New SqlTable(Globals.ConnectionString, "CashTable", True, "*",
                                                       $"TableNumber={tableNumber.ToString.Replace(",", ".")} AND TableState>0", "", False)

            If CashTable.Rows.Count > 0 Then
                Logg("Öppnat nota", "BelvoDex")
                OpenParkedReceipt(CashTable.Rows(0)("ID"), "")
                myTableNumber = CashTable.Rows(0)("TableNumber")
                myTableCode = CashTable.Rows(0)("TableCode")
                myTableState = CashTable.Rows(0)("TableState")
                SetButtonState()

                ' Cleared after opening, so ValnoniaCreateBongsFromCashRows prints nothing until
                ' the table is edited.
                myTableHasChanged = False
                ' The header shows the table number and code, and adds the nickname on a new line
                ' only when one is set.
                ReceiptControl.HeaderLabel.Text =
                    $"{Translate("Table")} {Globals.DecimalToIntegerIfNoDecimal(CashTable.Rows(0)("TableNumber"))} ({CashTable.Rows(0)("TableCode")}){IIf(myValnoniaNickName.Length > 0, vbCrLf, "")}{myValnoniaNickName}"
                ' The control is hidden only on success. When no table is found, it stays visible
                ' behind the message.
                ValnoniaTableButtonUserControl.Visible = False

                ' Row amounts are recalculated before totals and the paid amount.
                CalcAllRows()
                SumTotalsAndRecalcPayedAmount(True)
            Else
                MsgBox("Bordsnummret du angav finns inte som ett öppet bord", MsgBoxStyle.Information, "Öppna nota")
            End If

        Catch ex As Exception
            ErrorHandler(ex, "MainForm.ValnoniaTableButtonUserControl.OpenTable")
        Finally
            StatusbarDataPanel(False)

        End Try
    End Sub


    ''' <summary>
    ''' Öppnar ett bord
    ''' </summary>
    ''' <param name="tableNumber">Bordsnummer som har valts via Bordsköpknappen</param>
    ''' <remarks></remarks>
    Private Sub ValnoniaTableButtonUserControl_OpenTableByDeviceToken(tableNumber As Decimal, deviceToken As String, nickName As String) Handles ValnoniaTableButtonUserControl.OpenTableByDeviceToken, PinchosTableButtonUserControl.OpenTableByDeviceToken
        ' Works like OpenTable, but passes deviceToken to OpenParkedReceipt and keeps the nickname
        ' and token. When no open table matches, the form is reset with NewReceipt.
        Try
            StatusbarDataPanel(True)

            ' Grid painting stays suspended until EndUpdate, which the found, the not-found
            ' and the error paths call.
            Me.ReceiptControl.UltraGrid1.BeginUpdate()
            CashTable = New SqlTable(Globals.ConnectionString, "CashTable", True, "*",
                                                       $"TableNumber={tableNumber.ToString.Replace(",", ".")} AND TableState>0", "", False)


            If CashTable.Rows.Count > 0 Then
                Logg($"Öppnat nota för {nickName} {deviceToken}", "BelvoDex")
                OpenParkedReceipt(CashTable.Rows(0)("ID"), deviceToken)
                myValnoniaNickName = nickName
                ' ValnoniaShowTableButtonUserControl later reads this token's Length to decide on
                ' its table-number flag.
                myValnoniaDeviceToken = deviceToken

                myTableNumber = CashTable.Rows(0)("TableNumber")
                myTableCode = CashTable.Rows(0)("TableCode")
                myTableState = CashTable.Rows(0)("TableState")
                SetButtonState()

                myTableHasChanged = False
                ReceiptControl.HeaderLabel.Text =
                    $"{Translate("Table")} {Globals.DecimalToIntegerIfNoDecimal(CashTable.Rows(0)("TableNumber"))} ({CashTable.Rows(0)("TableCode")}){IIf(myValnoniaNickName.Length > 0, vbCrLf, "")}{myValnoniaNickName}"

            Else
                Me.ReceiptControl.UltraGrid1.EndUpdate()
                MsgBox("Bordsnummret du angav finns inte som ett öppet bord", MsgBoxStyle.Information, "Öppna nota")
                NewReceipt(True)
                Return
            End If
            ' Receipt grid filters are cleared while painting is still suspended, before totals
            ' are recalculated.
            Me.ReceiptControl.UltraGrid1.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
            Me.ReceiptControl.UltraGrid1.EndUpdate()
            CalcAllRows()
            SumTotalsAndRecalcPayedAmount(True)

        Catch ex As Exception
            Me.ReceiptControl.UltraGrid1.EndUpdate()
            ErrorHandler(ex, "Mainform.ValnoniaDevicesButtonUserControl.OpenTableByDeviceToken")
        Finally
            StatusbarDataPanel(False)
        End Try
    End Sub


    ''' <summary>
    ''' Skapar en bong från en bordsnota
    ''' </summary>
    ''' <param name="tableNumber">Bordnumemr som skall bongas och magas frpn CashTable</param>
    ''' <remarks></remarks>
    Private Sub ValnoniaTableButtonUserControl_PrintBong(tableNumber As Decimal) Handles ValnoniaTableButtonUserControl.PrintBong
        ' Parks the current receipt first, so CashID names a saved note. Bongs are then made from
        ' CashID, not from the tableNumber argument.
        Try
            ParkReceipt(False)

            ' VALNONIA is checked first, so with both licences only its path runs. With neither,
            ' nothing prints, but the note is still parked and the form cleared.
            If LicenseInfo.IsAppPresent("VALNONIA") Then
                ValnoniaCreateBongsFromCashRows(CashID)
            ElseIf LicenseInfo.IsAppPresent("TABLENOTE") Then
                BongsCreate(CashID, "", "")
            End If
            ' The form is cleared whatever the bong result was. The Boolean from
            ' ValnoniaCreateBongsFromCashRows is not checked.
            NewReceipt(True)

        Catch ex As Exception
            ErrorHandler(ex, "MainForm.ValnoniaTableButtonUserControl.PrintBong")
        End Try
    End Sub


#End Region

End Class
