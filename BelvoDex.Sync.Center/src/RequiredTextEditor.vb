''' <summary>
''' Text editor that shows the required icon whenever a text change leaves it empty and removes the
''' icon once text is entered; nothing sets the icon before the first change.
''' </summary>
Public Class RequiredTextEditor
    Inherits Infragistics.Win.UltraWinEditors.UltraTextEditor
    Sub New()
        MyBase.New()

    End Sub
    Private Sub RequiredTextEditor_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        If Me.TextLength > 0 Then
            Me.Appearance.Image = Nothing
        Else
            Me.Appearance.Image = My.Resources.required_16px

        End If

    End Sub
End Class
