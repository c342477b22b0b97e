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

            Dim objMC As New ManagementClass("Win32_NetworkAdapterConfiguration")
            Dim objMOC As ManagementObjectCollection = objMC.GetInstances
            Dim strAdd$ = ""
            Dim objMO As ManagementObject
            For Each objMO In objMOC
                ' Adapters are checked in order, and either test ends the loop. An earlier
                ' IP-enabled adapter therefore wins over a later adapter that matches
                ' PreviousAddress.
                If PreviousAddress.Length > 0 And objMO.Item("MacAddress") = PreviousAddress Then
                    Result &= objMO.Item("MacAddress").ToString
                    Exit For
                End If
                If objMO.Item("IPEnabled") = True Then
                    Result &= objMO.Item("MacAddress").ToString
                    Exit For
                End If
            Next
            Return Result
        Catch ex As Exception
            ' Any WMI failure reaches callers wrapped in this exception.
            Throw New Exception("Can´t return MAC address", ex)
        End Try
    End Function

End Class
