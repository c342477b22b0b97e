' The maker's wsPinchos SOAP client (the usual SoapHttpClientProtocol proxy) with the operations the till calls;
' its address comes from the program's settings (app.config, BelvoDex_wsPinchos_BelvoDex).
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsPinchos

    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="BelvoDexSoap", [Namespace]:="https://service.example/")>
    Partial Public Class BelvoDex
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The address comes from the settings when the client is built.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.Url = Global.BelvoDex.My.MySettings.Default.BelvoDex_wsPinchos_BelvoDex
        End Sub

        ''' <summary>
        ''' The mixed types travel as XML text: XmlSerializer writes createdDateTime as an
        ''' xs:dateTime and amount as a decimal with a point separator, whatever the till's culture.
        ''' </summary>
        <SoapDocumentMethodAttribute("https://service.example/InsertGiftcardData", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function InsertGiftcardData(ByVal auth As String, ByVal databaseName As String, ByVal createdDateTime As Date, ByVal amount As Decimal, ByVal cashID As Long, ByVal orgNumber As String, ByVal cardData As String) As Boolean
            ' The seven values go by position, so the array must keep the parameter order;
            ' cardData is passed on as a plain string, untouched.
            Dim results() As Object = Me.Invoke("InsertGiftcardData", New Object() {auth, databaseName, createdDateTime, amount, cashID, orgNumber, cardData})
            ' The service's Boolean is returned as is.
            Return CType(results(0), Boolean)
        End Function

    End Class

End Namespace
