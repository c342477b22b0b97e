' Starts the Swish stand-in (see Server.vb).
' Usage: Swish.exe [baseUrl] [payerAlias=PAID|DECLINED ...]   (default http://127.0.0.1:8732/)
Public Module Program

    Public Sub Main(args As String())
        Dim baseUrl As String = If(args.Length > 0, args(0), "http://127.0.0.1:8732/")
        Dim server As New Server(baseUrl)
        For Each payer As String In args.Skip(1)
            server.Payers(payer.Split("="c)(0)) = payer.Split("="c)(1).ToUpperInvariant
        Next
        HttpStandIn.Run(server, "Swish", baseUrl)
    End Sub

End Module
