''' <summary>
''' The page for a row's quantity and price (or an amount alone: a group sale, a zero-priced
''' article, a gift card, a cash withdrawal). State tells the host what the entry is for. The
''' digits typed go to the quantity or the price, as the page shown (ShowQuantityPage,
''' ShowAmountPage) says; the first digit replaces the value shown. OK and Avbryt hide the page
''' and raise OkClicked or CancelClicked; the host reads Count and Amount.
''' </summary>
Public Class AmountAndQuantityUserControl2

    Public Enum States
        Standard
        ArticleZeroPrice
        Group
        PayWithGiftcard
        RefundWithGiftcard
        PurchaseGiftcard
        CashWidthrawl
    End Enum

    Public Event OkClicked()
    Public Event CancelClicked()

    Public Property State As States = States.Standard
    Public Property ArticleID As Long
    Public Property GroupID As Integer
    ''' <summary>The quantity and price the row had when the page opened.</summary>
    Public Property OrginCount As Decimal
    Public Property OrginAmount As Decimal

    Private myActiveEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Private myNewEntry As Boolean = True

    Public Sub New()
        InitializeComponent()
        PayAmountUserControl.KeyPadLayout(KeysTableLayoutPanel)
        myActiveEditor = AmountUltraNumericEditor
    End Sub

    Public Property Count As Decimal
        Get
            Return CDec(CountUltraNumericEditor.Value)
        End Get
        Set(value As Decimal)
            CountUltraNumericEditor.Value = value
            myNewEntry = True
        End Set
    End Property

    Public Property Amount As Decimal
        Get
            Return CDec(AmountUltraNumericEditor.Value)
        End Get
        Set(value As Decimal)
            AmountUltraNumericEditor.Value = value
            myNewEntry = True
        End Set
    End Property

    ''' <summary>The article's unit, shown after the quantity.</summary>
    Public Property Unit As String
        Get
            Return UnitLabel.Text
        End Get
        Set(value As String)
            UnitLabel.Text = value
        End Set
    End Property

    ''' <summary>Typing goes to the price. The quantity row shows again (HideCount hides it until the page is next shown).</summary>
    Public Sub ShowAmountPage()
        SetActive(AmountUltraNumericEditor)
        AmountPanel.Visible = True
    End Sub

    ''' <summary>Typing goes to the quantity.</summary>
    Public Sub ShowQuantityPage()
        CountPanel.Visible = True
        AmountPanel.Visible = True
        SetActive(CountUltraNumericEditor)
    End Sub

    Public Sub HideCount()
        CountPanel.Visible = False
        QuantityUltraButton.Enabled = False
    End Sub

    Private Sub SetActive(ByVal editor As Infragistics.Win.UltraWinEditors.UltraNumericEditor)
        myActiveEditor = editor
        myNewEntry = True
        CountLabel.Font = New Font(CountLabel.Font, If(editor Is CountUltraNumericEditor, FontStyle.Bold, FontStyle.Regular))
        AmountLabel.Font = New Font(AmountLabel.Font, If(editor Is AmountUltraNumericEditor, FontStyle.Bold, FontStyle.Regular))
    End Sub

    Public Sub AddAmount(ByVal digit As Decimal)
        Dim text As String = If(myNewEntry, "", myActiveEditor.Text)
        myNewEntry = False
        Dim separator As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Dim pos As Integer = text.IndexOf(separator)
        If pos >= 0 AndAlso text.Length - pos - separator.Length >= 2 Then Return
        myActiveEditor.Text = text & CInt(digit).ToString
    End Sub

    Public Sub AddComma()
        Dim separator As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Dim text As String = If(myNewEntry, "0", myActiveEditor.Text)
        myNewEntry = False
        If text.Length = 0 Then text = "0"
        If Not text.Contains(separator) Then myActiveEditor.Text = text & separator
    End Sub

    Private Sub AmountAndQuantityUserControl2_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then
            ' The next opening starts with both rows and both buttons.
            CountPanel.Visible = True
            QuantityUltraButton.Enabled = True
        End If
    End Sub

    Private Sub DigitButton_Click(sender As Object, e As EventArgs) Handles Key0UltraButton.Click, Key1UltraButton.Click, Key2UltraButton.Click, Key3UltraButton.Click, Key4UltraButton.Click, Key5UltraButton.Click, Key6UltraButton.Click, Key7UltraButton.Click, Key8UltraButton.Click, Key9UltraButton.Click
        AddAmount(CDec(DirectCast(sender, Control).Text))
    End Sub

    Private Sub KeyCommaUltraButton_Click(sender As Object, e As EventArgs) Handles KeyCommaUltraButton.Click
        AddComma()
    End Sub

    Private Sub KeyBackUltraButton_Click(sender As Object, e As EventArgs) Handles KeyBackUltraButton.Click
        Dim text As String = myActiveEditor.Text
        myNewEntry = False
        myActiveEditor.Text = If(text.Length > 0, text.Substring(0, text.Length - 1), "")
    End Sub

    Private Sub ClearUltraButton_Click(sender As Object, e As EventArgs) Handles ClearUltraButton.Click
        myActiveEditor.Value = 0
        myNewEntry = True
    End Sub

    Private Sub QuantityUltraButton_Click(sender As Object, e As EventArgs) Handles QuantityUltraButton.Click, CountUltraNumericEditor.Enter
        SetActive(CountUltraNumericEditor)
    End Sub

    Private Sub PriceUltraButton_Click(sender As Object, e As EventArgs) Handles PriceUltraButton.Click, AmountUltraNumericEditor.Enter
        If AmountPanel.Visible Then SetActive(AmountUltraNumericEditor)
    End Sub

    Private Sub OkUltraButton_Click(sender As Object, e As EventArgs) Handles OkUltraButton.Click
        Visible = False
        RaiseEvent OkClicked()
    End Sub

    Private Sub CancelUltraButton_Click(sender As Object, e As EventArgs) Handles CancelUltraButton.Click
        Visible = False
        RaiseEvent CancelClicked()
    End Sub

End Class
