' The maker's wsClientInfo SOAP client (the usual SoapHttpClientProtocol proxy) with the operations the till calls;
' its address comes from the program's settings (app.config, BelvoDex_wsClientInfo_Info).
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsClientInfo

    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="InfoSoap", [Namespace]:="https://service.example/")>
    Partial Public Class Info
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Url is read from the settings once, when the client is built. Changing the setting later
        ''' does not move an instance that already exists, while code can still overwrite Url on a
        ''' single instance.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.Url = Global.BelvoDex.My.MySettings.Default.BelvoDex_wsClientInfo_Info
        End Sub

        ''' <summary>Stores the till's client information.</summary>
        <SoapDocumentMethodAttribute("https://service.example/Save", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Save(ByVal key As String, ByVal info As ClientInfo) As Boolean
            ' Invoke sends the values by position, so the array order must match this method's
            ' parameter order. An error reply from the service raises a SoapException and a
            ' network failure a WebException, and the call blocks until one of these or the reply
            ' arrives.
            Dim results() As Object = Me.Invoke("Save", New Object() {key, info})
            ' results(0) holds the reply's return value; under Option Strict Off a Nothing there
            ' converts to False rather than throwing.
            Return CType(results(0), Boolean)
        End Function

    End Class

    ''' <summary>The company, computer and program a till runs on.</summary>
    <XmlType([Namespace]:="https://service.example/")>
    Public Class ClientInfo
        ''' <summary>
        ''' These String properties are left out of the request when Nothing. This ClientInfo is a
        ''' different type from the empty wsBackOffice.ClientInfo, and the two cannot stand in for
        ''' each other.
        ''' </summary>
        Public Property Name As String
        Public Property Address As String
        Public Property Zipcode As String
        Public Property City As String
        Public Property Country As String
        Public Property Phone As String
        Public Property CorporateNumber As String
        Public Property LicenseKey As String
        Public Property ComputerName As String
        Public Property ControlUnitID As String
        ''' <summary>
        ''' Unlike the Strings around it, this Integer is always sent, as 0 when never set.
        ''' </summary>
        Public Property CashierID As Integer
        Public Property SoftwareVersion As String
        Public Property Email As String
        Public Property FrameworkVersion As String
        Public Property OSVersion As String
    End Class

End Namespace
