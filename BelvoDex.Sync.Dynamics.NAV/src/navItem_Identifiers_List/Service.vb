' Client side of the Dynamics NAV web service page Item_Identifiers_List: the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItem_Identifiers_List

    ''' <summary>
    ''' Code is the only filterable column here. Because a filter's Field is a value type, an unset
    ''' Field is 0 and still goes out as Code.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_identifiers_list")>
    Public Enum Item_Identifiers_List_Fields As Integer
        ''' <summary>
        ''' Sent as the text Code, not the number 0.
        ''' </summary>
        Code = 0
    End Enum

    <System.SerializableAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_identifiers_list")>
    Partial Public Class Item_Identifiers_List
        ''' <summary>
        ''' Each property serializes as a child element named after it. A property left Nothing is
        ''' omitted from the XML rather than sent empty.
        ''' </summary>
        Public Property Key As String
        ''' <summary>
        ''' Code is the same column that the filter enum's single member points at.
        ''' </summary>
        Public Property Code As String
        ''' <summary>
        ''' Item_No is read back from responses. It is not listed in the filter enum, so
        ''' ReadMultiple cannot filter on it.
        ''' </summary>
        Public Property Item_No As String
    End Class

    <System.SerializableAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_identifiers_list")>
    Partial Public Class Item_Identifiers_List_Filter
        ''' <summary>
        ''' Field goes on the wire as the member's name, for example Code, inside the filter
        ''' element.
        ''' </summary>
        Public Property Field As Item_Identifiers_List_Fields
        ''' <summary>
        ''' Criteria is sent as given. If it is Nothing, the Criteria element is left out of that
        ''' filter.
        ''' </summary>
        Public Property Criteria As String
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Item_Identifiers_List_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/item_identifiers_list")>
    Partial Public Class Item_Identifiers_List_Service
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' The XmlArrayItem setting expects each returned record in an Item_Identifiers_List
        ''' element. IsNullable False means no empty xsi:nil items are expected inside the array.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/item_identifiers_list:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/item_identifiers_list", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/item_identifiers_list", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Item_Identifiers_List_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Item_Identifiers_List", IsNullable:=False)> Item_Identifiers_List()
            ' filter, bookmarkKey and setSize are packed in declaration order, matching the
            ' wrapped request's element order.
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            ' results(0) is the response array. Casting Nothing gives Nothing, so an absent result
            ' does not throw here.
            Return CType(results(0), Item_Identifiers_List())
        End Function
    End Class
End Namespace
