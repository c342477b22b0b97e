Namespace Pos

    ''' <summary>
    ''' The serial port of the barcode reader (settings under BarCodeReader in the registry): whether each code ends
    ''' with CR LF, whether the reader is an LS7708, and how long to wait for a whole code. The port is also used to
    ''' kick a cash drawer on a COM port.
    ''' </summary>
    Public Class BarCodeReaderSerialPort
        Inherits System.IO.Ports.SerialPort

        Public Property SuffixCrLf As Boolean = True

        Public Property Ls7708 As Boolean = False

        Public Property WaitInMilliseconds As Integer = 0

    End Class

End Namespace
