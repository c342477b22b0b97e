' Client side of the Dynamics NAV web service page Item_Cross_Reference_Entries: the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItem_Cross_Reference_Entries

    ''' <summary>
    ''' The field enum's only member shares its name with the option enum declared next, but they
    ''' are separate types: this one names the column a filter tests, the other holds that column's
    ''' value on a record.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_cross_reference_entries")>
    Public Enum Item_Cross_Reference_Entries_Fields As Integer
        Cross_Reference_Type = 0
    End Enum

    ''' <summary>
    ''' Option values are exchanged as member names, so these four names must stay exactly as they
    ''' are for responses to deserialize.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_cross_reference_entries")>
    Public Enum Cross_Reference_Type As Integer
        ''' <summary>
        ''' The empty option travels as the literal text _blank_. A value of 0 still maps here,
        ''' because 0 is the default of an unset field.
        ''' </summary>
        _blank_ = 0
        Customer = 1
        Vendor = 2
        ''' <summary>
        ''' Bar_Code is read and written by its name. Text the enum lacks causes a deserialization
        ''' exception, not a silent default.
        ''' </summary>
        Bar_Code = 3
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Item_Cross_Reference_Entries_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/item_cross_reference_entries")>
    Partial Public Class Item_Cross_Reference_Entries_Service
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' Document-literal, wrapped: the request body is a single ReadMultiple element in the
        ''' item_cross_reference_entries namespace holding filter, bookmarkKey and setSize.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/item_cross_reference_entries:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/item_cross_reference_entries", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/item_cross_reference_entries", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Item_Cross_Reference_Entries_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Item_Cross_Reference_Entries", IsNullable:=False)> Item_Cross_Reference_Entries()
            ' Invoke blocks until the response is parsed and returns its values as an object
            ' array, with the result array first.
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            ' The cast to the record array only succeeds if the response element deserialized as
            ' that type. A missing result yields Nothing.
            Return CType(results(0), Item_Cross_Reference_Entries())
        End Function
    End Class
End Namespace
