' Fills the statistics tab with a chart and a per-article grid. GetStatistics reads the date
' range, meeting, comparison mode and measure from the ribbon controls, then asks GetSumTotalTable
' for per-day or per-hour values, and for a second, shifted period when a comparison is chosen. It
' merges both results into one table keyed by a period label and binds that table to the chart.
' For measures 0–3 it also joins per-article quantity and amount queries for the grid. The helpers
' build SQL from the measure combo's index, GetStatAmountField supplies the aggregate, and the two
' period-label fields become chart column names.
Imports System.Runtime.InteropServices
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.UltraChart.Shared.Styles
Imports System.Drawing.Printing
Imports BelvoDex.Core
Imports BelvoDex.Design.Wizard
Imports BelvoDex.POS
Imports BBS.BAXI

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IBaxiEvents, Plugins.IPluginHost

    ''' <summary>
    ''' Rebuilds the whole chart and grid on each call. Every exit inside the Try, including the
    ''' early guards, runs the Finally block, so the cursor and status panel are reset even when
    ''' StatusbarDataPanel(True) was never reached.
    ''' </summary>
    Private Sub GetStatistics()
        Core.Tools.WriteConsole("")
        Try
            ' Without a connection string no query can run, so the method leaves before touching
            ' any control.
            If Globals.ConnectionString.Length = 0 Then Exit Sub
            If FileUltraTabControl.Tabs.Count = 0 Then Exit Sub
            ' The work is done only while the "Stat" tab is the selected one; otherwise the call
            ' returns at once.
            If Not FileUltraTabControl.Tabs("Stat").Selected Then Exit Sub
            StatusbarDataPanel(True)
            ' enableTools is fixed to True here, so every Enabled assignment below turns its
            ' control on, and the red chart title stays hidden because its visibility is the
            ' negation.
            Dim enableTools As Boolean = True

            ' Enables each chart-type button on the statistics ribbon tab, one tool key per chart
            ' style.
            With UltraToolbarsManager1.Tools
                .Item("tabStat.Chart.Column").SharedProps.Enabled = enableTools
                .Item("tabStat.Chart.Line").SharedProps.Enabled = enableTools
                .Item("tabStat.Chart.Pie").SharedProps.Enabled = enableTools
                .Item("tabStat.Chart.Bar").SharedProps.Enabled = enableTools
                .Item("tabStat.Chart.Area").SharedProps.Enabled = enableTools
                .Item("tabStat.Chart.Bubble").SharedProps.Enabled = enableTools
                .Item("tabStat.Chart.Radar").SharedProps.Enabled = enableTools
                .Item("tabStat.Chart.Donut").SharedProps.Enabled = enableTools
                .Item("tabStat.Chart.3D").SharedProps.Enabled = enableTools
            End With
            wwStatisticsDateUltraCalendarCombo.Enabled = enableTools
            wwStatisticsMeetingNumberUltraNumericEditor.Enabled = enableTools
            StatFromDateUltraCalendarCombo.Enabled = enableTools
            StatToDateUltraCalendarCombo.Enabled = enableTools
            With StatCompareUltraComboEditor
                .Enabled = enableTools
                .Appearance = Globals.ControlAppearance
            End With
            StatUltraGrid.Enabled = enableTools
            myChartShowUltraComboEditor.Enabled = enableTools
            With UltraChart1.TitleTop
                .Visible = (Not enableTools)
                .Text = "Diagrammet visar varannan dags försäljning i gratisversionen av BelvoDex Kassa"
                .FontColor = Color.Red
                .HorizontalAlign = StringAlignment.Center
            End With
            ' The custom palette runs from dark red to green, and the chart uses it as a linear
            ' colour model for its series.
            UltraChart1.ColorModel.ModelStyle = ColorModels.CustomLinear
            UltraChart1.ColorModel.CustomPalette = {Color.DarkRed, Color.Red, Color.OrangeRed, Color.Orange, _
                Color.Yellow, Color.GreenYellow, Color.Green}
            ' Customize Palette as Required

            UltraToolbarsManager1.Ribbon.Tabs("StatTab").Groups("StatShowGroup").Visible = True
            ' The show group stays visible only when the license reports the app code "JCAE" as
            ' present; with enableTools always True, a missing code hides the group.
            If Not Globals.LicenseInfo.IsAppPresent("JCAE") And enableTools Then
                UltraToolbarsManager1.Ribbon.Tabs("StatTab").Groups("StatShowGroup").Visible = False
            End If
            Cursor = Cursors.WaitCursor
            Dim showSecondColumn As Boolean = False

            ' These defaults become DataTable column names further down, so they must be set
            ' before chartTable is built; cases 1 and 2 replace them with year or month names.
            myChartCurrentPeriodLabel = "Aktuell period"
            myChartComparePeriodLabel = "Föregående "

            ' Sätt datum utifrån jämförelseinställningen
            Dim tmpFromDate As Date = StatFromDateUltraCalendarCombo.Value
            Dim tmpToDate As Date = StatToDateUltraCalendarCombo.Value

            ' Sätt id för mötet
            Dim meetingId As Long = 0

            ' In meeting mode the range collapses to the single meeting date, and a meeting number
            ' of 0 ends the call, with the Finally block restoring the cursor.
            If wwStatisticsRibbonGroup.Visible Then
                If wwStatisticsMeetingNumberUltraNumericEditor.Value = 0 Then
                    Exit Sub
                End If
                tmpFromDate = wwStatisticsDateUltraCalendarCombo.Value
                tmpToDate = wwStatisticsDateUltraCalendarCombo.Value

                ' Looks up the CashTable row for the chosen meeting number and date, to get the
                ' MeetingId that filters the later queries.
                Dim meetingTable As New SqlTable(Globals.ConnectionString, "CashTable", _
                    True, "*", String.Format("MeetingNumber={0} AND MeetingDate='{1:yyyy-MM-dd}'", _
                    wwStatisticsMeetingNumberUltraNumericEditor.Value, wwStatisticsDateUltraCalendarCombo.Value), "", False)

                ' When no such meeting exists, both dates move 30 years forward instead of staying
                ' on the meeting date, and meetingId stays 0.
                If meetingTable.Rows.Count = 0 Then
                    tmpFromDate = tmpFromDate.AddYears(30)
                    tmpToDate = tmpToDate.AddYears(30)
                Else
                    meetingId = meetingTable.Rows(0)("MeetingId")
                End If

                ' Meeting mode always forces the "no comparison" choice, so only one period is
                ' charted and the grid gets no compare columns.
                StatCompareUltraComboEditor.SelectedIndex = 0
            End If

            ' Index 0 means no comparison, 1 the same period a year earlier, and 2 the same period
            ' a month earlier; 1 and 2 set showSecondColumn so a second value column is added.
            Select Case StatCompareUltraComboEditor.SelectedIndex
                Case 0
                Case 1
                    ' Mot samma period föregående år
                    showSecondColumn = True
                    ' Labels become plain years: a range starting in some year Y gives "Y" and
                    ' "Y-1" as the two column names.
                    myChartCurrentPeriodLabel = Format(tmpFromDate, "yyyy").ToString
                    myChartComparePeriodLabel = Format(tmpFromDate.AddYears(-1), "yyyy").ToString

                Case 2
                    ' Mot samma period föregående månad
                    showSecondColumn = True
                    ' A span that crosses a month boundary resets the To combo to the last day of
                    ' the from-month. tmpToDate follows the reset value for this run.
                    If tmpToDate.Month <> tmpFromDate.Month Then
                        ' A range running from the 10th of one month to the 5th of the next is cut
                        ' back to the value GetLastDateOfMonth returns for the from-date.
                        ' tmpToDate then takes the combo's new value.
                        StatToDateUltraCalendarCombo.Value = Globals.GetLastDateOfMonth(tmpFromDate)
                        tmpToDate = StatToDateUltraCalendarCombo.Value
                        ' DoEvents lets pending window messages, such as the repaint of the
                        ' changed To combo, run before the modal message box blocks the thread.
                        Application.DoEvents()
                        MsgBox("Vid jämförelse med föregående månad måste perioden vara inom en månad.", _
                            MsgBoxStyle.OkOnly, "Jämförelse")
                    End If
                    ' "MMMM" gives full month names, so the current and compare columns are named
                    ' after this month and the month before.
                    myChartCurrentPeriodLabel = Format(tmpFromDate, "MMMM")
                    myChartComparePeriodLabel = Format(tmpFromDate.AddMonths(-1), "MMMM")
            End Select

            Dim statTable As SqlTable
            statTable = GetSumTotalTable(tmpFromDate, tmpToDate, meetingId)
            Dim compareTable As SqlTable = Nothing
            ' The compare range is taken from the From and To combos again, not from tmpFromDate
            ' and tmpToDate, and shifted back one year (index 1) or one month (index 2).
            If showSecondColumn Then
                Dim compareFromDate As Date = StatFromDateUltraCalendarCombo.Value
                Dim compareToDate As Date = StatToDateUltraCalendarCombo.Value
                If StatCompareUltraComboEditor.SelectedIndex = 1 Then
                    ' Mot samma period föregående år
                    compareFromDate = compareFromDate.AddYears(-1)
                    compareToDate = compareToDate.AddYears(-1)
                Else
                    ' Mot samma period föregående månad
                    compareFromDate = compareFromDate.AddMonths(-1)
                    compareToDate = compareToDate.AddMonths(-1)
                End If
                compareTable = GetSumTotalTable(compareFromDate, compareToDate, meetingId)
            End If

            ' -------VISA DIAGRAM----------
            ' ============================
            Dim chartTable As New DataTable("ChartTable")
            ' The chart table always has a Period text column plus one decimal column per period
            ' label. With no comparison it holds only the current-period column.
            With chartTable.Columns
                .Add(New DataColumn("Period", GetType(String)))
                .Add(New System.Data.DataColumn(myChartCurrentPeriodLabel, GetType(Decimal)))
                If showSecondColumn Then
                    .Add(New System.Data.DataColumn(myChartComparePeriodLabel, GetType(Decimal)))
                End If
            End With

            Select Case myChartShowUltraComboEditor.SelectedIndex
                Case 0, 1, 2, 3, 4, 6
                    ' For daily measures, each result row's date becomes a label: day number only
                    ' in month comparison (the 7th gives "7"), otherwise day plus abbreviated
                    ' month ("7 Mar"). Matching labels let two periods line up.
                    For Each statTableRow As DataRow In statTable.Rows
                        Dim chartRow As DataRow = chartTable.NewRow
                        Dim FromDate As Date = statTableRow("Period")
                        ' Visa dag eller vecka
                        If StatCompareUltraComboEditor.SelectedIndex = 2 Then
                            ' Dag
                            chartRow("Period") = FromDate.Day.ToString
                        Else
                            ' Vecka
                            chartRow("Period") = FromDate.Day.ToString & " " & Format(FromDate, "MMM")
                        End If
                        ' Every query mode in GetSumTotalTable names its value column "Försäljning
                        ' exkl moms", even for receipt counts or averages, so this one name reads
                        ' all measures.
                        chartRow(myChartCurrentPeriodLabel) = statTableRow("Försäljning exkl moms")
                        chartTable.Rows.Add(chartRow)
                    Next

                ' In hourly mode Period is already the hour number from DATEPART, so it is copied
                ' unchanged.
                Case 5
                    For Each statTableRow As DataRow In statTable.Rows
                        Dim chartRow As DataRow = chartTable.NewRow
                        chartRow("Period") = statTableRow("Period")
                        chartRow(myChartCurrentPeriodLabel) = statTableRow("Försäljning exkl moms")
                        chartTable.Rows.Add(chartRow)
                    Next
            End Select

            ' Compare rows are labelled the same way as current rows, so the 7th of the previous
            ' month and the 7th of this month both become "7" and share one chart category.
            If StatCompareUltraComboEditor.SelectedIndex > 0 Then
                For Each statTableRow As DataRow In compareTable.Rows
                    Dim chartRow As DataRow = chartTable.NewRow
                    Dim tmpPeriod As String = ""
                    If myChartShowUltraComboEditor.SelectedIndex = 5 Then
                        tmpPeriod = statTableRow("Period").ToString
                    Else
                        Dim FromDate As Date = statTableRow("Period")
                        ' Visa dag eller vecka
                        If StatCompareUltraComboEditor.SelectedIndex = 2 Then
                            ' Dag
                            tmpPeriod = FromDate.Day.ToString
                        Else
                            ' Vecka
                            tmpPeriod = FromDate.Day.ToString & " " & Format(FromDate, "MMM")
                        End If
                    End If
                    ' Finns det period skrivs de andra värdena in där
                    Dim existsRows() As DataRow = chartTable.Select("Period='" & tmpPeriod & "'")
                    ' A label missing from the current period gets a new row with only the compare
                    ' value; a label already present receives the compare value in its existing
                    ' row. Appended rows land after the current-period rows.
                    If existsRows.Length = 0 Then
                        Dim newChartRow As DataRow = chartTable.NewRow
                        newChartRow("Period") = tmpPeriod
                        newChartRow(myChartComparePeriodLabel) = statTableRow("Försäljning exkl moms")
                        chartTable.Rows.Add(newChartRow)
                    Else
                        existsRows(0)(myChartComparePeriodLabel) = statTableRow("Försäljning exkl moms")
                    End If
                Next
            End If

            With UltraChart1
                ' An empty chart table hides the chart and shows a label instead, telling the date
                ' of the newest receipt by ID, or that no receipts exist at all.
                If chartTable.Rows.Count > 0 Then
                    .DataSource = chartTable
                    .DataBind()
                    .Visible = True
                    StatChartNoDataLabel.Visible = False
                Else
                    .DataSource = Nothing
                    .Visible = False
                    With StatChartNoDataLabel
                        Dim lastReceipt As New SqlTable(Globals.ConnectionString, "CashTable", "SELECT TOP 1 * FROM CashTable ORDER BY ID DESC", False)
                        If lastReceipt.Rows.Count > 0 Then
                            .Text = "Sista kvittot som finns i databasen är från " & FormatDateTime(lastReceipt.Rows(0)("CreatedDateTime"), DateFormat.ShortDate)
                        Else
                            .Text = "Det finns inga kvitton i databasen att visa statistik på."
                        End If
                        .Visible = True
                    End With
                End If

                ' Sätt upp form
                .Data.SwapRowsAndColumns = True
                ' SwapRowsAndColumns plots the period columns as series, and the Y-axis format
                ' groups thousands with no decimals.
                .Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:###,##0>"
                ' A legend is needed only when two series are shown; it sits at the bottom and
                ' takes 15 percent of the chart area.
                If StatCompareUltraComboEditor.SelectedIndex > 0 Then
                    .Legend.Visible = True
                    .Legend.Location = LegendLocation.Bottom
                    .Legend.BorderColor = Color.White
                    .Legend.SpanPercentage = 15
                    .Axis.Y.Extent = 30
                Else
                    .Legend.Visible = False
                End If
                ' Reapplies the current chart type by passing its own name back to SetChart, so
                ' the new data is drawn in the style already chosen.
                SetChart(.ChartType.ToString)
            End With

            ' -------VISA GRID-------------
            ' ============================

            Select Case myChartShowUltraComboEditor.SelectedIndex
                ' Only the money-based measures 0–3 get an article grid; it is built on the
                ' quantity table, which receives extra display and compare columns.
                Case 0, 1, 2, 3
                    Dim soldAmountTable As SqlTable = GetStatSoldAmountTable(tmpFromDate, tmpToDate, meetingId)
                    Dim soldQuantityTable As SqlTable = GetStatSoldQuantityTable(tmpFromDate, tmpToDate, meetingId)
                    Dim compareSoldQuantityTable As SqlTable = Nothing
                    Dim compareSoldAmountTable As SqlTable = Nothing
                    ' The added columns start as DBNull for every row, which is why Group is
                    ' filled only when it is still DBNull below.
                    soldQuantityTable.Columns.Add(New DataColumn("Number", GetType(String)))
                    soldQuantityTable.Columns.Add(New DataColumn("Group", GetType(String)))
                    soldQuantityTable.Columns.Add(New DataColumn("Description", GetType(String)))
                    soldQuantityTable.Columns.Add(New DataColumn("Amount", GetType(Decimal)))
                    If StatCompareUltraComboEditor.SelectedIndex > 0 Then
                        soldQuantityTable.Columns.Add(New DataColumn("CompareAmount", GetType(Decimal)))
                        soldQuantityTable.Columns.Add(New DataColumn("CompareQuantity", GetType(Decimal)))

                        'SET values for the compare period
                        Dim compareFromDate As Date = StatFromDateUltraCalendarCombo.Value
                        ' Repeats the chart's shift rule for the compare range: the combo dates
                        ' moved back one year for index 1, one month for index 2.
                        Dim compareToDate As Date = StatToDateUltraCalendarCombo.Value
                        If StatCompareUltraComboEditor.SelectedIndex = 1 Then
                            ' Mot samma period föregående år
                            compareFromDate = compareFromDate.AddYears(-1)
                            compareToDate = compareToDate.AddYears(-1)
                        Else
                            ' Mot samma period föregående månad
                            compareFromDate = compareFromDate.AddMonths(-1)
                            compareToDate = compareToDate.AddMonths(-1)
                        End If

                        compareSoldQuantityTable = GetStatSoldQuantityTable(compareFromDate, compareToDate, meetingId)
                        compareSoldAmountTable = GetStatSoldAmountTable(compareFromDate, compareToDate, meetingId)
                    Else
                        ' Cleared only after the chart columns were built from it, so with no
                        ' comparison the field ends this call empty.
                        myChartCurrentPeriodLabel = ""
                    End If

                    'SET UP grid 


                    Globals.GetArticlesTable()
                    ' Loads the article and article-group tables into Globals before the lookups;
                    ' the loop reads Globals.ArticlesTable and Globals.ArticleGroupsTable.
                    Globals.GetArticleGroupRow(0)
                    ' Each sold article is enriched with number, description and group name from
                    ' the article register, then its amount and any compare figures are looked up
                    ' by ArticleID.
                    For Each tmpQuantityRow As DataRow In soldQuantityTable.Rows
                        Dim foundRows() As DataRow = Globals.ArticlesTable.Select("ID=" & tmpQuantityRow("ArticleID").ToString)
                        If foundRows.Length > 0 Then
                            If Not foundRows(0)("Number") Is DBNull.Value Then
                                tmpQuantityRow("Number") = foundRows(0)("Number")
                            End If
                            If Not foundRows(0)("Description") Is DBNull.Value Then
                                tmpQuantityRow("Description") = foundRows(0)("Description")
                            End If
                            ' A group ID of 0 or lower, or one with no matching group row, leaves
                            ' Group as an empty string.
                            If tmpQuantityRow("Group") Is DBNull.Value Then
                                tmpQuantityRow("Group") = ""
                                If Not foundRows(0)("ArticleGroupID") Is DBNull.Value Then
                                    If CInt(foundRows(0)("ArticleGroupID").ToString) > 0 Then
                                        ' Lägg till gruppnamn i rapporten
                                        Dim foundArticleRows As DataRow() = Globals.ArticleGroupsTable.Select( _
                                            String.Format("ID={0}", foundRows(0)("ArticleGroupID")))
                                        If foundArticleRows.Length > 0 Then
                                            tmpQuantityRow("Group") = foundArticleRows(0)("Description")
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' An ArticleID no longer in the register still keeps its sales row,
                            ' shown with an empty number and a placeholder description.
                            tmpQuantityRow("Number") = ""
                            tmpQuantityRow("Description") = "(vara borttagen ur varuregister)"
                        End If
                        ' Hämta beloppet
                        foundRows = soldAmountTable.Select("ArticleID=" & tmpQuantityRow("ArticleID").ToString)
                        ' Amount stays DBNull when the amount query has no row for this article.
                        If foundRows.Length > 0 Then
                            tmpQuantityRow("Amount") = foundRows(0)("Amount")
                        End If

                        ' Hämta andra perioden för påseende år eller månad
                        If StatCompareUltraComboEditor.SelectedIndex > 0 Then
                            ' Articles with no sales in the compare period get 0 rather than
                            ' DBNull in both compare columns.
                            foundRows = compareSoldAmountTable.Select("ArticleID=" & tmpQuantityRow("ArticleID").ToString)
                            If foundRows.Length > 0 Then
                                tmpQuantityRow("CompareAmount") = foundRows(0)("Amount")
                            Else
                                tmpQuantityRow("CompareAmount") = 0
                            End If
                            foundRows = compareSoldQuantityTable.Select("ArticleID=" & tmpQuantityRow("ArticleID").ToString)
                            If foundRows.Length > 0 Then
                                tmpQuantityRow("CompareQuantity") = foundRows(0)("Quantity")
                            Else
                                tmpQuantityRow("CompareQuantity") = 0
                            End If
                        End If
                    Next

                    ' Articles sold only in the compare period are appended with 0 amount and
                    ' quantity for the current period, so the grid covers every article sold in
                    ' either period.
                    If StatCompareUltraComboEditor.SelectedIndex > 0 Then
                        ' Add articles from the second table to the first table
                        For Each tmpCompareArticleRows As DataRow In compareSoldQuantityTable.Rows
                            Dim foundRows() As DataRow = soldQuantityTable.Select("ArticleID=" & tmpCompareArticleRows("ArticleID").ToString)
                            If foundRows.Length = 0 Then
                                Dim tmpCompareRow As DataRow = soldQuantityTable.NewRow
                                tmpCompareRow("ArticleID") = tmpCompareArticleRows("ArticleID")
                                foundRows = Globals.ArticlesTable.Select("ID=" & tmpCompareArticleRows("ArticleID").ToString)
                                If foundRows.Length > 0 Then
                                    If Not foundRows(0)("Number") Is DBNull.Value Then
                                        tmpCompareRow("Number") = foundRows(0)("Number")
                                    End If
                                    If Not foundRows(0)("Description") Is DBNull.Value Then
                                        tmpCompareRow("Description") = foundRows(0)("Description")
                                    End If
                                Else
                                    tmpCompareRow("Number") = ""
                                    tmpCompareRow("Description") = "(vara borttagen ur varuregister)"
                                End If
                                ' Unlike rows from the first loop, appended rows get no Group
                                ' value; the new column leaves it DBNull.
                                tmpCompareRow("Amount") = 0
                                tmpCompareRow("Quantity") = 0
                                tmpCompareRow("CompareQuantity") = tmpCompareArticleRows("Quantity")
                                foundRows = compareSoldAmountTable.Select("ArticleID=" & tmpCompareArticleRows("ArticleID").ToString)
                                If foundRows.Length > 0 Then
                                    tmpCompareRow("CompareAmount") = foundRows(0)("Amount")
                                Else
                                    tmpCompareRow("CompareAmount") = 0
                                End If
                                soldQuantityTable.Rows.Add(tmpCompareRow)
                            End If
                        Next
                    End If


                    With StatUltraGrid
                        .DataSource = soldQuantityTable
                        .Visible = True
                    End With

                ' Receipt count, hourly receipts and average sale have no per-article breakdown,
                ' so the grid is unbound and hidden.
                Case 4, 5, 6
                    ' Antal sålda tillämnen
                    ' Antal besökare 
                    ' Försäljning i snitt
                    With StatUltraGrid
                        .DataSource = Nothing
                        .Visible = False
                    End With
            End Select

        Catch ex As Exception
            ' Any failure in the steps above is passed to the shared error handler, and the
            ' Finally block still resets the cursor and status panel.
            Globals.ErrorHandler(ex, "GetStatistics()")
        Finally
            Cursor = Cursors.Default
            StatusbarDataPanel(False)
        End Try
    End Sub

    ''' <summary>
    ''' Builds and runs the per-period query for the chart in the current measure mode. Every mode
    ''' returns a Period column and a value column with the same name. On an exception it reports
    ''' the error and returns Nothing.
    ''' </summary>
    Private Function GetSumTotalTable(ByVal fromDate As DateTime, _
                                      ByVal toDate As DateTime, _
                                      ByVal meetingId As Long) As SqlTable
        Try
            LimeLogg(String.Format("Statistik {0:yyyy-MM-dd} till {1:yyyy-MM-dd}", fromDate, toDate))

            ' Ta fram summan för totalen
            Dim commandText As String = ""
            ' Modes 0–3 sum CashRowsTable with the expression from GetStatAmountField; modes 4–6
            ' work on CashTable receipts with State <= 0 and ignore meetingId.
            Select Case myChartShowUltraComboEditor.SelectedIndex
                Case 0, 1, 2, 3
                    ' 0 = Visa Försäljning exkl moms
                    ' 1 = Visa Försäljning inkl moms
                    ' 2 = Visa Kostnad
                    ' 3 = Visa Täckningsbidrag
                    commandText &= "SELECT TOP (100) PERCENT CreatedDate AS Period, " & _
                        GetStatAmountField() & " AS [Försäljning exkl moms] " & _
                        "FROM     CashRowsTable "
                    ' Only rows flagged IncludeInStatitics are counted, and a positive meetingId
                    ' narrows them to that meeting.
                    If meetingId > 0 Then
                        commandText &= String.Format("WHERE   (IncludeInStatitics = 1) AND MeetingId={0} ", meetingId)
                    Else
                        commandText &= "WHERE   (IncludeInStatitics = 1) "
                    End If
                    commandText &= "GROUP BY CreatedDate "
                    ' Equal dates use an equality test on CreatedDate; otherwise both ends of the
                    ' range are inclusive. Style 102 in CONVERT reads the yyyy-MM-dd text written
                    ' by String.Format.
                    If fromDate <> toDate Then
                        commandText &= String.Format("HAVING  (CreatedDate >= CONVERT(DATETIME, '{0:yyyy-MM-dd}', 102)) AND " & _
                                                           "    (CreatedDate <= CONVERT(DATETIME, '{1:yyyy-MM-dd}', 102)) ", fromDate, toDate)
                    Else
                        commandText &= String.Format("HAVING  (CreatedDate = CONVERT(DATETIME, '{0:yyyy-MM-dd}', 102)) ", fromDate)
                    End If
                    commandText &= "ORDER BY Period"

                ' Counts receipts per day; the count goes into the shared value column.
                Case 4
                    ' Antal sålda kvitton
                    ' Visa kvitton istället för bara Status=0 och komma ihåg makulerade
                    commandText &= "SELECT TOP (100) PERCENT CreatedDate AS Period, " & _
                                   "COUNT(ID) AS [Försäljning exkl moms] " & _
                                   "FROM CashTable WHERE State<=0 GROUP BY CreatedDate "
                    If fromDate <> toDate Then
                        commandText &= String.Format("HAVING  (CreatedDate >= CONVERT(DATETIME, '{0:yyyy-MM-dd}', 102)) AND " & _
                                                           "    (CreatedDate <= CONVERT(DATETIME, '{1:yyyy-MM-dd}', 102)) ", fromDate, toDate)
                    Else
                        commandText &= String.Format("HAVING  (CreatedDate = CONVERT(DATETIME, '{0:yyyy-MM-dd}', 102)) ", fromDate)
                    End If
                    commandText &= "ORDER BY Period"

                ' Groups by hour and by day, and filters on fromDate alone, so this mode always
                ' shows one day split into hours 0–23.
                Case 5
                    ' Antal sålda kvitton timvis
                    ' Visa kvitton istället för bara Status=0 och komma ihåg makulerade
                    commandText &= "SELECT TOP (100) PERCENT DATEPART(hour,CreatedDateTime) AS Period, " & _
                                   "COUNT(ID) AS [Försäljning exkl moms] " & _
                                   "FROM CashTable WHERE State<=0 GROUP BY DATEPART(hour,CreatedDateTime), CreatedDate " & _
                                   String.Format("HAVING  (CreatedDate = CONVERT(DATETIME, '{0:yyyy-MM-dd}', 102)) ", fromDate)
                    commandText &= "ORDER BY Period"

                ' Average sale per day is the total divided by the receipt count on that day.
                Case 6
                    ' Försäljning i snitt
                    ' Visa kvitton istället för bara Status=0 och komma ihåg makulerade
                    commandText &= "SELECT TOP (100) PERCENT CreatedDate AS Period, " & _
                                   "SUM(Total)/COUNT(ID) AS [Försäljning exkl moms] " & _
                                   "FROM CashTable WHERE State<=0 GROUP BY CreatedDate "
                    If fromDate <> toDate Then
                        commandText &= String.Format("HAVING  (CreatedDate >= CONVERT(DATETIME, '{0:yyyy-MM-dd}', 102)) AND " & _
                                                           "    (CreatedDate <= CONVERT(DATETIME, '{1:yyyy-MM-dd}', 102)) ", fromDate, toDate)
                    Else
                        commandText &= String.Format("HAVING  (CreatedDate = CONVERT(DATETIME, '{0:yyyy-MM-dd}', 102)) ", fromDate)
                    End If
                    commandText &= "ORDER BY Period"
            End Select

            ' The query runs through SqlTable with "SumTotalView" as the table name.
            Return New SqlTable(Globals.ConnectionString, "SumTotalView", commandText, False)

        Catch ex As Exception
            Globals.ErrorHandler(ex, "GetSumTotalTable")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns one row per article with the summed amount for the current measure, grouped by
    ''' ArticleID. IDs of 0 or lower and articles whose quantity sum is NULL are dropped.
    ''' </summary>
    Private Function GetStatSoldAmountTable(ByVal fromDate As DateTime, _
                                            ByVal toDate As DateTime, _
                                            ByVal meetingId As Long) As SqlTable
        Core.Tools.WriteConsole(fromDate.ToString & " - " & toDate.ToString)
        Try
            Dim commandText As String = ""
            ' Ta fram summan för totalen
            commandText = "SELECT     TOP (100) PERCENT ArticleID, " & _
                GetStatAmountField() & " AS Amount " & _
                "FROM         dbo.CashRowsTable "
            ' A real range ignores meetingId; the meeting filter applies only when both dates are
            ' equal, which is the case in meeting mode.
            If fromDate <> toDate Then
                commandText &= String.Format("WHERE      (CreatedDate >= CONVERT(DATETIME, '{0:yyyy-MM-dd}', 102)) AND " & _
                   "       (CreatedDate <= CONVERT(DATETIME, '{1:yyyy-MM-dd}', 102)) AND (IncludeInStatitics = 1) ", fromDate, toDate)
            ElseIf meetingId > 0 Then
                commandText &= String.Format("WHERE      (CreatedDate = CONVERT(DATETIME, '{0:yyyy-MM-dd}', 102)) AND " & _
                                                            "(IncludeInStatitics = 1) AND MeetingId={1}", fromDate, meetingId)
            Else
                commandText &= String.Format("WHERE      (CreatedDate = CONVERT(DATETIME, '{0:yyyy-MM-dd}', 102)) AND " & _
                                                            "(IncludeInStatitics = 1) ", fromDate)
            End If
            ' HAVING runs after grouping, so the ArticleID and quantity tests apply to each
            ' article group.
            commandText &= "GROUP BY ArticleID HAVING      (NOT (SUM(Quantity) IS NULL)) AND (ArticleID > 0) " & _
                                    "ORDER BY ArticleID "
            Return New SqlTable(Globals.ConnectionString, "AmountView", commandText, False)

        Catch ex As Exception
            Globals.ErrorHandler(ex, "GetStatSoldAmountTable")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the SQL aggregate text that both the chart and the grid queries put into their
    ''' SELECT, chosen by the measure combo's index.
    ''' </summary>
    Private Function GetStatAmountField() As String
        Core.Tools.WriteConsole("")
        Try
            ' Indices with no case, such as 4 and 6, get the bare column name "Total" from this
            ' default.
            Dim selectedField As String = "Total"
            Select Case myChartShowUltraComboEditor.SelectedIndex
                ' Index 0 returns directly; the other cases fall through to the final Return.
                Case 0
                    ' Visa Försäljning exkl moms
                    Return "SUM(Total)"
                Case 1
                    ' Visa Försäljning inkl moms
                    selectedField = "SUM(TotalInclVat)"

                Case 2
                    ' Visa Kostnad
                    selectedField = "SUM(PurchasePrice * Quantity)"

                Case 3
                    ' Visa Täckningsbidrag
                    selectedField = "SUM(Total - (PurchasePrice * Quantity))"

                ' Hourly receipt counting needs no amount expression, so the field is empty.
                Case 5
                    ' Visa antal sålda kvitton timvis
                    selectedField = ""
            End Select
            Return selectedField
        Catch ex As Exception
            Globals.ErrorHandler(ex, "GetStatAmountField")
        End Try
        ' Reached only after an exception, when the caller receives Nothing instead of an
        ' expression.
        Return Nothing
    End Function

End Class
