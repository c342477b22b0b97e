' Client side of the Dynamics NAV web service page Sales_Line_Discounts: the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navSales_Line_Discounts

    ''' <summary>
    ''' Filters can target these four columns. Sales_Type and Type share names with the option enums
    ''' below, but they are distinct types.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_line_discounts")>
    Public Enum Sales_Line_Discounts_Fields As Integer
        Sales_Type = 0
        Sales_Code = 1
        Type = 2
        ''' <summary>
        ''' Code goes out as the text Code, not as 3.
        ''' </summary>
        Code = 3
    End Enum

    ''' <summary>
    ''' Sales-type options are exchanged by name, so these names must match the page's captions for
    ''' reads and filters to work.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_line_discounts")>
    Public Enum Sales_Type As Integer
        Customer = 0
        Customer_Disc_Group = 1
        All_Customers = 2
        ''' <summary>
        ''' Campaign is read and written as its name. Text the enum lacks throws when a response is
        ''' deserialized.
        ''' </summary>
        Campaign = 3
    End Enum

    ''' <summary>
    ''' Within this namespace, Type refers to this enum, so System.Type must be qualified here.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_line_discounts")>
    Public Enum Type As Integer
        Item = 0
        ''' <summary>
        ''' Item_Disc_Group travels as that literal text. Its value 1 stays local.
        ''' </summary>
        Item_Disc_Group = 1
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Sales_Line_Discounts_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/sales_line_discounts")>
    Partial Public Class Sales_Line_Discounts_Service
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' ReadMultiple is bound to the sales_line_discounts namespace. The three arguments are
        ''' wrapped in one request element.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/sales_line_discounts:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/sales_line_discounts", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/sales_line_discounts", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Sales_Line_Discounts_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Sales_Line_Discounts", IsNullable:=False)> Sales_Line_Discounts()
            ' The arguments are packed in declaration order, which matches the wrapped request's
            ' element order.
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            ' The cast returns the record array from index 0, or Nothing if the response carried
            ' none.
            Return CType(results(0), Sales_Line_Discounts())
        End Function
    End Class
End Namespace
