Imports System.IO.Ports
Imports System.Net
Imports System.Text

Namespace Pos

    ''' <summary>
    ''' The till's driver for a CleanCash control unit, on a serial port ("COM1") or through its server ("http://host:port").
    ''' Each request is one line of fields joined by "#", the command first; the unit answers one line, "ACK" and its
    ''' fields or "NAK" and an error number. Over serial the lines end with CR LF; the server takes the line as the body
    ''' of a POST and answers it in the response body.
    ''' Commands: IQ (unit ID and type), RP org#pos (register the POS), ST (status: 0 ok, 1 warning, 2 error),
    ''' SR cashier (start a receipt), RE date#number#type#total#negative#vat1#vat2#vat3#vat4 (answers the control code).
    ''' </summary>
    Public Class CleanCash

        ''' <summary>OK and Success are one value: the connection test reads OK, the receipt path Success.</summary>
        Public Enum CommunicationResult
            ''' <summary>
            ''' Send returns UnitRefused in two cases: when the unit answers NAK, and when a field
            ''' is rejected before anything is sent. LastExtendedErrror tells the two apart; the
            ''' second case sets it to InvalidField.
            ''' </summary>
            Success = 0
            OK = 0
            InvalidPort = 1
            NoConnection = 2
            Timeout = 3
            InvalidResponse = 4
            UnitRefused = 5
            StatusWarrning = 6
            StatusError = 7
            ''' <summary>
            ''' Only Send's serial path returns this, when no port is open, as before OpenConnection
            ''' or after CloseConnection; the server path has no such check.
            ''' </summary>
            NotOpen = 8
        End Enum

        ''' <summary>
        ''' SendReceipt sends Copy as "kopia" and Proforma as "profo"; Regular, and any other value,
        ''' goes as "normal".
        ''' </summary>
        Public Enum CommunicationTypes
            Regular = 0
            Copy = 1
            Proforma = 2
        End Enum

        ''' <summary>
        ''' OpenConnection matches the IQ answer's second field against these names with
        ''' Enum.IsDefined, which takes a string as a name, so "UNIT_TYPE_C1" is accepted but "2"
        ''' gives InvalidResponse.
        ''' </summary>
        Public Enum UnitTypes
            UNIT_TYPE_UNKNOWN = 0
            UNIT_TYPE_A = 1
            UNIT_TYPE_C1 = 2
            UNIT_TYPE_MU = 3
            UNIT_TYPE_C1_F = 4
        End Enum

        ''' <summary>The error numbers the unit answers with NAK.</summary>
        Public Enum ExtendedErrors
            ''' <summary>
            ''' Send casts any number after NAK to this type, so a number with no name here is still
            ''' kept as its integer value.
            ''' </summary>
            None = 0
            UnknownCommand = 1
            InvalidField = 2
            PosNotRegistered = 3
            NoReceiptStarted = 4
            UnitFailure = 5
            JournalFull = 6
        End Enum

        Private ReadOnly myPortName As String
        Private ReadOnly myBaudRate As Integer
        ''' <summary>
        ''' Set only by a successful open in OpenConnection and cleared by CloseConnection; it stays
        ''' Nothing on the server path.
        ''' </summary>
        Private mySerialPort As SerialPort = Nothing
        ''' <summary>
        ''' Becomes True only after IQ answered with a known type; until then UnitID and UnitType
        ''' throw.
        ''' </summary>
        Private myIsOpen As Boolean = False
        Private myUnitID As String = ""
        Private myUnitType As UnitTypes = UnitTypes.UNIT_TYPE_UNKNOWN

        Public Property CashierID As String = ""
        ''' <summary>
        ''' The serial port copies this when it opens, so a later change reaches an open port only
        ''' after OpenConnection runs again; the server path reads it on each request.
        ''' </summary>
        Public Property TimeoutMilliseconds As Integer = 5000
        Public Property LastExtendedErrror As ExtendedErrors = ExtendedErrors.None
        ''' <summary>
        ''' SendReceipt clears this first, so a failed receipt leaves it empty, not holding the
        ''' previous code.
        ''' </summary>
        Public Property LastControlCode As String = ""

        Public Sub New(portName As String, baudRate As Integer)
            ' Nothing becomes "", so IsServer and the length check never meet Nothing.
            myPortName = If(portName, "").Trim
            myBaudRate = baudRate
        End Sub

        Public ReadOnly Property IsServer As Boolean
            Get
                Return myPortName.StartsWith("http", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        Public ReadOnly Property UnitID As String
            Get
                If Not myIsOpen Then Throw New InvalidOperationException("The connection to the control unit is not open.")
                Return myUnitID
            End Get
        End Property

        Public ReadOnly Property UnitType As UnitTypes
            Get
                If Not myIsOpen Then Throw New InvalidOperationException("The connection to the control unit is not open.")
                Return myUnitType
            End Get
        End Property

        ''' <summary>Opens the port or checks the server address, then asks the unit who it is.</summary>
        Public Function OpenConnection() As CommunicationResult
            ' Any earlier port is released first, so opening again does not find the port still
            ' held by this object.
            CloseConnection()
            If IsServer Then
                ' Only the form of the address is checked here; the server is first reached by the
                ' IQ request below.
                If Not Uri.IsWellFormedUriString(myPortName, UriKind.Absolute) Then Return CommunicationResult.InvalidPort
            Else
                If myPortName.Length = 0 Then Return CommunicationResult.InvalidPort
                Try
                    mySerialPort = New SerialPort(myPortName, myBaudRate, Parity.None, 8, StopBits.One)
                    mySerialPort.NewLine = vbCrLf
                    mySerialPort.Encoding = Encoding.ASCII
                    ' With these timeouts a silent unit makes ReadLine throw TimeoutException,
                    ' which Send turns into Timeout.
                    mySerialPort.ReadTimeout = TimeoutMilliseconds
                    mySerialPort.WriteTimeout = TimeoutMilliseconds
                    mySerialPort.Open()
                Catch ex As Exception
                    ' A missing or busy port, or any other failure to open it, ends as
                    ' InvalidPort.
                    mySerialPort = Nothing
                    Return CommunicationResult.InvalidPort
                End Try
            End If
            Dim fields() As String = Nothing
            Dim result As CommunicationResult = Send(fields, "IQ")
            If result = CommunicationResult.Success Then
                ' An answer with fewer than two fields, or with a type that is not a name in
                ' UnitTypes, is refused here.
                If fields.Length < 2 OrElse Not [Enum].IsDefined(GetType(UnitTypes), fields(1)) Then
                    result = CommunicationResult.InvalidResponse
                Else
                    myUnitID = fields(0)
                    myUnitType = CType([Enum].Parse(GetType(UnitTypes), fields(1)), UnitTypes)
                    myIsOpen = True
                End If
            End If
            ' On every failure the connection is closed again, so myIsOpen stays False and the
            ' port is released.
            If result <> CommunicationResult.Success Then CloseConnection()
            Return result
        End Function

        Public Sub CloseConnection()
            myIsOpen = False
            If mySerialPort IsNot Nothing Then
                If mySerialPort.IsOpen Then mySerialPort.Close()
                mySerialPort.Dispose()
                mySerialPort = Nothing
            End If
        End Sub

        Public Function RegisterPos(organisationNumber As String, posID As String) As CommunicationResult
            ' A field holding "#" or a line break is refused by Send without being sent.
            Return Command("RP", organisationNumber, posID)
        End Function

        ''' <summary>Success when the unit is in order, StatusWarrning when it works but needs attention, else StatusError.</summary>
        Public Function CheckStatus() As CommunicationResult
            Dim fields() As String = Nothing
            Dim result As CommunicationResult = Send(fields, "ST")
            If result <> CommunicationResult.Success Then Return result
            If fields.Length < 1 Then Return CommunicationResult.InvalidResponse
            Select Case fields(0)
                Case "0" : Return CommunicationResult.Success
                Case "1" : Return CommunicationResult.StatusWarrning
                ' "2" and any other value, including an empty one, give StatusError.
                Case Else : Return CommunicationResult.StatusError
            End Select
        End Function

        Public Function StartReceipt() As CommunicationResult
            ' An empty CashierID still sends the line "SR#".
            Return Command("SR", CashierID)
        End Function

        ''' <summary>
        ''' Sends the receipt: date yyyyMMddHHmm, number, type, total and negative total ("0,00") with a decimal comma,
        ''' and four VAT fields "percent;amount". The unit's control code is then in LastControlCode.
        ''' </summary>
        Public Function SendReceipt(receiptDate As String, receiptNumber As String, type As CommunicationTypes, total As String, negativeTotal As String,
                                    vat1 As String, vat2 As String, vat3 As String, vat4 As String) As CommunicationResult
            LastControlCode = ""
            Dim typeName As String = If(type = CommunicationTypes.Copy, "kopia", If(type = CommunicationTypes.Proforma, "profo", "normal"))
            Dim fields() As String = Nothing
            Dim result As CommunicationResult = Send(fields, "RE", receiptDate, receiptNumber, typeName, total, negativeTotal, vat1, vat2, vat3, vat4)
            If result <> CommunicationResult.Success Then Return result
            ' A blank control code counts as a bad answer, and LastControlCode stays "".
            If fields.Length < 1 OrElse fields(0).Trim.Length = 0 Then Return CommunicationResult.InvalidResponse
            LastControlCode = fields(0)
            Return result
        End Function

        ''' <summary>
        ''' Runs a command whose answer fields are not needed, only its result.
        ''' </summary>
        Private Function Command(ParamArray request() As String) As CommunicationResult
            Dim fields() As String = Nothing
            Return Send(fields, request)
        End Function

        ''' <summary>Sends one request line and reads the answer's fields after ACK.</summary>
        Private Function Send(ByRef fields() As String, ParamArray request() As String) As CommunicationResult
            ' Reset first, so every early return leaves fields empty rather than Nothing.
            fields = New String() {}
            For Each field As String In request
                ' A "#" would shift the fields and a CR or LF would end the line early. Nothing
                ' fields pass this check and String.Join writes them as empty.
                If field IsNot Nothing AndAlso (field.Contains("#") OrElse field.Contains(vbCr) OrElse field.Contains(vbLf)) Then
                    LastExtendedErrror = ExtendedErrors.InvalidField
                    Return CommunicationResult.UnitRefused
                End If
            Next
            ' For example, Send(fields, "RP", "123", "7") sends "RP#123#7".
            Dim line As String = String.Join("#", request)
            Dim answer As String
            Try
                If IsServer Then
                    Using client As New TimedWebClient(TimeoutMilliseconds)
                        client.Encoding = Encoding.UTF8
                        client.Headers(HttpRequestHeader.ContentType) = "text/plain; charset=utf-8"
                        answer = client.UploadString(myPortName, "POST", line)
                    End Using
                Else
                    If mySerialPort Is Nothing OrElse Not mySerialPort.IsOpen Then Return CommunicationResult.NotOpen
                    ' Bytes left over, such as a late answer to a request that timed out, are
                    ' dropped so ReadLine reads this request's answer.
                    mySerialPort.DiscardInBuffer()
                    ' WriteLine ends the line with NewLine, set to CR LF in OpenConnection.
                    mySerialPort.WriteLine(line)
                    answer = mySerialPort.ReadLine()
                End If
            Catch ex As WebException When ex.Status = WebExceptionStatus.Timeout
                Return CommunicationResult.Timeout
            Catch ex As WebException
                Return CommunicationResult.NoConnection
            Catch ex As TimeoutException
                Return CommunicationResult.Timeout
            Catch ex As Exception
                Return CommunicationResult.NoConnection
            End Try
            ' "ACK#ABC#UNIT_TYPE_A" followed by CR LF splits into ACK, ABC and UNIT_TYPE_A, so
            ' fields becomes {"ABC", "UNIT_TYPE_A"}. An empty answer gives parts(0) = "", which is
            ' an InvalidResponse.
            Dim parts() As String = answer.Trim(ControlChars.Cr, ControlChars.Lf, " "c).Split("#"c)
            Select Case parts(0)
                Case "ACK"
                    LastExtendedErrror = ExtendedErrors.None
                    fields = parts.Skip(1).ToArray
                    Return CommunicationResult.Success
                Case "NAK"
                    Dim number As Integer
                    ' "NAK#3" stores PosNotRegistered; "NAK" alone or "NAK#x" stores None, and
                    ' both still give UnitRefused.
                    If parts.Length > 1 AndAlso Integer.TryParse(parts(1), number) Then
                        LastExtendedErrror = CType(number, ExtendedErrors)
                    Else
                        LastExtendedErrror = ExtendedErrors.None
                    End If
                    Return CommunicationResult.UnitRefused
                Case Else
                    ' LastExtendedErrror is left as it was by the previous request.
                    Return CommunicationResult.InvalidResponse
            End Select
        End Function

        ''' <summary>
        ''' WebClient has no timeout setting of its own, so this subclass sets one on each request
        ''' it creates.
        ''' </summary>
        Private Class TimedWebClient
            Inherits WebClient

            Private ReadOnly myTimeout As Integer

            Public Sub New(timeout As Integer)
                myTimeout = timeout
            End Sub

            Protected Overrides Function GetWebRequest(address As Uri) As WebRequest
                Dim request As WebRequest = MyBase.GetWebRequest(address)
                ' Past this many milliseconds the request throws a WebException with status
                ' Timeout, which Send reports as Timeout.
                request.Timeout = myTimeout
                Return request
            End Function
        End Class

    End Class

End Namespace
