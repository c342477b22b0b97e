' The maker's wsKlarna SOAP client (the usual SoapHttpClientProtocol proxy) with the operations the till calls;
' its address comes from the program's settings (app.config, BelvoDex_wsKlarna_KlarnaService).
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsKlarna

    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="KlarnaServiceSoap", [Namespace]:="https://service.example/")>
    Partial Public Class KlarnaService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            Me.Url = Global.BelvoDex.My.MySettings.Default.BelvoDex_wsKlarna_KlarnaService
        End Sub

        ''' <summary>Registers a Klarna order so that its payment can be followed.</summary>
        <SoapDocumentMethodAttribute("https://service.example/Create", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Create(ByVal auth As String, ByVal orderId As String, ByVal corporateNumber As String, ByVal licenseKey As String, ByVal orderJson As String) As Boolean
            Dim results() As Object = Me.Invoke("Create", New Object() {auth, orderId, corporateNumber, licenseKey, orderJson})
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>The order's payment state.</summary>
        <SoapDocumentMethodAttribute("https://service.example/GetStatus", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetStatus(ByVal auth As String, ByVal orderId As String) As Status
            Dim results() As Object = Me.Invoke("GetStatus", New Object() {auth, orderId})
            Return CType(results(0), Status)
        End Function

        ''' <summary>The message Klarna sent about the order, or Nothing.</summary>
        <SoapDocumentMethodAttribute("https://service.example/GetResponse", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetResponse(ByVal auth As String, ByVal orderId As String) As ErrorResponse
            Dim results() As Object = Me.Invoke("GetResponse", New Object() {auth, orderId})
            Return CType(results(0), ErrorResponse)
        End Function

        ''' <summary>Marks the order cancelled.</summary>
        <SoapDocumentMethodAttribute("https://service.example/Cancel", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Cancel(ByVal auth As String, ByVal orderId As String) As Boolean
            Dim results() As Object = Me.Invoke("Cancel", New Object() {auth, orderId})
            Return CType(results(0), Boolean)
        End Function

    End Class

    ''' <summary>A Klarna order's state as the service has it.</summary>
    <XmlType([Namespace]:="https://service.example/")>
    Public Enum Status
        None
        OK
        [Error]
        Declined
        Cancelled
    End Enum

    ''' <summary>A message Klarna sent about an order.</summary>
    <XmlType([Namespace]:="https://service.example/")>
    Public Class ErrorResponse
        Public Property id As String
        Public Property message As String
    End Class

    ''' <summary>A Klarna payment as stored in a receipt's ExtraInfo (JSON).</summary>
    <XmlType([Namespace]:="https://service.example/")>
    Public Class Payment
        Public Property invoice_id As String
    End Class

End Namespace
