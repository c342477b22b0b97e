' Client side of the Dynamics NAV web service page Customer_Card (Business Central): the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navCustomer_Card_BC365

    ''' <summary>
    ''' Filter fields go out as member names (No, Blocked, Last_Date_Modified), so a filter built
    ''' with this type can target only these three fields, and an added member has to match a field
    ''' name the page's schema accepts.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Customer_Card_Fields As Integer
        No = 0
        Blocked = 1
        Last_Date_Modified = 2
    End Enum

    ''' <summary>
    ''' A field of this type holds 0, _blank_, until set, and like every enum here it travels as the
    ''' member name, so Ship is sent as Ship, not 1.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Blocked As Integer
        _blank_ = 0
        Ship = 1
        Invoice = 2
        All = 3
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Application_Method As Integer
        Manual = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Copy_Sell_to_Addr_to_Qte_From As Integer
        Company = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Line_Type As Integer
        Item = 0
    End Enum

    ''' <summary>
    ''' As with the other single-member types in this namespace, any value besides _blank_ in a
    ''' response makes XmlSerializer fail the whole response rather than skip the field.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum PEB_Approval_Status As Integer
        _blank_ = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum PEB_Auto_Giro_Type As Integer
        _blank_ = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Partner_Type As Integer
        _blank_ = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Reserve As Integer
        Never = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Sales_Type As Integer
        Customer = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Shipping_Advice As Integer
        [Partial] = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Type As Integer
        Item = 0
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Customer_Card_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Partial Public Class Customer_Card_Service
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' Wrapped literal style: the request is one ReadMultiple element in the page namespace
        ''' holding each filter as its own filter element, with no wrapper because of
        ''' XmlElementAttribute on the array, then bookmarkKey and setSize; a Nothing or empty
        ''' filter array sends no filter elements.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/customer_card:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/customer_card", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/customer_card", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Customer_Card_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Customer_Card", IsNullable:=False)> Customer_Card()
            ' Invoke sends the SOAP request synchronously and returns the response's out values in
            ' order, so the page result is at index 0.
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            ' The array arrives inside ReadMultiple_Result as Customer_Card elements; CType passes
            ' a Nothing result through unchanged, so callers should treat Nothing like an empty
            ' set.
            Return CType(results(0), Customer_Card())
        End Function

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/customer_card:Create", RequestNamespace:="urn:microsoft-dynamics-schemas/page/customer_card", ResponseElementName:="Create_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/customer_card", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub Create(ByRef Customer_Card As Customer_Card)
            ' The record is sent as the single parameter inside a Create element.
            Dim results() As Object = Me.Invoke("Create", New Object() {Customer_Card})
            ' Because the parameter is ByRef, the caller's variable is replaced by the record the
            ' service returned; other references to the object passed in keep their old values.
            Customer_Card = CType(results(0), Customer_Card)
        End Sub

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/customer_card:Update", RequestNamespace:="urn:microsoft-dynamics-schemas/page/customer_card", ResponseElementName:="Update_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/customer_card", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub Update(ByRef Customer_Card As Customer_Card)
            ' The whole record is sent, so fields the caller left unset are serialized as they
            ' stand in the object.
            Dim results() As Object = Me.Invoke("Update", New Object() {Customer_Card})
            ' As with Create, read values from the variable after the call, because the object
            ' passed in is not updated in place.
            Customer_Card = CType(results(0), Customer_Card)
        End Sub
    End Class
End Namespace
