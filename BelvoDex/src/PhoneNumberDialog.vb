''' <summary>
''' Asks for the customer's mobile number. Number gives the digits only, e.g. "0701234567"; OK is
''' only possible once all ten digits are typed.
''' </summary>
Public Class PhoneNumberDialog

    ''' <summary>
    ''' The number typed, digits only. Setting it drops everything but the digits.
    ''' </summary>
    Public Property Number As String
        Get
            Return MaskedTextBox1.Text
        End Get
        Set(value As String)
            Dim digits As New System.Text.StringBuilder
            For Each ch As Char In If(value, "")
                If Char.IsDigit(ch) Then digits.Append(ch)
            Next
            MaskedTextBox1.Text = digits.ToString
        End Set
    End Property

    Private Sub PhoneNumberDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        MaskedTextBox1.Focus()
        MaskedTextBox1.SelectionStart = MaskedTextBox1.Text.Length
        OKUltraButton.Enabled = MaskedTextBox1.MaskFull
    End Sub

    Private Sub MaskedTextBox1_TextChanged(sender As Object, e As EventArgs) Handles MaskedTextBox1.TextChanged
        OKUltraButton.Enabled = MaskedTextBox1.MaskFull
    End Sub

End Class
