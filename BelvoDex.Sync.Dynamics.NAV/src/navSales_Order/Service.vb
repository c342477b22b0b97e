' Client side of the Dynamics NAV web service page Sales_Order: the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navSales_Order

    ''' <summary>
    ''' The numbers never go on the wire. XmlSerializer writes each member's name as the element
    ''' text, so a filter on External_Document_No is sent as that exact string, and renaming a
    ''' member changes what the service receives.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Public Enum Sales_Order_Fields As Integer
        ''' <summary>
        ''' Zero is the default of an unset enum field, so a filter whose Field was never assigned
        ''' filters on No.
        ''' </summary>
        No = 0
        External_Document_No = 1
        Sell_to_Customer_No = 2
        Location_Code = 3
    End Enum

    <System.SerializableAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Partial Public Class Sales_Order
        ''' <summary>
        ''' A Nothing string is left out of the request rather than sent as an empty element. The
        ''' value the server holds arrives in the record that Create and Update return.
        ''' </summary>
        Public Property Key As String
        Public Property No As String
        Public Property Sell_to_Customer_No As String
        Public Property Sell_to_Customer_Name As String
        Public Property Bill_to_Customer_No As String
        ''' <summary>
        ''' Dates have no Specified partner, so they are always written. An unset date goes out as
        ''' Date's default value, midnight on 1 January of year 1.
        ''' </summary>
        Public Property Posting_Date As Date
        Public Property Document_Date As Date
        Public Property Requested_Delivery_Date As Date
        Public Property External_Document_No As String
        Public Property Location_Code As String
        ''' <summary>
        ''' An unset Status is Open, the zero member, and is sent as the text Open.
        ''' </summary>
        Public Property Status As Status
        Public Property Prices_Including_VAT As Boolean
        ''' <summary>
        ''' Each line is written as a Sales_Order_Line element inside a SalesLines wrapper. A
        ''' Nothing array leaves the wrapper out entirely.
        ''' </summary>
        <XmlArrayItemAttribute(IsNullable:=False)> Public Property SalesLines As Sales_Order_Line()
    End Class

    <System.SerializableAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Partial Public Class Sales_Order_Line
        Public Property Key As String
        Public Property Type As Type
        Public Property No As String
        Public Property Variant_Code As String
        Public Property Description As String
        Public Property Location_Code As String
        ''' <summary>
        ''' These decimals are always sent, so an untouched quantity or price goes out as 0 instead
        ''' of being omitted.
        ''' </summary>
        Public Property Quantity As Decimal
        Public Property Qty_to_Ship As Decimal
        Public Property Quantity_Shipped As Decimal
        Public Property Unit_Price As Decimal
        Public Property Line_Discount_Percent As Decimal
        Public Property VAT_Prod_Posting_Group As String
    End Class

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Public Enum Type As Integer
        _blank_ = 0
        G_L_Account = 1
        Item = 2
        Resource = 3
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Public Enum Status As Integer
        Open = 0
        Released = 1
        ''' <summary>
        ''' XmlEnum sets the wire text to Pending_Approval, so that underscore form is what gets
        ''' written and what must arrive when reading. The member name PendingApproval itself never
        ''' appears in the XML.
        ''' </summary>
        <XmlEnumAttribute("Pending_Approval")> PendingApproval = 2
        <XmlEnumAttribute("Pending_Prepayment")> PendingPrepayment = 3
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Sales_Order_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Partial Public Class Sales_Order_Service
        Inherits SoapHttpClientProtocol

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/sales_order:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/sales_order", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/sales_order", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Sales_Order_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Sales_Order", IsNullable:=False)> Sales_Order()
            ' Invoke sends the arguments, in this order, as children of the wrapped ReadMultiple
            ' request. Each filter becomes its own filter element. bookmarkKey and setSize are
            ' passed through unchanged. The response values come back with the return value first.
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            ' Index 0 is the ReadMultiple_Result array. CType passes a Nothing result straight
            ' through rather than turning it into an empty array.
            Return CType(results(0), Sales_Order())
        End Function

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/sales_order:Create", RequestNamespace:="urn:microsoft-dynamics-schemas/page/sales_order", ResponseElementName:="Create_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/sales_order", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub Create(ByRef Sales_Order As Sales_Order)
            ' The record is serialized exactly as the caller filled it. Unset value fields go out
            ' as their defaults.
            Dim results() As Object = Me.Invoke("Create", New Object() {Sales_Order})
            ' ByRef lets the response replace the caller's variable with the deserialized record
            ' from the server. Values the server filled in, such as Key, must be read from that
            ' new object, because the object first passed in is not updated.
            Sales_Order = CType(results(0), Sales_Order)
        End Sub

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/sales_order:Update", RequestNamespace:="urn:microsoft-dynamics-schemas/page/sales_order", ResponseElementName:="Update_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/sales_order", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub Update(ByRef Sales_Order As Sales_Order)
            Dim results() As Object = Me.Invoke("Update", New Object() {Sales_Order})
            ' This is the same replacement as Create, so any other reference to the old object
            ' keeps its pre-update values.
            Sales_Order = CType(results(0), Sales_Order)
        End Sub

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/sales_order:Delete", RequestNamespace:="urn:microsoft-dynamics-schemas/page/sales_order", ResponseElementName:="Delete_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/sales_order", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Delete(ByVal Key As String) As <XmlElementAttribute("Delete_Result")> Boolean
            ' Only the Key string is sent. The Boolean is read from the Delete_Result element.
            Dim results() As Object = Me.Invoke("Delete", New Object() {Key})
            Return CType(results(0), Boolean)
        End Function
    End Class
End Namespace
