' Handles the actions behind the history tab, parked receipts and the customers tab of the main
' form, plus a check of which Visma ADK version is installed. The history code reads the active
' row of the history grid. It then reprints a receipt as a copy, marks it as a misentry, or
' reloads the grid for a chosen business day. Parking saves the in-memory receipt with Parked
' status, and opening a parked receipt loads its CashTable and CashRowsTable rows back into the
' form's CashTable, RowsTable and PayTable. Both paths, like the copy print, share CashID and
' start with NewReceipt(True). The customers code keeps the toolbar tools in step with browse or
' edit mode, the selected row and the licensed apps.
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors
Imports BelvoDex.Apps
Imports BelvoDex.Core
Imports BelvoDex.Design
Imports BelvoDex.Messaging
Imports BelvoDex.Plugins
Imports BelvoDex.Framework.Bambora

Partial Public Class MainForm
    Inherits Form

#Region " Members "

#End Region

#Region "Events"

    ''' <summary>
    ''' Prints a copy of the receipt in the active history row. Invoiced receipts go to the Visma
    ''' delivery note path instead. Any other receipt is printed only while its ControlBoxCodeCopy
    ''' cell is empty, and the control code of the copy is then stored in that cell, so each receipt
    ''' gets one copy.
    ''' </summary>
    Private Sub HistoryCopyPrint()
        WriteConsole("")

        Try

            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = myHistoryTabUserControl.HistoryFilterGrid.Grid.ActiveRow

            ' With no active row the method does nothing, and NewReceipt is not called.
            If row Is Nothing Then
                Exit Sub
            End If

            ' The current receipt is reset first, and only then is CashID pointed at the history
            ' row, so the order of these two steps matters.
            NewReceipt(True)

            CashID = row.Cells("ID").Value

            'Visma Direct 
            If row.Cells("State").Value = ReceiptStatus.Invoiced Then

                ' Invoiced receipts return here, so no printer dialog is shown and no copy code is
                ' checked.
                VismaDelveryNote3(CType(row.Cells("ID").Value, Long), False, False, True)

                Exit Sub

            End If

            Dim oDialog As New PrintDialog
            With oDialog
                .PrinterSettings.Copies = 1
                ' The general printer checkbox wins over the receipt printer. The receipt printer
                ' is preselected only when its combo box has an entry past index 0. Otherwise the
                ' dialog keeps its default printer.
                If PrinterCheckBox.Checked Then
                    .PrinterSettings.PrinterName = PrintersComboBox.Text
                ElseIf ReceiptPrinterCheckBox.Checked And ReceiptPrinterComboBox.SelectedIndex > 0 Then
                    .PrinterSettings.PrinterName = ReceiptPrinterComboBox.Text
                End If

                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Application.DoEvents()

                    ' With a debugger attached, a receipt that already has a copy code is printed
                    ' again without reloading data and without storing a new code. Without a
                    ' debugger, such a receipt prints nothing.
                    If Debugger.IsAttached And Not row.Cells("ControlBoxCodeCopy").Value Is DBNull.Value Then

                        PrintOneReceipt(CashID, True, True, True, True, True, False, False, True, False, "KOPIA", False, oDialog.PrinterSettings.PrinterName)

                    ElseIf row.Cells("ControlBoxCodeCopy").Value Is DBNull.Value Then

                        'Kolla att den finns i databasen (kassaid)
                        CashTable = New SqlTable(connectionString, "CashTable", True, "*", String.Format("ID={0}", CashID), "", False)
                        ' CashTable now holds only the row with this ID. If that row is missing,
                        ' nothing is printed and no message is shown.
                        If CashTable.Rows.Count > 0 Then

                            If GetReceiptData(True, False) Then

                                ' On success the new control code goes into the grid cell, the
                                ' copy tool is disabled, and its caption reads that the receipt
                                ' copy was printed.
                                If PrintOneReceipt(CashID, True, True, True, True, True, False, False, True, False, "KOPIA", False, oDialog.PrinterSettings.PrinterName) Then

                                    'Ta bort knappen
                                    UltraToolbarsManager1.Tools("tabHistory.PrintCopy").SharedProps.Enabled = False

                                    row.Cells("ControlBoxCodeCopy").Value = myCleanCashLastControlCode
                                    UltraToolbarsManager1.Tools("tabHistory.PrintCopy").SharedProps.Caption = "Kvittokopia utskriven"

                                Else
                                    ' A failed print sets the stored copy code back to NULL, so
                                    ' the receipt still counts as having no copy.
                                    RunSqlQuery(String.Format("UPDATE CashTable SET ControlBoxCodeCopy=null WHERE ID={1}", myCleanCashLastControlCode, CashID))
                                End If

                                ' The form is reset again after the attempt, whether the print
                                ' succeeded or failed.
                                NewReceipt(True)


                            Else
                                ' GetReceiptData returned False, so the control unit error says
                                ' that no control code for a copy could be fetched.
                                ControlUnit_SetError("Kan inte hämta en kontrollkod för kopia!")
                            End If

                        End If

                    End If


                End If
            End With

        Catch ex As Exception
            ErrorHandler(ex, "ReceiptCopyPrintUltraButton_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Marks the receipt in the active history row as a misentry once the user confirms. The
    ''' receipt keeps its total but leaves the statistics, and it is then printed again.
    ''' </summary>
    Private Sub HistoryCorrectReceipt()
        WriteConsole("")

        Try

            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = myHistoryTabUserControl.HistoryFilterGrid.Grid.ActiveRow

            If row Is Nothing Then
                Exit Sub
            End If

            ' The dialog explains that the payment method is cleared while the total stays for the
            ' day report. Answering No leaves the receipt unchanged.
            If MsgBox("Den här funktionen nollställer kvittots betalsätt men lämnar totalen kvar eftersom antal och summan av alla felslag måste visas på dagsrapporten. Observera därför att totalen av summkolumnen i kvittolistan inte är detsamma som dagens försäljningsbelopp, ta ut en X dagsrapport för att se totalen." & vbNewLine & vbNewLine & "Vill du ändra kvittots status till felslag nu?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Felslag") = MsgBoxResult.No Then
                Exit Sub
            End If

            Dim thisCashID As Long = row.Cells("ID").Value
            ' Removing "Total=0, " from the cancel statement keeps the total, which the day report
            ' needs to count misentries. The text must match exactly, comma and space included, or
            ' the total is zeroed as well.
            RunSqlQuery(String.Format(String.Format(CancelReceiptSql.Replace("Total=0, ", ""), thisCashID, 4)))
            ' The receipt's rows are taken out of statistics and get State 2, so a later
            ' OpenParkedReceipt keeps that state instead of resetting it to 0.
            RunSqlQuery(String.Format("UPDATE CashRowsTable SET IncludeInStatitics=0, SyncDateTime='2011-01-01', State=2 WHERE CashID={0}", thisCashID))

            If Globals.LicenseInfo.IsAppPresent("WWATCH2") Then
                ' With the WWATCH2 app the receipt is flagged as a correction and its SyncDateTime
                ' is cleared. Date.Now is written into the SQL in the current culture's format.
                RunSqlQuery(String.Format("UPDATE CashTable SET SyncDateTime=NULL, Correction=1, ModifiedDateTime='{0}' WHERE ID={1}", Date.Now, thisCashID))
            End If

            ' The correction tool is disabled for this row, and the state cell gets a thumb-down
            ' image.
            UltraToolbarsManager1.Tools("tabHistory.Correction").SharedProps.Enabled = False
            row.Cells("State").Appearance.ImageBackground = My.Resources.hand_thumb_down_16x16

            ' Reprints the receipt with an empty title text and no printer name.
            PrintOneReceipt(row.Cells("ID").Value, True, True, True, False, False, False, False, True, False, "", False, Nothing)

            myHistoryTabUserControl.HistoryReceiptPictureBox.Refresh()
            Application.DoEvents()

        Catch ex As Exception
            ErrorHandler(ex, "HistoryCorrectReceipt")
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the history grid from CashTable for the window chosen by the state button tools. It
    ''' sorts and groups band 0, selects the first receipt and then updates the row state tools. If
    ''' none of the three tools is checked, the grid keeps its previous rows.
    ''' </summary>
    Private Sub HistoryGridRefreshGrid()

        Try

            Me.Cursor = Cursors.WaitCursor

            ' The receipt preview is cleared, so it cannot show a receipt from the old list.
            myHistoryTabUserControl.HistoryReceiptPictureBox.Image = Nothing

            myResultStatusPanel1.Text = ""

            myHistoryTabUserControl.HistoryFilterGrid.Grid.BeginUpdate()
            ' The list follows the history's own tools again, no longer a customer's receipts.
            CustomerUserControlShowsHistory = False
            If HistoryTodayStateButtonTool.Checked Then

                ' The business day runs from 06:00 up to 06:00 the next morning, and the upper
                ' bound is exclusive. Replace turns culture time separators back into ':' for SQL, but
                ' it touches every '.' in the whole statement, including the cashier value.
                myHistoryTabUserControl.HistoryFilterGrid.Table.GetRows(String.Format("SELECT * FROM CashTable WHERE CreatedDateTime>='{0:yyyy-MM-dd 06:00}' AND CreatedDateTime<'{1:yyyy-MM-dd 06:00}' AND CashierID={2}", System.DateTime.Now, System.DateTime.Now.AddDays(1), CashierIDUltraNumericEditor.Value).Replace(".", ":"), False)

            ElseIf HistoryTodayAllStateButtonTool.Checked Then

                ' Same window as above for all cashiers. Run at 03:00, the window starts today at
                ' 06:00, so receipts made at 01:00 appear under Yesterday and not here.
                myHistoryTabUserControl.HistoryFilterGrid.Table.GetRows(String.Format("SELECT * FROM CashTable WHERE CreatedDateTime>='{0:yyyy-MM-dd 06:00}' AND CreatedDateTime<'{1:yyyy-MM-dd 06:00}'", System.DateTime.Now, System.DateTime.Now.AddDays(1)).Replace(".", ":"), False)

            ElseIf HistoryYesterdayStateButtonTool.Checked Then

                ' Yesterday is the window from yesterday 06:00 up to today 06:00.
                myHistoryTabUserControl.HistoryFilterGrid.Table.GetRows(String.Format("SELECT * FROM CashTable WHERE CreatedDateTime>='{0:yyyy-MM-dd 06:00}' AND CreatedDateTime<'{1:yyyy-MM-dd 06:00}'", Now.AddDays(-1), Now).Replace(".", ":"), False)

            End If

            ' Add takes the key, descending and group-by flags. Number sorts descending, and the
            ' rows are grouped by ModifiedDateTime, descending.
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = myHistoryTabUserControl.HistoryFilterGrid.Grid.DisplayLayout.Bands(0)

            band.SortedColumns.Clear()

            band.SortedColumns.Add("Number", True, False)
            band.SortedColumns.Add("ModifiedDateTime", True, True)


            'Select the first row
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In myHistoryTabUserControl.HistoryFilterGrid.Grid.Rows

                ' Once grouped, the top-level rows are group rows, so the first child row gets
                ' activated. The loop always stops at the first top-level row.
                If row.IsGroupByRow Then
                    row.ChildBands(0).Rows(0).Activate()
                    row.ChildBands(0).Rows(0).Selected = True
                    Exit For

                ElseIf Not row Is Nothing Then
                    row.Activate()
                    row.Selected = True
                    Exit For

                End If

            Next

            ' Closes the BeginUpdate above, so the grid repaints once with the new rows, sort and
            ' selection.
            myHistoryTabUserControl.HistoryFilterGrid.Grid.EndUpdate()

            Me.Cursor = Cursors.Default
            Application.DoEvents()

            ' SetHistoryGridRowState runs after the selection is in place, through Invoke on the
            ' form's thread.
            Me.Invoke(Sub() SetHistoryGridRowState())

        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try

    End Sub

#End Region

#Region "NewOpenParkReceipts"

    ''' <summary>
    ''' Loads a parked receipt back into the form's in-memory tables. When deviceToken is given,
    ''' only the rows with that BongDeviceToken are loaded. Payments are not restored. The status
    ''' bar data panel is switched on for the load and always switched off in Finally.
    ''' </summary>
    Private Sub OpenParkedReceipt(id As Long, Optional deviceToken As String = "")

        Try

            NewReceipt(True)

            StatusbarDataPanel(True)

            'Restore Cash data
            Dim tempTable As New SqlTable(connectionString, "CashTable", True, "*", String.Format("ID={0}", id), "", False)

            ' An unknown id leaves the freshly reset receipt empty, and CashID is not changed.
            If tempTable.Rows.Count > 0 Then

                CashID = id

                Dim condition As String = String.Format("CashID={0}", CashID)

                ' A token of two quotes counts as no token. A token like ab'c becomes
                ' BongDeviceToken='ab''c' in the condition.
                If deviceToken = "''" Then
                    deviceToken = ""
                End If

                If deviceToken.Length > 0 Then
                    condition = String.Format("{0} AND BongDeviceToken='{1}'", condition, deviceToken.Replace("'", "''"))
                End If

                ' With the PINCHOS app, rows with a NULL State get State 0 in the database before
                ' the rows are read, so they enter the loop below with a value.
                If Globals.LicenseInfo.IsAppPresent("PINCHOS") Then
                    Dim data As New SQLData(connectionString)
                    data.RunQuery(String.Format("UPDATE CashRowsTable SET State=0 WHERE State IS NULL AND {0}", condition), False, True, 0)
                End If

                Dim rowsTemp As New SqlTable(connectionString, "CashRowsTable", True, "*", condition, "", False)

                Dim payTemp As New SqlTable(connectionString, "CashPayTable", True, "*", String.Format("CashID={0}", CashID), "", False)

                'Cash
                CashTable.Rows.Clear()
                CashTable.ImportRow(tempTable.Rows(0))

                'Rows
                RowsTable.Rows.Clear()

                For Each row As DataRow In rowsTemp.Rows

                    ' Rows with State 2 keep it, and every other row is reset to 0 before it is
                    ' copied into RowsTable.
                    If Not row("State") = 2 Then
                        row("State") = 0
                    End If

                    RowsTable.ImportRow(row)

                Next

                ' With 3 loaded rows, myRowID becomes 3 and NewRowID becomes 4, the id for the
                ' next added row.
                myRowID = rowsTemp.Rows.Count
                NewRowID = rowsTemp.Rows.Count + 1

                'Pay
                PayTable.Rows.Clear()

                ' Both receipt grids are refreshed, and the external display's grids too when that
                ' form exists.
                ReceiptControl.UltraGrid1.Refresh()
                ReceiptControl.UltraGrid2.Refresh()

                If Not myExternalDisplayForm Is Nothing Then
                    With myExternalDisplayReceiptControl
                        .UltraGrid1.Refresh()
                        .UltraGrid2.Refresh()
                    End With
                End If

                ' Row amounts are calculated before the totals are summed and the paid amount is
                ' recalculated.
                CalcAllRows()
                SumTotalsAndRecalcPayedAmount(True)

            End If

        Catch ex As Exception
            ErrorHandler(ex, "OpenParkedReceipt")
        Finally
            StatusbarDataPanel(False)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the current receipt with Parked status. Pass createNewReceipt False to keep it on
    ''' screen afterwards.
    ''' </summary>
    Private Sub ParkReceipt(Optional createNewReceipt As Boolean = True)
        Try

            DebugLogg(String.Format("ParkReceipt ID={0}", CashID))

            ' The rows get new ids first, and the id returned for the next row is kept in
            ' NewRowID.
            NewRowID = ReceiptControl.SetNewIdOnRows()

            ' Payments are cleared before saving, so a parked receipt is stored without payment
            ' rows.
            PayTable.Rows.Clear()
            SaveReceipt(ReceiptStatus.Parked)

            If createNewReceipt Then
                NewReceipt(True)
            End If

        Catch ex As Exception
            ErrorHandler(ex, "ParkReceipt")
        End Try
    End Sub


#End Region

#Region "CustomersTab"

    Private Sub myCustomersUserControl_CustomersEnable(enabled As Boolean) _
        Handles myCustomersUserControl.CustomersEnable

        CustomersEnableForm(enabled)

    End Sub

    ''' <summary>
    ''' Enabled True is browse mode: New, Delete, Refresh, navigation and the grid are active. False
    ''' is edit mode: Save and Undo are shown, and navigation and the filter grid are disabled.
    ''' Licensed apps then override single tools.
    ''' </summary>
    Public Sub CustomersEnableForm(Enabled As Boolean)
        WriteConsole("")

        Try

            With UltraToolbarsManager1

                '====================================

                With .Tools("tabCustomers.New").SharedProps
                    .Enabled = True
                    .Visible = Enabled

                    ' Only the first matching Visma app sets the tooltip and removes the shortcut,
                    ' and VISMAADMIN also needs VismaTools.IsPresentForThisCompany.
                    If Globals.LicenseInfo.IsAppPresent("VISMAADMIN") And VismaTools.IsPresentForThisCompany() Then
                        .ToolTipText = "Nya kunder måste läggas till i Visma Administration. Synkroniseringen hämtar därefter kunden vid nästa synkronisering."
                        .Shortcut = Shortcut.None
                    ElseIf Globals.LicenseInfo.IsAppPresent("VBS") Then
                        .ToolTipText = "Nya kunder måste läggas till i Visma Business. Synkroniseringen hämtar därefter kunden vid nästa synkronisering."
                        .Shortcut = Shortcut.None
                    ElseIf Globals.LicenseInfo.IsAppPresent("VISMANET") Then
                        .ToolTipText = "Nya kunder måste läggas till i Visma. Synkroniseringen hämtar därefter kunden vid nästa synkronisering."
                        .Shortcut = Shortcut.None
                    End If

                End With

                'Save
                .Tools("tabCustomers.Save").SharedProps.Visible = Not Enabled
                'Undo
                .Tools("tabCustomers.Undo").SharedProps.Visible = Not Enabled

                'Delete
                With .Tools("tabCustomers.Delete").SharedProps
                    ' Delete needs at least one customer row, but under VBS, NAV2015 or VISMANET
                    ' it is always disabled.
                    .Enabled = Me.myCustomersUserControl.FilterGrid.Grid.Rows.Count <> 0
                    .Visible = Enabled
                    If Globals.LicenseInfo.IsAppPresent("VBS") Or Globals.LicenseInfo.IsAppPresent("NAV2015") Or Globals.LicenseInfo.IsAppPresent("VISMANET") Then
                        .Enabled = False
                    End If
                End With

                'Refresh
                .Tools("tabCustomers.Refresh").SharedProps.Enabled = Enabled

                '-----------------------------------------
                ' Gå till
                '-----------------------------------------

                'First
                .Tools("tabCustomers.First").SharedProps.Enabled = Enabled
                'Page up
                .Tools("tabCustomers.PageUp").SharedProps.Enabled = Enabled
                'Previous
                .Tools("tabCustomers.Previous").SharedProps.Enabled = Enabled
                'Next
                .Tools("tabCustomers.Next").SharedProps.Enabled = Enabled
                'Page Down
                .Tools("tabCustomers.PageDown").SharedProps.Enabled = Enabled
                'Last
                .Tools("tabCustomers.Last").SharedProps.Enabled = Enabled

                'Purchase
                .Tools("tabCustomers.Purchase").SharedProps.Enabled = Enabled
                'Order 
                .Tools("tabCustomers.Order").SharedProps.Visible = Globals.LicenseInfo.IsAppPresent("VISMAADMIN")
                'Customers
                .Tools("tabCustomers.Receipts").SharedProps.Visible = IIf(Globals.LicenseInfo.IsAppPresent("VISMAADMIN"), False, Enabled)

                'NAV2015
                If Globals.LicenseInfo.IsAppPresent("NAV2015") Then
                    ' This block comes last so that, under NAV2015, its settings win. Order ends
                    ' up visible but disabled, and Purchase is shown.
                    .Tools("tabCustomers.Receipts").SharedProps.Visible = False
                    .Tools("tabCustomers.Excel").SharedProps.Enabled = Enabled
                    .Tools("tabCustomers.Sms").SharedProps.Enabled = Enabled

                    With .Tools("tabCustomers.Purchase").SharedProps
                        .Visible = True
                        .Enabled = Enabled
                    End With

                    With .Tools("tabCustomers.Order").SharedProps
                        .Visible = True
                        .Enabled = False
                    End With

                End If

            End With

            ' The filter grid is switched only when the user control exists, and it follows the
            ' mode.
            If Not myCustomersUserControl Is Nothing Then
                myCustomersUserControl.FilterGrid.Enabled = Enabled
            End If

            Application.DoEvents()

        Catch ex As Exception
            ErrorHandler(ex, "CustomersEnableForm")
        End Try
    End Sub

    ''' <summary>
    ''' Save is enabled before the form switches to edit mode, because CustomersEnableForm(False)
    ''' only shows it and never enables it.
    ''' </summary>
    Private Sub myCustomersUserControl_IsInEditMode() _
        Handles myCustomersUserControl.IsInEditMode

        With UltraToolbarsManager1
            'Save
            .Tools("tabCustomers.Save").SharedProps.Enabled = True
        End With

        CustomersEnableForm(False)

    End Sub

    ''' <summary>
    ''' Gets or sets the Enabled state of the customers Save tool. The setter passes the Object
    ''' value straight to Enabled.
    ''' </summary>
    Public Property CustomersSaveButtonEnabled As Object
        Set(value As Object)
            With UltraToolbarsManager1
                'Save
                .Tools("tabCustomers.Save").SharedProps.Enabled = value
            End With
        End Set
        Get
            With UltraToolbarsManager1
                'Save
                Return .Tools("tabCustomers.Save").SharedProps.Enabled
            End With
        End Get
    End Property

    ''' <summary>
    ''' The client database is switched before the toolbar is set to browse mode.
    ''' </summary>
    Private Sub InitializeCustomers()
        WriteConsole("")

        Try

            myCustomersUserControl.ChangeClientDatabase()

            CustomersEnableForm(True)

        Catch ex As Exception
            ErrorHandler(ex, "InitializeCustomers")
        End Try
    End Sub

    ''' <summary>
    ''' Maps a navigation tool's key to the matching filter grid move. Any other key does nothing.
    ''' </summary>
    Private Sub CustomersNavigate(ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool)
        WriteConsole("")

        Try
            ' Move to next, previous etc
            Select Case ButtonTool.Key
                Case "tabCustomers.First"
                    myCustomersUserControl.FilterGrid.MoveFirstRow()
                Case "tabCustomers.PageUp"
                    myCustomersUserControl.FilterGrid.MovePageUp()
                Case "tabCustomers.Previous"
                    myCustomersUserControl.FilterGrid.MovePreviousRow()
                Case "tabCustomers.Next"
                    myCustomersUserControl.FilterGrid.MoveNextRow()
                Case "tabCustomers.PageDown"
                    myCustomersUserControl.FilterGrid.MovePageDown()
                Case "tabCustomers.Last"
                    myCustomersUserControl.FilterGrid.MoveLastRow()
            End Select

        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub myCustomersUserControl_OrderSelected(row As DataRow) _
        Handles myCustomersUserControl.OrderSelected

        Try
            ' Order is enabled only while an order row is selected.
            UltraToolbarsManager1.Tools("tabCustomers.Order").SharedProps.Enabled = IIf(row Is Nothing, False, True)
        Catch ex As Exception
            ErrorHandler(ex, "myCustomersUserControl.OrderSelected")
        End Try
    End Sub

    Private Sub myCustomersUserControl_OrderSelectedList(item As Object) _
        Handles myCustomersUserControl.OrderSelectedList

        Try
            UltraToolbarsManager1.Tools("tabCustomers.Order").SharedProps.Enabled = IIf(item Is Nothing, False, True)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Updates the toolbar after the customer selection changes. Order is always disabled here
    ''' until an order is selected, and the status panel shows the row count.
    ''' </summary>
    Private Sub myCustomersUserControl_SelectionChanged(ByRef row As DataRow, count As Integer) _
        Handles myCustomersUserControl.SelectionChanged

        WriteConsole("")

        Try

            With UltraToolbarsManager1

                'Delete
                .Tools("tabCustomers.Delete").SharedProps.Enabled = IIf(Globals.LicenseInfo.IsAppPresent("VBS") Or Globals.LicenseInfo.IsAppPresent("NAV2015") Or Globals.LicenseInfo.IsAppPresent("VISMANET"), False, count)

                '-----------------------------------------
                ' Gå till
                '-----------------------------------------

                'First
                .Tools("tabCustomers.First").SharedProps.Enabled = FilterGrid.ButtonState.FirstRow
                'Page Up
                .Tools("tabCustomers.PageUp").SharedProps.Enabled = FilterGrid.ButtonState.PageUp
                'Previous
                .Tools("tabCustomers.Previous").SharedProps.Enabled = FilterGrid.ButtonState.PreviousRow
                'Next
                .Tools("tabCustomers.Next").SharedProps.Enabled = FilterGrid.ButtonState.NextRow
                'Page Down
                .Tools("tabCustomers.PageDown").SharedProps.Enabled = FilterGrid.ButtonState.PageDown
                'Last
                .Tools("tabCustomers.Last").SharedProps.Enabled = FilterGrid.ButtonState.LastRow

                'Purchase
                .Tools("tabCustomers.Purchase").SharedProps.Enabled = IIf(row Is Nothing, False, True)
                'Sms
                .Tools("tabCustomers.Sms").SharedProps.Enabled = IIf(row Is Nothing, False, True)
                'Order
                .Tools("tabCustomers.Order").SharedProps.Enabled = False


            End With

            myResultStatusPanel1.Text = $"Antal: {count}"

        Catch ex As Exception
            ErrorHandler(ex, "MainForm.CustomersUserControl.FilterGrid.SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the Visma ADK with the company and common paths and the logging flag from the
    ''' registry. Version18 sets VismaIsFiveHundredVersion and returns True, while any other version
    ''' returns False and leaves the flag as it is. On an exception the function returns False, and
    ''' the error is logged only without a debugger.
    ''' </summary>
    Private Function VismaCheckIfIsFiveHundredVersion() As Boolean
        Try
            Dim visma As BelvoDex.Sync.Visma.VismaAdk = Nothing
            Try
                visma = New BelvoDex.Sync.Visma.VismaAdk(VismaTools.CompanyPath, VismaTools.CommonPath, GetRegistryValue("VismaApiLogg", False, "Sync", "BelvoDex"))
                Dim v = visma.AdkVersion
                If Not v = BelvoDex.Sync.Visma.VismaAdk.Version.Version18 Then
                    Return False
                End If

                VismaIsFiveHundredVersion = True

                Return True

            Catch ex As Exception

                If Not Debugger.IsAttached Then
                    ErrorHandler(ex, "VismaCheckIfIsFiveHundredVersion")
                End If

            Finally
                ' The ADK is always closed in Finally, after a return or an exception too.
                If visma IsNot Nothing Then
                    visma.Close()
                End If
                visma = Nothing
            End Try

        Catch ex As Exception
            ErrorHandler(ex, "VismaCheckIfIsFiveHundredVersion")
        End Try

    End Function


#End Region


End Class
