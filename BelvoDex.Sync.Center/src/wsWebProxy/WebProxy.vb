' SOAP client for the maker's web proxy service, which makes a GET to Fortnox on the program's behalf (Fortnox.GetArticle
' uses it for article numbers holding a slash). Its address is the registry value WebServices\WebProxy (HKCU\Software\BelvoDex).
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace wsWebProxy

    <WebServiceBinding(Name:="WebProxySoap", [Namespace]:="http://tempuri.org/")>
    Public Class WebProxy
        Inherits SoapHttpClientProtocol

        Public Sub New()
            Me.Url = CStr(Core.Tools.GetRegistryValue("WebProxy", "", "WebServices", "BelvoDex"))
        End Sub

        <SoapDocumentMethod("http://tempuri.org/WebRequestToFortnox", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function WebRequestToFortnox(url As String, accessToken As String) As String
            Dim results() As Object = Me.Invoke("WebRequestToFortnox", New Object() {url, accessToken})
            Return CStr(results(0))
        End Function
    End Class
End Namespace
