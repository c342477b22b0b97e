' Stands in for the maker's e-mail gateway and web proxy SOAP services (remote services, not to be had here) on
' 127.0.0.1, at any path (e.g. http://127.0.0.1:<port>/EmailGateway.asmx and /WebProxy.asmx). A request is a SOAP 1.1
' envelope whose body element names the operation; its parameters are read in order.
' - Send(key, recipient, subject, body, attachment, attachmentName): with a key and a recipient, writes the mail it
'   would send to mail-<n>.eml in the store folder (To, Subject, body) and the attachment beside it as
'   mail-<n>-<attachmentName>, and answers true; otherwise answers false.
' - WebRequestToFortnox(url, accessToken): makes the GET to url with the header Access-Token and answers the body; an
'   HTTP error becomes a SOAP fault.
' Usage: EmailGateway.exe <port> <store folder>; point HKCU\Software\BelvoDex\WebServices\EmailGateway and WebProxy at it.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml

Public Class Server
    Inherits HttpStandIn
    Private Const SoapNamespace As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private ReadOnly mailLock As New Object

    Public Sub New(port As Integer, folder As String)
        MyBase.New(port, folder)
    End Sub

    Protected Overrides Function Answer(request As HttpListenerRequest, text As String, response As HttpListenerResponse) As Byte()
        Dim reply As String
        Try
            Dim envelope As New XmlDocument
            envelope.LoadXml(text)
            Dim operation = CType(envelope.GetElementsByTagName("Body", SoapNamespace)(0).FirstChild, XmlElement)
            Dim values = operation.ChildNodes.OfType(Of XmlElement).Select(Function(e) e.InnerText).ToArray
            Dim value As String
            Select Case operation.LocalName
                Case "Send"
                    value = If(Send(values), "true", "false")
                Case "WebRequestToFortnox"
                    value = Fetch(values(0), values(1))
                Case Else
                    Throw New Exception("The stand-in does not offer " & operation.LocalName)
            End Select
            reply = $"<{operation.LocalName}Response xmlns=""{operation.NamespaceURI}""><{operation.LocalName}Result>{System.Security.SecurityElement.Escape(value)}</{operation.LocalName}Result></{operation.LocalName}Response>"
        Catch ex As Exception
            response.StatusCode = 500
            reply = $"<soap:Fault><faultcode>soap:Server</faultcode><faultstring>{System.Security.SecurityElement.Escape(ex.Message)}</faultstring></soap:Fault>"
        End Try
        response.ContentType = "text/xml; charset=utf-8"
        Return Encoding.UTF8.GetBytes($"<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""{SoapNamespace}""><soap:Body>{reply}</soap:Body></soap:Envelope>")
    End Function

    Private Function Send(values As String()) As Boolean
        If values.Length < 4 OrElse values(0).Length = 0 OrElse values(1).Trim.Length = 0 Then Return False
        SyncLock mailLock
            Dim name = "mail-" & (Directory.GetFiles(folder, "mail-*.eml").Length + 1)
            File.WriteAllText(Path.Combine(folder, name & ".eml"), $"To: {values(1)}{vbCrLf}Subject: {values(2)}{vbCrLf}{vbCrLf}{values(3)}{vbCrLf}", Encoding.UTF8)
            If values.Length > 5 AndAlso values(4).Length > 0 Then File.WriteAllBytes(Path.Combine(folder, name & "-" & Path.GetFileName(values(5))), Convert.FromBase64String(values(4)))
        End SyncLock
        Return True
    End Function

    Private Shared Function Fetch(url As String, accessToken As String) As String
        Using client As New WebClient With {.Encoding = Encoding.UTF8}
            client.Headers.Add("Access-Token", accessToken)
            client.Headers.Add("Accept", "application/json")
            Try
                Return client.DownloadString(url)
            Catch ex As WebException When ex.Response IsNot Nothing
                Throw New Exception(ex.Message & " " & New StreamReader(ex.Response.GetResponseStream()).ReadToEnd())
            End Try
        End Using
    End Function
End Class

Public Module Program
    Public Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8733)
        HttpStandIn.Run(New Server(port, If(args.Length > 1, args(1), Path.Combine(Environment.CurrentDirectory, "emailgateway"))), "E-mail gateway and web proxy", $"http://127.0.0.1:{port}/")
    End Sub
End Module
