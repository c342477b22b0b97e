' Drives a printer through the StarIO library over a port named USBPRN: followed by the given
' printer name. Each method opens its own port with a timeout argument of 10000, does one thing,
' and releases the port in a Finally block whenever one was obtained, so no port is held between
' calls.
Imports StarMicronics.StarIO

Public Class StarTSP100

    ''' <summary>
    ''' Pairs of names share a value, so Ok and Online are both 1.
    ''' </summary>
    Public Enum Status
        Online = 1
        Paper = 2
        Open = 3
        Offline = 4
        Ok = Online
        Empty = Paper
        LowerdoorIsOpen = Open
        PrinterIsOffline = Offline
    End Enum

    Private myPortName As String = ""
    Private myPortSettings As String = ""

    Sub New(ByVal PrinterName As String, Optional PortSettings As String = "")

        myPortName = "USBPRN:" & PrinterName
        myPortSettings = PortSettings

    End Sub

    ''' <summary>
    ''' Returns the numeric text of a Status value, such as "1" when online. When offline, the
    ''' checks run in order: cover open, then paper empty, then plain offline; a PortException also
    ''' yields "4".
    ''' </summary>
    Public Function GetStatus() As String

        Dim port As StarMicronics.StarIO.IPort = Nothing

        Dim ReturnValue As String = ""

        Try

            port = StarMicronics.StarIO.Factory.I.GetPort(myPortName _
                                                    , myPortSettings _
                                                    , 10000)

            Dim starPrinterStatus As StarMicronics.StarIO.StarPrinterStatus = port.GetParsedStatus

            If Not starPrinterStatus.Offline Then

                ReturnValue = Status.Online

            Else

                If starPrinterStatus.CoverOpen Then

                    ReturnValue = Status.Open

                Else
                    If starPrinterStatus.ReceiptPaperEmpty Then

                        ReturnValue = Status.Paper

                    Else

                        ReturnValue = Status.Offline

                    End If

                End If

            End If

        Catch ex As StarMicronics.StarIO.PortException

            ReturnValue = Status.Offline

        Finally

            If Not port Is Nothing Then

                StarMicronics.StarIO.Factory.I.ReleasePort(port)

            End If

        End Try

        Return ReturnValue

    End Function

    Public Function OpenCashDrawer() As Boolean

        Dim port As StarMicronics.StarIO.IPort = Nothing

        Dim ReturnValue As String = ""

        Try

            port = StarMicronics.StarIO.Factory.I.GetPort(myPortName, myPortSettings, 10000)

            ' A single control character, encoded as one byte, forms the whole command.
            Dim commandList As Byte() = System.Text.Encoding.UTF8.GetBytes(ChrW(28))

            Dim totalWrittenBytes As UInteger = 0

            ' Writes repeat until the byte count reported by WritePort covers the command.
            While commandList.Length > CType(totalWrittenBytes, Long)

                totalWrittenBytes += port.WritePort(commandList, totalWrittenBytes, CType(commandList.Length, UInteger))

            End While

            ' ReturnValue is a String, so True is stored as text and converted back to Boolean on
            ' return.
            ReturnValue = True

        Catch ex As StarMicronics.StarIO.PortException

            ' A PortException is raised again to the caller rather than turned into False.
            Throw ex

        Finally

            If Not port Is Nothing Then

                StarMicronics.StarIO.Factory.I.ReleasePort(port)

                ReturnValue = True

            End If

        End Try

        Return ReturnValue

    End Function

    ''' <summary>
    ''' Returns True whenever a port was obtained, since the Finally block sets it even after a
    ''' caught PortException; it is False only when GetPort itself throws a PortException.
    ''' </summary>
    Public Function Reset() As Boolean

        Dim port As StarMicronics.StarIO.IPort = Nothing

        Dim ReturnValue As Boolean = False

        Try

            port = StarMicronics.StarIO.Factory.I.GetPort(myPortName, myPortSettings, 10000)

            port.ResetDevice()

        Catch ex As StarMicronics.StarIO.PortException

            ReturnValue = False

        Finally

            If Not port Is Nothing Then

                StarMicronics.StarIO.Factory.I.ReleasePort(port)

                ReturnValue = True

            End If

        End Try

        Return ReturnValue

    End Function

End Class
