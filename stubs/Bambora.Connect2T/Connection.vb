' Stands in for Bambora.Connect2T's Connection, the POS's link to a Bambora card terminal on a COM port
' or at an IP address and port. The terminal is a device, not to be had here: the link layer hands each
' request to Terminal, which plays the device, and passes its answers to the POS's handlers on the link's
' own thread. The link layer's two threads are the private fields LinkLayerState and LogHandler.
Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net
Imports System.Threading

''' <summary>
''' SendRequest queues requests, and the LinkLayerState thread handles them one at a time, so
''' Terminal's answers reach the POS handlers through Deliver and Failed on that thread. Log lines
''' go through a second queue to the LogHandler thread. Dispose completes both queues, after which
''' SendRequest reports an error instead of queuing.
''' </summary>
Public MustInherit Class LinkLayer
    Implements IDisposable

    Private LinkLayerState As Thread
    Private LogHandler As Thread
    Private ReadOnly myRequests As New BlockingCollection(Of Transaction)
    Private ReadOnly myLogLines As New BlockingCollection(Of String)

    Public Property LogMode As Integer = 0
    Public Property LogPath As String = ""
    Public Property LogPrefix As String = ""

    Protected Sub StartLink()
        LinkLayerState = New Thread(AddressOf RunLink) With {.IsBackground = True, .Name = "LinkLayerState"}
        LogHandler = New Thread(AddressOf RunLog) With {.IsBackground = True, .Name = "LogHandler"}
        LinkLayerState.Start()
        LogHandler.Start()
    End Sub

    Protected Function Closed() As Boolean
        Return myRequests.IsAddingCompleted
    End Function

    Protected Sub Enqueue(request As Transaction)
        myRequests.Add(request)
        Log("POS -> terminal: " & request.GetType().Name)
    End Sub

    ''' <summary>The next request within the time given, or Nothing.</summary>
    Friend Function NextRequest(timeoutMs As Integer) As Transaction
        Dim request As Transaction = Nothing
        If myRequests.TryTake(request, timeoutMs) Then Return request
        Return Nothing
    End Function

    Private Sub RunLink()
        Try
            For Each request As Transaction In myRequests.GetConsumingEnumerable()
                Handle(request)
            Next
        Catch ex As ThreadAbortException
        End Try
    End Sub

    Protected MustOverride Sub Handle(request As Transaction)

    Protected Sub Log(text As String)
        If LogMode > 0 AndAlso Not myLogLines.IsAddingCompleted Then myLogLines.Add(Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " " & text)
    End Sub

    Private Sub RunLog()
        Try
            For Each line As String In myLogLines.GetConsumingEnumerable()
                Try
                    If String.IsNullOrEmpty(LogPath) Then Continue For
                    Directory.CreateDirectory(LogPath)
                    File.AppendAllText(Path.Combine(LogPath, String.Format("{0}Connect2T {1:yyyy-MM-dd}.log", LogPrefix, Date.Now)), line & Environment.NewLine)
                Catch ex As IOException
                Catch ex As UnauthorizedAccessException
                End Try
            Next
        Catch ex As ThreadAbortException
        End Try
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        myRequests.CompleteAdding()
        myLogLines.CompleteAdding()
    End Sub

End Class

Public Class Connection
    Inherits LinkLayer

    Private ReadOnly myResponseHandler As EventHandler(Of MessageReceivedArgs)
    Private ReadOnly myErrorHandler As EventHandler(Of MessageReceivedArgs)
    Private ReadOnly myNetworkHandler As EventHandler(Of MessageReceivedArgs)
    Private ReadOnly myTerminal As Terminal

    ''' <summary>
    ''' baudRate is accepted but ignored here. Only the port number is used, to name the simulated
    ''' terminal.
    ''' </summary>
    Public Sub New(comPort As Integer, baudRate As Integer,
                   responseHandler As EventHandler(Of MessageReceivedArgs),
                   errorHandler As EventHandler(Of MessageReceivedArgs),
                   networkHandler As EventHandler(Of MessageReceivedArgs))
        If comPort <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(comPort), "No such port COM" & comPort)
        myResponseHandler = responseHandler
        myErrorHandler = errorHandler
        myNetworkHandler = networkHandler
        myTerminal = Terminal.At("COM" & comPort)
        StartLink()
    End Sub

    Public Sub New(ipAddress As String, portNumber As Integer,
                   responseHandler As EventHandler(Of MessageReceivedArgs),
                   errorHandler As EventHandler(Of MessageReceivedArgs),
                   networkHandler As EventHandler(Of MessageReceivedArgs))
        Dim address As System.Net.IPAddress = Nothing
        If Not System.Net.IPAddress.TryParse(ipAddress, address) OrElse portNumber <= 0 OrElse portNumber > 65535 Then
            Throw New ArgumentException(String.Format("No terminal at {0}:{1}", ipAddress, portNumber))
        End If
        myResponseHandler = responseHandler
        myErrorHandler = errorHandler
        myNetworkHandler = networkHandler
        myTerminal = Terminal.At(address.ToString() & ":" & portNumber)
        StartLink()
    End Sub

    Public Sub SendRequest(request As Transaction)
        If Closed() Then
            myErrorHandler(Me, New MessageReceivedArgs(Nothing, "The link to the terminal is closed."))
            Return
        End If
        Enqueue(request)
    End Sub

    Protected Overrides Sub Handle(request As Transaction)
        myTerminal.Answer(request, Me)
    End Sub

    Friend Sub Deliver(response As Response)
        Log("terminal -> POS: " & response.GetMessageType)
        myResponseHandler(Me, New MessageReceivedArgs(response, response.GetMessageType))
    End Sub

    Friend Sub Failed(info As String)
        Log("error: " & info)
        myErrorHandler(Me, New MessageReceivedArgs(Nothing, info))
    End Sub

End Class
