''' <summary>
''' Tells the user that the licence is closed (CheckLicense shows it for a LicenseClosedException).
''' </summary>
Public Class ClosedLicenseDialog

End Class
