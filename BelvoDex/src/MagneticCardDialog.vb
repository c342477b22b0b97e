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

    ''' <summary>
    ''' What the card pays of the amount, at most its balance, as a gift card dialog closes with OK; an unknown or empty
    ''' card is told (tell) and keeps the dialog open, as does an error.
    ''' </summary>
    Friend Shared Function PayFromCard(cardData As String, amount As Decimal, e As FormClosingEventArgs, tell As Action(Of String)) As Decimal
        Try
            Dim balance As Decimal? = CardBalance(cardData.Trim)
            If balance Is Nothing Then
                tell("Presentkortet är okänt.")
            ElseIf balance.Value <= 0 Then
                tell("Presentkortet är tomt.")
            Else
                Return Math.Min(amount, balance.Value)
            End If
        Catch ex As Exception
            ErrorHandler(ex, "MagneticCardDialog.PayFromCard")
        End Try
        e.Cancel = True
        Return 0D
    End Function

    Private Sub MagneticCardDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        CardTextBox.Focus()
    End Sub

    Private Sub MagneticCardDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK Then Return
        myCardData = CardTextBox.Text
        myCardAmount = Amount
        If Globals.MagneticCardMode <> Globals.DebitMode.Kredit Then Return
        myCardAmount = PayFromCard(myCardData, myCardAmount, e, Sub(reason) MsgBox(reason, MsgBoxStyle.Exclamation, Text))
    End Sub

End Class
