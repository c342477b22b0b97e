Imports BelvoDex.Core

''' <summary>
''' The euro's exchange rate and mark-up, kept in CurrencyTable's EUR row (made when missing).
''' </summary>
Public Class EuroSettingsDialog

    ''' <summary>
    ''' Stays Nothing if the load fails, and FormClosing then saves nothing.
    ''' </summary>
    Private myCurrencies As SqlTable

    Private Sub EuroSettingsDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            myCurrencies = New SqlTable(Globals.ConnectionString, "CurrencyTable", True, "*", "", "", False)
            Dim row As DataRow = EuroRow()
            ' With no EUR row, the editors keep their designer values.
            If row IsNot Nothing Then
                ExchangeUltraNumericEditor.Value = row("Exchange")
                ProfitUltraNumericEditor.Value = row("ProfitProcent")
            End If
        Catch ex As Exception
            ErrorHandler(ex, "EuroSettingsDialog.Load")
        End Try
    End Sub

    ''' <summary>
    ''' Codes are trimmed and upper-cased before comparing, so " eur" also matches. The first match
    ''' wins, and the result is Nothing when none matches.
    ''' </summary>
    Private Function EuroRow() As DataRow
        For Each row As DataRow In myCurrencies.Rows
            If row("Code").ToString.Trim.ToUpper = "EUR" Then Return row
        Next
        Return Nothing
    End Function

    Private Sub EuroSettingsDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only an OK close saves; any other close discards the edits.
        If DialogResult <> DialogResult.OK OrElse myCurrencies Is Nothing Then Return
        Try
            ' An empty, zero or negative rate keeps the dialog open through e.Cancel.
            If ExchangeUltraNumericEditor.Value Is Nothing OrElse CDec(ExchangeUltraNumericEditor.Value) <= 0D Then
                MsgBox("Ange växelkursen!", MsgBoxStyle.Exclamation, Text)
                e.Cancel = True
                Return
            End If
            Dim row As DataRow = EuroRow()
            ' A new row is added only when none exists, so repeated saves do not duplicate EUR.
            If row Is Nothing Then
                row = myCurrencies.NewRow
                row("Code") = "EUR"
                row("Symbol") = "€"
                row("CreatedDateTime") = Now
                myCurrencies.Rows.Add(row)
            End If
            row("Exchange") = CDec(ExchangeUltraNumericEditor.Value)
            ' An empty mark-up is stored as 0.
            row("ProfitProcent") = CDec(If(ProfitUltraNumericEditor.Value, 0D))
            row("ModifiedDateTime") = Now
            row("ModifiedBy") = Environment.MachineName & "\" & Environment.UserName
            myCurrencies.Save(False)
        Catch ex As Exception
            ' Errors here do not set e.Cancel, so the dialog still closes.
            ErrorHandler(ex, "EuroSettingsDialog.Save")
        End Try
    End Sub

End Class
