' Handles main form events for splitting a table's receipt, switching receipt rows to take-away
' VAT, a numeric keypad that feeds typed codes into the barcode path, and the Valnonia bong tab.
' For the bong tab, a thread-pool timer pauses itself on each tick, runs a grid refresh on the UI
' thread through Invoke, and then restarts using an interval read from the registry. Removing a
' bong marks it ready in both the grid and BongTable, while push notifications are posted over
' HTTP one after another on a worker thread. The split and VAT routines share form state such as
' Globals.CashID, RowsTable, CashTable and myTableNumber with the receipt methods they call, so
' the order of those calls matters.
Imports System.Threading
Imports BBS.BAXI
Imports System.Text
Imports System.Management
Imports systemhelper
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports BelvoDex.Pos
Imports BelvoDex.Core
Imports System.Net

Partial Public Class MainForm
    Inherits Form
    Implements IBaxiEvents

#Region "Deklarationer"

#End Region

#Region "Events"

    'Delade upp bordet
    Private Sub TableButtonUserControl_SplitTable(tableNumber As Decimal) Handles TableButtonUserControl.SplitTable, PinchosTableButtonUserControl.SplitTable
        ' The current receipt is parked first so that its rows can be reloaded from CashRowsTable
        ' below. The dialog's OK result moves the chosen rows onto one new receipt, and its Ignore
        ' result splits all rows into one receipt per BongDeviceToken.
        Try
            ' Holds the parked receipt's CashID so the Ignore branch can reopen it with
            ' OpenParkedReceipt after the loop.
            Dim currentReceiptParked = Globals.CashID
            SaveReceipt(Globals.ReceiptStatus.Parked)
            Dim sourceRowsTable = New SqlTable(Globals.ConnectionString, "CashRowsTable", True, "*", "CashID=" & Globals.CashID, "RowID", False)
            Dim splitDialog = New SplitTableDialog
            With splitDialog
                .SplitRowsTable = sourceRowsTable
                Select Case .ShowDialog(Me)
                    Case DialogResult.OK
                        ' The original cash id and table are kept in form fields before
                        ' NewReceipt(True) replaces the current receipt.
                        myCashIDBeforeSplit = Globals.CashID
                        myTableNumberBeforeSplit = myTableNumber
                        NewReceipt(True)
                        Dim splitTable = .SplitRowsTable
                        Try
                            ' Columns.Add throws when a State column already exists, and the empty
                            ' Catch lets the import run in both cases.
                            splitTable.Columns.Add(New DataColumn("State", GetType(Integer)))
                        Catch ex As Exception
                        End Try
                        For Each sourceRow As DataRow In splitTable.Rows
                            ' State is set on the source row before ImportRow copies it, so the
                            ' imported row carries State 3.
                            sourceRow("State") = 3
                            RowsTable.ImportRow(sourceRow)
                            ' ImportRow appends at the end, so the last row is the one just
                            ' imported, and SplittedFromID links it back to the source row's ID.
                            RowsTable.Rows(RowsTable.Rows.Count - 1)("SplittedFromID") = sourceRow("ID")
                        Next
                        myTableNumber = tableNumber
                        CalcAllRows()
                        SumTotalsAndRecalcPayedAmount(True)
                        SelectReceiptGridRow()

                    Case DialogResult.Ignore
                        ' Sortera listan med rader enligt dof-kommunikationsnycklen
                        For Each sourceRow As DataRow In sourceRowsTable.Rows()
                            ' DBNull tokens become empty strings so the string sort and the <>
                            ' comparison below work, and tokenless rows sort first.
                            If sourceRow("BongDeviceToken") Is DBNull.Value Then sourceRow("BongDeviceToken") = ""

                            If Debugger.IsAttached Then
                                Console.WriteLine(sourceRow("ID") & " - " & sourceRow("Description") & " - " & sourceRow("BongDeviceToken"))
                            End If
                        Next
                        Dim sourceSortedView = sourceRowsTable.DefaultView
                        sourceSortedView.Sort = "BongDeviceToken"

                        ' Starts from the first token in sorted order. With no rows, indexing the
                        ' view throws and the outer handler reports the error.
                        Dim currentBongDeviceToken As String = sourceSortedView(0)("BongDeviceToken")

                        ' Gå igenom listan med artiklar och sortera per kommunikationsnyckel
                        myCashIDBeforeSplit = Globals.CashID
                        myTableNumberBeforeSplit = myTableNumber
                        NewReceipt(True)

                        For Each sourceRow As DataRowView In sourceSortedView
                            If Debugger.IsAttached Then
                                Console.WriteLine(sourceRow("ID") & " - " & sourceRow("Description") & " - " & sourceRow("BongDeviceToken") & " - " & currentBongDeviceToken)
                            End If
                            ' A token change closes the receipt built so far. The empty-token
                            ' check means the step from "" to the first real token does not close
                            ' a receipt. For tokens "", "", "A", "B", the two tokenless rows and A
                            ' go on one receipt, which is closed when B is reached.
                            If sourceRow("BongDeviceToken") <> currentBongDeviceToken And currentBongDeviceToken.Length > 0 Then
                                ' Change of communication key - create new parked receipt
                                CalcAllRows()
                                SumTotalsAndRecalcPayedAmount(True)
                                ' Pays the whole receipt total in cash and recalculates the paid
                                ' amount in SEK before Receipt() finishes the receipt.
                                SetPayedAmount(Globals.PayType.Cash, "Kontant", ReceiptTotal(False), myCurrency, "")
                                ReCalcPayedAmount("SEK")
                                myTableNumber = tableNumber
                                Application.DoEvents()
                                Receipt()
                                NewReceipt(True)
                            End If
                            ' Add the article row to the new parked receipt
                            Dim rows = sourceRowsTable.Select($"ID={sourceRow("ID")}")
                            ' The loop walks DataRowView items, so the matching DataRow is looked
                            ' up by ID to be imported.
                            If rows.Length > 0 Then
                                ' Rows whose description contains "- Bordskod" are not carried
                                ' over to the split receipts.
                                If Not rows(0)("Description").ToString.Contains("- Bordskod") Then
                                    RowsTable.ImportRow(rows(0))
                                    RowsTable.Rows(RowsTable.Rows.Count - 1)("SplittedFromID") = sourceRow("ID")
                                End If
                            End If
                            ' Updated after the row is handled, so the next row is compared
                            ' against this row's group.
                            currentBongDeviceToken = sourceRow("BongDeviceToken")
                        Next

                        ' Reopens the receipt parked at the start, gives it the table number, and
                        ' closes it with a full cash payment and Receipt().
                        OpenParkedReceipt(currentReceiptParked, "")
                        CashTable.Rows(0)("TableNumber") = tableNumber
                        CalcAllRows()
                        SumTotalsAndRecalcPayedAmount(True)
                        SetPayedAmount(Globals.PayType.Cash, "Kontant", ReceiptTotal(False), myCurrency, "")
                        ReCalcPayedAmount("SEK")
                        myTableNumber = tableNumber
                        Application.DoEvents()
                        Receipt()
                        NewReceipt(True)
                End Select
            End With

        Catch ex As Exception
            Globals.ErrorHandler(ex, "MainForm.TableButtonUserControl.SplitTable")
        End Try
    End Sub

    Private Sub SetTakeAwayVat(Optional state As Integer = 99)
        Try
            ' State defaults to 99 when no value is passed. The header text below reads TableState
            ' from CashTable, not this parameter.
            myTableState = state
            ' Hantera "Bord 0"
            If CashTable.Rows(0)("TableNumber") Is DBNull.Value Then CashTable.Rows(0)("TableNumber") = 0

            ' Läs in artikel-tabellerna
            If Globals.ArticlesTable Is Nothing Then
                ' The articles table is loaded on first use only.
                Globals.GetArticlesTable()
            End If

            ' Ändra moms för artiklarna
            For Each row As DataRow In RowsTable.Rows
                ' Rows with no matching article keep their VAT and account unchanged.
                Dim articleRows = Globals.ArticlesTable.Select($"ID={row("ArticleID")}")
                If articleRows.Length > 0 Then
                    Dim articleGroupRow = Globals.GetArticleGroupRow(articleRows(0)("ArticleGroupID"))

                    Dim vatID = 0
                    ' The VAT id comes from the article group's take-away settings. Percentages
                    ' are stored as fractions, so AddProcent 12 becomes 0.12.
                    vatID = articleGroupRow("TakeAwayVatID")
                    Dim vatRow = Globals.GetVatRow(vatID)

                    row("VatID") = vatID
                    row("VatAddProcent") = vatRow("AddProcent") / 100
                    row("VatSubtractProcent") = vatRow("SubtractProcent") / 100
                    row("SalesAccountNumber") = articleGroupRow("TakeAwaySalesAccountNumber")
                    ' Each row is recalculated with its new VAT, and the totals are summed once
                    ' after the loop.
                    CalcRow(row, Nothing, Nothing, Nothing)
                End If
            Next
            SumTotalsAndRecalcPayedAmount(True)
            ' The format puts the label before the number. TableState 2 with table 5 gives "Take
            ' away 5", table 5 otherwise gives the translated table word with 5, and table 0 gives
            ' the client name followed by a space.
            ReceiptControl.HeaderLabel.Text =
                String.Format("{1} {0}", IIf(CashTable.Rows(0)("TableNumber") > 0, CashTable.Rows(0)("TableNumber"), ""), IIf(CashTable.Rows(0)("TableState") = 2, "Take away", IIf(CashTable.Rows(0)("TableNumber") > 0, Globals.Translate("Table"), Globals.ClientTable.Rows(0)("Name"))))
        Catch ex As Exception
            Globals.ErrorHandler(ex, "SetTakeAwayVat")
        End Try
    End Sub

    'Knappsats för att mata in koder utan skannern
    Private Sub ShowNumPad()
        Try
            ' Resets the label to the standard message and shows the keypad on top of the other
            ' controls.
            With myNumPadUserControl
                .NumberUltraLabel.Text = myNumPadUserControl.StandardMessage
                .ErrorUltraButton.Text = "Stäng"
                .Visible = True
                .BringToFront()
            End With
        Catch ex As Exception
            Globals.ErrorHandler(ex, "Mainform.ShowNumPad")
        End Try
    End Sub

    Private Sub myNumPadUserControl_OkButton_Clicked() Handles myNumPadUserControl.OkButton_Clicked
        Try
            ' Typed digits go through the same handler as a scanned barcode.
            MainForm_BarCodeScanned(myNumPadUserControl.NumberUltraLabel.Text)
        Catch ex As Exception
            Globals.ErrorHandler(ex, "Mainform.myNumPadUserControl.OkButton_Clicked")
        End Try
    End Sub

    Private Sub myValnoniaBongTabUserControl_AfterSelectChange(ByRef activeRow As UltraGridRow) Handles myValnoniaBongTabUserControl.AfterSelectChange, myPinchosBongTabUserControl.AfterSelectChange
        ' Shared by both bong tabs. Push, Ready and Print are disabled first and re-enabled only
        ' when a row is active, while HotFoodBong stays enabled.
        Try
            SetStatusText(Nothing)
            UltraToolbarsManager1.Tools("Valnonia.HotFoodBong").SharedProps.Enabled = True
            UltraToolbarsManager1.Tools("Valnonia.Push").SharedProps.Enabled = False
            UltraToolbarsManager1.Tools("Valnonia.Ready").SharedProps.Enabled = False
            UltraToolbarsManager1.Tools("Valnonia.Print").SharedProps.Enabled = False
            If activeRow Is Nothing Then
                ' With no active row, myReceipt is replaced by an empty "Bong" document and the
                ' preview image is cleared.
                myReceipt = New StarReceiptDocument(ReceiptPictureBox, "Bong")
                myValnoniaBongTabUserControl.BongPictureBox.Image = Nothing

                UltraToolbarsManager1.Tools("Valnonia.Push").SharedProps.Enabled = False
                UltraToolbarsManager1.Tools("Valnonia.Ready").SharedProps.Enabled = False
                UltraToolbarsManager1.Tools("Valnonia.Print").SharedProps.Enabled = False
            Else
                ' Push requires a non-empty DeviceToken on the row, and Ready is disabled while
                ' the "Valnonia.Filter.Pushed" filter is selected.
                UltraToolbarsManager1.Tools("Valnonia.Push").SharedProps.Enabled = activeRow.Cells("DeviceToken").Value.ToString.Length <> 0
                UltraToolbarsManager1.Tools("Valnonia.Ready").SharedProps.Enabled = IIf(myValnoniaBongFilterOptionSet.SelectedTool.Key <> "Valnonia.Filter.Pushed", True, False)
                UltraToolbarsManager1.Tools("Valnonia.Print").SharedProps.Enabled = True
            End If
            With myResultStatusPanel1
                ' The count always comes from the Valnonia grid, including when the event came
                ' from the pinchos tab.
                .Text = $"Antal: {myValnoniaBongTabUserControl.UltraGrid1.Rows.VisibleRowCount}"
            End With
        Catch ex As Exception
            Globals.ErrorHandler(ex, "Mainform.myValnoniaBongTabUserControl_SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Thread-pool timer, created at most once, that drives the periodic bong grid refresh.
    ''' </summary>
    Private WithEvents myValnoniaBongRefreshTimer As System.Threading.Timer
    Private Sub myValnoniaBongTabUserControl_ValnoniaStartBongReadyTimer() Handles myValnoniaBongTabUserControl.ValnoniaStartBongReadyTimer
        WriteConsole("")
        Try
            ' The timer is created only when it does not exist yet and the RefreshTimer registry
            ' value is true.
            If myValnoniaBongRefreshTimer Is Nothing Then
                If GetRegistryValue("RefreshTimer", True, "Bong", "BelvoDex") Then
                    ' Create an AutoResetEvent to signal the timeout threshold in the
                    ' timer callback has been reached.
                    Dim autoEvent As New AutoResetEvent(False)
                    ' Create a TimerCallback delegate referring to the refresh method
                    Dim stateTimerCallBack = New TimerCallback(AddressOf ValnoniaBongRefeshTimerInterval)
                    ' Registry interval in seconds, default 30. The first tick fires after 1 s and
                    ' later ticks every 30000 ms.
                    Dim timerInterval = CInt(GetRegistryValue("Valnonia.RefreshInterval", 30, "Bong", "BelvoDex"))
                    ' Create a Timer object with initial interval
                    myValnoniaBongRefreshTimer = New System.Threading.Timer(stateTimerCallBack, autoEvent, 1000, 1000 * timerInterval)
                End If
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "Mainform.myValnoniaBongTabUserControl_ValnoniaStartBongReadyTimer")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. The timer is paused so ticks cannot overlap, Invoke blocks
    ''' until the UI-thread refresh ends, and Finally restarts the timer with the full interval even
    ''' when the refresh failed.
    ''' </summary>
    Private Sub ValnoniaBongRefeshTimerInterval()
        Try
            ValnoniaBongRefreshTimerPause()
            Me.Invoke(Sub() ValnoniaBongRefreshTimerCallback())
        Catch ex As Exception
            Globals.ErrorHandler(ex, "Mainform.ValnoniaBongRefeshTimerInterval")
        Finally
            ValnoniaBongRefreshTimerContinue(False)
        End Try
    End Sub

    ''' <summary>
    ''' The Refresh tool is disabled while the grid reloads, and BeginUpdate/EndUpdate suspend grid
    ''' painting during the reload.
    ''' </summary>
    Private Sub ValnoniaBongRefreshTimerCallback()
        WriteConsole("")
        Try
            Me.Cursor = Cursors.WaitCursor
            StatusbarDataPanel(True)
            UltraToolbarsManager1.Tools("Valnonia.Refresh").SharedProps.Enabled = False
            Application.DoEvents()
            myValnoniaBongTabUserControl.UltraGrid1.BeginUpdate()
            myValnoniaBongTabUserControl.RefreshGrid()
            myValnoniaBongTabUserControl.UltraGrid1.EndUpdate()
            StatusbarDataPanel(False)
            UltraToolbarsManager1.Tools("Valnonia.Refresh").SharedProps.Enabled = True
            Application.DoEvents()
        Catch ex As Exception
            Globals.ErrorHandler(ex, "Mainform.ValnoniaBongRefreshTimerCallback")
        Finally
            ' The cursor is reset in Finally so that it is restored even when the refresh throws.
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ValnoniaBongRefreshTimerPause()
        WriteConsole("")
        Try
            If myValnoniaBongRefreshTimer Is Nothing Then Exit Sub
            ' A due time and period of -1 (Timeout.Infinite) stop the timer without disposing it.
            myValnoniaBongRefreshTimer.Change(-1, -1)
        Catch ex As Exception
            Globals.ErrorHandler(ex, "Mainform.ValnoniaBongRefreshTimerPause")
        End Try
    End Sub

    Private Sub ValnoniaBongRefreshTimerContinue(Optional refreshNow As Boolean = False)
        WriteConsole("")
        Try
            If myValnoniaBongRefreshTimer Is Nothing Then Exit Sub
            Dim timerInterval = CInt(GetRegistryValue("Valnonia.RefreshInterval", 30, "Bong", "BelvoDex"))
            ' With refreshNow, the first tick fires after 1 ms. The interval is read again here,
            ' so a changed registry value takes effect on restart.
            myValnoniaBongRefreshTimer.Change(IIf(refreshNow, 1, 1000 * timerInterval), 1000 * timerInterval)
        Catch ex As Exception
            Globals.ErrorHandler(ex, "Mainform.ValnoniaBongRefreshTimerContinue")
        End Try
    End Sub

    Private Sub ValnoniaBongRemove(gridRow As UltraGridRow)
        Try
            ' Set one past the removed row's position so that the following row gets selected. It
            ' is searched only when more than one row is filtered in, and otherwise stays 0.
            Dim rowIndex = 0

            Dim rows = myValnoniaBongTabUserControl.UltraGrid1.Rows.GetFilteredInNonGroupByRows()
            If rows.Length > 1 Then
                Try
                    For i As Integer = 0 To rows.Length - 1
                        If rows(i).Cells("id").Value = gridRow.Cells("id").Value Then rowIndex = i + 1
                    Next
                Catch
                End Try
            End If

            ' Status 3 and the ready time are written to the grid row and to BongTable, and the
            ' row is hidden.
            gridRow.Cells("Status").Value = 3
            gridRow.Cells("ReadyDateTime").Value = Date.Now
            gridRow.Hidden = True

            RunSqlQuery("UPDATE BongTable SET Status=" & 3 & ", ReadyDateTime='" & Date.Now.ToString("yyyy-MM-dd HH:mm:sss") & "' WHERE ID=" & gridRow.Cells("ID").Value)

            Try
                ' Clamps to the last index, then steps back past hidden rows, including the one
                ' just hidden. With four rows and the last removed, rowIndex 4 is clamped to 3,
                ' which is hidden, so row 2 is selected.
                If rowIndex > rows.Length - 1 Then rowIndex = rows.Length - 1
                While rows(rowIndex).Hidden
                    rowIndex -= 1
                End While

                With rows(rowIndex)
                    .Activate()
                    .Selected = True
                End With
            Catch ex As Exception
                ' Reached when no visible row remains, because the index falls below 0. Selection
                ' is cleared and AfterSelectChange(Nothing) disables the row tools.
                For Each row As UltraGridRow In myValnoniaBongTabUserControl.UltraGrid1.Rows
                    row.Activated = False
                    row.Selected = False
                Next
                myValnoniaBongTabUserControl_AfterSelectChange(Nothing)
            End Try
        Catch ex As Exception
            Globals.ErrorHandler(ex, "Mainform.ValnoniaBongRemove")
        End Try
    End Sub

#Disable Warning IDE1006 ' Namnstilsöverträdelse
    ''' <summary>
    ''' Takes Object so it can serve as a thread-start target. Category, number and device token
    ''' form the URL path, and Message is the POST body.
    ''' </summary>
    Private Sub ValnoniaPushMessage2(param As Object)
#Enable Warning IDE1006 ' Namnstilsöverträdelse
        Try
            Dim timeStarted = Date.Now
            Dim objrequest As HttpWebRequest
            Dim Keysresponse As String

            Dim command = CType(param, ValnoniaPushParameters)
            objrequest = WebRequest.Create($"https://api.valnonia.example/app/valnonia/order/{command.Category}/number/{command.Number}/userid/{command.DeviceToken}")

            objrequest.KeepAlive = True
            ' No proxy is used, and the request times out after 10000 ms.
            objrequest.Proxy = GlobalProxySelection.GetEmptyWebProxy()
            objrequest.UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.1)"
            objrequest.Method = "POST"
            objrequest.Timeout = 10000
            objrequest.ContentType = "text/plain"

            objrequest.Headers.Add("authorization", "Basic <BASIC_AUTH_CREDENTIALS>")
            ' ContentLength is the UTF-8 byte count, not the character count, so "å" counts as 2.
            Dim content As Byte() = Encoding.UTF8.GetBytes(command.Message)
            objrequest.ContentLength = content.Length
            Using requestStream As IO.Stream = objrequest.GetRequestStream()
                requestStream.Write(content, 0, content.Length)
            End Using
            Keysresponse = Nothing
            Using resp As HttpWebResponse = CType(objrequest.GetResponse(), HttpWebResponse)
                Using sr As New IO.StreamReader(resp.GetResponseStream)
                    Keysresponse = sr.ReadToEnd()
                End Using
            End Using
            ' Any WebException or other failure is reported through the error handler. The
            ' response text is read and not used.
            Dim elapsedTime = Date.Now - timeStarted
        Catch wex As WebException
            Globals.ErrorHandler(wex, "Mainform.ValnoniaPushMessage2")
        Catch ex As Exception
            Globals.ErrorHandler(ex, "Mainform.ValnoniaPushMessage2")
        End Try

    End Sub

#Disable Warning IDE1006 ' Namnstilsöverträdelse
    ''' <summary>
    ''' Each call to ValnoniaPushMessage2 catches its own exceptions, so one failed push does not
    ''' stop the rest of the list.
    ''' </summary>
    Private Sub ValnoniaHotBongsToPush(param As Object)
#Enable Warning IDE1006 ' Namnstilsöverträdelse
        Try
            Dim timeStarted = Date.Now
            Dim commandList = CType(param, ValnoniaListOfPush)
            For Each command As ValnoniaPushParameters In commandList.List
                ' Each push runs on this worker thread one after another. Each one can take up to
                ' the 10 s request timeout.
                ValnoniaPushMessage2(command)

            Next

        Catch ex As Exception
            Globals.ErrorHandler(ex, "Mainform.ValnoniaHotBongsToPush")
        End Try

    End Sub

    Private Sub ValnoniaBongClear()
        Try
            ' A grid with rows needs two confirmations, and an empty grid needs one.
            Dim doZero = False
            Dim r = 0
            r = myValnoniaBongTabUserControl.UltraGrid1.Rows.Count
            If r > 0 Then
                If MsgBox("Du är på väg att ta bort alla bongar och nollställa räkneverket!" & vbCrLf & vbCrLf &
                          "Radering av alla bongar nollställer också räkneverket så att nästa bong erhåller nummer 1." & vbCrLf & vbCrLf &
                          "Vill du fortsätta med att radera alla bongar och nollställa?",
                          MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical, "Nollställ bongar") = MsgBoxResult.Yes Then
                    If MsgBox("Är du helt säker, åtgärden går inte att radera?",
                              MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical, "Nollställ bongar") = MsgBoxResult.Yes Then
                        doZero = True
                    End If
                End If
            Else
                If MsgBox("Nollställning av bongar tar bort alla bongar och nollställer räkneverket så att nästa bong erhåller nummer 1." & vbCrLf & vbCrLf &
                          "Vill du fortsätta med att nollställa?",
                          MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Nollställ bongar") = MsgBoxResult.Yes Then
                    doZero = True
                End If
            End If

            If doZero Then
                ' Both tables are truncated in one batch, rows first. The dialog text tells the
                ' user that bong numbering restarts at 1.
                RunSqlQuery("TRUNCATE TABLE BongRowsTable" & vbCrLf & "TRUNCATE TABLE BongTable")
                With myValnoniaBongTabUserControl
                    .RefreshGrid()
                    .BongPictureBox.Image = Nothing
                End With
            End If

        Catch ex As Exception
            Globals.ErrorHandler(ex, "Mainform.ValnoniaBongClear")
        End Try
    End Sub
#End Region


End Class
