' Starts the Personalkollen stand-in (see Server.vb).
' Usage: Personalkollen.exe [baseUrl] [folder] [token]   (defaults http://127.0.0.1:8736/api/v1/, ./personalkollen, the token of the
' company's Personalkollen settings page is then whatever is given here)
Public Module Program

    Public Sub Main(args As String())
        Dim baseUrl As String = If(args.Length > 0, args(0), "http://127.0.0.1:8736/api/v1/")
        Dim folder As String = If(args.Length > 1, args(1), IO.Path.Combine(Environment.CurrentDirectory, "personalkollen"))
        HttpStandIn.Run(New Server(baseUrl, folder, If(args.Length > 2, args(2), "token")), "Personalkollen", baseUrl)
    End Sub

End Module
