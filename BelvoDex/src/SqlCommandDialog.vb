Imports System.Data.SqlClient

''' <summary>
''' Runs the SQL typed against the company database (Ctrl+F5 in the till). A statement that returns
''' rows shows them in ResultGrid; any other shows the number of rows it changed.
''' </summary>
Public Class SqlCommandDialog

    ''' <summary>
    ''' F5 runs the SQL wherever the focus is, because Load sets KeyPreview so the form sees keys
    ''' first; Handled keeps the focused box from acting on the key too.
    ''' </summary>
    Private Sub SqlCommandDialog_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then
            e.Handled = True
            RunSql()
        End If
    End Sub

    Private Sub SqlCommandDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        KeyPreview = True
    End Sub

    Private Sub RunUltraButton_Click(sender As Object, e As EventArgs) Handles RunUltraButton.Click
        RunSql()
    End Sub

    Private Sub RunSql()
        ' A selection runs only the selected text. For example, with two statements typed and the
        ' second selected, only the second runs. Blank input returns without touching the grid or
        ' the status.
        Dim sql As String = If(SqlTextBox.SelectionLength > 0, SqlTextBox.SelectedText, SqlTextBox.Text).Trim
        If sql.Length = 0 Then Return
        Try
            Cursor = Cursors.WaitCursor
            Using connection As New SqlConnection(Globals.ConnectionString)
                connection.Open()
                Using command As New SqlCommand(sql, connection)
                    Using reader As SqlDataReader = command.ExecuteReader()
                        ' A result with columns fills the grid; a statement without one shows
                        ' RecordsAffected instead.
                        If reader.FieldCount > 0 Then
                            Dim table As New DataTable
                            table.Load(reader)
                            ResultGrid.DataSource = table
                            StatusLabel.Text = String.Format("{0} rader", table.Rows.Count)
                        Else
                            ResultGrid.DataSource = Nothing
                            StatusLabel.Text = String.Format("{0} rader påverkades", reader.RecordsAffected)
                        End If
                    End Using
                End Using
            End Using
            ' Only a statement that succeeded is logged. On failure its message goes to
            ' StatusLabel, and the grid keeps the earlier result.
            Logg(String.Format("SQL: {0}", sql), "BelvoDex")
        Catch ex As Exception
            StatusLabel.Text = ex.Message
        Finally
            ' The wait cursor is reset on success and on failure alike.
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
