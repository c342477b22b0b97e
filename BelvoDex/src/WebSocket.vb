Imports WebSocketSharp
Imports WebSocketSharp.Server

''' <summary>
''' The till's WebSocket server on 127.0.0.1:port (path "/"), through the websocket-sharp package: the kiosk
''' program on the same machine connects to it, its messages come out as MessageReceived, and SendMessage sends
''' a text to every connected client.
''' </summary>
Public Class WebSocket
    Implements IDisposable

    Public Event MessageReceived(message As String)

    Private ReadOnly myServer As WebSocketServer

    Public Sub New(port As Integer)
        myServer = New WebSocketServer(System.Net.IPAddress.Loopback, port)
        myServer.AddWebSocketService(Of Listener)("/", Function() New Listener(Me))
        myServer.Start()
    End Sub

    Public Sub SendMessage(message As String)
        myServer.WebSocketServices("/").Sessions.Broadcast(message)
    End Sub

    Private Sub OnMessage(message As String)
        RaiseEvent MessageReceived(message)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If myServer.IsListening Then myServer.Stop()
    End Sub

    ''' <summary>One client's connection; hands its text messages to the server object.</summary>
    Private Class Listener
        Inherits WebSocketBehavior

        Private ReadOnly myOwner As WebSocket

        Public Sub New(owner As WebSocket)
            myOwner = owner
        End Sub

        Protected Overrides Sub OnMessage(e As MessageEventArgs)
            If e.IsText Then myOwner.OnMessage(e.Data)
        End Sub
    End Class

End Class
