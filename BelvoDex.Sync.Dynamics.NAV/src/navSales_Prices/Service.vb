' Client side of the Dynamics NAV web service page Sales_Prices: the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navSales_Prices

    ''' <summary>
    ''' Member names are the filter text sent to the service, and an unset Field is Sales_Type, the
    ''' zero member.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_prices")>
    Public Enum Sales_Prices_Fields As Integer
        Sales_Type = 0
        Item_No = 1
        Sales_Code = 2
    End Enum

    ''' <summary>
    ''' An unset Sales_Type serializes as Customer. Only these four names can be read back into it.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_prices")>
    Public Enum Sales_Type As Integer
        Customer = 0
        Customer_Price_Group = 1
        All_Customers = 2
        Campaign = 3
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Sales_Prices_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/sales_prices")>
    Partial Public Class Sales_Prices_Service
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' Each filter becomes a separate filter element. bookmarkKey and setSize are sent
        ''' unchanged, so paging is whatever the server applies to them.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/sales_prices:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/sales_prices", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/sales_prices", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Sales_Prices_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Sales_Prices", IsNullable:=False)> Sales_Prices()
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            ' Index 0 of Invoke's result is the ReadMultiple_Result array of Sales_Prices items,
            ' and a Nothing result passes through as Nothing.
            Return CType(results(0), Sales_Prices())
        End Function
    End Class
End Namespace
