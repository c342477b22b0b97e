' Client side of the Dynamics NAV web service page Item_Categories: the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItem_Categories

    ''' <summary>
    ''' With one member, every filter built on this enum targets Code. The name Code, not 0, is what
    ''' the request carries.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_categories")>
    Public Enum Item_Categories_Fields As Integer
        Code = 0
    End Enum

    ''' <summary>
    ''' Only FIFO is declared, so a response carrying any other costing-method text makes
    ''' XmlSerializer throw instead of falling back to a default member.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_categories")>
    Public Enum Def_Costing_Method As Integer
        FIFO = 0
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Item_Categories_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/item_categories")>
    Partial Public Class Item_Categories_Service
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' The SOAPAction and namespaces here must match the item_categories binding. Literal,
        ''' wrapped style nests the three arguments inside one ReadMultiple element.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/item_categories:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/item_categories", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/item_categories", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Item_Categories_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Item_Categories", IsNullable:=False)> Item_Categories()
            ' The argument order in this array follows the method's parameter list, which is the
            ' element order the wrapped request is written in.
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            ' Index 0 holds the deserialized ReadMultiple_Result array. Nothing comes back as
            ' Nothing rather than as an empty array.
            Return CType(results(0), Item_Categories())
        End Function
    End Class
End Namespace
