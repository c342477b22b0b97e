' The maker's wsLog SOAP client (the usual SoapHttpClientProtocol proxy) with the operations the till calls;
' its address comes from the program's settings (app.config, BelvoDex_wsLog_Log).
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsLog

    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="LogSoap", [Namespace]:="https://service.example/")>
    Partial Public Class Log
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            Me.Url = Global.BelvoDex.My.MySettings.Default.BelvoDex_wsLog_Log
        End Sub

        ''' <summary>Stores one line of a user's log.</summary>
        <SoapDocumentMethodAttribute("https://service.example/Save2", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Save2(ByVal auth As String, ByVal createdDateTime As Date, ByVal corporateNumber As String, ByVal userName As String, ByVal message As String, ByVal companyName As String, ByVal address As String, ByVal city As String, ByVal cashID As Long) As Boolean
            Dim results() As Object = Me.Invoke("Save2", New Object() {auth, createdDateTime, corporateNumber, userName, message, companyName, address, city, cashID})
            Return CType(results(0), Boolean)
        End Function

    End Class

End Namespace
