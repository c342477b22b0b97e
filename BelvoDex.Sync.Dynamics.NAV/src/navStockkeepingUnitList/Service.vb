' Client side of the Dynamics NAV web service page Stockkeeping_Unit_List: the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navStockkeepingUnitList

    ''' <summary>
    ''' Location_Code is the only filterable field here and also the zero default, so an unset Field
    ''' filters on it.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/stockkeeping_unit_list")>
    Public Enum Stockkeeping_Unit_List_Fields As Integer
        Location_Code = 0
    End Enum

    ''' <summary>
    ''' The names, not the numbers, travel in the XML. Assemble_to_Order is sent and read as that
    ''' exact text.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/stockkeeping_unit_list")>
    Public Enum Assembly_Policy As Integer
        Assemble_to_Stock = 0
        Assemble_to_Order = 1
    End Enum

    ''' <summary>
    ''' Purchase is the only name this enum can read, and it is what an unset field sends.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/stockkeeping_unit_list")>
    Public Enum Replenishment_System As Integer
        Purchase = 0
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Stockkeeping_Unit_List_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/stockkeeping_unit_list")>
    Partial Public Class Stockkeeping_Unit_List_Service
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' The filters go out as repeated filter elements, with the bookmark and set size passed
        ''' through as given.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/stockkeeping_unit_list:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/stockkeeping_unit_list", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/stockkeeping_unit_list", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Stockkeeping_Unit_List_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Stockkeeping_Unit_List", IsNullable:=False)> Stockkeeping_Unit_List()
            ' Invoke returns the response values with the return value first, so index 0 holds the
            ' result array.
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            ' The array items are Stockkeeping_Unit_List elements, and CType leaves a Nothing
            ' result as Nothing.
            Return CType(results(0), Stockkeeping_Unit_List())
        End Function
    End Class
End Namespace
