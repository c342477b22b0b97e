' Exports the control slip to a spreadsheet and produces the Z and X day reports for the current
' cashier. ControlSlipToExcel reads receipts for a widened period and flattens each one into a
' header entry with payment totals, followed by one entry per article row. It binds that list to a
' grid and exports it below a two-row header into a workbook saved where the user chose.
' ZPrintDialogs checks access, asks for confirmation and a printer, runs ZPrintSlip, then
' reselects history rows and may run SQL maintenance and a backup guide. ZPrintSlip walks business
' days running from 06:00 to 06:00, gives each Z day's open receipts and cash drawer rows a new
' journal number, prints each day through ZPrintInfo and then starts the card terminal batch or
' settlement calls, while the draw helpers retry text on a new page and AddSieRow sums amounts per
' account.
Imports BelvoDex.Core
Imports BelvoDex.Framework.UI.Images
Imports System.Data.SqlClient
Imports System.IO
Imports BBS.BAXI
Imports BBS.BAXI.Events
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports BelvoDex.Integration
Imports BelvoDex.Plugins
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IBaxiEvents
    Implements IPluginHost


#Region "Variables"

    ' Check delete receipt

#Region "Baxi Variables"

#End Region

#End Region

#Region "MainTab"

#End Region

#Region "HistoryTab"

#End Region

#Region "ControlSlip"


    ''' <summary>
    ''' Exports Control slip data to Excel
    ''' </summary>
    ''' <param name="fromDateTime">Datetime. From date</param>
    ''' <param name="toDateTime">Datetime. To date</param>
    Private Sub ControlSlipToExcel(ByVal fromDateTime As DateTime, ByVal toDateTime As DateTime)
        ' Any exception from the dialog, the queries or the save goes to ErrorHandler, and the
        ' Finally block restores the status text, status bar and cursor in every case, including
        ' when the user cancels.
        Try
            Dim dlg As New SaveFileDialog()
            With dlg
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                .RestoreDirectory = True
                .FileName = "Kontrollremsa.xls"
                .DefaultExt = "xls"
                .Filter = "Microsoft Excel (*.xls)|*.xls"
                .FilterIndex = 1
                .Title = "Spara Excel dokument som"
                ' All work below runs only after the user confirms a file name; cancelling writes
                ' nothing and leaves only the Finally cleanup to run.
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Cursor.Current = Cursors.WaitCursor
                    ' DoEvents lets the wait cursor and status text paint before the blocking
                    ' database reads start.
                    Application.DoEvents()
                    SetStatusText("Hämtar och sammanställer...")
                    ShowDataStatusbar(True)


                    ' ClientTable is loaded once and kept on the form; its first row supplies the
                    ' client line written to sheet row 1, so the export expects at least one
                    ' client row.
                    If ClientTable Is Nothing Then
                        ClientTable = New SqlTable(ConnectionString, "ClientTable", True, "*", "", "", False)
                    End If

                    ' The query widens the chosen period by one day on each side, and BETWEEN
                    ' includes both ends: a period from day D 08:00 to day E 18:00 fetches
                    ' receipts from D-1 08:00 through E+1 18:00. Ordering by ID keeps the export
                    ' in receipt number order.
                    Dim receiptTable As New SqlTable(ConnectionString, "CashTable", String.Format("SELECT * FROM CashTable WHERE CreatedDateTime BETWEEN '{0:yyyy-MM-dd HH:mm}' AND '{1:yyyy-MM-dd HH:mm}' ORDER BY ID", fromDateTime.AddDays(-1D), toDateTime.AddDays(1D)), False)
                    Dim cashSlipList As New List(Of ControlSlipExcel)
                    For Each cashRow As DataRow In receiptTable.Rows
                        Dim controlSlipContainer As New ControlSlipExcel
                        With controlSlipContainer
                            .ReceiptNo = CStr(cashRow("ID"))
                            .CreatedDate = CStr(cashRow("CreatedDateTime"))
                            ' Any nonzero State counts as cancelled (1) and zero gives 0;
                            ' cancelled receipts still get a header entry but no payment totals
                            ' and no article rows.
                            .Cancelled = CInt(IIf(cashRow("State") <> 0, 1, 0))
                            .ControlUnit = CStr(cashRow("ControlBoxID"))
                            ' The control code columns may be NULL, and the matching properties
                            ' are then left unset rather than converted.
                            If cashRow("ControlBoxCode") IsNot DBNull.Value Then
                                .ControlCode = CStr(cashRow("ControlBoxCode"))
                            End If
                            If cashRow("ControlBoxCodeCopy") IsNot DBNull.Value Then
                                .ControlCopyCode = CStr(cashRow("ControlBoxCodeCopy"))
                            End If
                            If .Cancelled = 0 Then
                                ' Payment rows are fetched with one query per receipt, matched on
                                ' CashID.
                                Dim PayTable As New SqlTable(ConnectionString, "CashPayTable", True, "*", String.Format("CashID={0}", cashRow("ID")), "", False)
                                For Each payRow As DataRow In PayTable.Rows
                                    ' Payments are summed into buckets by type: 1 and 4 both count
                                    ' as cash, and every type not listed lands in PaidOther. Two
                                    ' card payments of 100 and 50 on one receipt give PaidCard
                                    ' 150.
                                    Select Case payRow("PayType")
                                        Case 1, 4
                                            .PaidCash += payRow("Amount")
                                        Case 2
                                            .PaidCard += payRow("Amount")
                                        Case 3
                                            .PaidGiftcard += payRow("Amount")
                                        Case 17
                                            .PaidCardInApp += payRow("Amount")
                                        Case 19
                                            ' Type 19 amounts are sign-flipped before summing, so
                                            ' a stored -20 shows as a tip of 20.
                                            .TipInApp += payRow("Amount") * -1

                                        Case 22
                                            .PaidInvoiceInApp += payRow("Amount")

                                        Case Else
                                            .PaidOther += payRow("Amount")
                                    End Select
                                Next
                            End If

                        End With
                        ' The header entry is added before its article rows, so in the list each
                        ' receipt is followed directly by its own lines.
                        cashSlipList.Add(controlSlipContainer)
                        If controlSlipContainer.Cancelled = 0 Then
                            ' Article rows come back ordered by RowID, so they appear in the order
                            ' they were entered on the receipt.
                            Dim cashRowTable As New SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0}", cashRow("ID")), "RowID", False)
                            For Each rowData As DataRow In cashRowTable.Rows
                                Dim controlSlipContainerRow As New ControlSlipExcel

                                With controlSlipContainerRow
                                    ' Article entries repeat the receipt number so each line can
                                    ' be matched to its header entry in the sheet.
                                    .ReceiptNo = controlSlipContainer.ReceiptNo
                                    .CreatedDate = CStr(rowData("CreatedDateTime"))
                                    .ArticleNo = CStr(rowData("Number"))
                                    .Description = CStr(rowData("Description"))
                                    .Price = CDec(rowData("Price"))
                                    .Quantity = CDec(rowData("Quantity"))
                                    .DiscountProcent = CDec(rowData("Discount"))
                                    .Total = CDec(rowData("TotalInclVat"))
                                    ' The row's VAT amount fills exactly one column, chosen by
                                    ' VatID: 1, 2 and 3 go to the 25, 12 and 6 columns, and any
                                    ' other VatID goes to VatZero. A row with VatID 2 and Vat
                                    ' 12.00 fills only Vat12.
                                    Select Case rowData("VatID")
                                        Case 1
                                            .Vat25 = CDec(rowData("Vat"))
                                        Case 2
                                            .Vat12 = CDec(rowData("Vat"))
                                        Case 3
                                            .Vat6 = CDec(rowData("Vat"))
                                        Case Else
                                            .VatZero = CDec(rowData("Vat"))
                                    End Select

                                End With
                                cashSlipList.Add(controlSlipContainerRow)
                            Next
                        End If
                    Next

                    ' Binding the list to the grid lets the grid exporter build its columns from
                    ' the properties of ControlSlipExcel.
                    ExportUltraGrid.DataSource = cashSlipList

                    'Setup excel workbook
                    Dim wb As New Workbook()
                    ' Rows 0 and 1 hold the period and client header; the grid is exported from
                    ' row 4, column 0, which leaves rows 2 and 3 empty.
                    Dim ws As Worksheet = wb.Worksheets.Add("Blad1")

                    Dim row As WorksheetRow = ws.Rows(0)
                    row.Cells(0).Value = "Period:"
                    ' The header shows the period the user chose, not the widened range used by
                    ' the query.
                    row.Cells(1).Value = String.Format("{0:yyyy-MM-dd HH:mm} - {1:yyyy-MM-dd HH:mm}", fromDateTime, toDateTime)

                    row = ws.Rows(1)
                    row.Cells(0).Value = "Client:"
                    row.Cells(1).Value = String.Format("{0} - {1}, {2} {3}", ClientTable.Rows(0)("OrgNumber"), ClientTable.Rows(0)("OrgName"), ClientTable.Rows(0)("PostalAddress2"), ClientTable.Rows(0)("PostalCity"))

                    'Export data grid to excel sheet
                    Dim ree As New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter()
                    ree.Export(ExportUltraGrid, ws, 4, 0)

                    wb.Save(dlg.FileName)
                    Try
                        ' Opens the saved file with the shell's default program; a failure to open
                        ' it is swallowed, so a saved export is never reported as an error.
                        Process.Start(dlg.FileName)
                    Catch ex As System.IO.FileNotFoundException

                    Catch ez As Exception

                    End Try
                End If
            End With
        Catch ex As Exception
            ErrorHandler(ex, "")
        Finally
            SetStatusText(Nothing)
            ShowDataStatusbar(False)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Drawtext for controlslip printdocument
    ''' </summary>
    Private Sub ControlSlipDrawText(ByRef myDoc As Pos.PrintDocument, ByVal text As String, ByVal posLeft As Single, ByVal posTop As Single, Optional ByVal FontSize As Single = 0, Optional ByVal rightAlign As Boolean = False)

        ' If the print document reports a full page, a new page is started, LastEndPos is reset to
        ' 0 and the same text is drawn at the top, ignoring posTop. Only the first attempt is
        ' covered by the catches, so an exception thrown by the retry leaves this method.
        Try
            'Draws the text
            myDoc.DrawText(text, posLeft, posTop, "", FontStyle.Regular, "", FontSize, rightAlign, False)
        Catch ez As Pos.Printing.OutOfPageException
            'And page is full
            With myDoc
                .NewPage()
                'When page is full increse page and post text in top of page
                .LastEndPos = 0
                myDoc.DrawText(text, posLeft, .LastEndPos, "", FontStyle.Regular, "", FontSize, rightAlign, False)
            End With
        Catch ex As Exception
            ' Other drawing errors are reported and swallowed, so the caller goes on with the next
            ' line.
            ErrorHandler(ex, "ControlSlipDrawText")
        End Try

    End Sub

    ''' <summary>
    ''' Drawmultitext for controlslip printdocument
    ''' </summary>
    Private Function ControlSlipDrawTextMulti(ByRef myDoc As Pos.PrintDocument, ByVal text As String, ByVal posLeft As Single, ByVal posTop As Single, _
                                         Optional ByVal maxWidth As Single = 0, Optional ByVal maxHeight As Single = 0, Optional ByVal color As String = "", _
                                         Optional ByVal fontAttributes As FontStyle = FontStyle.Regular, Optional ByVal FontName As String = "", _
                                         Optional ByVal FontSize As Single = 0, Optional ByVal rightAlign As Boolean = False, Optional ByVal centerAlign As Boolean = False, _
                                         Optional ByVal ReturnRowArray As Boolean = False) As ArrayList
        ' Uses the same page overflow retry as ControlSlipDrawText, but for wrapped text limited
        ' by maxWidth and maxHeight. FontSize is passed through CInt, which rounds half to even,
        ' so 8.5 becomes 8 and 9.5 becomes 10.
        Try

            myDoc.DrawTextMulti(text, posLeft, posTop, maxWidth, maxHeight, color, CInt(FontSize), "", 0, rightAlign, False, False)
        Catch ez As Pos.Printing.OutOfPageException
            With myDoc
                .NewPage()
                'When page is full increse page and post text in top of page
                .LastEndPos = 0

                myDoc.DrawTextMulti(text, posLeft, .LastEndPos, maxWidth, maxHeight, color, CInt(FontSize), "", 0, rightAlign, False, False)
            End With

        Catch ex As Exception
            ErrorHandler(ex, "ControlSlipDrawTextMulti")
        End Try

    End Function

#End Region

#Region "ZPrintSlip"


    ''' <summary>
    ''' Generates and prints slip
    ''' </summary>
    Private Sub ZPrintDialogs(Optional ByVal ask As Boolean = True)

        Try
            ' Without the receiptZReport right, nothing below runs.
            If UserHasAccess("receiptZReport", True) Then
                StatusbarDataPanel(True)

                ' For one licensed app, one specific organisation number and an open meeting, an
                ' information box is shown first; it does not stop the report.
                If LicenseInfo.IsAppPresent("WWATCH2") And ClientOrgNumberTextBox.Text = "556165-9565" And wwMeetingID > 0 Then
                    MsgBox("Observera att du har ett möte öppen.", MsgBoxStyle.Information, "Öppen möte")
                End If

                Dim ok As Boolean = True
                Dim qCheck As String = ""
                qCheck = "Vill du skriva ut en Z dagrapport?" & vbNewLine & vbNewLine & "Rapporten journalför alla öppna kvitton med en rapport dag för dag om du glömt att skriva ut rapporten tidigare dagar." & vbNewLine & vbNewLine & "Glöm inte att ta säkerhetskopia och räkna växelkassan!"
                Dim Reply As Boolean = True
                ' With ask False the confirmation is skipped and Reply stays True, so callers can
                ' run the report without a prompt.
                If ask Then
                    'Ask user to make eject and counting of cash drawer
                    If MsgBox(qCheck, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Z dagrapport") <> MsgBoxResult.Yes Then Reply = False
                End If
                If Reply Then

                    'Display dialog
                    Dim PDialog As New PrintDialog()
                    With PDialog
                        'Only one page
                        .PrinterSettings.Copies = 1

                        ' Preselects the printer. The general printer setting wins when its box is
                        ' checked; the receipt printer is used only when its box is checked and an
                        ' entry past index 0 is selected. Otherwise the dialog keeps its default
                        ' printer.
                        If PrinterCheckBox.Checked Then
                            'Set the printername to the printer user just selected
                            .PrinterSettings.PrinterName = PrintersComboBox.Text
                        ElseIf ReceiptPrinterCheckBox.Checked And ReceiptPrinterComboBox.SelectedIndex > 0 Then
                            'Set the printername to the printer user just selected
                            .PrinterSettings.PrinterName = ReceiptPrinterComboBox.Text
                        End If


                        'If user clicks OK
                        If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then


                            'Tell the system not to check and unselect line numbers
                            myCorrectReceiptCheck = True

                            ' The active history row is read before printing, because ZPrintSlip
                            ' may refresh the history grid.
                            Dim currentRow As UltraWinGrid.UltraGridRow = myHistoryTabUserControl.HistoryFilterGrid.Grid.ActiveRow

                            ' The printer name is read from the dialog after the user confirms, so
                            ' a printer changed in the dialog is the one used.
                            ZPrintSlip(ZX_ReportType.Z, .PrinterSettings.PrinterName)

                            ' Only when a row was active before, all rows are expanded, and the
                            ' first child row of each top-level row is activated and selected.
                            ' Each activation replaces the last, so the active row ends as the
                            ' first child of the last top-level row. Every top-level row is
                            ' expected to have a child band.
                            If currentRow IsNot Nothing Then
                                myHistoryTabUserControl.HistoryFilterGrid.Grid.Rows.ExpandAll(True)

                                For Each dr1 As UltraWinGrid.UltraGridRow In myHistoryTabUserControl.HistoryFilterGrid.Grid.Rows
                                    For Each dr2 As UltraWinGrid.UltraGridRow In dr1.ChildBands(0).Rows
                                        dr2.Activate()
                                        dr2.Selected = True
                                        Exit For
                                    Next
                                Next
                            End If


                            ' The AskIfBackup registry value defaults to True; maintenance and
                            ' backup are skipped when it is false or when one particular licensed
                            ' app is present.
                            Dim AskIfBackup As Boolean = CBool(Tools.GetRegistryValue("AskIfBackup", True, "Cash", "BelvoDex"))
                            DebugLogg(String.Format("Ask for backup {0}", AskIfBackup))
                            If AskIfBackup And Not LicenseInfo.IsAppPresent("PINCHOS") Then
                                Dim sqlMaintenance As Boolean = CBool(Tools.GetRegistryValue("Maintenance", True, "Sql", "BelvoDex"))
                                ' The Sql Maintenance registry value, which defaults to True,
                                ' controls both SqlMaintenance and the backup question, and
                                ' maintenance runs before the question is asked.
                                If sqlMaintenance Then
                                    DebugLogg(String.Format("SqlMaintenance {0}", sqlMaintenance))
                                    Me.SqlMaintenance()
                                    Dim questionDialog As New BackupQuestionDialog
                                    questionDialog.AskCheckBox.Checked = True
                                    ' The backup guide opens only when the question dialog returns
                                    ' Yes; its checkbox starts checked.
                                    If questionDialog.ShowDialog = Windows.Forms.DialogResult.Yes Then
                                        DebugLogg("Make backup (yes/no) True")
                                        Dim backupGuideBox1 As New BackupGuideDialog(True)
                                        DebugLogg("Make backup")
                                        backupGuideBox1.ShowDialog(Me)
                                        DebugLogg("Backup done")
                                    Else
                                        DebugLogg("Make backup (yes/no) False")
                                    End If
                                End If
                            End If

                        End If
                    End With
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Reports on the cashier set in CashierIDUltraNumericEditor. The data transfer timer is paused
    ''' for the whole run, so background sync is held off while rows get their journal numbers, and
    ''' it is restarted in Finally even after an error.
    ''' </summary>
    Private Sub ZPrintSlip(ByVal reportType As ZX_ReportType, ByVal printerName As String, Optional ByVal showMessages As Boolean = True)
        Tools.WriteConsole("")
        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            ' Change(-1, -1) sets both due time and period to infinite, which stops the timer
            ' without disposing it.
            If transferDataTimer IsNot Nothing Then
                transferDataTimer.Change(-1, -1)
            End If

            Dim sql As New Core.SQLData(ConnectionString)

            ' Only a Z report closes orphan orders: each State 3 receipt of this cashier is
            ' cancelled through CancelReceiptSql, and its rows are taken out of statistics with
            ' SyncDateTime set to a fixed value.
            If reportType = ZX_ReportType.Z Then
                ' Close all orphan orders
                Dim tbl As New Core.SqlTable(ConnectionString, "CashTable", True, "*", String.Format("State=3 AND CashierID={0}", CashierIDUltraNumericEditor.Value), "", False)
                For Each dr As DataRow In tbl.Rows
                    RunSqlQuery(String.Format(CancelReceiptSql, dr("ID"), 1))
                    RunSqlQuery(String.Format("UPDATE CashRowsTable SET IncludeInStatitics=0, SyncDateTime='2011-01-01' WHERE CashID={0}", dr("ID")))
                Next
            End If


            ' Finds the oldest receipt of this cashier that still has no journal number; when
            ' there is none, nothing is printed, and the message appears only if showMessages is
            ' True.
            Dim minTable As Core.SqlTable = sql.GetTable(String.Format("SELECT CreatedDateTime FROM CashTable WHERE JournalNumber IS NULL AND CashierID={0} AND CreatedDateTime = (SELECT MIN(CreatedDateTime) FROM CashTable WHERE JournalNumber IS NULL AND CashierID={0})", CashierIDUltraNumericEditor.Value), "CashTable", False)
            DebugLogg(String.Format("MinDateRowsCount={0}", minTable.Rows.Count))

            If minTable.Rows.Count > 0 Then

                Dim maxTable As Core.SqlTable = sql.GetTable(String.Format("SELECT CreatedDateTime FROM CashTable WHERE JournalNumber IS NULL AND CashierID={0} AND CreatedDateTime = (SELECT MAX(CreatedDateTime) FROM CashTable WHERE JournalNumber IS NULL AND CashierID={0})", CashierIDUltraNumericEditor.Value), "CashTable", False)
                DebugLogg(String.Format("MaxDateRowsCount={0}", maxTable.Rows.Count))
                If maxTable.Rows.Count > 0 Then
                    ' minDate keeps the oldest receipt's calendar day at 06:00, and maxDate is the
                    ' newest receipt's day at 05:59 plus one day. An oldest receipt at D 03:00 and
                    ' a newest at E 22:00 give minDate D 06:00 and maxDate E+1 05:59. CDate
                    ' reparses the formatted text with the current culture.
                    Dim minDate As Date = CDate(String.Format("{0:yyyy-MM-dd 06:00}", minTable.Rows(0)("CreatedDateTime")))
                    Dim maxDate As Date = CDate(String.Format("{0:yyyy-MM-dd 05:59}", maxTable.Rows(0)("CreatedDateTime"))).AddDays(1)

                    ' The loop starts one day before minDate so that early-morning receipts fall
                    ' in the previous business day. A receipt at 03:00 on day D is caught by the
                    ' window from D-1 06:00 up to D 06:00.
                    Dim currentDate As Date = minDate.AddDays(-1)

                    ' Stays 0 for an X report; for a Z report it holds the journal number of the
                    ' day being printed.
                    Dim currentSlipRow As Integer = 0

                    DebugLogg(String.Format("MinDate={0}", minDate))
                    DebugLogg(String.Format("MaxDate={0}", maxDate))

                    StatusbarDataPanel(True)

                    Dim dateFilter As String

                    ' Compares dates only. Continuing the example, the loop checks the windows
                    ' starting D-1, D and so on through E, and stops when currentDate reaches E+1.
                    While currentDate.Date < maxDate.Date
                        ' Each window is half-open, so a receipt at exactly 06:00 belongs to the
                        ' day that starts then.
                        dateFilter = String.Format("JournalNumber IS NULL AND CashierID={0} AND CreatedDateTime>='{1:yyyy-MM-dd 06:00}' AND CreatedDateTime<'{2:yyyy-MM-dd 06:00}'", CashierIDUltraNumericEditor.Value, currentDate, currentDate.AddDays(1))
                        DebugLogg(String.Format("Filter={0}", dateFilter))

                        Dim journalTable As New Core.SqlTable(ConnectionString, "CashTable", True, "*", dateFilter, "ID DESC", False)

                        ' Days without open receipts print nothing and use up no journal number.
                        If journalTable.Rows.Count > 0 Then

                            Application.DoEvents()
                            If reportType = ZX_ReportType.Z Then
                                ' Each business day that has open receipts gets one new journal
                                ' number. The receipts and the open cash drawer rows of the window
                                ' are numbered, and then the filter selects by that number, so the
                                ' printout covers exactly these. For an X report the filter stays
                                ' on the open window and currentSlipRow stays 0, so nothing is
                                ' numbered.
                                currentSlipRow = GetNextNumberFromTable("CashTable", "JournalNumber")

                                DebugLogg("Set journal number")
                                ' BeginEdit and EndEdit mark each row modified, so the Save below
                                ' writes the new number back.
                                For Each row As DataRow In journalTable.Rows
                                    row.BeginEdit()
                                    row("JournalNumber") = currentSlipRow
                                    row.EndEdit()
                                Next
                                ' The receipts are saved with their journal number before the
                                ' printout reads them back through the JournalNumber filter.
                                journalTable.Save(True)


                                ' Set it to cashdrawers to
                                journalTable = New Core.SqlTable(ConnectionString, "CashDrawerTable", True, "*", dateFilter, "", False)
                                ' The cash drawer rows are picked with the same time window before
                                ' dateFilter is switched to the journal number, which is why the
                                ' switch must come after this save.
                                For Each row As DataRow In journalTable.Rows
                                    row.BeginEdit()
                                    row("JournalNumber") = currentSlipRow
                                    row.EndEdit()
                                Next
                                journalTable.Save(True)
                                ' From here the printout selects by journal number, so rows added
                                ' to the window after numbering are left out.
                                dateFilter = String.Format("JournalNumber={0}", currentSlipRow)

                                ' The check does not depend on tab, so the history grid is
                                ' refreshed at most once per printed day, and only while the
                                ' History tab is selected.
                                For Each tab As RibbonTab In UltraToolbarsManager1.Ribbon.Tabs
                                    If UltraToolbarsManager1.Ribbon.SelectedTab.Key = "HistoryTab" Then
                                        myHistoryTabUserControl.RefreshHistoryGrid(0)
                                        Exit For
                                    End If
                                Next
                            End If

                            ' Called once per day that has receipts: for Z with the journal number
                            ' filter and that number, for X with the open window filter and 0.
                            ZPrintInfo(dateFilter, printerName, reportType, currentSlipRow)
                        End If
                        ' Moves forward by whole days, and the time stays at 06:00.
                        currentDate = currentDate.AddDays(1)
                    End While

                    StatusbarDataPanel(False)
                End If
            Else
                If showMessages Then
                    MsgBox("Det finns ingen försäljning att skriva dagsrapport på.", MsgBoxStyle.Information, "Dagsrapport")
                End If
            End If

            ' The terminal calls run even when there was nothing to report: Z asks for a batch
            ' report, X for the current batch.
            If reportType = ZX_ReportType.Z Then
                Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.batchReport})
            Else
                Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.currentBatch})
            End If

            ' Settlement runs only for a Z report and only when that terminal object exists.
            If BamboraTerminal IsNot Nothing And reportType = ZX_ReportType.Z Then
                BamboraSettle()
            End If

            If myBaxiTerminal IsNot Nothing Then
                ' The print text is cleared and BaxiState is set before the report call, recording
                ' which report is in progress.
                myBaxiPrintText = ""
                If reportType = ZX_ReportType.Z Then
                    BaxiState = BaxiStates.ZReport
                    BaxiZReport()
                Else
                    BaxiState = BaxiStates.XReport
                    BaxiXReport()
                End If
            End If

        Catch ex As Exception
            ErrorHandler(ex, "ZPrintSlip MainForm")
        Finally
            If transferDataTimer IsNot Nothing Then
                ' Restarts the timer with a 1000 ms due time and a 60000 ms period, also after an
                ' error.
                transferDataTimer.Change(1000, 60000)
            End If
            Me.Cursor = Cursors.Default
            StatusbarDataPanel(False)
        End Try
    End Sub


    ''' <summary>
    ''' Adds an amount to the account's row, using Number as the key. Zero amounts are ignored. If a
    ''' row exists, the amount is added to it; otherwise a new row is made with the name from
    ''' GetAccountName. Calls of 100 and then -30 for one account leave a single row of 70.
    ''' </summary>
    Private Sub AddSieRow(ByRef table As DataTable, ByVal createdDate As Date, ByVal accountNumber As Int16, ByVal amount As Decimal)
        Tools.WriteConsole("")
        If amount = 0 Then Return
        ' Only the first match is updated, so the table is expected to hold one row per account
        ' number.
        Dim rows As DataRow() = table.Select("Number=" & CInt(accountNumber))
        If rows.Length > 0 Then
            With rows(0)
                .Item("Amount") += amount
            End With
        Else
            Dim row As DataRow = table.NewRow
            ' Created is stored as a short date string in the current culture, and only the first
            ' call for an account sets it.
            row("Created") = FormatDateTime(createdDate, DateFormat.ShortDate)
            row("Number") = accountNumber
            row("Name") = GetAccountName(accountNumber)
            row("Amount") = amount
            table.Rows.Add(row)
        End If
    End Sub

#End Region

End Class
