Namespace Pos

    ''' <summary>
    ''' The serial port of the customer display (pole display). StarMode and Swedish are the display's modes that
    ''' the settings keep (CustomerDisplay in the registry); the text sent is built by the till.
    ''' </summary>
    Public Class CustomerDisplaySerialPort
        Inherits System.IO.Ports.SerialPort

        Public Property StarMode As Boolean = True

        Public Property Swedish As Boolean = True

    End Class

End Namespace
