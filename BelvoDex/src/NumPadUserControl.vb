''' <summary>
''' A number pad for typing a bar code that the scanner can't read. The digits build up in
''' NumberUltraLabel; OK raises OkButton_Clicked for the host to read the label; the error button
''' closes the pad.
''' </summary>
Public Class NumPadUserControl

    Public Event OkButton_Clicked()

    ''' <summary>The text the label shows before any digit is typed.</summary>
    Public ReadOnly Property StandardMessage As String
        Get
            Return "Ange streckkodens nummer"
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        With KeysTableLayoutPanel
            .ColumnStyles.Clear()
            .RowStyles.Clear()
            For i As Integer = 1 To .ColumnCount
                .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F / .ColumnCount))
            Next
            For i As Integer = 1 To .RowCount
                .RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F / .RowCount))
            Next
        End With
        NumberUltraLabel.Text = StandardMessage
    End Sub

    Private Sub DigitButton_Click(sender As Object, e As EventArgs) Handles Key0UltraButton.Click, Key1UltraButton.Click, Key2UltraButton.Click, Key3UltraButton.Click, Key4UltraButton.Click, Key5UltraButton.Click, Key6UltraButton.Click, Key7UltraButton.Click, Key8UltraButton.Click, Key9UltraButton.Click
        If NumberUltraLabel.Text = StandardMessage Then NumberUltraLabel.Text = ""
        NumberUltraLabel.Text &= DirectCast(sender, Control).Text
    End Sub

    Private Sub KeyBackUltraButton_Click(sender As Object, e As EventArgs) Handles KeyBackUltraButton.Click
        Dim text As String = NumberUltraLabel.Text
        If text = StandardMessage OrElse text.Length <= 1 Then
            NumberUltraLabel.Text = StandardMessage
        Else
            NumberUltraLabel.Text = text.Substring(0, text.Length - 1)
        End If
    End Sub

    Private Sub KeyClearUltraButton_Click(sender As Object, e As EventArgs) Handles KeyClearUltraButton.Click
        NumberUltraLabel.Text = StandardMessage
    End Sub

    Private Sub OkUltraButton_Click(sender As Object, e As EventArgs) Handles OkUltraButton.Click
        If NumberUltraLabel.Text = StandardMessage OrElse NumberUltraLabel.Text.Length = 0 Then Return
        RaiseEvent OkButton_Clicked()
        NumberUltraLabel.Text = StandardMessage
    End Sub

    Private Sub ErrorUltraButton_Click(sender As Object, e As EventArgs) Handles ErrorUltraButton.Click
        NumberUltraLabel.Text = StandardMessage
        Visible = False
    End Sub

End Class
