Imports System.Data.SqlClient

''' <summary>
''' The "iPhone saldo" settings page: the log-in (e-mail and password) the owner's phone reads
''' the shop's balance with, the company it belongs to, and the day's sales so far.
''' </summary>
Public Class IPhoneUserControl

    ''' <summary>Shows the company and its balance log-in from the settings.</summary>
    Public Sub SetClientSettings(clientRow As DataRow)
        ' Loading is raised while the boxes are filled and lowered in Finally, so an exception
        ' cannot leave it True.
        Loading = True
        Try
            If clientRow IsNot Nothing Then
                ' When the table has no OrgNumber column, "Name " is left, and Trim removes the
                ' trailing space.
                ClientLabel.Text = String.Format("{0} {1}", clientRow("Name"), If(clientRow.Table.Columns.Contains("OrgNumber"), clientRow("OrgNumber"), "")).Trim
            End If
            ' Only the first settings row is read. With no table or no rows, the boxes keep their
            ' text.
            If Globals.SettingsTable IsNot Nothing AndAlso Globals.SettingsTable.Rows.Count > 0 Then
                BalanceEmailTextBox.Text = Globals.SettingsTable.Rows(0)("BalanceEmail").ToString
                BalancePasswordTextBox.Text = Globals.SettingsTable.Rows(0)("BalancePassword").ToString
            End If
        Catch ex As Exception
            ErrorHandler(ex, "IPhoneUserControl.SetClientSettings")
        Finally
            Loading = False
        End Try
        ' Called after the Try, so the balance is refreshed even when filling the boxes failed.
        UpdateIphoneBalance()
    End Sub

    ''' <summary>Sums today's normal receipts and shows the balance.</summary>
    Public Sub UpdateIphoneBalance()
        Try
            If String.IsNullOrEmpty(Globals.ConnectionString) Then Exit Sub
            Using connection As New SqlConnection(Globals.ConnectionString)
                connection.Open()
                ' The half-open window from today 00:00 up to tomorrow 00:00 covers exactly the
                ' calendar day. Only Normal receipts are summed.
                Using command As New SqlCommand("SELECT SUM(Total) FROM CashTable WHERE CreatedDateTime >= @from AND CreatedDateTime < @to AND State = @state", connection)
                    command.Parameters.AddWithValue("@from", Date.Today)
                    command.Parameters.AddWithValue("@to", Date.Today.AddDays(1))
                    command.Parameters.AddWithValue("@state", CInt(ReceiptStatus.Normal))
                    Dim total As Object = command.ExecuteScalar()
                    ' SUM over no rows gives NULL, which arrives as DBNull and is shown as 0.00 in
                    ' the current culture.
                    BalanceLabel.Text = String.Format("{0:N2}", If(total Is Nothing OrElse total Is DBNull.Value, 0D, CDec(total)))
                End Using
            End Using
        Catch ex As Exception
            ErrorHandler(ex, "IPhoneUserControl.UpdateIphoneBalance")
        End Try
    End Sub

    Private Sub BalanceEmailTextBox_TextChanged(sender As Object, e As EventArgs) Handles BalanceEmailTextBox.TextChanged
        ' Saves on every keystroke. The e-mail is trimmed, while the password below is stored
        ' exactly as typed.
        SaveSetting("BalanceEmail", BalanceEmailTextBox.Text.Trim)
    End Sub

    Private Sub BalancePasswordTextBox_TextChanged(sender As Object, e As EventArgs) Handles BalancePasswordTextBox.TextChanged
        SaveSetting("BalancePassword", BalancePasswordTextBox.Text)
    End Sub

End Class
