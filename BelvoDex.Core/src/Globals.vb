''' <summary>
''' Writes debug messages according to log settings read through Tools.GetRegistryValue. A Type of 0
''' turns logging off. A Destination of 1 appends a line to a per-day file in the configured folder,
''' which defaults to the application folder; the line is the time, a tab, then the message. Every
''' other case, including a missing folder, goes to the event log. Any exception is swallowed, so
''' callers never see a logging failure.
''' </summary>
Public Class Globals

    Public Shared RegistryKeyName As String = "HKEY_CURRENT_USER\Software\BelvoDex"

    Public Shared Sub DebugLogg(message As String)
        Try
            If Tools.GetRegistryValue("Type", 0, "Log", "BelvoDex") = 0 Then
                Exit Sub
            End If
            If Tools.GetRegistryValue("Destination", 0, "Log", "BelvoDex") = 1 Then
                Dim fileName As String
                Dim logPath As String
                logPath = Tools.GetRegistryValue("Path", My.Application.Info.DirectoryPath.ToString, "Log", "BelvoDex")
                If System.IO.Directory.Exists(logPath) Then
                    fileName = logPath & String.Format("\BelvoDex Debug {0:yyyy-MM-dd}.log", Now())
                    My.Computer.FileSystem.WriteAllText(fileName, String.Format("{1:HH:mm:ss}{2}{3}{0}", vbCrLf, Date.Now, vbTab, message), True)
                Else
                    Tools.WriteEventLog(message, EventLogEntryType.Information, 0, 0, "Kassa Debug")
                End If
            Else
                Tools.WriteEventLog(message, EventLogEntryType.Information, 0, 0, "Kassa Debug")
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
