Imports BelvoDex.Core

''' <summary>
''' The pop-up of SearchTextBox: shows the rows found and lets the user search again or pick one.
''' FieldsToShowInGrid is a comma separated list of the columns shown ("*" shows all). Filter holds
''' "{}" where the search text goes, as in SearchTextBox. ResultRow is the chosen row after Välj,
''' Nothing after Avbryt.
''' </summary>
Public Class SearchTextBoxPopUpForm

    Public SearchTable As SqlTable = Nothing
    Public Fields As String = "*"
    Public FieldsToShowInGrid As String = "*"
    Public Filter As String = ""
    Public Sort As String = ""
    Public ResultRow As DataRow = Nothing

    Private Sub SearchTextBoxPopUpForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ResultRow = Nothing
        ShowColumns()
        ResultTextBox.Focus()
    End Sub

    Private Sub ShowColumns()
        If ResultGrid.DisplayLayout.Bands.Count = 0 Then Return
        Dim shown As New List(Of String)
        For Each name As String In If(FieldsToShowInGrid, "*").Split(","c)
            shown.Add(name.Trim.ToLower)
        Next
        For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In ResultGrid.DisplayLayout.Bands(0).Columns
            column.Hidden = Not (shown.Contains("*") OrElse shown.Contains(column.Key.ToLower))
        Next
    End Sub

    ''' <summary>
    ''' Runs the search again with the text typed, the same way SearchTextBox runs it.
    ''' </summary>
    Private Sub SearchUltraButton_Click(sender As Object, e As EventArgs) Handles SearchUltraButton.Click
        Try
            If SearchTable Is Nothing Then Return
            Cursor = Cursors.WaitCursor
            SearchTable.GetRows(Fields, Replace(Filter, "{}", ResultTextBox.Text.Replace("'", "''")), Sort, False)
            ResultGrid.DataSource = SearchTable
            ShowColumns()
        Catch ex As Exception
            MsgBox("Fel har uppstått i sökningen.", MsgBoxStyle.Critical, "Felhantering")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ResultGrid_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles ResultGrid.DoubleClickRow
        If ResultGrid.ActiveRow IsNot Nothing Then DialogResult = DialogResult.OK
    End Sub

    Private Sub SearchTextBoxPopUpForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ResultRow = Nothing
        If DialogResult <> DialogResult.OK Then Return
        If ResultGrid.ActiveRow Is Nothing OrElse ResultGrid.ActiveRow.ListObject Is Nothing Then
            e.Cancel = True
            Return
        End If
        ResultRow = DirectCast(ResultGrid.ActiveRow.ListObject, DataRowView).Row
    End Sub

End Class
