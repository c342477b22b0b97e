Imports BelvoDex.Core

''' <summary>
''' Shows the receipts, newest first.
''' </summary>
Public Class HistoryDialog

    ''' <summary>
    ''' Runs once when the dialog loads, binding the grid and then renaming its headers; any failure
    ''' in either step goes to ErrorHandler and leaves the grid as far as it got.
    ''' </summary>
    Private Sub HistoryDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Reads only these six CashTable columns, highest ID first. The Columns(...) names
            ' below must match this list, because a missing name throws and lands in the catch.
            UltraGrid1.DataSource = New SqlTable(Globals.ConnectionString, "CashTable", True, "ID,Number,CreatedDateTime,Total,UserName,Cancelled", "", "ID DESC", False)
            With UltraGrid1.DisplayLayout.Bands(0)
                .Columns("ID").Hidden = True
                .Columns("Number").Header.Caption = "Kvitto"
                .Columns("CreatedDateTime").Header.Caption = "Datum"
                .Columns("Total").Header.Caption = "Summa"
                .Columns("UserName").Header.Caption = "Kassör"
                .Columns("Cancelled").Header.Caption = "Avbrutet"
            End With
        Catch ex As Exception
            ErrorHandler(ex, "HistoryDialog.Load")
        End Try
    End Sub

End Class
