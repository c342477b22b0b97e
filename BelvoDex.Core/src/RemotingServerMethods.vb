''' <summary>
''' Read-only properties that hand remote callers the shared RemotingServerData values instead of
''' anything held per instance, while NotifyServer raises the Notify event with the caller's message
''' for attached handlers.
''' </summary>
Public Class RemotingServerMethods
    Inherits MarshalByRefObject

    Public Event Notify(ByVal message As String)

    Public ReadOnly Property Status As String
        Get
            Return RemotingServerData.Status
        End Get
    End Property

    Public ReadOnly Property StartTime As Date
        Get
            Return RemotingServerData.StartTime
        End Get
    End Property

    Public ReadOnly Property IsProcessing As String
        Get
            Return RemotingServerData.IsProcessing
        End Get
    End Property

    Public Sub NotifyServer(message As String)
        RaiseEvent Notify(message)
    End Sub

End Class
