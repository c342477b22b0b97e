Imports BelvoDex.Core

''' <summary>
''' Asks for the kiosk's password (Kiosk\Password, set in the kiosk settings) before the kiosk is
''' left. OK closes the dialog only when the password typed matches.
''' </summary>
Public Class KioskPasswordDialog

    Private Sub KioskPasswordDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        PasswordTextBox.Focus()
    End Sub

    Private Sub KioskPasswordDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK Then Return
        If PasswordTextBox.Text <> CStr(Tools.GetRegistryValue("Password", "", "Kiosk", "BelvoDex")) Then
            MsgBox("Fel lösenord!", MsgBoxStyle.Exclamation, Text)
            PasswordTextBox.SelectAll()
            PasswordTextBox.Focus()
            e.Cancel = True
        End If
    End Sub

End Class
