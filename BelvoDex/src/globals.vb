' Holds serial-terminal settings for a property grid and talks to a control unit over a serial
' port. propertiesSamport loads its three values once, when an instance is created, through
' Tools.GetRegistryValue, using the same fallbacks that its DefaultValue attributes show. PosPlus
' wraps one SerialPort set to 57600 baud, 8 data bits, no parity and one stop bit. GetVersion and
' GetControlCode each open the port on demand, write a space-separated text command ending in
' CRLF, pause briefly and read one reply line. GetVersion reports its progress through the
' OpenPort, WritePort and ClosePort events as Start, Done or Error, and IsOpen mirrors the port
' state after each call.
Option Explicit On

Imports System.IO
Imports System.IO.Ports
Imports System.ComponentModel
Imports System.Timers
Imports BelvoDex.Core
Imports BelvoDex.Design.Company
Imports BelvoDex.Design
Imports Microsoft.Win32.Registry
Imports BelvoDex.Design.EventList

Imports System.DirectoryServices.AccountManagement


<DefaultProperty("ComPort")> _
Public Class propertiesSamport
    ''' <summary>
    ''' Each field is read from the registry only once per instance. Its fallback equals the
    ''' DefaultValue on the matching property, so the grid shows a value in bold only when the
    ''' registry supplies something different.
    ''' </summary>
    Private _logfilePrefix As String = CStr(Tools.GetRegistryValue("LogfilePrefix", "SamportLog", "Samport", "BelvoDex"))
    Private _logfilePath As String = CStr(Tools.GetRegistryValue("LogfilePath", "C:\", "Samport", "BelvoDex"))
    Private _baudRate As Integer = CInt(Tools.GetRegistryValue("BaudRate", 9600, "Samport", "BelvoDex"))

    <DefaultValue("SamportLog"), CategoryAttribute("Logfile"), Description("Prefix for the logfiles.")> _
    Public Property LogfilePrefix() As String
        Get
            Return _logfilePrefix
        End Get
        Set(ByVal value As String)
            ' Setters change only the in-memory field; nothing here writes the value back to the
            ' registry.
            _logfilePrefix = value
        End Set
    End Property
    <DefaultValue("C:\"), CategoryAttribute("Logfile"), Description("Path where to create the logfiles.")> _
    Public Property LogfilePath() As String
        Get
            Return _logfilePath
        End Get
        Set(ByVal value As String)
            _logfilePath = value
        End Set
    End Property
    <DefaultValue(9600), CategoryAttribute("Terminal"), Description("Baudrate for the terminal.")> _
    Public Property BaudRate() As Integer
        Get
            Return _baudRate
        End Get
        Set(ByVal value As Integer)
            _baudRate = value
        End Set
    End Property
End Class

Public Class PosPlus
    Enum ReceiptType
        Normal = 1
        Copy = 2
    End Enum
    Private mySerialPort As SerialPort = Nothing

    Public Event OpenPort(ByVal status As BelvoDex.Design.EventList.Status, ByVal message As String)
    Public Event WritePort(ByVal status As BelvoDex.Design.EventList.Status, ByVal message As String)
    Public Event ClosePort(ByVal status As BelvoDex.Design.EventList.Status, ByVal message As String)
    Public Property Version As String = ""
    Public Property ID As String = ""
    Public Property IsOpen As Boolean = False
    ''' <summary>
    ''' Only builds the port; GetVersion or GetControlCode opens it later. A failure is logged
    ''' through Globals.ErrorHandler and leaves mySerialPort as Nothing.
    ''' </summary>
    Public Sub New(ByVal portName As String)
        Try
            mySerialPort = New SerialPort(portName, 57600, System.IO.Ports.Parity.None, 8, StopBits.One)

        Catch ex As Exception
            Globals.ErrorHandler(ex, $"PosPlus.New Port={portName}")
        End Try
    End Sub
    ''' <summary>
    ''' Closes the port only when it is open, so repeated calls do nothing; errors are logged with
    ''' an empty context text.
    ''' </summary>
    Public Sub CloseSerialport()
        Try
            If mySerialPort.IsOpen Then
                mySerialPort.Close()
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the port opened and a reply line arrived, even if that reply had the wrong
    ''' shape. Version and ID change only for a seven-field reply. Unlike GetControlCode, it closes
    ''' the port again before returning.
    ''' </summary>
    Public Function GetVersion() As Boolean
        Try
            Dim success As Boolean = True
            With mySerialPort
                ' Both timeouts are 15 s, so ReadLine waits up to that long before the
                ' TimeoutException branch reports that no answer came.
                .WriteTimeout = 15000
                .ReadTimeout = 15000

                Globals.DebugLogg($"PosPlus.IsOpen={ .IsOpen}")
                RaiseEvent OpenPort(BelvoDex.Design.EventList.Status.Start, "")
                Try
                    If Not .IsOpen Then .Open()
                    RaiseEvent OpenPort(BelvoDex.Design.EventList.Status.Done, "")

                Catch ex As UnauthorizedAccessException
                    RaiseEvent OpenPort(BelvoDex.Design.EventList.Status.Error, $"{.PortName} kan inte öppnas!")
                    success = False
                End Try


                If success Then
                    RaiseEvent WritePort(BelvoDex.Design.EventList.Status.Start, "")
                    Dim parameters() As String = "0 0 0".Split({CChar(" ")})
                    Dim response As String = ""

                    Try
                        'Request for device version
                        Globals.DebugLogg($"PosPlus {.PortName}{vbTab}ver 0000")
                        .Write("ver 0000" & vbCrLf)
                        ' The pause gives the device time to answer; ReadLine then blocks until a
                        ' newline arrives or the read timeout expires.
                        System.Threading.Thread.Sleep(500)
                        response = .ReadLine()
                        Globals.DebugLogg($"PosPlus {.PortName}{vbTab}{response}")

                        parameters = response.Split({CChar(" ")})
                        ' Example: a reply of seven space-separated fields gives field 4 to
                        ' Version and field 5 to ID. Any other count treats field 0 as a numeric
                        ' status for ResponseCodes; a non-numeric field 0 makes CInt throw into
                        ' the outer catch.
                        If parameters.Length = 7 Then
                            ID = parameters(5)
                            Version = parameters(4)
                        Else
                            RaiseEvent WritePort(BelvoDex.Design.EventList.Status.Error, $"Fel {ResponseCodes(CInt(parameters(0)))}")
                        End If
                        ' Done is still raised after the Error event above, carrying whatever
                        ' Version held before.
                        RaiseEvent WritePort(BelvoDex.Design.EventList.Status.Done, $"PosPlus version {Version}")

                    Catch exs As TimeoutException
                        Globals.DebugLogg(exs.ToString)
                        RaiseEvent WritePort(BelvoDex.Design.EventList.Status.Error, "Inget svar")
                        success = False
                    End Try
                    If .IsOpen Then
                        RaiseEvent ClosePort(BelvoDex.Design.EventList.Status.Start, "")
                        .Close()
                        RaiseEvent ClosePort(BelvoDex.Design.EventList.Status.Done, "")
                    End If
                End If

                IsOpen = .IsOpen
            End With
            Return success

        Catch ex As Exception
            Globals.ErrorHandler(ex, "PosPlus.GetVersion")
            ' Closes the port so that a failed call does not leave it held open.
            If mySerialPort IsNot Nothing Then CloseSerialport()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the second reply field when the first field is "0". Returns an empty string when the
    ''' reply starts with anything else or an unexpected exception occurs. Returns a message
    ''' starting with ERR or #ERROR# when the port cannot be opened or the read times out. The port
    ''' stays open for later calls.
    ''' </summary>
    Public Function GetControlCode(ByVal corporateNumber As String, ByVal cashierId As String, ByVal id As Long, ByVal amount As Decimal,
                                   ByVal vat1 As String, ByVal vat2 As String, ByVal vat3 As String, ByVal vat4 As String,
                                   Optional ByVal copy As Boolean = False, Optional ByVal proforma As Boolean = False) As String
        Try
            Dim request As String = ""
            Dim response As String = ""
            Dim errMsg As String = ""

            With mySerialPort
                ' The timeout comes from the TimeOut registry value, or 2000 ms when that value is
                ' absent, and is applied to both writing and reading.
                .WriteTimeout = CInt(Tools.GetRegistryValue("TimeOut", 2000, "ControlUnit", "BelvoDex"))
                .ReadTimeout = CInt(Tools.GetRegistryValue("TimeOut", 2000, "ControlUnit", "BelvoDex"))

                Try
                    Globals.DebugLogg($"PosPlus.IsOpen={ .IsOpen}")
                    If Not .IsOpen Then
                        .Open()
                    End If
                Catch ex As UnauthorizedAccessException
                    Globals.DebugLogg(ex.ToString)
                    errMsg = $"ERR {.PortName} kan inte öppnas!"
                End Try

                If errMsg.Length = 0 Then

                    Try
                        Dim RecType As String = "normal"
                        If copy Then
                            RecType = "kopia"
                        End If
                        ' This is checked after copy, so proforma wins when both flags are True.
                        If proforma Then
                            RecType = "profo"
                        End If

                        ' These two names are replaced by a fixed ten-digit number before padding.
                        If corporateNumber = "Demobolaget" Or corporateNumber = "Demobutiken" Then
                            corporateNumber = "1234567897"
                        End If

                        ' Field order is timestamp, padded corporate number, cashier, id, receipt
                        ' type, negative-amount slot, positive-amount slot, vat4, vat1, vat2,
                        ' vat3, trailer. Example: amount -125.5 gives "125.50 0.00" and amount 80
                        ' gives "0.00 80.00". A corporate number of "556123" becomes "0000556123",
                        ' and Nothing becomes ten zeros. The decimal separator follows the current
                        ' culture.
                        request = $"kd {Date.Now:yyyyMMddHHmm} {If(corporateNumber, "").PadLeft(10, "0"c)} {cashierId} {id} {RecType} {IIf(amount < 0, amount * -1, 0):0.00} {IIf(amount > 0, amount, 0):0.00} {vat4} {vat1} {vat2} {vat3} 0000"

                        Globals.DebugLogg($"PosPlus {.PortName}{vbTab}{request}")
                        .Write(request & vbCrLf)
                        Threading.Thread.Sleep(300)
                        response = .ReadLine()
                        Globals.DebugLogg($"PosPlus {.PortName}{vbTab}{response}")
                        Dim parameters() As String = response.Split({CChar(" ")})

                        Select Case parameters(0).Trim
                            Case "0"
                                errMsg = parameters(1)
                        End Select
                    Catch exs As TimeoutException
                        errMsg = "#ERROR# Inget svar från kontrollenhet"
                    End Try
                End If
                IsOpen = .IsOpen
            End With
            Return errMsg

        Catch ex As Exception
            Globals.ErrorHandler(ex, "PosPlus.GetControlCode")
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Maps a device status code to English text. Any code not listed returns Nothing, which
    ''' appears as an empty string in the interpolated message.
    ''' </summary>
    Private Function ResponseCodes(ByVal code As Integer) As String
        Try
            Select Case code
                Case 24 : Return "Log is full"
                Case 23 : Return "Counters"
                Case 22 : Return "Field after CRC"
                Case 21 : Return "Relaition"
                Case 14 : Return "No of users exeeded!"
                Case 0 : Return "OK"
                Case -1 : Return "Lenght"
                Case -2 : Return "CRC Error"
                Case -3 : Return "Unknown Command"
            End Select
        Catch ex As Exception
        End Try
    End Function
End Class
