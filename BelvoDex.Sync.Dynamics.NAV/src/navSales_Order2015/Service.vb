' Client side of the Dynamics NAV web service page Sales_Order (2015): the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navSales_Order2015

    ''' <summary>
    ''' Only No is listed, so filters built in this namespace can target no other field. An unset
    ''' Field, 0, also means No.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Public Enum Sales_Order_Fields As Integer
        No = 0
    End Enum

    <System.SerializableAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Partial Public Class Sales_Order
        ''' <summary>
        ''' This class shares its XML namespace with the other Sales_Order classes but is a separate
        ''' .NET type. Only this namespace's service class takes it.
        ''' </summary>
        Public Property Key As String
        Public Property No As String
        Public Property Sell_to_Customer_No As String
        Public Property Sell_to_Contact As String
        ''' <summary>
        ''' With no Specified partner, these dates are always written. An unset one goes out as
        ''' Date's default value.
        ''' </summary>
        Public Property Posting_Date As Date
        Public Property Document_Date As Date
        Public Property Requested_Delivery_Date As Date
        Public Property External_Document_No As String
        Public Property Salesperson_Code As String
        Public Property Location_Code As String
        Public Property Shortcut_Dimension_1_Code As String
        Public Property Shortcut_Dimension_2_Code As String
        Public Property Prices_Including_VAT As Boolean
        ''' <summary>
        ''' Lines are written as Sales_Order_Line items inside a SalesLines wrapper, and a Nothing
        ''' array omits the wrapper.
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
        ''' Quantity, Qty_to_Ship and Unit_Price have no flag, so they are always sent, as 0 when
        ''' untouched.
        ''' </summary>
        Public Property Quantity As Decimal
        Public Property Qty_to_Ship As Decimal
        Public Property Unit_of_Measure_Code As String
        Public Property Unit_Price As Decimal
        Public Property VAT_Prod_Posting_Group As String
        ''' <summary>
        ''' XmlSerializer pairs this value with Line_Discount_PercentSpecified by name. The value is
        ''' written only when the flag is True, and the flag is set on reading when the element was
        ''' present. Setting the percent alone therefore leaves it out of Create and Update.
        ''' </summary>
        Public Property Line_Discount_Percent As Decimal
        ''' <summary>
        ''' XmlIgnore keeps the flag itself from becoming an element; its only role is to switch its
        ''' partner on and off.
        ''' </summary>
        <XmlIgnoreAttribute()> Public Property Line_Discount_PercentSpecified As Boolean
        ''' <summary>
        ''' Every following value and Specified pair behaves the same way. For example,
        ''' Total_VAT_Amount = 25 with its flag left False sends nothing for that field.
        ''' </summary>
        Public Property Total_Amount_Incl_VAT As Decimal
        <XmlIgnoreAttribute()> Public Property Total_Amount_Incl_VATSpecified As Boolean
        Public Property Total_Amount_Excl_VAT As Decimal
        <XmlIgnoreAttribute()> Public Property Total_Amount_Excl_VATSpecified As Boolean
        Public Property Total_VAT_Amount As Decimal
        <XmlIgnoreAttribute()> Public Property Total_VAT_AmountSpecified As Boolean
        Public Property Invoice_Discount_Amount As Decimal
        <XmlIgnoreAttribute()> Public Property Invoice_Discount_AmountSpecified As Boolean
        Public Property Allow_Invoice_Disc As Boolean
        <XmlIgnoreAttribute()> Public Property Allow_Invoice_DiscSpecified As Boolean
        Public Property Invoice_Disc_Pct As Decimal
        <XmlIgnoreAttribute()> Public Property Invoice_Disc_PctSpecified As Boolean
        Public Property Line_Discount_Amount As Decimal
        <XmlIgnoreAttribute()> Public Property Line_Discount_AmountSpecified As Boolean
        ''' <summary>
        ''' For Booleans the flag is the only way to tell an absent element from a False one after
        ''' reading, because both leave the value False.
        ''' </summary>
        Public Property SalesPriceExist As Boolean
        <XmlIgnoreAttribute()> Public Property SalesPriceExistSpecified As Boolean
        Public Property SalesLineDiscExists As Boolean
        <XmlIgnoreAttribute()> Public Property SalesLineDiscExistsSpecified As Boolean
    End Class

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Public Enum Type As Integer
        _blank_ = 0
        G_L_Account = 1
        Item = 2
        Resource = 3
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Sales_Order_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Partial Public Class Sales_Order_Service
        Inherits SoapHttpClientProtocol

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/sales_order:Create", RequestNamespace:="urn:microsoft-dynamics-schemas/page/sales_order", ResponseElementName:="Create_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/sales_order", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub Create(ByRef Sales_Order As Sales_Order)
            ' The caller's record is sent, including only the optional values whose flags are
            ' True.
            Dim results() As Object = Me.Invoke("Create", New Object() {Sales_Order})
            ' The caller's variable is replaced by the returned record, which carries the server's
            ' Key and flags set for each optional element the response held.
            Sales_Order = CType(results(0), Sales_Order)
        End Sub

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/sales_order:Update", RequestNamespace:="urn:microsoft-dynamics-schemas/page/sales_order", ResponseElementName:="Update_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/sales_order", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub Update(ByRef Sales_Order As Sales_Order)
            Dim results() As Object = Me.Invoke("Update", New Object() {Sales_Order})
            ' This works as in Create: the passed object is swapped for the response object, and
            ' older references keep the values that were sent.
            Sales_Order = CType(results(0), Sales_Order)
        End Sub
    End Class
End Namespace
