' Client side of the Dynamics NAV web service page Customer_Card: the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navCustomer_Card

    ''' <summary>
    ''' The customer card record. Its fields are those of the customer_card page record compiled in
    ''' from the till's wsInvoice\Customer_Card.vb. The XML type gets its own name so that it does not
    ''' clash with the base type's; on the wire the element name comes from the operations below.
    ''' Contact, which Data and the till set, is the one field that record lacks.
    ''' </summary>
    <System.SerializableAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), XmlTypeAttribute("Customer_Card_Record", [Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Partial Public Class Customer_Card
        Inherits wsInvoice.Customer_Card
        Public Property Contact As String
    End Class

    <System.SerializableAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Partial Public Class Customer_Card_Filter
        Public Property Field As Customer_Card_Fields
        Public Property Criteria As String
    End Class

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Customer_Card_Fields As Integer
        No = 0
        Blocked = 1
        Last_Date_Modified = 2
        Phone_No = 3
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Customer_Card_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Partial Public Class Customer_Card_Service
        Inherits SoapHttpClientProtocol

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/customer_card:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/customer_card", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/customer_card", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Customer_Card_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Customer_Card", IsNullable:=False)> Customer_Card()
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            Return CType(results(0), Customer_Card())
        End Function

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/customer_card:Create", RequestNamespace:="urn:microsoft-dynamics-schemas/page/customer_card", ResponseElementName:="Create_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/customer_card", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub Create(ByRef Customer_Card As Customer_Card)
            Dim results() As Object = Me.Invoke("Create", New Object() {Customer_Card})
            Customer_Card = CType(results(0), Customer_Card)
        End Sub

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/customer_card:Update", RequestNamespace:="urn:microsoft-dynamics-schemas/page/customer_card", ResponseElementName:="Update_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/customer_card", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub Update(ByRef Customer_Card As Customer_Card)
            Dim results() As Object = Me.Invoke("Update", New Object() {Customer_Card})
            Customer_Card = CType(results(0), Customer_Card)
        End Sub
    End Class
End Namespace
