' Stands in for Clock's REST service (a remote service, not to be had here) on 127.0.0.1, for BelvoDex Sync Center's
' Clock client: GET categories and GET products answer the JSON arrays kept in categories.json and products.json in the
' data folder, and GET product_img/<file> answers the image file product_img/<file> there. Anything else is 404.
' Usage: Clock.exe <port> <data folder>; point HKCU\Software\BelvoDex\Integration\Clock\BaseUrl at http://127.0.0.1:<port>/.
Imports System.IO
Imports System.Net

Public Class Server
    Inherits HttpStandIn
    Public Sub New(port As Integer, folder As String)
        MyBase.New(port, folder)
    End Sub

    Protected Overrides Function Answer(request As HttpListenerRequest, text As String, response As HttpListenerResponse) As Byte()
        Dim body As Byte() = Nothing
        Dim parts = request.Url.AbsolutePath.Trim("/"c).Split("/"c).Select(AddressOf Uri.UnescapeDataString).ToArray
        Try
            If request.HttpMethod = "GET" Then body = FileFor(parts)
        Catch ex As Exception
            response.StatusCode = 500
            body = System.Text.Encoding.UTF8.GetBytes(ex.Message)
        End Try
        If body Is Nothing Then response.StatusCode = 404 : body = New Byte() {}
        Return body
    End Function

    Private Function FileFor(parts As String()) As Byte()
        Dim file As String
        Select Case parts(0)
            Case "categories", "products"
                file = Path.Combine(folder, parts(0) & ".json")
                Return If(parts.Length = 1 AndAlso IO.File.Exists(file), IO.File.ReadAllBytes(file), Nothing)
            Case "product_img"
                If parts.Length <> 2 Then Return Nothing
                file = Path.Combine(folder, "product_img", Path.GetFileName(parts(1)))
                Return If(IO.File.Exists(file), IO.File.ReadAllBytes(file), Nothing)
        End Select
        Return Nothing
    End Function
End Class

Public Module Program
    Public Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8732)
        HttpStandIn.Run(New Server(port, If(args.Length > 1, args(1), Path.Combine(Environment.CurrentDirectory, "clock"))), "Clock", $"http://127.0.0.1:{port}/")
    End Sub
End Module
