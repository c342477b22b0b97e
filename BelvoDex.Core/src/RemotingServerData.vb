''' <summary>
''' Shared state that RemotingServerMethods exposes read-only to remote callers.
''' </summary>
Public MustInherit Class RemotingServerData

    Public Shared Property Status As String
    Public Shared Property StartTime As DateTime
    Public Shared Property IsProcessing As String

End Class
