' The maker's wsVersion SOAP client (the usual SoapHttpClientProtocol proxy) with the operations the till calls;
' its address comes from the program's settings (app.config, BelvoDex_wsVersion_Version).
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsVersion

    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="VersionSoap", [Namespace]:="https://service.example/")>
    Partial Public Class Version
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Reads the configured address once for each instance.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.Url = Global.BelvoDex.My.MySettings.Default.BelvoDex_wsVersion_Version
        End Sub

        ''' <summary>
        ''' Get2 sends the LicenseInfo object as one nested element beside auth and beta, and the
        ''' serializer rebuilds a DataTable from the reply.
        ''' </summary>
        <SoapDocumentMethodAttribute("https://service.example/Get2", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Get2(ByVal auth As String, ByVal info As LicenseInfo, ByVal beta As Boolean) As System.Data.DataTable
            Dim results() As Object = Me.Invoke("Get2", New Object() {auth, info, beta})
            ' A reply without a table yields Nothing here, so a caller must check before reading
            ' rows.
            Return CType(results(0), System.Data.DataTable)
        End Function
    End Class

    <XmlType([Namespace]:="https://service.example/")>
    Public Class LicenseInfo
        Public Property Key As String
        Public Property Email As String
        ''' <summary>
        ''' Major, Minor and Build are Integers, so they are always sent, as 0 when unset, while
        ''' String members left Nothing are omitted.
        ''' </summary>
        Public Property Major As Integer
        Public Property Minor As Integer
        Public Property Build As Integer
        Public Property ProfileName As String
        Public Property ComputerName As String
        Public Property OsVersion As String
    End Class

End Namespace
