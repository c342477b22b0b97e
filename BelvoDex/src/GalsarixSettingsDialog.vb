Imports BelvoDex.Core

''' <summary>
''' The Galsarix account's settings (HKCU\Software\BelvoDex\Integration\Galsarix): user name, password and the
''' sandbox service. OK saves them, and the next request signs in with them.
''' </summary>
Public Class GalsarixSettingsDialog
    Inherits Form

    ''' <summary>
    ''' Each control is placed at fixed pixel coordinates in the 335 x 140 client area, and the
    ''' labels added in New sit 3 pixels lower at Left 12.
    ''' </summary>
    Friend ReadOnly UsernameTextBox As New TextBox With {.Left = 120, .Top = 12, .Width = 200}
    Friend ReadOnly PasswordTextBox As New TextBox With {.Left = 120, .Top = 40, .Width = 200, .UseSystemPasswordChar = True}
    Friend ReadOnly SandboxCheckBox As New CheckBox With {.Left = 120, .Top = 68, .Width = 200, .Text = "Testmiljön (sandbox)"}

    Public Sub New()
        Text = "Inställningar för Galsarix"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(335, 140)
        ' Both buttons carry a DialogResult, so clicking one sets the form's DialogResult and
        ' closes it; FormClosing reads that value to decide whether to save.
        Dim ok As New Button With {.Text = "OK", .Left = 160, .Top = 100, .DialogResult = DialogResult.OK}
        Dim cancel As New Button With {.Text = "Avbryt", .Left = 245, .Top = 100, .DialogResult = DialogResult.Cancel}
        Controls.AddRange({New Label With {.Text = "Användarnamn:", .Left = 12, .Top = 15, .Width = 105}, UsernameTextBox,
                           New Label With {.Text = "Lösenord:", .Left = 12, .Top = 43, .Width = 105}, PasswordTextBox, SandboxCheckBox, ok, cancel})
        ' Enter acts as OK and Esc as Avbryt, so they take the same save or discard path as the
        ' buttons.
        AcceptButton = ok
        CancelButton = cancel
        ' Each field starts from the stored value, or from an empty name and password and sandbox
        ' off when nothing is stored yet.
        UsernameTextBox.Text = CStr(Tools.GetRegistryValue("Username", "", "Integration\Galsarix", "BelvoDex"))
        PasswordTextBox.Text = CStr(Tools.GetRegistryValue("Password", "", "Integration\Galsarix", "BelvoDex"))
        SandboxCheckBox.Checked = CBool(Tools.GetRegistryValue("Sandbox", False, "Integration\Galsarix", "BelvoDex"))
    End Sub

    ''' <summary>
    ''' Any result but OK, such as closing with the X or Esc, writes nothing.
    ''' </summary>
    Private Sub GalsarixSettingsDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK Then Return
        ' Only the user name is trimmed; the password is stored exactly as typed, spaces included.
        Tools.SetRegistryValue("Username", UsernameTextBox.Text.Trim, "Integration\Galsarix", "BelvoDex")
        Tools.SetRegistryValue("Password", PasswordTextBox.Text, "Integration\Galsarix", "BelvoDex")
        Tools.SetRegistryValue("Sandbox", SandboxCheckBox.Checked, "Integration\Galsarix", "BelvoDex")
        ' The token of the account before is not used for this one.
        Tools.SetRegistryValue("Expires", Date.Now.AddDays(-1).ToString, "Integration\Galsarix", "BelvoDex")
    End Sub

End Class
