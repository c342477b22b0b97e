Imports BelvoDex.Core

''' <summary>
''' Activates the licence on this computer: the licence server is sent the licence code and the
''' customer's details and answers with the licence, which is stored in the registry. OK only when the
''' server gave a licence; a refusal or an unreachable server leaves the dialog open with the reason.
''' </summary>
Public Class ActivationGuideDialog

    Private Sub ActivateButton_Click(sender As Object, e As EventArgs) Handles ActivateButton.Click
        If CodeTextBox.Text.Trim.Length = 0 OrElse EmailTextBox.Text.Trim.Length = 0 Then
            StatusLabel.Text = "Ange licenskod och e-postadress."
            Exit Sub
        End If
        Try
            Cursor = Cursors.WaitCursor
            StatusLabel.Text = ""
            Dim backOffice As New wsBackOffice.Service2011 With {.Timeout = 30 * 1000}
            Dim licenseByte As Byte() = backOffice.ActivateLicense(Globals.WebServiceAuthGuid, CodeTextBox.Text.Trim, NameTextBox.Text.Trim, PhoneTextBox.Text.Trim,
                                                                   CityTextBox.Text.Trim, ContactMeCheckBox.Checked, EmailTextBox.Text.Trim, Environment.UserName,
                                                                   Environment.MachineName, Date.Today, 0, My.Application.Info.Version.Major, Environment.OSVersion.VersionString)
            If licenseByte Is Nothing OrElse licenseByte.Length = 0 Then
                StatusLabel.Text = "Licensen kunde inte aktiveras."
                Exit Sub
            End If
            License.SaveLicenseKeyAndByteToRegistry(licenseByte)
            Tools.SetRegistryValue("Email", EmailTextBox.Text.Trim, "License", "BelvoDex")
            DialogResult = DialogResult.OK
        Catch ex As Exception
            StatusLabel.Text = "Licensen kunde inte aktiveras: " & ex.Message
            Globals.DebugLogg("ActivateLicense: " & ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
