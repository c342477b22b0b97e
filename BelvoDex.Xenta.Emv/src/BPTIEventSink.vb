''' <summary>
''' Receives the terminal's calls through the COM connection point that Client advises it on, and
''' passes each on as an event that Client handles.
''' </summary>
Public Class BPTIEventSink
    Implements BPTI.ICoBpTiX2Events

    ''' <summary>
    ''' Each event keeps the parameter list of the interface method that raises it, so arguments
    ''' pass through in the same order and the ByRef strings stay ByRef.
    ''' </summary>
    Public Event txnResultEvent(ByVal txnType As Integer, ByVal resultCode As Integer, ByRef text As String, ByRef clearingCompany As String)
    Public Event cardDataEvent(ByRef text As String, ByRef cardNo As String, ByRef expDate As String, ByRef track2 As String)
    Public Event exceptionEvent(ByRef text As String, ByVal code As Integer)
    Public Event infoEvent(ByRef text As String)
    Public Event lppCmdFailedEvent(ByVal cmd As Integer, ByVal code As Integer, ByRef text As String)
    Public Event referralEvent(ByRef text As String)
    Public Event resultDataEvent(ByVal resultType As Integer, ByVal item As Integer, ByRef description As String, ByRef value As String)
    Public Event statusChangeEvent(ByVal newStatus As Integer)
    Public Event terminalDspEvent(ByRef row1 As String, ByRef row2 As String, ByRef row3 As String, ByRef row4 As String)

    ''' <summary>
    ''' Private, so these handlers run only through the interface. RaiseEvent passes the same
    ''' variables, so a handler that assigns to a ByRef string changes this method's argument too.
    ''' With no handler attached the call does nothing.
    ''' </summary>
    Private Sub OnTxnResult(ByVal txnType As Integer, ByVal resultCode As Integer, ByRef text As String, ByRef clearingCompany As String) Implements BPTI.ICoBpTiX2Events.txnResultEvent
        RaiseEvent txnResultEvent(txnType, resultCode, text, clearingCompany)
    End Sub

    ''' <summary>
    ''' cardNo, expDate and track2 pass through here unmasked; Client masks the card number and
    ''' track2 only in its own log line.
    ''' </summary>
    Private Sub OnCardData(ByRef text As String, ByRef cardNo As String, ByRef expDate As String, ByRef track2 As String) Implements BPTI.ICoBpTiX2Events.cardDataEvent
        RaiseEvent cardDataEvent(text, cardNo, expDate, track2)
    End Sub

    Private Sub OnException(ByRef text As String, ByVal code As Integer) Implements BPTI.ICoBpTiX2Events.exceptionEvent
        RaiseEvent exceptionEvent(text, code)
    End Sub

    Private Sub OnInfo(ByRef text As String) Implements BPTI.ICoBpTiX2Events.infoEvent
        RaiseEvent infoEvent(text)
    End Sub

    Private Sub OnLppCmdFailed(ByVal cmd As Integer, ByVal code As Integer, ByRef text As String) Implements BPTI.ICoBpTiX2Events.lppCmdFailedEvent
        RaiseEvent lppCmdFailedEvent(cmd, code, text)
    End Sub

    Private Sub OnReferral(ByRef text As String) Implements BPTI.ICoBpTiX2Events.referralEvent
        RaiseEvent referralEvent(text)
    End Sub

    ''' <summary>
    ''' Receipt, batch and report rows all arrive here one item at a time; Client tells them apart
    ''' by resultType and item.
    ''' </summary>
    Private Sub OnResultData(ByVal resultType As Integer, ByVal item As Integer, ByRef description As String, ByRef value As String) Implements BPTI.ICoBpTiX2Events.resultDataEvent
        RaiseEvent resultDataEvent(resultType, item, description, value)
    End Sub

    ''' <summary>
    ''' newStatus stays a raw Integer here; Client casts it to its StatusValues enum when it handles
    ''' the event.
    ''' </summary>
    Private Sub OnStatusChange(ByVal newStatus As Integer) Implements BPTI.ICoBpTiX2Events.statusChangeEvent
        RaiseEvent statusChangeEvent(newStatus)
    End Sub

    Private Sub OnTerminalDsp(ByRef row1 As String, ByRef row2 As String, ByRef row3 As String, ByRef row4 As String) Implements BPTI.ICoBpTiX2Events.terminalDspEvent
        RaiseEvent terminalDspEvent(row1, row2, row3, row4)
    End Sub

End Class
