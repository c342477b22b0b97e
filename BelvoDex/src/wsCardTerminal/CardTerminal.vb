' The maker's wsCardTerminal SOAP client (the usual SoapHttpClientProtocol proxy) with the operations the till calls;
' its address comes from the program's settings (app.config, BelvoDex_wsCardTerminal_CardTerminal).
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsCardTerminal

    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="CardTerminalSoap", [Namespace]:="https://service.example/")>
    Partial Public Class CardTerminal
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            Me.Url = Global.BelvoDex.My.MySettings.Default.BelvoDex_wsCardTerminal_CardTerminal
        End Sub

        ''' <summary>Records which card terminal a licence uses (TerminalInfo as JSON).</summary>
        <SoapDocumentMethodAttribute("https://service.example/Log", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Log(ByVal key As String, ByVal json As String) As Boolean
            Dim results() As Object = Me.Invoke("Log", New Object() {key, json})
            Return CType(results(0), Boolean)
        End Function

    End Class

End Namespace
