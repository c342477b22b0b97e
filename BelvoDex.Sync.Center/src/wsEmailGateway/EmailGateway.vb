' SOAP client for the maker's e-mail gateway service (Globals.EmailSyncError sends the day's log through it).
' Its address is the registry value WebServices\EmailGateway (HKCU\Software\BelvoDex).
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace wsEmailGateway

    <WebServiceBinding(Name:="EmailGatewaySoap", [Namespace]:="http://tempuri.org/")>
    Public Class EmailGateway
        Inherits SoapHttpClientProtocol

        Public Sub New()
            Me.Url = CStr(Core.Tools.GetRegistryValue("EmailGateway", "", "WebServices", "BelvoDex"))
        End Sub

        <SoapDocumentMethod("http://tempuri.org/Send", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Send(auth As String, recipient As String, subject As String, body As String, attachment As Byte(), attachmentName As String) As Boolean
            Dim results() As Object = Me.Invoke("Send", New Object() {auth, recipient, subject, body, attachment, attachmentName})
            Return CBool(results(0))
        End Function
    End Class
End Namespace
