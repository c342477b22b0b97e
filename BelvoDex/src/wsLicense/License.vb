' The maker's wsLicense SOAP client (the usual SoapHttpClientProtocol proxy) with the operations the till calls;
' its address comes from the program's settings (app.config, BelvoDex_wsLicense_License).
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsLicense

    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="LicenseSoap", [Namespace]:="https://service.example/")>
    Partial Public Class License
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Every new instance starts from the configured address.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.Url = Global.BelvoDex.My.MySettings.Default.BelvoDex_wsLicense_License
        End Sub

        <SoapDocumentMethodAttribute("https://service.example/Move", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Move(ByVal auth As String, ByVal licenseKey As String, ByVal computerName As String) As Boolean
            ' auth, licenseKey and computerName go out in this order as the wrapped request's
            ' child elements; the call blocks until the reply arrives or the client's timeout
            ' passes.
            Dim results() As Object = Me.Invoke("Move", New Object() {auth, licenseKey, computerName})
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Follows the same pattern as Move: three strings sent by position, a Boolean back, and
        ''' error replies raised as SoapException.
        ''' </summary>
        <SoapDocumentMethodAttribute("https://service.example/UpdateEmail", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function UpdateEmail(ByVal auth As String, ByVal licenseKey As String, ByVal email As String) As Boolean
            Dim results() As Object = Me.Invoke("UpdateEmail", New Object() {auth, licenseKey, email})
            ' The Boolean is the service's own answer, because a failed call never gets here, so
            ' False means the service said no rather than that it was unreachable.
            Return CType(results(0), Boolean)
        End Function
    End Class

End Namespace
