' Stands in for BelvoDex.CashGuard.CashGuardIntegration, the integration library of the CashGuard cash-handling
' device (a device's API, not to be had here). The device is reached over the port that InitCG names
' ("Type:RS232;Name:<port>": a COM port, or on Unix a device path such as one end of a socat pseudo-terminal pair).
' The device side writes one line per event: "INSERT <hundredths>" when a note or coins go in,
' "LEVEL <type> <denomination> <count>" for a level warning; this class writes "PAYOUT <hundredths>" for every
' amount it pays back. Amounts are in hundredths; every call answers status 0 when done, or a nonzero status and
' a message.
Imports System.IO.Ports

Public Class CashGuardIntegration
    Implements IDisposable

    Public Delegate Sub CgIntegrationStatusCallDelegate(amount As Integer, status As Short, mode As Short)
    Public Delegate Sub CgIntegrationErrorCallDelegate(errorCode As Integer, errorText As String, extInfo As String)
    Public Delegate Sub CgIntegrationLevelWarningCallDelegate(warningType As Short, denomination As Integer, numberOf As Short, typeString As String, denominationString As String, warningMessage As String, extInfo As String)
    Public Delegate Sub CgIntegrationCashSessionCallDelegate(infoType As Short, amount As Integer, extInfo As String)

    Public Const StatusNotConnected As Short = 1
    Public Const StatusNotLoggedIn As Short = 2
    Public Const StatusTooLowAmount As Short = 3
    Public Const StatusPortError As Short = 4

    Private _statusCall As CgIntegrationStatusCallDelegate
    Private _errorCall As CgIntegrationErrorCallDelegate
    Private _warningCall As CgIntegrationLevelWarningCallDelegate
    Private _sessionCall As CgIntegrationCashSessionCallDelegate
    Private _link As IO.Stream
    Private _writer As IO.StreamWriter
    Private _reader As Threading.Thread
    Private _loggedIn As Boolean
    Private _payIn As Boolean
    Private _verbose As Boolean
    Private ReadOnly _gate As New Object
    Private _inserted As Integer
    Private _lastInsert As Integer

    ''' <summary>What is inserted and not yet kept or paid back, in hundredths.</summary>
    Public ReadOnly Property InsertedAmount As Integer
        Get
            SyncLock _gate
                Return _inserted
            End SyncLock
        End Get
    End Property

    ''' <summary>All amounts paid back, in hundredths, in the order paid.</summary>
    Public ReadOnly Property PaidOut As New List(Of Integer)

    Public Sub SetVerboseLogging(verbose As Boolean)
        _verbose = verbose
    End Sub

    Public Sub StopLogging()
        _verbose = False
    End Sub

    Public Sub RegisterEventListenersCG(statusCall As CgIntegrationStatusCallDelegate, errorCall As CgIntegrationErrorCallDelegate, levelWarningCall As CgIntegrationLevelWarningCallDelegate, cashSessionCall As CgIntegrationCashSessionCallDelegate, ByRef status As Short, ByRef message As String)
        _statusCall = statusCall
        _errorCall = errorCall
        _warningCall = levelWarningCall
        _sessionCall = cashSessionCall
        Ok(status, message)
    End Sub

    ''' <summary>Opens the line to the device; connection is "Type:RS232;Name:COM1".</summary>
    Public Sub InitCG(connection As String, settings As String, ByRef status As Short, ByRef message As String)
        Dim name As String = ""
        For Each part As String In connection.Split(";"c)
            Dim kv As String() = part.Split(New Char() {":"c}, 2)
            If kv.Length = 2 AndAlso kv(0).Trim.ToLower = "name" Then name = kv(1).Trim
        Next
        Try
            _link = OpenLink(name)
            _writer = New IO.StreamWriter(_link) With {.AutoFlush = True, .NewLine = vbLf}
            _reader = New Threading.Thread(AddressOf ReadDevice) With {.IsBackground = True, .Name = "CashGuard device"}
            _reader.Start(_link)
            Ok(status, message)
        Catch ex As Exception
            _link = Nothing
            Fail(StatusPortError, "Kan inte öppna " & name & ": " & ex.Message, status, message)
        End Try
    End Sub

    ' A device path is opened as a plain stream: Mono's SerialPort cannot open a pseudo-terminal.
    Private Shared Function OpenLink(name As String) As IO.Stream
        If name.StartsWith("/") Then Return New IO.FileStream(name, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite, 1)
        Dim port As New SerialPort(name, 9600, Parity.None, 8, StopBits.One)
        port.Open()
        Return port.BaseStream
    End Function

    Public Sub LoginCG(user As String, password As String, ByRef status As Short, ByRef message As String)
        If _link Is Nothing Then Fail(StatusNotConnected, "Inte ansluten", status, message) : Return
        _loggedIn = True
        _payIn = True
        Ok(status, message)
    End Sub

    Public Sub LogoutCG(ByRef status As Short, ByRef message As String)
        _loggedIn = False
        _payIn = False
        Ok(status, message)
    End Sub

    Public Sub ExitCG(ByRef status As Short, ByRef message As String)
        Dispose()
        Ok(status, message)
    End Sub

    Public Sub EnablePayinCG(ByRef status As Short, ByRef message As String)
        If Not Ready(status, message) Then Return
        _payIn = True
        Ok(status, message)
    End Sub

    Public Sub DisablePayinCG(ByRef status As Short, ByRef message As String)
        If Not Ready(status, message) Then Return
        _payIn = False
        Ok(status, message)
    End Sub

    ''' <summary>Gives money back to the customer: 1 all that is inserted, 0 the last note or coins inserted.</summary>
    Public Sub RegretCG(mode As Integer, ByRef status As Short, ByRef message As String)
        If Not Ready(status, message) Then Return
        Dim amount As Integer
        SyncLock _gate
            amount = If(mode = 0, Math.Min(_lastInsert, _inserted), _inserted)
            _inserted -= amount
            _lastInsert = 0
        End SyncLock
        PayOut(amount)
        RaiseStatus()
        Ok(status, message)
    End Sub

    ''' <summary>Changes what is inserted into smaller money: all of it is paid back.</summary>
    Public Sub ChangeCG(ByRef status As Short, ByRef message As String)
        RegretCG(1, status, message)
    End Sub

    ''' <summary>Ends a sale: keeps amount (hundredths) of what is inserted and pays back the rest.</summary>
    Public Sub AmountDueCG(amount As Integer, transactionId As String, ByRef restAmount As Decimal, ByRef status As Short, ByRef message As String)
        If Not Ready(status, message) Then Return
        Dim back As Integer
        SyncLock _gate
            If amount > _inserted Then
                restAmount = amount - _inserted
                Fail(StatusTooLowAmount, String.Format("För lågt belopp insatt ({0} av {1})", _inserted, amount), status, message)
                Return
            End If
            back = _inserted - amount
            _inserted = 0
            _lastInsert = 0
        End SyncLock
        PayOut(back)
        restAmount = 0
        If _sessionCall IsNot Nothing Then _sessionCall(1, amount, transactionId)
        RaiseStatus()
        Ok(status, message)
    End Sub

    ''' <summary>Cancels the open transaction: what is inserted goes back to the customer.</summary>
    Public Sub ResetCG(ByRef status As Short, ByRef message As String)
        RegretCG(1, status, message)
    End Sub

    ''' <summary>Money put into the device, in hundredths (what the device reports when a note or coins go in).</summary>
    Public Sub Insert(amount As Integer)
        If Not _payIn Then
            ' The device does not take money while pay-in is disabled: it goes straight back.
            PayOut(amount)
            Return
        End If
        SyncLock _gate
            _inserted += amount
            _lastInsert = amount
        End SyncLock
        RaiseStatus()
    End Sub

    Private Sub ReadDevice(state As Object)
        Dim link As IO.Stream = CType(state, IO.Stream)
        Dim lines As New IO.StreamReader(link, Text.Encoding.ASCII)
        While link Is _link
            Try
                Dim line As String = lines.ReadLine()
                If line Is Nothing Then Exit While
                Dim fields As String() = line.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If fields.Length = 0 Then Continue While
                Select Case fields(0).ToUpperInvariant
                    Case "INSERT"
                        Insert(CInt(fields(1)))
                    Case "LEVEL"
                        Dim denomination As Integer = CInt(fields(2))
                        If _warningCall IsNot Nothing Then _warningCall(CShort(fields(1)), denomination, CShort(fields(3)), "", (denomination / 100).ToString, "Nivåvarning", "")
                End Select
            Catch ex As Exception
                If link IsNot _link Then Exit While
                If _errorCall IsNot Nothing Then _errorCall(StatusPortError, ex.Message, "")
            End Try
        End While
    End Sub

    Private Sub PayOut(amount As Integer)
        If amount = 0 Then Return
        SyncLock PaidOut
            PaidOut.Add(amount)
        End SyncLock
        Try
            Dim writer As IO.StreamWriter = _writer
            If writer IsNot Nothing Then writer.WriteLine("PAYOUT " & amount)
        Catch ex As Exception
            If _errorCall IsNot Nothing Then _errorCall(StatusPortError, ex.Message, "")
        End Try
    End Sub

    Private Sub RaiseStatus()
        If _statusCall IsNot Nothing Then _statusCall(InsertedAmount, 0, CShort(If(_payIn, 1, 0)))
    End Sub

    Private Function Ready(ByRef status As Short, ByRef message As String) As Boolean
        If _link Is Nothing Then Fail(StatusNotConnected, "Inte ansluten", status, message) : Return False
        If Not _loggedIn Then Fail(StatusNotLoggedIn, "Inte inloggad", status, message) : Return False
        Return True
    End Function

    Private Sub Ok(ByRef status As Short, ByRef message As String)
        status = 0
        message = ""
    End Sub

    Private Sub Fail(code As Short, text As String, ByRef status As Short, ByRef message As String)
        status = code
        message = text
        If _verbose Then Console.WriteLine("CashGuard: " & text)
        If _errorCall IsNot Nothing Then _errorCall(code, text, "")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _link IsNot Nothing Then
            Dim link As IO.Stream = _link
            _link = Nothing
            _writer = Nothing
            Try
                link.Close()
            Catch
            End Try
        End If
        _loggedIn = False
    End Sub

End Class
