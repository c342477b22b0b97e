' Starts the Svea Ekonomi stand-in (see Server.vb).
' Usage: Svea.exe [baseUrl] [mobilePhoneNumber=Completed|Cancelled ...]   (default http://127.0.0.1:8733/api/v1/)
Public Module Program

    Public Sub Main(args As String())
        Dim baseUrl As String = If(args.Length > 0, args(0), "http://127.0.0.1:8733/api/v1/")
        Dim server As New Server(baseUrl)
        For Each customer As String In args.Skip(1)
            server.Customers(customer.Split("="c)(0)) = customer.Split("="c)(1)
        Next
        HttpStandIn.Run(server, "Svea Ekonomi", baseUrl)
    End Sub

End Module
