Imports System.Management

Public Class MacAdress
    ''' <summary>
    ''' Gets the application data path followed by the MAC address of the previous adapter, if still present, or of the first IP-enabled adapter.
    ''' </summary>
    ''' <param name="PreviousAddress">The MAC address found before, if any</param>
    ''' <returns>Application data path with the MAC address appended</returns>
    ''' <exception cref="Exception"></exception>
    Public Function GetMacAddress(Optional PreviousAddress As String = "") As String
        Dim Result As String
        Try

            ' Result always starts with the application data path. If no adapter matches, only
            ' that path is returned.
            Result = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\"

            Using objMC As New ManagementClass("Win32_NetworkAdapterConfiguration")
            Using objMOC As ManagementObjectCollection = objMC.GetInstances
            Dim strAdd$ = Nothing
            Dim objMO As ManagementObject
            For Each objMO In objMOC
                Using objMO
                ' Adapters are checked in order. The first IP-enabled adapter is remembered,
                ' but a later adapter that matches PreviousAddress still wins over it.
                If PreviousAddress.Length > 0 And objMO.Item("MacAddress") = PreviousAddress Then
                    strAdd = objMO.Item("MacAddress").ToString
                    Exit For
                End If
                If objMO.Item("IPEnabled") = True And strAdd Is Nothing Then
                    strAdd = objMO.Item("MacAddress").ToString
                    If PreviousAddress.Length = 0 Then Exit For
                End If
                End Using
            Next
            Result &= strAdd
            End Using
            End Using
            Return Result
        Catch ex As Exception
            ' Any WMI failure reaches callers wrapped in this exception.
            Throw New Exception("Can´t return MAC address", ex)
        End Try
    End Function

End Class
