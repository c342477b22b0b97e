' Stands in for the systemhelper library's OSVersionInfo (outside code, not to be had here): the till
' reads the operating system's version text from it for its client report (MainForm.ClientUpdates.vb).
Public Class OSVersionInfo

    Public Shared ReadOnly Property VersionString As String
        Get
            Return Environment.OSVersion.VersionString
        End Get
    End Property

End Class
