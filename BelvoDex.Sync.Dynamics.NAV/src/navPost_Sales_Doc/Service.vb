' Client of the Dynamics NAV codeunit Post_Sales_Doc, which posts a sales invoice or order.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navPost_Sales_Doc

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Post_Sales_Doc_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/codeunit/Post_Sales_Doc")>
    Partial Public Class Post_Sales_Doc
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' The codeunit operation takes all three values as in/out parameters. The request sends
        ''' their current values, and the response sends all three back.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/codeunit/Post_Sales_Doc:PostSalesInvoice", RequestNamespace:="urn:microsoft-dynamics-schemas/codeunit/Post_Sales_Doc", ResponseElementName:="PostSalesInvoice_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/codeunit/Post_Sales_Doc", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub PostSalesInvoice(ByRef salesInvoiceNo As String, ByRef success As Boolean, ByRef errorMessage As String)
            ' The current values of salesInvoiceNo, success and errorMessage are sent. Invoke
            ' returns the response values in the same order.
            Dim results() As Object = Me.Invoke("PostSalesInvoice", New Object() {salesInvoiceNo, success, errorMessage})
            ' Each ByRef argument is overwritten in turn, so the caller's variables hold the
            ' server's values afterwards.
            salesInvoiceNo = CType(results(0), String)
            ' CType of Nothing to Boolean gives False, so a response without a success value reads
            ' as failure.
            success = CType(results(1), Boolean)
            ' The server's errorMessage replaces whatever the caller passed in. Read it together
            ' with success rather than on its own.
            errorMessage = CType(results(2), String)
        End Sub

        ''' <summary>
        ''' Same three in/out parameters as PostSalesInvoice, under the PostSalesOrder SOAPAction
        ''' and result element.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/codeunit/Post_Sales_Doc:PostSalesOrder", RequestNamespace:="urn:microsoft-dynamics-schemas/codeunit/Post_Sales_Doc", ResponseElementName:="PostSalesOrder_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/codeunit/Post_Sales_Doc", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub PostSalesOrder(ByRef salesInvoiceNo As String, ByRef success As Boolean, ByRef errorMessage As String)
            ' Sends the three current values. The result array comes back in the same order.
            Dim results() As Object = Me.Invoke("PostSalesOrder", New Object() {salesInvoiceNo, success, errorMessage})
            ' The first returned value is written into salesInvoiceNo, even though this operation
            ' is PostSalesOrder.
            salesInvoiceNo = CType(results(0), String)
            ' As with the invoice call, a missing success value converts to False.
            success = CType(results(1), Boolean)
            ' The caller's errorMessage variable now holds the server's text, or Nothing if none
            ' was returned.
            errorMessage = CType(results(2), String)
        End Sub
    End Class
End Namespace
