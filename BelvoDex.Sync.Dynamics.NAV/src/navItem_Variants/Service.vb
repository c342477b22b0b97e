' Client side of the Dynamics NAV web service page Item_Variants: the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItem_Variants

    ''' <summary>
    ''' These two members limit filters to Item_No and Code. Either one goes out by its name.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_variants")>
    Public Enum Item_Variants_Fields As Integer
        Item_No = 0
        ''' <summary>
        ''' Code is serialized as text, so 1 never appears in the request.
        ''' </summary>
        Code = 1
    End Enum

    <System.SerializableAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_variants")>
    Partial Public Class Item_Variants
        ''' <summary>
        ''' Key, like the other properties, becomes a child element named after the property.
        ''' Nothing values are omitted from the XML.
        ''' </summary>
        Public Property Key As String
        ''' <summary>
        ''' Code is filterable through the Code member of the field enum.
        ''' </summary>
        Public Property Code As String
        ''' <summary>
        ''' Item_No is filterable through the Item_No member.
        ''' </summary>
        Public Property Item_No As String
        ''' <summary>
        ''' Description is returned on records but has no matching filter-field member, so
        ''' ReadMultiple cannot filter on it.
        ''' </summary>
        Public Property Description As String
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Item_Variants_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/item_variants")>
    Partial Public Class Item_Variants_Service
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' The wrapped, literal style puts filter, bookmarkKey and setSize inside one ReadMultiple
        ''' element in the item_variants namespace.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/item_variants:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/item_variants", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/item_variants", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Item_Variants_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Item_Variants", IsNullable:=False)> Item_Variants()
            ' The order of the array must match the parameter list, which sets the element order
            ' of the request.
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            ' Index 0 is the ReadMultiple_Result array, and a missing element yields Nothing.
            ' Index 1 and beyond are not used.
            Return CType(results(0), Item_Variants())
        End Function
    End Class
End Namespace
