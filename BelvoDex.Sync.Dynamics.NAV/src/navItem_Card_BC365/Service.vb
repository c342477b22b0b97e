' Client side of the Dynamics NAV web service page Item_Card (Business Central): the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItem_Card_BC365

    ''' <summary>
    ''' XmlSerializer writes and reads these members by name under the item_card namespace, so each
    ''' name must match the page's option text exactly; the integer values never go on the wire.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")>
    Public Enum StockoutWarningDefaultYes As Integer
        ''' <summary>
        ''' The brackets only escape the VB keyword Default; the member still serializes as the text
        ''' Default.
        ''' </summary>
        [Default] = 0
        No = 1
        Yes = 2
    End Enum

    ''' <summary>
    ''' Inside this namespace the bare name Type resolves to this enum, so code here that needs
    ''' System.Type must qualify it fully.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")>
    Public Enum Type As Integer
        Inventory = 0
        Service = 1
        ''' <summary>
        ''' Non_Inventory travels as that literal text, not as 2, so renaming a member breaks
        ''' matching with the server even if its value is kept.
        ''' </summary>
        Non_Inventory = 2
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Item_Card_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")>
    Partial Public Class Item_Card_Service
        Inherits SoapHttpClientProtocol

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/item_card:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/item_card", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/item_card", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Item_Card_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Item_Card", IsNullable:=False)> Item_Card()
            ' Invoke serializes filter, bookmarkKey and setSize, in this order, as children of the
            ' wrapped ReadMultiple request, and returns the response's values with the
            ' ReadMultiple_Result array at index 0.
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            ' If the server returns no array element, results(0) is Nothing and the cast passes
            ' Nothing through instead of throwing, so callers must check before looping.
            Return CType(results(0), Item_Card())
        End Function
    End Class
End Namespace
