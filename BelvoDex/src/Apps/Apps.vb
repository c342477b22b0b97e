Namespace Apps

    ''' <summary>
    ''' The app store's view of the licence: MainForm.SetAppStore hands it the licence each time the licence
    ''' is read, and the app store shows the apps of LicenseInfo.
    ''' </summary>
    Public Class Apps

        Public Shared Property LicenseInfo As Core.License.LicenseInfo

    End Class

End Namespace
