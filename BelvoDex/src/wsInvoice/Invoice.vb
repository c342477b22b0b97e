' The maker's wsInvoice SOAP client (the usual SoapHttpClientProtocol proxy) with the operations the till calls;
' its address comes from the program's settings (app.config, BelvoDex_wsInvoice_Invoice).
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsInvoice

    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="InvoiceSoap", [Namespace]:="https://service.example/")>
    Partial Public Class Invoice
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            Me.Url = Global.BelvoDex.My.MySettings.Default.BelvoDex_wsInvoice_Invoice
        End Sub

        ''' <summary>
        ''' Wrapped literal style: the request is one element named after the operation in this
        ''' namespace, with auth and licenseKey as its child elements, and the first string is sent
        ''' as the SOAPAction header.
        ''' </summary>
        <SoapDocumentMethodAttribute("https://service.example/CheckIfCustomerHasOverduedInvoices", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function CheckIfCustomerHasOverduedInvoices(ByVal auth As String, ByVal licenseKey As String) As Boolean
            Dim results() As Object = Me.Invoke("CheckIfCustomerHasOverduedInvoices", New Object() {auth, licenseKey})
            ' True or False comes straight from the service; an error reply or network failure
            ' throws instead of returning False.
            Return CType(results(0), Boolean)
        End Function
    End Class

End Namespace
