''' <summary>
''' Asks for the amount the customer takes out in cash (cash back). The amount typed is read from
''' AmountUltraNumericEditor after OK; OK is only possible with an amount above zero.
''' </summary>
Public Class CashBackAmountDialog

    Private myReceiptTotal As Decimal = 0D

    ''' <summary>
    ''' The receipt's total, shown above the amount.
    ''' </summary>
    Public Property ReceiptTotal As Decimal
        Get
            Return myReceiptTotal
        End Get
        Set(value As Decimal)
            myReceiptTotal = value
            ReceiptTotalLabel.Text = String.Format("Kvittots summa: {0:n} {1}", value, Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol)
        End Set
    End Property

    Private Sub CashBackAmountDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        AmountUltraNumericEditor.Focus()
        SetOkButton()
    End Sub

    Private Sub AmountUltraNumericEditor_ValueChanged(sender As Object, e As EventArgs) Handles AmountUltraNumericEditor.ValueChanged
        SetOkButton()
    End Sub

    Private Sub SetOkButton()
        Dim amount As Object = AmountUltraNumericEditor.Value
        OKUltraButton.Enabled = amount IsNot Nothing AndAlso CDec(amount) > 0D
    End Sub

End Class
