''' <summary>
''' The common part of the settings pages whose values live in the company's SettingsTable
''' (Klarna, Svea, Swish, Personalkollen, iPhone). A page writes each change into
''' Globals.SettingsTable and the company's SettingsTable at once.
''' </summary>
Public Class SettingsUserControl
    Inherits System.Windows.Forms.UserControl

    ' While True, changes of the page's boxes are not written (the page is being filled).
    Protected Loading As Boolean = False

    ''' <summary>Writes a value into the settings row, in memory and in the database, when it differs from what is there.</summary>
    Protected Sub SaveSetting(columnName As String, value As Object)
        If Loading OrElse DesignMode Then Exit Sub
        Try
            If Globals.SettingsTable Is Nothing OrElse Globals.SettingsTable.Rows.Count = 0 Then Exit Sub
            If Not Globals.SettingsTable.Columns.Contains(columnName) Then Exit Sub
            If value Is Nothing Then value = DBNull.Value
            Dim row As DataRow = Globals.SettingsTable.Rows(0)
            If row(columnName).Equals(value) Then Exit Sub
            row(columnName) = value
            ' Stored at once, as the till's own pages store theirs: SettingsSave and a Svea payment read the row anew.
            Using connection As New SqlClient.SqlConnection(Globals.ConnectionString), command As New SqlClient.SqlCommand($"UPDATE SettingsTable SET {columnName}=@value", connection)
                command.Parameters.AddWithValue("@value", value)
                connection.Open()
                command.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ErrorHandler(ex, $"{Name}.SaveSetting {columnName}")
        End Try
    End Sub

    ''' <summary>
    ''' Lets an account box list the company's accounts (AccountTable, by number). A value set
    ''' before the accounts were there is kept.
    ''' </summary>
    Protected Sub BindAccounts(combo As Infragistics.Win.UltraWinEditors.UltraComboEditor)
        If combo Is Nothing OrElse combo.DataSource IsNot Nothing OrElse Globals.AccountTable Is Nothing Then Exit Sub
        Dim wasLoading As Boolean = Loading
        Loading = True
        Try
            Dim value As Object = combo.Value
            combo.ValueMember = "Number"
            combo.DisplayMember = "Number"
            combo.DataSource = Globals.AccountTable
            combo.Value = value
        Catch ex As Exception
            ErrorHandler(ex, $"{Name}.BindAccounts")
        Finally
            Loading = wasLoading
        End Try
    End Sub

End Class
