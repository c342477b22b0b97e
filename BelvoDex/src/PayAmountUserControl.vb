''' <summary>
''' The amount page of a payment: AmountLabel names the payment way, the host fills in what is left
''' to pay and the user types the amount given (digits replace the proposed amount). OK hides the
''' page and raises OkClicked with the payment way; the host reads AmountUltraCurrencyEditor.Value,
''' in Currency when IsInEuroState. Cancel hides the page and raises OkClicked(PayType.None).
''' </summary>
Public Class PayAmountUserControl

    Public Event OkClicked(ByVal payway As Globals.PayType)

    ''' <summary>The receipt's total, in the till's currency.</summary>
    Public Property ReceiptTotal As Decimal
    ''' <summary>What is left to pay, in the till's currency.</summary>
    Public Property RestAmount As Decimal
    ''' <summary>The amount proposed when the page opened; Jämnt puts it back.</summary>
    Public Property OrginAmount As Decimal
    Public Property PayType As Globals.PayType = Globals.PayType.None
    ''' <summary>The currency of the amount typed.</summary>
    Public Property Currency As String = "SEK"
    ''' <summary>The till's currency per unit of Currency.</summary>
    Public Property CurrencyExchange As Decimal = 1

    Private myIsInEuroState As Boolean
    Private myEuroExchange As Decimal = 1
    Private myHomeCurrency As String = "SEK"
    Private myNewEntry As Boolean = True

    Public Sub New()
        InitializeComponent()
        KeyPadLayout(KeysTableLayoutPanel)
    End Sub

    Public ReadOnly Property IsInEuroState As Boolean
        Get
            Return myIsInEuroState
        End Get
    End Property

    ''' <summary>The amount is typed in euro at CurrencyExchange.</summary>
    Public Sub SwitchToEuro()
        If Not myIsInEuroState AndAlso Currency <> "EUR" Then myHomeCurrency = Currency
        myIsInEuroState = True
        Currency = "EUR"
        If CurrencyExchange <= 0 Then CurrencyExchange = 1
        myEuroExchange = CurrencyExchange
        EuroUltraButton.Text = myHomeCurrency
        myNewEntry = True
        ShowInfo()
    End Sub

    ''' <summary>The amount is typed in the till's currency.</summary>
    Public Sub NonEuro()
        myIsInEuroState = False
        If Currency = "EUR" Then Currency = myHomeCurrency Else myHomeCurrency = Currency
        EuroUltraButton.Text = "Euro"
        myNewEntry = True
        ShowInfo()
    End Sub

    Public Sub AddAmount(ByVal digit As Decimal)
        Dim text As String = If(myNewEntry, "", AmountUltraCurrencyEditor.Text)
        myNewEntry = False
        Dim separator As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Dim pos As Integer = text.IndexOf(separator)
        ' Two decimals at most.
        If pos >= 0 AndAlso text.Length - pos - separator.Length >= 2 Then Return
        AmountUltraCurrencyEditor.Text = text & CInt(digit).ToString
        ShowInfo()
    End Sub

    Public Sub AddComma()
        Dim separator As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Dim text As String = If(myNewEntry, "0", AmountUltraCurrencyEditor.Text)
        myNewEntry = False
        If text.Length = 0 Then text = "0"
        If Not text.Contains(separator) Then AmountUltraCurrencyEditor.Text = text & separator
    End Sub

    ''' <summary>What is left to pay in the currency typed.</summary>
    Private ReadOnly Property RestInCurrency As Decimal
        Get
            If myIsInEuroState Then Return Math.Round(RestAmount / myEuroExchange, 2)
            Return RestAmount
        End Get
    End Property

    Private Sub ShowInfo()
        Dim amount As Decimal = CDec(AmountUltraCurrencyEditor.Value)
        Dim info As String = String.Format("Att betala: {0:N2} {1}", RestInCurrency, Currency)
        If amount > RestInCurrency AndAlso RestInCurrency >= 0 AndAlso PayType = Globals.PayType.Cash Then
            info &= vbCrLf & String.Format("Tillbaka: {0:N2} {1}", (amount - RestInCurrency) * If(myIsInEuroState, myEuroExchange, 1D), myHomeCurrency)
        End If
        InfoLabel.Text = info
    End Sub

    Private Sub PayAmountUserControl_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible Then
            myNewEntry = True
            ShowInfo()
        End If
    End Sub

    Private Sub DigitButton_Click(sender As Object, e As EventArgs) Handles Key0UltraButton.Click, Key1UltraButton.Click, Key2UltraButton.Click, Key3UltraButton.Click, Key4UltraButton.Click, Key5UltraButton.Click, Key6UltraButton.Click, Key7UltraButton.Click, Key8UltraButton.Click, Key9UltraButton.Click
        AddAmount(CDec(DirectCast(sender, Control).Text))
    End Sub

    Private Sub KeyCommaUltraButton_Click(sender As Object, e As EventArgs) Handles KeyCommaUltraButton.Click
        AddComma()
    End Sub

    Private Sub KeyBackUltraButton_Click(sender As Object, e As EventArgs) Handles KeyBackUltraButton.Click
        Dim text As String = AmountUltraCurrencyEditor.Text
        myNewEntry = False
        AmountUltraCurrencyEditor.Text = If(text.Length > 0, text.Substring(0, text.Length - 1), "")
        ShowInfo()
    End Sub

    Private Sub ClearUltraButton_Click(sender As Object, e As EventArgs) Handles ClearUltraButton.Click
        AmountUltraCurrencyEditor.Value = 0
        myNewEntry = True
        ShowInfo()
    End Sub

    Private Sub ExactUltraButton_Click(sender As Object, e As EventArgs) Handles ExactUltraButton.Click
        AmountUltraCurrencyEditor.Value = If(myIsInEuroState, RestInCurrency, OrginAmount)
        myNewEntry = True
        ShowInfo()
    End Sub

    Private Sub EuroUltraButton_Click(sender As Object, e As EventArgs) Handles EuroUltraButton.Click
        If myIsInEuroState Then
            NonEuro()
            CurrencyExchange = 1
        Else
            CurrencyExchange = myEuroExchange
            SwitchToEuro()
        End If
        AmountUltraCurrencyEditor.Value = RestInCurrency
        ShowInfo()
    End Sub

    Private Sub OkUltraButton_Click(sender As Object, e As EventArgs) Handles OkUltraButton.Click
        Visible = False
        RaiseEvent OkClicked(PayType)
    End Sub

    Private Sub CancelUltraButton_Click(sender As Object, e As EventArgs) Handles CancelUltraButton.Click
        Visible = False
        RaiseEvent OkClicked(Globals.PayType.None)
    End Sub

    ''' <summary>Gives each row and column of a key pad the same share of the space.</summary>
    Friend Shared Sub KeyPadLayout(ByVal panel As TableLayoutPanel)
        With panel
            .ColumnStyles.Clear()
            .RowStyles.Clear()
            For i As Integer = 1 To .ColumnCount
                .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F / .ColumnCount))
            Next
            For i As Integer = 1 To .RowCount
                .RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F / .RowCount))
            Next
        End With
    End Sub

End Class
