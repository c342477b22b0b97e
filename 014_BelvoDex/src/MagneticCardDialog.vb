Imports System.Data.SqlClient

''' <summary>
''' Pays with a gift card: the card is swiped or its number typed, and the amount to take from it
''' is shown (Amount) and may be changed. myCardData and myCardAmount give the card and amount
''' after OK. A payment from the card (MagneticCardMode Kredit) takes at most the card's balance;
''' an unknown or empty card is refused and the dialog stays open.
''' </summary>
Public Class MagneticCardDialog

    Public myCardData As String = ""
    Public myCardAmount As Decimal = 0D

    Public Property Amount As Decimal
        Get
            Return CDec(If(AmountUltraNumericEditor.Value, 0D))
        End Get
        Set(value As Decimal)
            AmountUltraNumericEditor.Value = value
        End Set
    End Property

    ''' <summary>
    ''' The card's balance: its movements saved in MagneticCardTable (each one a row, Balance its amount) and those of
    ''' the open receipt (Globals.MagneticCardTable, Amount); Nothing for a card that has none.
    ''' </summary>
    Public Shared Function CardBalance(cardData As String) As Decimal?
        Dim pending As DataRow() = If(Globals.MagneticCardTable Is Nothing, {}, Globals.MagneticCardTable.Rows.Cast(Of DataRow).Where(Function(r) CStr(r("CardData")) = cardData).ToArray)
        Using connection As New SqlConnection(Globals.ConnectionString), command As New SqlCommand("SELECT COUNT(*), SUM(Balance) FROM MagneticCardTable WHERE CardData=@card", connection)
            command.Parameters.AddWithValue("@card", cardData)
            connection.Open()
            Using reader As SqlDataReader = command.ExecuteReader
                reader.Read()
                If Convert.ToInt64(reader(0)) = 0 AndAlso pending.Length = 0 Then Return Nothing
                Return If(reader.IsDBNull(1), 0D, Convert.ToDecimal(reader(1))) + pending.Sum(Function(r) CDec(r("Amount")))
            End Using
        End Using
    End Function

    ''' <summary>What the card pays of the amount, at most its balance; Nothing for an unknown or empty card, with the reason.</summary>
    Public Shared Function PayableFromCard(cardData As String, amount As Decimal, ByRef reason As String) As Decimal?
        Dim balance As Decimal? = CardBalance(cardData.Trim)
        If balance Is Nothing Then
            reason = "Presentkortet är okänt."
        ElseIf balance.Value <= 0 Then
            reason = "Presentkortet är tomt."
        Else
            Return Math.Min(amount, balance.Value)
        End If
        Return Nothing
    End Function

    Private Sub MagneticCardDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        CardTextBox.Focus()
    End Sub

    Private Sub MagneticCardDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK Then Return
        myCardData = CardTextBox.Text
        myCardAmount = Amount
        If Globals.MagneticCardMode <> Globals.DebitMode.Kredit Then Return
        Try
            Dim reason As String = ""
            Dim payable As Decimal? = PayableFromCard(myCardData, myCardAmount, reason)
            If payable Is Nothing Then
                MsgBox(reason, MsgBoxStyle.Exclamation, Text)
                e.Cancel = True
            Else
                myCardAmount = payable.Value
            End If
        Catch ex As Exception
            ErrorHandler(ex, "MagneticCardDialog.FormClosing")
            e.Cancel = True
        End Try
    End Sub

End Class
