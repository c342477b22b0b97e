' The maker's wsEmailGateway SOAP client (the usual SoapHttpClientProtocol proxy) with the operations the till calls;
' its address comes from the program's settings (app.config, BelvoDex_wsEmailGateway_EmailGateway).
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsEmailGateway

    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="EmailGatewaySoap", [Namespace]:="https://service.example/")>
    Partial Public Class EmailGateway
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            Me.Url = Global.BelvoDex.My.MySettings.Default.BelvoDex_wsEmailGateway_EmailGateway
        End Sub

        ''' <summary>Sends an e-mail (body in HTML) with an optional attachment; True when it is sent.</summary>
        <SoapDocumentMethodAttribute("https://service.example/Send", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Send(ByVal apiKey As String, ByVal toAddress As String, ByVal subject As String, ByVal body As String, ByVal attachment As Byte(), ByVal attachmentName As String) As Boolean
            Dim results() As Object = Me.Invoke("Send", New Object() {apiKey, toAddress, subject, body, attachment, attachmentName})
            Return CType(results(0), Boolean)
        End Function

    End Class

End Namespace
