Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Microsoft.Win32

''' <summary>
''' Starts the NAV stand-in (stubs/NavServer) on a free loopback port with a copy of NavData.xml, and
''' points the registry settings that Data.Initilize reads at it.
''' </summary>
Public Class NavServerFixture
    Implements IDisposable

    ''' <summary>
    ''' These values go to the server on its command line and into the registry, so Data logs on
    ''' with the credentials the server accepts.
    ''' </summary>
    Public Const User As String = "kassa"
    Public Const Password As String = "hemligt"
    Public ReadOnly Port As Integer
    Private ReadOnly Server As Process
    ''' <summary>
    ''' A temporary copy, so every fixture starts from the records in NavData.xml; Dispose deletes
    ''' it.
    ''' </summary>
    Private ReadOnly DataFile As String = Path.GetTempFileName()

    Public Sub New()
        Dim dir = AppDomain.CurrentDomain.BaseDirectory
        File.Copy(Path.Combine(dir, "NavData.xml"), DataFile, True)
        ' Listening on port 0 makes the system pick a free loopback port; the listener is stopped
        ' again so the server can bind that port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim args = $"""{Path.Combine(dir, "NavServer.exe")}"" {Port} ""{DataFile}"" {User} {Password}"
        ' The server runs under mono, with its port, data file and credentials as arguments.
        Server = Process.Start(New ProcessStartInfo("mono", args) With {.UseShellExecute = False})
        ' Waits for the server to accept connections, trying up to 100 times 100 milliseconds
        ' apart, about ten seconds; if it never answers, the loop just ends and the tests fail on
        ' their first call.
        For i = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", Port)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        ' Earlier values are removed so that only those written below are read; False stops a
        ' missing key from raising an error.
        Registry.CurrentUser.DeleteSubKeyTree("Software\BelvoDex\Integration\Dynamics NAV", False)
        SetValue("Integration\Dynamics NAV\Connection", "Server", "127.0.0.1")
        SetValue("Integration\Dynamics NAV\Connection", "Port", CStr(Port))
        SetValue("Integration\Dynamics NAV\Connection", "Instance", "DynamicsNAV80")
        SetValue("Integration\Dynamics NAV\Connection", "Company", "CRONUS Sverige AB")
        SetValue("Integration\Dynamics NAV\Connection", "Domain", "BUTIK")
        SetValue("Integration\Dynamics NAV\Connection", "Username", User)
        SetValue("Integration\Dynamics NAV\Connection", "Password", Password)
        ' Integer values are stored as DWORD and string values as strings.
        SetValue("Integration\Dynamics NAV\Connection", "FetchSize", 2)
        SetValue("Integration\Dynamics NAV\Connection", "Timeout", 1)
        SetValue("Integration\Dynamics NAV", "InvoiceMillisecondsToWaitBeforeRetryToUpdate", 10)
        SetValue("Integration\Dynamics NAV", "LocationCode", "BUTIK")
        SetValue("Integration\Dynamics NAV\Customer", "Template", "30000")
        SetValue("Log", "Type", 0)
        ' The page names keep their defaults, but Core's GetRegistryValue gives those only from a key that exists.
        Registry.CurrentUser.CreateSubKey("Software\BelvoDex\Integration\Dynamics NAV\WebServices\Names").Dispose()
    End Sub

    ''' <summary>
    ''' Creates the key under HKCU\Software\BelvoDex if it does not exist, then writes one value to
    ''' it.
    ''' </summary>
    Public Shared Sub SetValue(subKey As String, name As String, value As Object)
        Using key = Registry.CurrentUser.CreateSubKey("Software\BelvoDex\" & subKey)
            key.SetValue(name, value)
        End Using
    End Sub

    ''' <summary>Makes the next count calls of op on page fail with message, as NAV does.</summary>
    Public Sub Fault(page As String, op As String, count As Integer, message As String)
        Using client As New WebClient()
            ' The message goes as the POST body; page and op go into the query string unencoded,
            ' so they must be plain names.
            client.UploadString($"http://127.0.0.1:{Port}/_fault?page={page}&op={op}&count={count}", message)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The server is stopped and awaited before its data file is deleted.
        Server.Kill()
        Server.WaitForExit()
        File.Delete(DataFile)
        Registry.CurrentUser.DeleteSubKeyTree("Software\BelvoDex\Integration\Dynamics NAV", False)
    End Sub
End Class
