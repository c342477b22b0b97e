Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Sub Main's single-instance check holds a named Mutex. Under Mono on Linux a named Mutex is seen by its own process only,
''' so there the same name is also claimed as an abstract Unix socket of the user, which the system frees when the process
''' ends. On Windows the Mutex alone decides.
''' </summary>
Friend Module SingleInstance
    Private _claim As Socket

    Friend Function Claim(appId As String) As Boolean
        If Environment.OSVersion.Platform <> PlatformID.Unix Then Return True
        Try
            _claim = New Socket(AddressFamily.Unix, SocketType.Stream, ProtocolType.Unspecified)
            _claim.Bind(New AbstractUnixEndPoint(appId & "-" & Environment.UserName))
            Return True
        Catch ex As SocketException
            _claim.Close()
            _claim = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A name in Linux's abstract Unix socket namespace (sockaddr_un with a leading zero byte).
    ''' </summary>
    Private Class AbstractUnixEndPoint
        Inherits EndPoint
        Private ReadOnly _name As String

        Sub New(name As String)
            _name = name
        End Sub

        Public Overrides ReadOnly Property AddressFamily As AddressFamily
            Get
                Return AddressFamily.Unix
            End Get
        End Property

        Public Overrides Function Serialize() As SocketAddress
            Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(_name)
            Dim address As New SocketAddress(AddressFamily.Unix, 2 + 1 + bytes.Length)
            address(2) = 0
            For i As Integer = 0 To bytes.Length - 1
                address(3 + i) = bytes(i)
            Next
            Return address
        End Function

        Public Overrides Function Create(address As SocketAddress) As EndPoint
            Return New AbstractUnixEndPoint(_name)
        End Function
    End Class
End Module
