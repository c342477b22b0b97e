' Starts the ZalneRia web-service stand-in (see Server.vb).
' Usage: ZalneRia.exe [baseUrl] [dataFolder]   (defaults http://127.0.0.1:8732/ and ./zalneria)
Public Module Program

    Public Sub Main(args As String())
        Dim server As New Server(If(args.Length > 0, args(0), "http://127.0.0.1:8732/"), If(args.Length > 1, args(1), IO.Path.Combine(Environment.CurrentDirectory, "zalneria")))
        server.Start()
        Console.WriteLine("ZalneRia stand-in on {0}", If(args.Length > 0, args(0), "http://127.0.0.1:8732/"))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
