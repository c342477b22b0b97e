' The maker's wsApp SOAP client (the usual SoapHttpClientProtocol proxy) with the operations the till calls;
' its address comes from the program's settings (app.config, BelvoDex_wsApp_App).
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsApp

    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="AppSoap", [Namespace]:="https://service.example/")>
    Partial Public Class App
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The address is read from the settings once per instance, so a later change to that
        ''' setting reaches only proxies built afterwards.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.Url = Global.BelvoDex.My.MySettings.Default.BelvoDex_wsApp_App
        End Sub

        <SoapDocumentMethodAttribute("https://service.example/Disable", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Disable(ByVal auth As String, ByVal licenseKey As String, ByVal appKey As String) As Boolean
            ' Invoke blocks until the reply arrives and throws on a SOAP fault or a transport
            ' failure; element 0 of its result is the return value.
            Dim results() As Object = Me.Invoke("Disable", New Object() {auth, licenseKey, appKey})
            ' A Nothing element would become False.
            Return CType(results(0), Boolean)
        End Function
    End Class

End Namespace
