' Starts the maker's-services stand-in (see Server.vb).
' Usage: MakerServices.exe [baseUrl] [storeFolder]   (defaults http://127.0.0.1:8731/ and ./makerservices)
Public Module Program

    Public Sub Main(args As String())
        Dim baseUrl As String = If(args.Length > 0, args(0), "http://127.0.0.1:8731/")
        Dim store As String = If(args.Length > 1, args(1), IO.Path.Combine(Environment.CurrentDirectory, "makerservices"))
        Dim server As New Server(baseUrl, store)
        server.Start()
        Console.WriteLine("Maker services stand-in on {0}, log in {1}", baseUrl, store)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
