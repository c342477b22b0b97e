' The till calls these Core.Tools helpers as members of the BelvoDex.Core namespace (GetRegistryValue
' unqualified under Imports BelvoDex.Core, and Core.GetRegistryValue): this module puts them there,
' while ErrorHandler stays the till's own (Globals).
Namespace Core

    Public Module CoreTools

        Public Function GetRegistryValue(ByVal valueName As String, Optional ByVal defaultValue As Object = Nothing, Optional ByVal subKeyName As String = "", Optional ByVal softwareRoot As String = "BelvoDex") As Object
            Return Tools.GetRegistryValue(valueName, defaultValue, subKeyName, softwareRoot)
        End Function

        Public Function SetRegistryValue(ByVal valueName As String, ByVal objectValue As Object, Optional ByVal subKeyName As String = "", Optional ByVal softwareRoot As String = "BelvoDex") As Boolean
            Return Tools.SetRegistryValue(valueName, objectValue, subKeyName, softwareRoot)
        End Function

        Public Sub WriteConsole(Optional message As String = "")
            Tools.WriteConsole(message)
        End Sub

        Public Sub WriteEventLog(ByVal message As String, Optional ByVal entryType As EventLogEntryType = EventLogEntryType.Information, Optional ByVal eventID As Integer = 0, Optional ByVal category As Short = 0, Optional ByVal applicationName As String = "Kassa")
            Tools.WriteEventLog(message, entryType, eventID, category, applicationName)
        End Sub

    End Module

End Namespace
