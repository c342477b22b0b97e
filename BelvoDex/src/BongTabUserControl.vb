Imports Infragistics.Win.UltraWinGrid
Imports BelvoDex.Core

''' <summary>
''' The kitchen tickets (bongs) of the table-note till: the tickets of BongTable in a filter grid
''' (open, created, printed, ready, all) and the selected ticket drawn beside it.
''' </summary>
Public Class BongTabUserControl

    ''' <summary>A ticket's state in BongTable.Status.</summary>
    Public Enum Status
        Created = 1
        Printed = 2
        Ready = 3
    End Enum

    Public Event SelectionChanged(ByRef row As DataRow, ByVal rowCount As Integer, ByRef grid As UltraGrid)
    ''' <summary>Asks MainForm to refresh the list now and then (when the RefreshTimer setting is on).</summary>
    Public Event StartBongReadyTimer()

    ''' <summary>The receipt printer the ticket is drawn for.</summary>
    Public Property ReceipPrinterName As String = ""

    ''' <summary>Fills the filter list and chooses the filter used last (stored by MainForm on closing).</summary>
    Public Sub AddFilters()
        Try
            With BongFilterGrid
                .FilterComboBox.Items.Clear()
                .AddFilter(New FilterGrid.Filter("Alla öppna bongar", $"Status<{CInt(Status.Ready)}", "CreatedDateTime", "", True, False))
                .AddFilter(New FilterGrid.Filter("Skapade bongar", $"Status={CInt(Status.Created)}", "CreatedDateTime", "", False, False))
                .AddFilter(New FilterGrid.Filter("Utskrivna bongar", $"Status={CInt(Status.Printed)}", "CreatedDateTime", "", False, False))
                .AddFilter(New FilterGrid.Filter("Klara bongar", $"Status={CInt(Status.Ready)}", "CreatedDateTime", "", False, False))
                .AddFilter(New FilterGrid.Filter("Alla bongar", "", "CreatedDateTime", "", False, False))
                Dim lastFilter As String = CStr(Tools.GetRegistryValue("Filter", "Alla öppna bongar", "Bong", "BelvoDex"))
                If Not String.IsNullOrEmpty(lastFilter) Then .FilterComboBox.Text = lastFilter
            End With
            If CBool(Tools.GetRegistryValue("RefreshTimer", True, "Bong", "BelvoDex")) Then RaiseEvent StartBongReadyTimer()
        Catch ex As Exception
            ErrorHandler(ex, "BongTabUserControl.AddFilters")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the tickets of the chosen filter again and selects the one with this ID, or the first
    ''' when 0 or gone. The grid raises SelectionChanged, which draws the ticket.
    ''' </summary>
    Public Sub RefreshGrid(id As Integer)
        Try
            With BongFilterGrid
                If .Table Is Nothing Then .Table = New SqlTable(Globals.ConnectionString, "BongTable", False)
                .RefreshGrid("ID", If(id = 0, Nothing, CObj(id)))
            End With
        Catch ex As Exception
            ErrorHandler(ex, "BongTabUserControl.RefreshGrid")
        End Try
    End Sub

    ''' <summary>The refresh MainForm's timer runs: the selection is kept.</summary>
    Public Sub TimerRefreshGrid()
        Dim id As Integer = 0
        Try
            Dim active As UltraGridRow = BongFilterGrid.Grid.ActiveRow
            If active IsNot Nothing Then id = CInt(active.Cells("ID").Value)
        Catch ex As Exception
        End Try
        RefreshGrid(id)
    End Sub

    Private Sub BongFilterGrid_SelectionChanged(ByRef row As DataRow) Handles BongFilterGrid.SelectionChanged
        ShowBong(row)
    End Sub

    ' Draws the ticket into the picture box and tells MainForm which ticket is selected.
    Private Sub ShowBong(row As DataRow)
        Try
            BongPictureBox.Image = Nothing
            If row IsNot Nothing Then
                Globals.BongPrint(CInt(row("ID")),
                                  If(row("TableNumber") Is DBNull.Value, 0D, CDec(row("TableNumber"))),
                                  If(row("TableState") Is DBNull.Value, 0, CInt(row("TableState"))),
                                  If(row("CreatedDateTime") Is DBNull.Value, Date.Now, CDate(row("CreatedDateTime"))),
                                  row("PrinterWord").ToString, False, BongPictureBox, ReceipPrinterName)
            End If
            RaiseEvent SelectionChanged(row, BongFilterGrid.Grid.Rows.Count, BongFilterGrid.Grid)
        Catch ex As Exception
            ErrorHandler(ex, "BongTabUserControl.ShowBong")
        End Try
    End Sub

End Class
