Imports Infragistics.Win.UltraWinGrid
Imports BelvoDex.Core

''' <summary>
''' The kitchen tickets (bongs) of the Valnonia till: the tickets of BongTable in a grid, which
''' MainForm filters with the ribbon's bong filter buttons, and the selected ticket drawn beside
''' it. The list is read when the control is first shown; MainForm's timer refreshes it after that.
''' </summary>
Public Class ValnoniaBongTabUserControl2

    Public Event AfterSelectChange(ByRef activeRow As UltraGridRow)
    ''' <summary>Asks MainForm to start refreshing the list now and then.</summary>
    Public Event ValnoniaStartBongReadyTimer()

    ''' <summary>The ID of the ticket selected last; a refresh selects it again.</summary>
    Public Property LastSelectedRowID As Integer = 0

    ''' <summary>The receipt printer the ticket is drawn for.</summary>
    Public Property ReceipPrinterName As String = ""

    Private Sub ValnoniaBongTabUserControl2_Load(sender As Object, e As EventArgs) Handles Me.Load
        If DesignMode OrElse String.IsNullOrEmpty(Globals.ConnectionString) Then Exit Sub
        RefreshGrid()
        RaiseEvent ValnoniaStartBongReadyTimer()
    End Sub

    ''' <summary>Reads the tickets again; the filters set on the grid stay, the last selected ticket is selected again.</summary>
    Public Sub RefreshGrid()
        Try
            Dim table As New SqlTable(Globals.ConnectionString, "BongTable", True, "*", "", "CreatedDateTime", False)
            Dim bound As DataTable = TryCast(UltraGrid1.DataSource, DataTable)
            If bound Is Nothing Then
                UltraGrid1.DataSource = table
            Else
                ' The rows are replaced in the bound table, so the grid keeps its layout and filters.
                bound.Clear()
                bound.Merge(table)
                bound.AcceptChanges()
            End If
            Dim selected As UltraGridRow = Nothing
            If LastSelectedRowID <> 0 Then
                For Each row As UltraGridRow In UltraGrid1.Rows
                    If CInt(row.Cells("ID").Value) = LastSelectedRowID AndAlso Not row.IsFilteredOut Then selected = row : Exit For
                Next
            End If
            If selected IsNot Nothing Then
                selected.Activate()
                selected.Selected = True
            Else
                UltraGrid1.ActiveRow = Nothing
                LastSelectedRowID = 0
                BongPictureBox.Image = Nothing
            End If
        Catch ex As Exception
            ErrorHandler(ex, $"{Name}.RefreshGrid")
        End Try
    End Sub

    Private Sub UltraGrid1_AfterSelectChange(sender As Object, e As AfterSelectChangeEventArgs) Handles UltraGrid1.AfterSelectChange
        Dim activeRow As UltraGridRow = UltraGrid1.ActiveRow
        Try
            BongPictureBox.Image = Nothing
            If activeRow IsNot Nothing Then
                LastSelectedRowID = CInt(activeRow.Cells("ID").Value)
                Globals.BongPrint(LastSelectedRowID,
                                  If(activeRow.Cells("TableNumber").Value Is DBNull.Value, 0D, CDec(activeRow.Cells("TableNumber").Value)),
                                  If(activeRow.Cells("TableState").Value Is DBNull.Value, 0, CInt(activeRow.Cells("TableState").Value)),
                                  If(activeRow.Cells("CreatedDateTime").Value Is DBNull.Value, Date.Now, CDate(activeRow.Cells("CreatedDateTime").Value)),
                                  activeRow.Cells("PrinterWord").Value.ToString, False, BongPictureBox, ReceipPrinterName)
            Else
                LastSelectedRowID = 0
            End If
        Catch ex As Exception
            ErrorHandler(ex, $"{Name}.AfterSelectChange")
        End Try
        RaiseEvent AfterSelectChange(activeRow)
    End Sub

End Class
