' Client side of the Dynamics NAV web service page Sales_Invoice: the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navSales_Invoice

    ''' <summary>
    ''' Filters on this page can target No, External_Document_No or Location_Code. Each goes out as
    ''' its member name, not its number.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_invoice")>
    Public Enum Sales_Invoice_Fields As Integer
        No = 0
        ''' <summary>
        ''' External_Document_No is serialized as that exact text. Renaming the member breaks the
        ''' filter on the server side.
        ''' </summary>
        External_Document_No = 1
        Location_Code = 2
    End Enum

    ''' <summary>
    ''' Within this namespace, Type means this enum. Code here that needs System.Type must write it
    ''' out fully.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_invoice")>
    Public Enum Type As Integer
        ''' <summary>
        ''' _blank_ is the exchanged text for an empty line type, and it is also what an unset value
        ''' (0) sends.
        ''' </summary>
        _blank_ = 0
        G_L_Account = 1
        Item = 2
        ''' <summary>
        ''' Resource travels by name. Line-type text the enum lacks makes deserialization throw.
        ''' </summary>
        Resource = 3
    End Enum

    ''' <summary>
    ''' Only Open can be read. An invoice whose status text differs fails to deserialize, in
    ''' ReadMultiple and in the record returned by Create or Update alike.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_invoice")>
    Public Enum Status As Integer
        Open = 0
    End Enum

    ''' <summary>
    ''' Only _blank_ is declared, so any other job-queue status text in a response throws when it is
    ''' read.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_invoice")>
    Public Enum Job_Queue_Status As Integer
        _blank_ = 0
    End Enum

    ''' <summary>
    ''' Likewise limited to _blank_ when records come back from the server.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_invoice")>
    Public Enum IC_Partner_Ref_Type As Integer
        _blank_ = 0
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Sales_Invoice_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/sales_invoice")>
    Partial Public Class Sales_Invoice_Service
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' ReadMultiple is bound to the sales_invoice namespace, with filter, bookmarkKey and
        ''' setSize wrapped in one request element.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/sales_invoice:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/sales_invoice", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/sales_invoice", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Sales_Invoice_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Sales_Invoice", IsNullable:=False)> Sales_Invoice()
            ' The arguments are packed in parameter order, which is also the element order of the
            ' request.
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            ' The record array comes from index 0. If the response has none, the result is
            ' Nothing, not an empty array.
            Return CType(results(0), Sales_Invoice())
        End Function

        ''' <summary>
        ''' Create sends the record in a Create element and expects a Create_Result holding the
        ''' record the server returns.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/sales_invoice:Create", RequestNamespace:="urn:microsoft-dynamics-schemas/page/sales_invoice", ResponseElementName:="Create_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/sales_invoice", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub Create(ByRef Sales_Invoice As Sales_Invoice)
            ' The passed record is serialized as it is now. Properties left Nothing are omitted
            ' from the request.
            Dim results() As Object = Me.Invoke("Create", New Object() {Sales_Invoice})
            ' The caller's variable is replaced with the deserialized response, a new object.
            ' Other references to the instance that was passed do not see the server's values.
            Sales_Invoice = CType(results(0), Sales_Invoice)
        End Sub

        ''' <summary>
        ''' Update uses the same shape as Create, under the Update SOAPAction and the Update_Result
        ''' element.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/sales_invoice:Update", RequestNamespace:="urn:microsoft-dynamics-schemas/page/sales_invoice", ResponseElementName:="Update_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/sales_invoice", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub Update(ByRef Sales_Invoice As Sales_Invoice)
            ' The record goes out in its current state. Every value the server needs must already
            ' be set on it.
            Dim results() As Object = Me.Invoke("Update", New Object() {Sales_Invoice})
            ' After the call, the ByRef variable points to the server's returned record, not to
            ' the object that was sent.
            Sales_Invoice = CType(results(0), Sales_Invoice)
        End Sub
    End Class
End Namespace
