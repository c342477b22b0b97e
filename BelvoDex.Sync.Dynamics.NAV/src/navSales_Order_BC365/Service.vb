' Client side of the Dynamics NAV web service page Sales_Order (Business Central): the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navSales_Order_BC365

    ''' <summary>
    ''' With No as the only member, filters in this namespace can name no other field, and an unset
    ''' Field also means No.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Public Enum Sales_Order_Fields As Integer
        No = 0
    End Enum

    <System.SerializableAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Partial Public Class Sales_Order_Line
        ''' <summary>
        ''' This line type belongs to this namespace only and is not interchangeable with the
        ''' same-named classes elsewhere.
        ''' </summary>
        Public Property Key As String
        Public Property Type As Type
        Public Property No As String
        Public Property Variant_Code As String
        Public Property Description As String
        Public Property Location_Code As String
        ''' <summary>
        ''' Values without a Specified partner, such as Quantity and Unit_Price, are always written,
        ''' as 0 when untouched.
        ''' </summary>
        Public Property Quantity As Decimal
        Public Property Qty_to_Ship As Decimal
        Public Property Unit_of_Measure_Code As String
        Public Property Unit_Price As Decimal
        Public Property VAT_Prod_Posting_Group As String
        Public Property Line_Discount_Percent As Decimal
        ''' <summary>
        ''' The percent is sent only when this flag is True, and the flag is set after reading when
        ''' the service included the element.
        ''' </summary>
        <XmlIgnoreAttribute()> Public Property Line_Discount_PercentSpecified As Boolean
        ''' <summary>
        ''' From here each value has a flag. A read Line_Amount of 0 with Line_AmountSpecified False
        ''' means the element was absent, not that the amount is zero.
        ''' </summary>
        Public Property Line_Amount As Decimal
        <XmlIgnoreAttribute()> Public Property Line_AmountSpecified As Boolean
        ''' <summary>
        ''' For sending, each value needs its flag set. For example, TotalSalesLine_Line_Amount =
        ''' 100 goes out only when TotalSalesLine_Line_AmountSpecified is True.
        ''' </summary>
        Public Property TotalSalesLine_Line_Amount As Decimal
        <XmlIgnoreAttribute()> Public Property TotalSalesLine_Line_AmountSpecified As Boolean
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
        ''' The Boolean pairs follow the same rule, so False and absent are told apart only by the
        ''' flag.
        ''' </summary>
        Public Property SalesPriceExist As Boolean
        <XmlIgnoreAttribute()> Public Property SalesPriceExistSpecified As Boolean
        Public Property SalesLineDiscExists As Boolean
        <XmlIgnoreAttribute()> Public Property SalesLineDiscExistsSpecified As Boolean
    End Class

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Public Enum Type As Integer
        ''' <summary>
        ''' An unset Type is _blank_, the zero member, and that text is what gets sent.
        ''' </summary>
        _blank_ = 0
        G_L_Account = 1
        Item = 2
        Resource = 3
    End Enum

    ''' <summary>
    ''' With Open as the only member, any other status text fails to deserialize into this enum, and
    ''' an unset value is written as Open.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Public Enum Status As Integer
        Open = 0
    End Enum

    ''' <summary>
    ''' This and the single-member enums after it accept only their one listed name when read. An
    ''' unset field of any of them is sent as that zero member.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Public Enum Has_Comments As Integer
        _blank_ = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Public Enum IC_Direction As Integer
        Outgoing = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Public Enum IC_Status As Integer
        ''' <summary>
        ''' The brackets only escape the keyword, so the member is written and read as New.
        ''' </summary>
        [New] = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Public Enum Job_Queue_Status As Integer
        _blank_ = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Public Enum Shipping_Advice As Integer
        ''' <summary>
        ''' As with New, the brackets escape the keyword, and the wire text is Partial.
        ''' </summary>
        [Partial] = 0
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Sales_Order_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>
    Partial Public Class Sales_Order_Service
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' The record goes out with only the flagged optional values included.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/sales_order:Create", RequestNamespace:="urn:microsoft-dynamics-schemas/page/sales_order", ResponseElementName:="Create_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/sales_order", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub Create(ByRef Sales_Order As Sales_Order)
            Dim results() As Object = Me.Invoke("Create", New Object() {Sales_Order})
            ' ByRef hands back the server's record in place of the one passed in, so the Key and
            ' the totals must be read from the replacement.
            Sales_Order = CType(results(0), Sales_Order)
        End Sub

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/sales_order:Update", RequestNamespace:="urn:microsoft-dynamics-schemas/page/sales_order", ResponseElementName:="Update_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/sales_order", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub Update(ByRef Sales_Order As Sales_Order)
            Dim results() As Object = Me.Invoke("Update", New Object() {Sales_Order})
            ' The same replacement as Create applies, so a reference to the object sent keeps its
            ' old values.
            Sales_Order = CType(results(0), Sales_Order)
        End Sub
    End Class
End Namespace
