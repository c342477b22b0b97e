' The maker's wsRalbeZa SOAP client (the usual SoapHttpClientProtocol proxy) with the operations the till calls;
' its address comes from the program's settings (app.config, BelvoDex_wsRalbeZa_RalbeZa).
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsRalbeZa

    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="RalbeZaSoap", [Namespace]:="https://service.example/")>
    Partial Public Class RalbeZa
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            Me.Url = Global.BelvoDex.My.MySettings.Default.BelvoDex_wsRalbeZa_RalbeZa
        End Sub

        ''' <summary>Logs a call the till made to an outside service.</summary>
        <SoapDocumentMethodAttribute("https://service.example/Add", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Add(ByVal appId As String, ByVal licenseKey As String, ByVal uri As String) As Boolean
            Dim results() As Object = Me.Invoke("Add", New Object() {appId, licenseKey, uri})
            Return CType(results(0), Boolean)
        End Function

    End Class

End Namespace
