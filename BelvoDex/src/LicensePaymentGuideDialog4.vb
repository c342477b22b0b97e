Imports BelvoDex.Core

''' <summary>
''' Asks the licence server to extend the licence a year from its end date; the server answers with
''' the extended licence, which is stored. OK only when the server gave one.
''' </summary>
Public Class LicensePaymentGuideDialog4

    Private Sub ExtendButton_Click(sender As Object, e As EventArgs) Handles ExtendButton.Click
        Try
            Cursor = Cursors.WaitCursor
            StatusLabel.Text = ""
            Dim backOffice As New wsBackOffice.Service2011 With {.Timeout = 30 * 1000}
            Dim licenseByte As Byte() = backOffice.ExtendLicense(Globals.WebServiceAuthGuid, Globals.LicenseInfo.LicenseKey, Globals.LicenseInfo.EndDate.AddYears(1))
            If licenseByte Is Nothing OrElse licenseByte.Length = 0 Then
                StatusLabel.Text = "Licensen kunde inte förlängas."
                Exit Sub
            End If
            License.SaveLicenseKeyAndByteToRegistry(licenseByte)
            DialogResult = DialogResult.OK
        Catch ex As Exception
            StatusLabel.Text = "Licensen kunde inte förlängas: " & ex.Message
            Globals.DebugLogg("ExtendLicense: " & ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
