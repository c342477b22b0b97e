Imports System.IO.Ports

''' <summary>
''' The Stathmos scale on a serial port (PortName and BaudRate under Stathmos in the registry). GetWeight asks the
''' scale for a weighing; what the scale sends back ("w  1.250kg 0" and a CR) is handed on in the chunks it comes
''' in through WeightReaded.
''' </summary>
Public Class Stathmos
    Implements IDisposable

    Public Event WeightReaded(data As String)

    ''' <summary>The scale's command for one weighing.</summary>
    Public Const WeighCommand As String = "w" & vbCr

    Private WithEvents myPort As SerialPort
    Private myReader As Threading.Thread

    Public ReadOnly Property IsOpen As Boolean
        Get
            Return myPort IsNot Nothing AndAlso myPort.IsOpen
        End Get
    End Property

    Public Sub Open()
        If IsOpen Then Exit Sub
        Dim portName As String = CStr(Core.Tools.GetRegistryValue("PortName", "", "Stathmos", "BelvoDex"))
        Dim baudRate As Integer = CInt(Core.Tools.GetRegistryValue("BaudRate", 9600, "Stathmos", "BelvoDex"))
        myPort = New SerialPort(portName, baudRate, Parity.None, 8, StopBits.One) With {.ReadTimeout = 500}
        myPort.Open()
        ' Mono's SerialPort raises no DataReceived, so the scale is read on a thread of its own.
        myReader = New Threading.Thread(AddressOf ReadScale) With {.IsBackground = True, .Name = "Stathmos"}
        myReader.Start(myPort)
    End Sub

    Public Sub Close()
        If myPort Is Nothing Then Exit Sub
        Dim port As SerialPort = myPort
        myPort = Nothing
        If port.IsOpen Then port.Close()
    End Sub

    Public Sub GetWeight()
        If Not IsOpen Then Open()
        myPort.Write(WeighCommand)
    End Sub

    Private Sub ReadScale(state As Object)
        Dim port As SerialPort = CType(state, SerialPort)
        Dim buffer(255) As Byte
        While port Is myPort AndAlso port.IsOpen
            Try
                Dim count As Integer = port.Read(buffer, 0, buffer.Length)
                If count > 0 Then RaiseEvent WeightReaded(Text.Encoding.ASCII.GetString(buffer, 0, count))
            Catch ex As TimeoutException
            Catch ex As Exception
                If port IsNot myPort OrElse Not port.IsOpen Then Exit While
                Globals.DebugLogg("Stathmos: " & ex.Message)
            End Try
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub

End Class
