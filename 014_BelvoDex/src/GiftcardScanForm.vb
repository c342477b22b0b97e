''' <summary>
''' Pays the rest of a kiosk sale with a gift card: the card is swiped or its number typed.
''' CardNo is the card read and AmountToCreditCard the amount paid with it (the rest, ReciptAmount).
''' </summary>
Public Class GiftcardScanForm

    Private myReciptAmount As Decimal = 0D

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
            Return myReciptAmount
        End Get
    End Property

    Private Sub GiftcardScanForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        CardNoTextBox.Focus()
    End Sub

End Class
