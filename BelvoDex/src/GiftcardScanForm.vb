''' <summary>
''' Pays the rest of a kiosk sale with a gift card: the card is swiped or its number typed.
''' CardNo is the card read and AmountToCreditCard the amount paid with it: the rest (ReciptAmount),
''' at most the card's balance. An unknown or empty card is told on the form, which stays open.
''' </summary>
Public Class GiftcardScanForm

    Private myReciptAmount As Decimal = 0D
    Private myCardAmount As Decimal = 0D

    Public Property ReciptAmount As Decimal
        Get
            Return myReciptAmount
        End Get
        Set(value As Decimal)
            myReciptAmount = value
            AmountLabel.Text = String.Format("Att betala: {0:n} {1}", value, Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol)
        End Set
    End Property

    Public ReadOnly Property CardNo As String
        Get
            Return CardNoTextBox.Text
        End Get
    End Property

    Public ReadOnly Property AmountToCreditCard As Decimal
        Get
            Return myCardAmount
        End Get
    End Property

    Private Sub GiftcardScanForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        CardNoTextBox.Focus()
    End Sub

    Private Sub GiftcardScanForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK Then Return
        myCardAmount = MagneticCardDialog.PayFromCard(CardNo, myReciptAmount, e, Sub(reason)
                                                                      InfoLabel.Text = reason
                                                                      CardNoTextBox.Clear()
                                                                  End Sub)
    End Sub

End Class
