''' <summary>
''' Combo box that starts read-only with the required icon, shows the icon only while its text is
''' empty, and clears it as soon as any text appears.
''' </summary>
Public Class RequiredComboBox
    Inherits Infragistics.Win.UltraWinGrid.UltraCombo

    Sub New()
        MyBase.New()
        Me.Appearance.Image = My.Resources.required_16px
        Me.EditAreaDisplayStyle = Infragistics.Win.UltraWinGrid.EditAreaDisplayStyle.ReadOnly

    End Sub
    Private Sub RequiredComboBox_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        If Me.Text.Length = 0 Then
            Me.Appearance.Image = My.Resources.required_16px
        Else
            Me.Appearance.Image = Nothing
        End If
    End Sub

End Class
