Imports BelvoDex.Sync.Dynamics.NAV

''' <summary>
''' The item's stock in every location of Dynamics NAV: the remaining quantity of its item ledger
''' entries, summed per location.
''' </summary>
Public Class StockQuantityAllLocationsDialog

    Private myItemNumber As String

    Public Sub New(itemNumber As String)
        InitializeComponent()
        myItemNumber = itemNumber
    End Sub

    ''' <summary>
    ''' The work is done in Shown rather than Load, so the window is already on screen. DoEvents
    ''' then lets the item label paint before the slow fetch.
    ''' </summary>
    Private Sub StockQuantityAllLocationsDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Cursor = Cursors.WaitCursor
            ItemLabel.Text = String.Format("Artikel {0}", myItemNumber)
            Application.DoEvents()
            Data.Initilize()
            Dim stock As New DataTable
            stock.Columns.Add("Location", GetType(String))
            stock.Columns.Add("Quantity", GetType(Decimal))
            Dim entries = Data.GetItemLedgerEntries(myItemNumber)
            ' With no entries returned, the grid gets the empty two-column table.
            If entries IsNot Nothing Then
                ' Entries are grouped by location code, sorted by code, and their remaining
                ' quantities are summed. For example, A 5, A −2 and B 3 give the rows A 3 and B 3.
                For Each place In entries.GroupBy(Function(entry) entry.Location_Code).OrderBy(Function(group) group.Key)
                    stock.Rows.Add(place.Key, place.Sum(Function(entry) entry.Remaining_Quantity))
                Next
            End If
            UltraGrid1.DataSource = stock
            ' Captions are set after binding, because the band's columns come from the bound
            ' table.
            With UltraGrid1.DisplayLayout.Bands(0)
                .Columns("Location").Header.Caption = "Lagerställe"
                .Columns("Quantity").Header.Caption = "Saldo"
            End With
        Catch ex As Exception
            ErrorHandler(ex, "StockQuantityAllLocationsDialog")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
