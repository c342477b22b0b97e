''' <summary>
''' Debug logging settings that start switched off, with an empty path and output aimed at the event
''' log.
''' </summary>
Public Class DebugLog

    Public Enum Destinations
        EventLog
        Textfile
    End Enum
    Public Property Active As Boolean = False
    Public Property Path As String = ""
    Public Property Destination As Destinations = Destinations.EventLog

End Class
