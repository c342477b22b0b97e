' Starts the ZalneRia web-service stand-in (see Server.vb).
' Usage: ZalneRia.exe [baseUrl] [dataFolder]   (defaults http://127.0.0.1:8732/ and ./zalneria)
Public Module Program

    Public Sub Main(args As String())
        Dim baseUrl As String = If(args.Length > 0, args(0), "http://127.0.0.1:8732/")
        HttpStandIn.Run(New Server(baseUrl, If(args.Length > 1, args(1), IO.Path.Combine(Environment.CurrentDirectory, "zalneria"))), "ZalneRia", baseUrl)
    End Sub

End Module
