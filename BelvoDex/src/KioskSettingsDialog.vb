Imports BelvoDex.Core

''' <summary>
''' The kiosk's settings, kept in the registry under Kiosk: info text, idle seconds, gift card
''' payment, password and closing time. The logotype is chosen or removed at once (SetLogotype,
''' ResetLogotype) and the gift card choice is announced on OK (UseGiftcard).
''' </summary>
Public Class KioskSettingsDialog

    ''' <summary>
    ''' SetLogotype and ResetLogotype are raised as soon as their buttons are used, even if the
    ''' dialog is later cancelled. UseGiftcard is raised only from the OK close. SetLogotype carries
    ''' the chosen file path, and this dialog never opens the image itself.
    ''' </summary>
    Public Event ResetLogotype()
    Public Event SetLogotype(ByVal fileName As String)
    Public Event UseGiftcard(ByVal active As Boolean)

    Private myLogotypeSize As Size

    ''' <summary>
    ''' The size of the logotype's place, shown as a hint for the picture chosen.
    ''' </summary>
    Public Property LogotypeSize As Size
        Get
            Return myLogotypeSize
        End Get
        Set(value As Size)
            myLogotypeSize = value
            ' Setting the size rewrites the hint label, so a size of 200 by 80 shows "200 x 80
            ' bildpunkter". The getter only returns the stored value.
            LogotypeLabel.Text = String.Format("Logotypen visas i {0} x {1} bildpunkter.", value.Width, value.Height)
        End Set
    End Property

    Private Sub KioskSettingsDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            InfotextTextBox.Text = Tools.GetRegistryValue("Infotext", "Välj den den vara eller varor du vill handla och tryck på betala när du är klar.", "Kiosk", "BelvoDex")
            ' The stored value is clamped because NumericUpDown throws when Value is outside
            ' Minimum..Maximum. With a Maximum of 600, a stored 900 would show as 600.
            IdleSecondsNumericUpDown.Value = Math.Max(IdleSecondsNumericUpDown.Minimum, Math.Min(IdleSecondsNumericUpDown.Maximum, CDec(Tools.GetRegistryValue("IdleSeconds", 60, "Kiosk", "BelvoDex"))))
            UseGiftcardCheckBox.Checked = CBool(Tools.GetRegistryValue("UseGiftcard", False, "Kiosk", "BelvoDex"))
            UsePasswordCheckBox.Checked = CBool(Tools.GetRegistryValue("UsePassword", False, "Kiosk", "BelvoDex"))
            PasswordTextBox.Text = Tools.GetRegistryValue("Password", "", "Kiosk", "BelvoDex")
            CloseAutomaticCheckBox.Checked = CBool(Tools.GetRegistryValue("CloseAutomatic", False, "Kiosk", "BelvoDex"))
            Dim closeTime As DateTime
            ' Only the time of day matters, because the save writes today's date in front of it.
            ' If parsing fails, the picker keeps the value it already had.
            If DateTime.TryParse(Tools.GetRegistryValue("CloseTime", "2017-04-23 21:00", "Kiosk", "BelvoDex"), closeTime) Then CloseTimeDateTimePicker.Value = closeTime
            ' Setting Checked to the value it already has raises no CheckedChanged, so the enabled
            ' states are set here directly.
            PasswordTextBox.Enabled = UsePasswordCheckBox.Checked
            CloseTimeDateTimePicker.Enabled = CloseAutomaticCheckBox.Checked
        Catch ex As Exception
            ErrorHandler(ex, "KioskSettingsDialog.Load")
        End Try
    End Sub

    Private Sub UsePasswordCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles UsePasswordCheckBox.CheckedChanged
        PasswordTextBox.Enabled = UsePasswordCheckBox.Checked
    End Sub

    Private Sub CloseAutomaticCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles CloseAutomaticCheckBox.CheckedChanged
        CloseTimeDateTimePicker.Enabled = CloseAutomaticCheckBox.Checked
    End Sub

    Private Sub SetLogotypeUltraButton_Click(sender As Object, e As EventArgs) Handles SetLogotypeUltraButton.Click
        Using dialog As New OpenFileDialog
            dialog.Filter = "Bilder|*.png;*.jpg;*.jpeg;*.gif;*.bmp"
            If dialog.ShowDialog(Me) = DialogResult.OK Then RaiseEvent SetLogotype(dialog.FileName)
        End Using
    End Sub

    Private Sub ResetLogotypeUltraButton_Click(sender As Object, e As EventArgs) Handles ResetLogotypeUltraButton.Click
        RaiseEvent ResetLogotype()
    End Sub

    Private Sub KioskSettingsDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Cancel and the window's close box save nothing.
        If DialogResult <> DialogResult.OK Then Return
        ' Cancelling the close keeps the dialog open so a password can be entered.
        If UsePasswordCheckBox.Checked And PasswordTextBox.Text.Length = 0 Then
            MsgBox("Ange ett lösenord!", MsgBoxStyle.Exclamation, Text)
            e.Cancel = True
            Return
        End If
        Try
            Tools.SetRegistryValue("Infotext", InfotextTextBox.Text, "Kiosk", "BelvoDex")
            Tools.SetRegistryValue("IdleSeconds", CInt(IdleSecondsNumericUpDown.Value), "Kiosk", "BelvoDex")
            Tools.SetRegistryValue("UsePassword", UsePasswordCheckBox.Checked, "Kiosk", "BelvoDex")
            ' The password is written even when password use is off, so it is still there if the
            ' option is turned on later.
            Tools.SetRegistryValue("Password", PasswordTextBox.Text, "Kiosk", "BelvoDex")
            Tools.SetRegistryValue("CloseAutomatic", CloseAutomaticCheckBox.Checked, "Kiosk", "BelvoDex")
            ' The picker's time is paired with today's date. A time of 21:30 is stored as today's
            ' date in yyyy-MM-dd form, followed by "21:30".
            Tools.SetRegistryValue("CloseTime", String.Format("{0:yyyy-MM-dd} {1:HH:mm}", Date.Today, CloseTimeDateTimePicker.Value), "Kiosk", "BelvoDex")
            ' Comparing with the stored value means UseGiftcard is raised only on a real change.
            ' With nothing stored yet, the default False makes turning the option on count as a
            ' change.
            If UseGiftcardCheckBox.Checked <> CBool(Tools.GetRegistryValue("UseGiftcard", False, "Kiosk", "BelvoDex")) Then
                Tools.SetRegistryValue("UseGiftcard", UseGiftcardCheckBox.Checked, "Kiosk", "BelvoDex")
                RaiseEvent UseGiftcard(UseGiftcardCheckBox.Checked)
            End If
        Catch ex As Exception
            ' An error here is only reported. The close goes ahead, so any writes after the
            ' failing one are lost.
            ErrorHandler(ex, "KioskSettingsDialog.Save")
        End Try
    End Sub

End Class
