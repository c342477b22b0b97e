Imports System.IO
Imports System.IO.Compression
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Xunit

Public Class ExcelExportTests

    Private Shared ReadOnly Main As XNamespace = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"

    ''' <summary>The cells of the first sheet of an .xlsx, by reference (A1, B2 ...).</summary>
    Private Shared Function ReadCells(fileName As String) As Dictionary(Of String, String)
        ' Opens the saved package as a zip and reads only the first worksheet part. Each c element
        ' becomes an entry keyed by its r reference. The entry takes the v child when present, and
        ' otherwise the first t descendant, so inline text is read too. A repeated reference makes
        ' ToDictionary throw, and a cell with neither child makes First throw.
        Using zip = ZipFile.OpenRead(fileName)
            Dim sheet = XDocument.Load(zip.GetEntry("xl/worksheets/sheet1.xml").Open)
            Return sheet.Descendants(Main + "c").ToDictionary(Function(c) c.Attribute("r").Value, Function(c) If(c.Element(Main + "v") IsNot Nothing, c.Element(Main + "v").Value, c.Descendants(Main + "t").First.Value))
        End Using
    End Function

    <Fact>
    Public Sub ExporterWritesShownHeadersAndRowsBelowTheGivenStart()
        ' The ID column will be hidden and Name recaptioned, so the sheet shows which columns and
        ' captions the exporter honours; the ampersand checks that text comes back intact through
        ' the XML.
        Dim table As New DataTable
        table.Columns.Add("ID", GetType(Integer))
        table.Columns.Add("Name", GetType(String))
        table.Columns.Add("Total", GetType(Decimal))
        table.Rows.Add(1, "Kaffe & bulle", 35.5D)
        table.Rows.Add(2, "Te", 20D)
        ' A unique temp name keeps runs from colliding; the Finally below deletes the file even
        ' when an assert fails.
        Dim fileName = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString & ".xlsx")
        Using form As New Form
            Dim grid As New UltraGrid
            form.Controls.Add(grid)
            grid.DataSource = table
            grid.DisplayLayout.Bands(0).Columns("ID").Hidden = True
            grid.DisplayLayout.Bands(0).Columns("Name").Header.Caption = "Vara"

            Dim wb As New Workbook()
            Dim ws As Worksheet = wb.Worksheets.Add("Blad1")
            ' Text placed above the export's start row, which the export must leave in A1.
            ws.Rows(0).Cells(0).Value = "Period:"
            Dim exporter As New UltraGridExcelExporter()
            ' The export starts at row index 4, column 0, so headers land in row 5 and data in
            ' rows 6 and 7; with ID hidden, Name is column A and Total is column B.
            exporter.Export(grid, ws, 4, 0)
            wb.Save(fileName)
        End Using
        Try
            Dim cells = ReadCells(fileName)
            Assert.Equal("Period:", cells("A1"))
            Assert.Equal("Vara", cells("A5"))
            Assert.Equal("Total", cells("B5"))
            Assert.Equal("Kaffe & bulle", cells("A6"))
            ' Parsed with the invariant culture because the stored number uses a dot whatever the
            ' machine's culture.
            Assert.Equal(35.5, Double.Parse(cells("B6"), Globalization.CultureInfo.InvariantCulture))
            Assert.Equal("Te", cells("A7"))
            ' No third header cell, so the hidden column was not written as an extra column.
            Assert.False(cells.ContainsKey("C5"))
        Finally
            File.Delete(fileName)
        End Try
    End Sub

    <Fact>
    Public Sub XlsFileIsACompoundFileHoldingAWorkbookStream()
        ' Saves a one-cell workbook to a .xls path and then checks the raw bytes rather than
        ' reloading the file through the library.
        Dim fileName = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString & ".xls")
        Dim wb As New Workbook
        wb.Worksheets.Add("Blad1").Rows(0).Cells(0).Value = "Kvitton"
        wb.Save(fileName, Nothing)
        Try
            Dim bytes = File.ReadAllBytes(fileName)
            ' The bytes are widened to Integer so the sequence compares equal to the Integer
            ' literal array.
            Assert.Equal({&HD0, &HCF, &H11, &HE0, &HA1, &HB1, &H1A, &HE1}, bytes.Take(8).Select(Function(b) CInt(b)).ToArray)
            ' The stream starts with a BIFF8 workbook BOF record, and the shared string table holds the text.
            Assert.Equal({&H9, &H8, &H10, &H0, &H0, &H6, &H5, &H0}, bytes.Skip(512).Take(8).Select(Function(b) CInt(b)).ToArray)
            ' The text is searched for as UTF-16 little-endian bytes, as Encoding.Unicode
            ' produces, by trying each start offset in turn.
            Dim word = System.Text.Encoding.Unicode.GetBytes("Kvitton")
            Assert.True(Enumerable.Range(0, bytes.Length - word.Length).Any(Function(i) bytes.Skip(i).Take(word.Length).SequenceEqual(word)))
        Finally
            File.Delete(fileName)
        End Try
    End Sub

End Class
