' Stand-in for the Infragistics Windows Forms controls: Infragistics.Win.UltraWinGrid.ExcelExport
' (writes a grid's column headers and rows into a worksheet).

Imports Infragistics.Documents.Excel

Namespace Infragistics.Win.UltraWinGrid.ExcelExport

  Public Class UltraGridExcelExporter
    Inherits Component

    Public Sub New()
    End Sub

    Public Sub New(container As IContainer)
      container.Add(Me)
    End Sub

    ''' <summary>
    ''' Writes the shown columns' captions in the first row from (startRow, startColumn), in the order
    ''' the grid shows them, and each shown row's cell values below. Returns the worksheet.
    ''' </summary>
    Public Function Export(grid As UltraGrid, worksheet As Worksheet, startRow As Integer, startColumn As Integer) As Worksheet
      Dim columns = grid.DisplayLayout.Bands(0).Columns.Cast(Of UltraGridColumn).Where(Function(c) Not c.Hidden).OrderBy(Function(c) c.Header.VisiblePosition).ToList
      For i = 0 To columns.Count - 1
        worksheet.Rows(startRow).Cells(startColumn + i).Value = If(columns(i).Header.Caption, columns(i).Key)
      Next
      Dim r = startRow + 1
      For Each row As UltraGridRow In grid.Rows.DataRows
        If row.Hidden Then Continue For
        For i = 0 To columns.Count - 1
          worksheet.Rows(r).Cells(startColumn + i).Value = row.Cells(columns(i)).Value
        Next
        r += 1
      Next
      Return worksheet
    End Function
  End Class

End Namespace
