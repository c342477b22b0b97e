''' <summary>
''' Edits a user: name, PIN code, user group (1 Ansvarig, 2 Kassör, as UserGroupComboBox's index +
''' 1), picture, company file and Nets cashier number. The caller reads the controls after OK; OK
''' needs a name.
''' </summary>
Public Class UserEditDialog

    ''' <summary>
    ''' Picture indexes run 0 to 5, listed as Bild 1 to Bild 6.
    ''' </summary>
    Private Const PictureCount As Integer = 6

    Private Sub UserEditDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The items are added once. A value the caller set before Load is kept, and Nothing
            ' becomes 0.
            If PictureUltraCombo.Items.Count = 0 Then
                Dim current As Object = PictureUltraCombo.Value
                For index As Integer = 0 To PictureCount - 1
                    PictureUltraCombo.Items.Add(index, String.Format("Bild {0}", index + 1))
                Next
                PictureUltraCombo.Value = If(current, 0)
            End If
            ShowPicture()
        Catch ex As Exception
            ErrorHandler(ex, "UserEditDialog.Load")
        End Try
    End Sub

    Private Sub PictureUltraCombo_ValueChanged(sender As Object, e As EventArgs) Handles PictureUltraCombo.ValueChanged
        ShowPicture()
    End Sub

    ''' <summary>
    ''' The picture button steps to the next picture.
    ''' </summary>
    Private Sub PictureUltraButton_Click(sender As Object, e As EventArgs) Handles PictureUltraButton.Click
        Dim index As Integer = 0
        ' Steps with wraparound: 5 gives (5 + 1) Mod 6 = 0. A non-numeric value also gives 0.
        If IsNumeric(PictureUltraCombo.Value) Then index = (CInt(PictureUltraCombo.Value) + 1) Mod PictureCount
        ' Setting Value raises ValueChanged, which calls ShowPicture.
        PictureUltraCombo.Value = index
    End Sub

    Private Sub ShowPicture()
        Dim index As Integer = 0
        ' A value that is not numeric shows picture 0.
        If IsNumeric(PictureUltraCombo.Value) Then index = CInt(PictureUltraCombo.Value)
        With PictureUltraButton
            .Appearance.Image = BelvoDex.Framework.UI.Images.Image.GetImageByName(GetUserPictureFilePath(index, 32))
            .Appearance.ImageBackground = Nothing
        End With
    End Sub

    Private Sub UserEditDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK Then Return
        If NameTextBox.Text.Trim.Length = 0 Then
            MsgBox("Ange användarens namn!", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Text)
            NameTextBox.Focus()
            ' Cancel keeps the dialog open until a name is entered.
            e.Cancel = True
            Return
        End If
        ' Once the name check passes, an empty picture or Nets number is set to 0, so the caller
        ' always reads a number from both.
        If Not IsNumeric(PictureUltraCombo.Value) Then PictureUltraCombo.Value = 0
        If NetsCashierIdUltraNumericEditor.Value Is Nothing Then NetsCashierIdUltraNumericEditor.Value = 0
    End Sub

End Class
