' Loads sold-quantity statistics, drives the statistics chart and grid, and keeps the receipt
' grid's selection in step with shared form state. The date pickers, the show selector and the
' compare selector each keep the date range in order and then call GetStatistics. The grid layout
' handler reads the compare selector and the period label fields to size and caption the result
' columns. GetStatSoldQuantityTable builds a grouped SQL query of quantities per article, and
' SetChart switches chart type and label format by key. The receipt handlers store the selected
' row id in myRowID, mirror the selection onto the external display grid when that form exists,
' and then refresh the button state and the current-row display.
#Region " Imports "

Imports BBS.BAXI

Imports BelvoDex.Core

Imports System.Drawing.Printing
Imports Infragistics.Win.UltraWinTabbedMdi
Imports Infragistics.Win.Misc
Imports BelvoDex.Integration
Imports Infragistics.Win.UltraWinToolbars
Imports BelvoDex.DataTypes
Imports BelvoDex.Extensions
Imports BelvoDex.Data
Imports Infragistics.Win
Imports BelvoDex.Forms
Imports BelvoDex.Framework.Bpti
Imports BelvoDex.Plugins
Imports System.Web.Services

#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents
    Implements IPluginHost

#Region " Private methods "

    ''' <summary>
    ''' Hämta statistik varor/produkter
    ''' </summary>
    ''' <returns>Tabell</returns>
    ''' <remarks></remarks>
    Private Function GetStatSoldQuantityTable(ByVal fromDate As Date, ByVal toDate As Date, ByVal meetingId As Long) As SqlTable
        ' Writes the requested range to the console before the query text is built.
        Tools.WriteConsole(fromDate.ToString & " - " & toDate.ToString)
        Try
            Dim commandText As String = ""
            commandText = "SELECT" & _
                          "     TOP (100) PERCENT ArticleID, SUM(Quantity) AS Quantity FROM         dbo.CashRowsTable "
            ' The meeting filter is added only when the from and to dates are equal and meetingId
            ' is above zero. A meetingId of 0 or less gives a query for the day across all
            ' meetings.
            If fromDate = toDate Then
                If meetingId > 0 Then
                    commandText &= String.Format("WHERE      (CreatedDate = CONVERT(DATETIME, '{0:yyyy-MM-dd}', 102)) AND (IncludeInStatitics = 1) AND MeetingId={1}", fromDate, meetingId)
                Else
                    commandText &= String.Format("WHERE      (CreatedDate = CONVERT(DATETIME, '{0:yyyy-MM-dd}', 102)) AND (IncludeInStatitics = 1) ", fromDate)
                End If
            Else
                ' Both ends of the range are inclusive. The dates are formatted as yyyy-MM-dd and
                ' converted with style 102, so only the date part is compared and any time of day
                ' in fromDate or toDate has no effect.
                commandText &= String.Format("WHERE      (CreatedDate >= CONVERT(DATETIME, '{0:yyyy-MM-dd}', 102)) AND        (CreatedDate <= CONVERT(DATETIME, '{1:yyyy-MM-dd}', 102)) AND (IncludeInStatitics = 1) ", fromDate, toDate)
            End If
            ' HAVING drops groups whose sum is null and article ids of 0 or below. Ordering by the
            ' summed Quantity puts the best-selling articles first.
            commandText &= "GROUP BY ArticleID HAVING      (NOT (SUM(Quantity) IS NULL)) AND (ArticleID > 0) ORDER BY    Quantity DESC "
            ' The query text is passed to a SqlTable named "QuantityView" on the form's connection
            ' string.
            Return New SqlTable(ConnectionString, "QuantityView", commandText, False)
        Catch e As Exception
            ' After an exception is reported, control reaches End Function, so the caller receives
            ' Nothing instead of a table.
            ErrorHandler(e, "GetStatSoldQuantityTable")
        End Try
    End Function

    ''' <summary>
    ''' Maps a chart key to a chart type. Both the short name and the name with "Chart" are
    ''' accepted, and any other key leaves the chart unchanged. The 3D toggle chooses between the 3D
    ''' and flat variant of each type.
    ''' </summary>
    Private Sub SetChart(ByVal key As String)
        Tools.WriteConsole(key)
        Try

            Select Case key
                Case "Column", "ColumnChart"
                    With UltraChart1
                        .ChartType = IIf(myChart3DStateButtonTool.Checked, Infragistics.UltraChart.Shared.Styles.ChartType.ColumnChart3D, Infragistics.UltraChart.Shared.Styles.ChartType.ColumnChart)
                        .Axis.Y.Extent = 30
                        .Axis.X.Labels.ItemFormatString = "<ITEM_LABEL:yyyy-MM-dd>"
                    End With
                Case "Line", "LineChart"
                    With UltraChart1
                        .ChartType = IIf(myChart3DStateButtonTool.Checked, Infragistics.UltraChart.Shared.Styles.ChartType.LineChart3D, Infragistics.UltraChart.Shared.Styles.ChartType.LineChart)
                        .Axis.Y.Extent = 30
                        .Axis.X.Labels.ItemFormatString = "<ITEM_LABEL:yyyy-MM-dd>"
                    End With
                Case "Bar", "BarChart"
                    With UltraChart1
                        .ChartType = IIf(myChart3DStateButtonTool.Checked, Infragistics.UltraChart.Shared.Styles.ChartType.BarChart3D, Infragistics.UltraChart.Shared.Styles.ChartType.BarChart)
                        ' A bar chart runs horizontally, so the date labels go on the Y axis. Its
                        ' Y extent is 90 instead of the 30 used by the other types, which leaves
                        ' room for the yyyy-MM-dd labels.
                        .Axis.Y.Extent = 90
                        .Axis.Y.Labels.ItemFormatString = "<ITEM_LABEL:yyyy-MM-dd>"
                    End With
                Case "Area", "AreaChart"
                    With UltraChart1
                        .ChartType = IIf(myChart3DStateButtonTool.Checked, Infragistics.UltraChart.Shared.Styles.ChartType.AreaChart3D, Infragistics.UltraChart.Shared.Styles.ChartType.AreaChart)
                        .Axis.Y.Extent = 30
                        .Axis.X.Labels.ItemFormatString = "<ITEM_LABEL:yyyy-MM-dd>"
                    End With
            End Select

        Catch e As Exception
            ErrorHandler(e, "SetChart")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the range from inverting. If the new to date is earlier than the from date, the from
    ''' date is moved back to match before the statistics are reloaded.
    ''' </summary>
    Private Sub StatToDateUltraCalendarCombo_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatToDateUltraCalendarCombo.ValueChanged
        Tools.WriteConsole("")
        Try
            If StatToDateUltraCalendarCombo.Value < StatFromDateUltraCalendarCombo.Value Then
                StatFromDateUltraCalendarCombo.Value = StatToDateUltraCalendarCombo.Value
            End If
            GetStatistics()

        Catch ex As Exception
            ErrorHandler(ex, "StatToDateUltraCalendarCombo_ValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the range valid, applies single-day mode, reloads the statistics and then enables or
    ''' disables the range and compare controls.
    ''' </summary>
    Private Sub StatFromDateUltraCalendarCombo_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatFromDateUltraCalendarCombo.ValueChanged
        Tools.WriteConsole("")
        Try
            ' A from date after the to date pushes the to date forward, so the range is never
            ' inverted.
            If StatFromDateUltraCalendarCombo.Value > StatToDateUltraCalendarCombo.Value Then
                Dim d As Date = StatFromDateUltraCalendarCombo.Value
                StatToDateUltraCalendarCombo.Value = d
            End If
            ' Show index 5 is handled as a single day. The to date is set to the from date and the
            ' comparison is reset to index 0, which the grid layout treats as no comparison.
            Select Case myChartShowUltraComboEditor.SelectedIndex
                Case 5
                    StatToDateUltraCalendarCombo.Value = StatFromDateUltraCalendarCombo.Value
                    StatCompareUltraComboEditor.SelectedIndex = 0
                Case Else
            End Select
            GetStatistics()
            ' Unlike myChartShowUltraComboEditor_ValueChanged, this handler does not list index 6,
            ' so with that index the controls keep whatever enabled state they already had.
            Select Case myChartShowUltraComboEditor.SelectedIndex
                Case 0 To 4
                    StatToDateUltraCalendarCombo.Enabled = True
                    StatCompareUltraComboEditor.Enabled = True
                Case 5
                    StatToDateUltraCalendarCombo.Enabled = False
                    StatCompareUltraComboEditor.Enabled = False
                Case Else
            End Select
        Catch ex As Exception
            ErrorHandler(ex, "StatFromDateUltraCalendarCombo_ValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Applies fixed captions, widths, column order and right alignment to the statistics grid. The
    ''' layout depends on the compare selector and on the current and compare period label fields.
    ''' </summary>
    Private Sub StatUltraGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles StatUltraGrid.InitializeLayout
        Tools.WriteConsole("")
        Try
            With StatUltraGrid
                e.Layout.Override.MinRowHeight = 14
                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
            End With
            With e.Layout.Bands(0)
                .Columns("ArticleID").Hidden = True
                With .Columns("Description")
                    .Header.Caption = "Benämning"
                    ' Without a comparison (index 0), Description takes the width of the two
                    ' hidden compare columns, giving 315 + 180 = 495. With a comparison it stays
                    ' at 315.
                    .Width = 315 + IIf(StatCompareUltraComboEditor.SelectedIndex = 0, 180, 0)
                    .Header.VisiblePosition = 0
                End With
                With .Columns("Group")
                    .Width = 100
                    .Header.Caption = "Varugrupp"
                    .Header.VisiblePosition = 2
                End With
                With .Columns("Number")
                    .Width = 90
                    .Header.Caption = "Nummer"
                    .Header.VisiblePosition = 3
                End With
                With .Columns("Amount")
                    ' The amount and quantity headers end with the current period label, so the
                    ' label must be set before the layout is built.
                    .Header.Caption = "Summa " + myChartCurrentPeriodLabel
                    .Width = 110
                    .Header.VisiblePosition = 4
                    .CellAppearance.TextHAlign = HAlign.Right
                End With
                With .Columns("Quantity")
                    .Width = 110
                    .Header.Caption = "Antal " + myChartCurrentPeriodLabel
                    .Header.VisiblePosition = 5
                    .CellAppearance.TextHAlign = HAlign.Right
                End With
                .SortedColumns.Clear()
                ' The rows are re-sorted by Quantity, and the second argument requests descending
                ' order, matching the query's ORDER BY.
                .SortedColumns.Add("Quantity", True)
                ' The compare columns are configured only when a comparison is selected. With
                ' index 0 they are not referenced.
                If StatCompareUltraComboEditor.SelectedIndex > 0 Then
                    With .Columns("CompareAmount")
                        .Width = 110
                        .Header.Caption = "Summa " + myChartComparePeriodLabel
                        .Header.VisiblePosition = 6
                        .CellAppearance.TextHAlign = HAlign.Right
                    End With
                    With .Columns("CompareQuantity")
                        .Width = 110
                        .Header.Caption = "Antal " + myChartComparePeriodLabel
                        .Header.VisiblePosition = 7
                        .CellAppearance.TextHAlign = HAlign.Right
                    End With
                End If
                .Override.CellPadding = 4
            End With
        Catch e2 As Exception
            ErrorHandler(e2, "StatUltraGrid_InitializeLayout")
        End Try
    End Sub

    Private Sub StatUltraGrid_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles StatUltraGrid.InitializeRow
        Try
            ' The first cell is trimmed and its CR/LF pairs are replaced with spaces, so
            ' multi-line text shows on one line. A null value there throws, and the error is
            ' passed to ErrorHandler.
            e.Row.Cells(0).Value = e.Row.Cells(0).Value.ToString.Trim.Replace(vbCrLf, " ").Trim
        Catch ex As Exception
            ErrorHandler(ex, "StatUltraGrid_InitializeRow")
        End Try
    End Sub

    ''' <summary>
    ''' Any change of the comparison period reloads the statistics, and the grid layout then reads
    ''' the new index.
    ''' </summary>
    Private Sub StatCompareUltraComboEditor_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatCompareUltraComboEditor.ValueChanged
        Tools.WriteConsole("")
        GetStatistics()
    End Sub

    Private Sub StatisticsChartContextMenuStrip_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles StatisticsChartContextMenuStrip.Opening
    End Sub

    ''' <summary>
    ''' A click on the chart's context menu copies the chart to the clipboard.
    ''' </summary>
    Private Sub StatisticsChartContextMenuStrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatisticsChartContextMenuStrip.Click
        Tools.WriteConsole("")
        Try
            UltraChart1.CopyToClipboard()
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same single-day handling as the from-date handler. Here indexes 0 to 4 and 6 enable the
    ''' range and compare controls, and index 5 disables them.
    ''' </summary>
    Private Sub myChartShowUltraComboEditor_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myChartShowUltraComboEditor.ValueChanged
        Tools.WriteConsole("")
        Try
            Select Case myChartShowUltraComboEditor.SelectedIndex
                Case 5
                    StatToDateUltraCalendarCombo.Value = StatFromDateUltraCalendarCombo.Value
                    StatCompareUltraComboEditor.SelectedIndex = 0
                Case Else
            End Select
            GetStatistics()
            Select Case myChartShowUltraComboEditor.SelectedIndex
                Case 0 To 4, 6
                    StatToDateUltraCalendarCombo.Enabled = True
                    StatCompareUltraComboEditor.Enabled = True
                Case 5
                    StatToDateUltraCalendarCombo.Enabled = False
                    StatCompareUltraComboEditor.Enabled = False
                Case Else
            End Select
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Both ids are reset to 0 first, so a null row or a failed read leaves them at 0 instead of
    ''' keeping the previous selection.
    ''' </summary>
    Private Sub ReceiptControl_AfterSelectChange(ByRef ultraGridRow As Infragistics.Win.UltraWinGrid.UltraGridRow) Handles ReceiptControl.AfterSelectChange
        Try
            myRowArticleID = 0
            myRowID = 0
            If ultraGridRow IsNot Nothing Then
                Try
                    ' The row id is read from the third cell by position. Index errors are ignored
                    ' silently, which leaves myRowID at 0.
                    If ultraGridRow.Cells(2).Value IsNot Nothing Then
                        myRowID = CInt(ultraGridRow.Cells(2).Value)
                    End If
                Catch e As System.ArgumentOutOfRangeException
                Catch e As System.IndexOutOfRangeException
                Catch ex As Exception
                    ErrorHandler(ex, "ReceiptControl.AfterSelectChange.ultraGridRow.Cells(""RowID"").Value")
                End Try

                Try
                    ' When the external display form exists, its grid selects the first row whose
                    ' RowID equals myRowID. Scrollbars are turned off there, and any error in this
                    ' step is ignored.
                    If myExternalDisplayForm IsNot Nothing Then
                        myExternalDisplayReceiptControl.UltraGrid1.DisplayLayout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.None
                        Dim Enumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
                        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
                        Enumerator = myExternalDisplayReceiptControl.UltraGrid1.Rows.GetEnumerator
                        Do While Enumerator.MoveNext
                            Row = Enumerator.Current()
                            If Row.Cells("RowID").Value = myRowID Then
                                Row.Activate()
                                Row.Selected = True
                                Exit Do
                            End If
                        Loop
                    End If
                Catch ex As Exception

                End Try

                ' The product info tool is enabled only when the selected row has a Number value.
                If ultraGridRow.Cells("Number").Value IsNot Nothing Then
                    UltraToolbarsManager1.Tools("nordicEtail.ProductInfo").SharedProps.Enabled = True
                Else
                    UltraToolbarsManager1.Tools("nordicEtail.ProductInfo").SharedProps.Enabled = False
                End If

            End If
            ' The button state is refreshed even when no row is selected. The cash panel path is
            ' used while that panel is visible, and the kiosk path otherwise.
            If myCashButtonsPanel.Visible Then
                SetButtonState()
            Else
                KioskSetButtonState(True)
            End If
            DisplayCurrentGridRow()
            Globals.DebugLogg("ReceiptControl.AfterSelectChange.DisplayCurrentGridRow")

        Catch ex As System.ArgumentOutOfRangeException
        Catch ex As System.IndexOutOfRangeException
        Catch ex As Exception
            ErrorHandler(ex, "MainForm.ReceiptControl.AfterSelectChange")
        End Try
    End Sub

    ''' <summary>
    ''' For rows whose State cell is not 2, ShowQuantityAndAmount is called with False.
    ''' </summary>
    Private Sub ReceiptControl_ClickRow(ByRef ultraGridRow As Infragistics.Win.UltraWinGrid.UltraGridRow) Handles ReceiptControl.ClickRow
        Try
            If Not (ultraGridRow.Cells("State").Value = 2) Then
                ShowQuantityAndAmount(False)
            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Calls SelectReceiptGridRow and ignores any exception, so a failure here is never reported.
    ''' </summary>
    Private Sub SelectLastRowTimer()
        Tools.WriteConsole("")
        Try
            SelectReceiptGridRow()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Selects and activates the last receipt row, stores its RowID in myRowID and gives focus to
    ''' the receipt control. The same last row is then selected on the external display grid.
    ''' </summary>
    Private Sub SelectReceiptGridRow()
        Tools.WriteConsole("")
        Try
            ReceiptControl.UltraGrid1.DisplayLayout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.None
            Dim oldId As Integer = myRowID
            ' With an empty grid nothing is selected and myRowID keeps its previous value.
            If ReceiptControl.UltraGrid1.Rows.Count > 0 Then
                ReceiptControl.UltraGrid1.Rows(ReceiptControl.UltraGrid1.Rows.Count - 1).Activate()
                ReceiptControl.UltraGrid1.Rows(ReceiptControl.UltraGrid1.Rows.Count - 1).Selected = True
                myRowID = ReceiptControl.UltraGrid1.Rows(ReceiptControl.UltraGrid1.Rows.Count - 1).Cells("RowID").Value
                ReceiptControl.Focus()
            End If

            If myExternalDisplayForm IsNot Nothing Then
                Try
                    ' The external grid is indexed at Count - 1 without a count check. When that
                    ' grid is empty the exception is caught and ignored.
                    myExternalDisplayReceiptControl.UltraGrid1.Rows(myExternalDisplayReceiptControl.UltraGrid1.Rows.Count - 1).Activate()
                    myExternalDisplayReceiptControl.UltraGrid1.Rows(myExternalDisplayReceiptControl.UltraGrid1.Rows.Count - 1).Selected = True
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            ErrorHandler(ex, "SelectReceiptGridRow")
        End Try
    End Sub

    ''' <summary>
    ''' The license is activated only if UserHasAccess allows the "changeLicense" right.
    ''' </summary>
    Private Sub InfoUserControl_ActivateLicense() Handles InfoUserControl.ActivateLicense
        If UserHasAccess("changeLicense", True) Then
            LicenseActivate()
        End If
    End Sub

#End Region

End Class
