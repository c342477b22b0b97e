''' <summary>
''' Asks for the licence's new e-mail address; the caller reads TextBox1 after OK and checks it.
''' </summary>
Public Class ActivationEmailDialog

    Private Sub ActivationEmailDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TextBox1.Focus()
        TextBox1.SelectAll()
    End Sub

End Class
