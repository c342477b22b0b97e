' Starts the Klarna stand-in (see Server.vb); point the till's Klarna address (Integration\Klarna\BaseUrl) at baseUrl
' and its KlarnaService address at <baseUrl>KlarnaService.asmx.
' Usage: Klarna.exe [baseUrl] [mobile_no=OK|Declined ...]   (default http://127.0.0.1:8735/)
Public Module Program

    Public Sub Main(args As String())
        Dim baseUrl As String = If(args.Length > 0, args(0), "http://127.0.0.1:8735/")
        Dim server As New Server(baseUrl)
        For Each customer As String In args.Skip(1)
            server.Customers(customer.Split("="c)(0)) = customer.Split("="c)(1)
        Next
        HttpStandIn.Run(server, "Klarna", baseUrl)
    End Sub

End Module
