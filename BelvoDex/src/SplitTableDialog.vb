''' <summary>
''' Splits a table's note. SplitRowsTable holds the note's rows; after Dela (OK) it holds only the
''' rows marked, which the caller moves to a new note. Dela per gäst (Ignore) leaves the table as it
''' is and the caller splits the note by the guests' devices.
''' </summary>
Public Class SplitTableDialog

    Public SplitRowsTable As DataTable = Nothing

    Private Sub SplitTableDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        RowsListBox.Items.Clear()
        If SplitRowsTable Is Nothing Then Return
        For Each row As DataRow In SplitRowsTable.Rows
            RowsListBox.Items.Add(String.Format("{0} x {1}  {2:n}", row("Quantity"), row("Description").ToString.Split(Chr(13))(0), row("TotalInclVat")))
        Next
        OKUltraButton.Enabled = False
    End Sub

    Private Sub RowsListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RowsListBox.SelectedIndexChanged
        OKUltraButton.Enabled = RowsListBox.SelectedIndices.Count > 0
    End Sub

    Private Sub SplitTableDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK OrElse SplitRowsTable Is Nothing Then Return
        If RowsListBox.SelectedIndices.Count = 0 Then
            e.Cancel = True
            Return
        End If
        For index As Integer = SplitRowsTable.Rows.Count - 1 To 0 Step -1
            If Not RowsListBox.SelectedIndices.Contains(index) Then SplitRowsTable.Rows.RemoveAt(index)
        Next
    End Sub

End Class
