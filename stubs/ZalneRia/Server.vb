' Stands in for the ZalneRia web service (the member organisation's SOAP service: member companies, articles,
' combination articles and cash buttons for its meetings, and the meetings' receipts and reports; a remote
' service, not to be had here) on 127.0.0.1. A request is a SOAP 1.1 envelope whose body element names the
' operation. The data folder holds what the service hands out, one file per list: clients.xml, articles.xml,
' combiarticles.xml and buttons.xml, each a root element around the items (<Client>, <Article>,
' <CombiArticles>, <Buttons>) with their fields as child elements; a missing file is an empty list.
' Get*LatestUtcDateTime answers the time (UTC) that articles.xml or buttons.xml was last written.
' SaveReceipt2 and InsertReport keep what was sent as the next numbered file in the folder's "received" folder
' and answer true.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml

Public Class Server
    Inherits HttpStandIn

    Private Const SoapNamespace As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Shared ReadOnly Lists As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"GetClients", "clients.xml"}, {"GetArticles", "articles.xml"}, {"GetCombiArticles", "combiarticles.xml"}, {"GetButtons", "buttons.xml"}}
    Private Shared ReadOnly Times As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"GetArticlesLatestUtcDateTime", "articles.xml"}, {"GetButtonsLatestUtcDateTime", "buttons.xml"}}

    Public Sub New(baseUrl As String, dataFolder As String)
        MyBase.New(baseUrl, dataFolder)
        Directory.CreateDirectory(Path.Combine(dataFolder, "received"))
    End Sub

    Protected Overrides Function Answer(request As HttpListenerRequest, text As String, response As HttpListenerResponse) As Byte()
        response.ContentType = "text/xml; charset=utf-8"
        Try
            Return Encoding.UTF8.GetBytes(Envelope(Handle(text)))
        Catch ex As Exception
            response.StatusCode = 500
            Return Encoding.UTF8.GetBytes(Envelope("<soap:Fault><faultcode>soap:Server</faultcode><faultstring>" & Global.System.Security.SecurityElement.Escape(ex.Message) & "</faultstring></soap:Fault>"))
        End Try
    End Function

    ''' <summary>The body of the answer to a request's envelope.</summary>
    Private Function Handle(text As String) As String
        Dim request As New XmlDocument
        request.LoadXml(text)
        Dim manager As New XmlNamespaceManager(request.NameTable)
        manager.AddNamespace("soap", SoapNamespace)
        Dim operation = CType(request.SelectSingleNode("/soap:Envelope/soap:Body/*", manager), XmlElement)
        Dim name As String = operation.LocalName
        Dim ns As String = operation.NamespaceURI
        Dim result As String
        If Lists.ContainsKey(name) Then
            result = Items(Path.Combine(folder, Lists(name)), ns)
        ElseIf Times.ContainsKey(name) Then
            Dim file As String = Path.Combine(folder, Times(name))
            result = XmlConvert.ToString(If(IO.File.Exists(file), IO.File.GetLastWriteTimeUtc(file), Date.MinValue), XmlDateTimeSerializationMode.Utc)
        ElseIf name = "SaveReceipt2" OrElse name = "InsertReport" Then
            Dim received As String = Path.Combine(folder, "received")
            IO.File.WriteAllText(Path.Combine(received, String.Format("{0:D4} {1}.xml", Directory.GetFiles(received).Length + 1, name)), operation.OuterXml)
            result = "true"
        Else
            Throw New InvalidOperationException(name & " is not offered by this stand-in.")
        End If
        Return String.Format("<{0}Response xmlns=""{1}""><{0}Result>{2}</{0}Result></{0}Response>", name, ns, result)
    End Function

    ''' <summary>The items of a list file, each element put in the service's namespace.</summary>
    Private Shared Function Items(file As String, ns As String) As String
        If Not IO.File.Exists(file) Then Return ""
        Dim document As New XmlDocument
        document.Load(file)
        Dim text As New StringBuilder
        For Each item As XmlNode In document.DocumentElement.ChildNodes
            If item.NodeType = XmlNodeType.Element Then text.Append(InNamespace(item, ns))
        Next
        Return text.ToString
    End Function

    Private Shared Function InNamespace(node As XmlNode, ns As String) As String
        If node.NodeType <> XmlNodeType.Element Then Return Global.System.Security.SecurityElement.Escape(node.Value)
        Dim inner As New StringBuilder
        For Each child As XmlNode In node.ChildNodes
            inner.Append(InNamespace(child, ns))
        Next
        Return String.Format("<{0} xmlns=""{1}"">{2}</{0}>", node.LocalName, ns, inner)
    End Function

    Private Shared Function Envelope(content As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""" & SoapNamespace & """><soap:Body>" & content & "</soap:Body></soap:Envelope>"
    End Function

End Class
