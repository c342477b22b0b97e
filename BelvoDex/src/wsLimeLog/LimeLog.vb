' The maker's wsLimeLog SOAP client (the usual SoapHttpClientProtocol proxy) with the operations the till calls;
' its address comes from the program's settings (app.config, BelvoDex_wsLimeLog_LimeLog).
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsLimeLog

    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="LimeLogSoap", [Namespace]:="https://service.example/")>
    Partial Public Class LimeLog
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            Me.Url = Global.BelvoDex.My.MySettings.Default.BelvoDex_wsLimeLog_LimeLog
        End Sub

        ''' <summary>Logs that the till called an outside service (text: its address or the screen).</summary>
        <SoapDocumentMethodAttribute("https://service.example/Add", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Add(ByVal appId As String, ByVal licenseKey As String, ByVal text As String) As Boolean
            Dim results() As Object = Me.Invoke("Add", New Object() {appId, licenseKey, text})
            Return CType(results(0), Boolean)
        End Function

    End Class

End Namespace
