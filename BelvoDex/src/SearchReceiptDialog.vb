Imports BelvoDex.Core

''' <summary>
''' Lists the receipts, newest first, narrowed to the numbers that begin with the digits typed. ID
''' and Number give the chosen receipt after OK.
''' </summary>
Public Class SearchReceiptDialog

    Private myReceipts As DataView = Nothing

    Public ID As Int64 = 0
    Public Number As Int64 = 0

    Private Sub SearchReceiptDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim table As New SqlTable(Globals.ConnectionString, "CashTable", True, "ID,Number,CreatedDateTime,Total,UserName,Cancelled", "", "ID DESC", False)
            ' NumberText turns the receipt number into text so that the DataView's LIKE can match
            ' it by its leading digits.
            table.Columns.Add("NumberText", GetType(String), "Convert(Number, 'System.String')")
            myReceipts = New DataView(table)
            UltraGrid1.DataSource = myReceipts
            With UltraGrid1.DisplayLayout.Bands(0)
                .Columns("ID").Hidden = True
                .Columns("NumberText").Hidden = True
                .Columns("Number").Header.Caption = "Kvitto"
                .Columns("CreatedDateTime").Header.Caption = "Datum"
                .Columns("Total").Header.Caption = "Summa"
                .Columns("UserName").Header.Caption = "Kassör"
                .Columns("Cancelled").Header.Caption = "Avbrutet"
            End With
        Catch ex As Exception
            ErrorHandler(ex, "SearchReceiptDialog.Load")
        End Try
    End Sub

    Private Sub SearchUltraTextEditor_TextChanged(sender As Object, e As EventArgs) Handles SearchUltraTextEditor.TextChanged
        If myReceipts Is Nothing Then Return
        ' Only the digits typed are kept, so no quote or wildcard can reach the filter. For
        ' example, typing "a1-2" gives "12" and the filter "NumberText LIKE '12*'", which matches
        ' 12, 120 and 1234 but not 312. With no digits the filter is cleared and every receipt
        ' shows again.
        Dim digits As String = New String(SearchUltraTextEditor.Text.Where(Function(ch) Char.IsDigit(ch)).ToArray)
        myReceipts.RowFilter = If(digits.Length = 0, "", String.Format("NumberText LIKE '{0}*'", digits))
    End Sub

    Private Sub UltraGrid1_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles UltraGrid1.DoubleClickRow
        ' Setting DialogResult closes the modal dialog, and FormClosing then reads the active row.
        If UltraGrid1.ActiveRow IsNot Nothing Then DialogResult = DialogResult.OK
    End Sub

    Private Sub SearchReceiptDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK Then Return
        ' An OK with no active row keeps the dialog open instead of returning a receipt.
        If UltraGrid1.ActiveRow Is Nothing Then
            e.Cancel = True
            Return
        End If
        ' ID and Number are filled only here, so after Cancel they keep their earlier values,
        ' which start at 0.
        ID = CLng(UltraGrid1.ActiveRow.Cells("ID").Value)
        Number = CLng(UltraGrid1.ActiveRow.Cells("Number").Value)
    End Sub

End Class
