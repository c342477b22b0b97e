''' <summary>
''' Asks for a free text. The text typed is read from FreeTextUltraTextEditor after OK.
''' </summary>
Public Class FreeTextDialog

    Private Sub FreeTextDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        FreeTextUltraTextEditor.Focus()
        FreeTextUltraTextEditor.SelectionStart = FreeTextUltraTextEditor.Text.Length
    End Sub

End Class
