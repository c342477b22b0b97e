''' <summary>
''' Pays with a gift card: the card is swiped or its number typed, and the amount to take from it
''' is shown (Amount) and may be changed. myCardData and myCardAmount give the card and amount
''' after OK.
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

    Private Sub MagneticCardDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        CardTextBox.Focus()
    End Sub

    Private Sub MagneticCardDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK Then Return
        myCardData = CardTextBox.Text
        myCardAmount = Amount
    End Sub

End Class
