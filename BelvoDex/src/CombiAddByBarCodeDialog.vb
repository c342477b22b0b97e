''' <summary>
''' Stays open while bar codes are read in; each code is handed on by CombiAddByBarCode when Enter
''' is pressed, and the handler writes the outcome into InfoLabel.
''' </summary>
Public Class CombiAddByBarCodeDialog

    Public Event CombiAddByBarCode(ByVal barCode As String)

    ''' <summary>
    ''' True when the till's bar code reader port was open; the caller closes it while the dialog
    ''' shows.
    ''' </summary>
    Public Property UseBarCodeScanner As Boolean = False

    Private Sub CombiAddByBarCodeDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        BarCodeTextBox.Focus()
    End Sub

    Private Sub BarCodeTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles BarCodeTextBox.KeyDown
        If e.KeyCode <> Keys.Enter Then Return
        e.Handled = True
        e.SuppressKeyPress = True
        Dim barCode As String = BarCodeTextBox.Text.Trim
        BarCodeTextBox.Clear()
        If barCode.Length > 0 Then RaiseEvent CombiAddByBarCode(barCode)
        BarCodeTextBox.Focus()
    End Sub

End Class
