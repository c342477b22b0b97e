' Stands in for StarMicronics.StarIO, the Star Micronics receipt printer SDK (a device, not to be had here).
' A printer is a folder named after the port name's printer under %TEMP%\StarIO (or the folder the
' environment variable STARIO_DEVICES names). The bytes written to its port are appended to "output.bin";
' its state is the words in the file "status" (offline, coveropen, paperempty) as the printer's sensors
' would report them. A port whose printer folder is missing cannot be opened.
Imports System.IO

Public Class PortException
    Inherits Exception

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class

Public Class StarPrinterStatus
    Public CoverOpen As Boolean
    Public ReceiptPaperEmpty As Boolean
    Public Offline As Boolean
End Class

Public Interface IPort
    Function GetParsedStatus() As StarPrinterStatus
    Function WritePort(writeBuffer As Byte(), offset As UInteger, size As UInteger) As UInteger
    Sub ResetDevice()
End Interface

Public Class Factory

    Private Shared ReadOnly myInstance As New Factory

    Public Shared ReadOnly Property I As Factory
        Get
            Return myInstance
        End Get
    End Property

    Friend Shared Function DevicesFolder() As String
        Dim folder As String = Environment.GetEnvironmentVariable("STARIO_DEVICES")
        If String.IsNullOrEmpty(folder) Then folder = Path.Combine(Path.GetTempPath(), "StarIO")
        Return folder
    End Function

    Public Function GetPort(portName As String, portSettings As String, timeoutMillis As Integer) As IPort
        Dim name As String = portName.Substring(portName.IndexOf(":"c) + 1)
        Dim folder As String = Path.Combine(DevicesFolder(), name)
        If name.Length = 0 OrElse Not Directory.Exists(folder) Then
            Throw New PortException("Failed to open port " & portName)
        End If
        Return New DevicePort(folder)
    End Function

    Public Sub ReleasePort(port As IPort)
        Dim devicePort As DevicePort = TryCast(port, DevicePort)
        If devicePort IsNot Nothing Then devicePort.Close()
    End Sub

End Class

Friend Class DevicePort
    Implements IPort

    Private myFolder As String
    Private myOpen As Boolean = True

    Friend Sub New(folder As String)
        myFolder = folder
    End Sub

    Friend Sub Close()
        myOpen = False
    End Sub

    Private Sub CheckOpen()
        If Not myOpen OrElse Not Directory.Exists(myFolder) Then Throw New PortException("Port is not open")
    End Sub

    Public Function GetParsedStatus() As StarPrinterStatus Implements IPort.GetParsedStatus
        CheckOpen()
        Dim words As String = ""
        Dim statusFile As String = Path.Combine(myFolder, "status")
        If File.Exists(statusFile) Then words = File.ReadAllText(statusFile).ToLowerInvariant()
        Dim status As New StarPrinterStatus
        status.CoverOpen = words.Contains("coveropen")
        status.ReceiptPaperEmpty = words.Contains("paperempty")
        ' The printer goes offline by itself when its cover is open or its paper runs out.
        status.Offline = words.Contains("offline") OrElse status.CoverOpen OrElse status.ReceiptPaperEmpty
        Return status
    End Function

    Public Function WritePort(writeBuffer As Byte(), offset As UInteger, size As UInteger) As UInteger Implements IPort.WritePort
        CheckOpen()
        Dim count As Integer = CInt(Math.Min(size, CUInt(writeBuffer.Length) - offset))
        Using output As New FileStream(Path.Combine(myFolder, "output.bin"), FileMode.Append, FileAccess.Write)
            output.Write(writeBuffer, CInt(offset), count)
        End Using
        Return CUInt(count)
    End Function

    Public Sub ResetDevice() Implements IPort.ResetDevice
        CheckOpen()
        ' A reset clears a pending offline state; cover and paper stay as the sensors see them.
        Dim statusFile As String = Path.Combine(myFolder, "status")
        If File.Exists(statusFile) Then File.WriteAllText(statusFile, File.ReadAllText(statusFile).ToLowerInvariant().Replace("offline", ""))
    End Sub

End Class
