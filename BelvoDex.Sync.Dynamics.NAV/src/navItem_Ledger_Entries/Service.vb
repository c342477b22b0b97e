' Client side of the Dynamics NAV web service page Item_Ledger_Entries: the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItem_Ledger_Entries

    ''' <summary>
    ''' Filters on this page can target only Item_No and Location_Code. The names are what is
    ''' serialized, so 1 is never sent for Location_Code.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_ledger_entries")>
    Public Enum Item_Ledger_Entries_Fields As Integer
        Item_No = 0
        ''' <summary>
        ''' Reordering or renumbering these members changes nothing on the wire, but renaming them
        ''' does.
        ''' </summary>
        Location_Code = 1
    End Enum

    ''' <summary>
    ''' Only Purchase is declared. A ledger entry with any other entry-type text makes the whole
    ''' ReadMultiple response fail to deserialize.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_ledger_entries")>
    Public Enum Entry_Type As Integer
        Purchase = 0
    End Enum

    ''' <summary>
    ''' Same constraint as Entry_Type: only _blank_ can be read back, so any other document-type
    ''' text in a response throws during deserialization.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_ledger_entries")>
    Public Enum Document_Type As Integer
        ''' <summary>
        ''' _blank_ is the literal text exchanged for an empty option, and it is also what an unset
        ''' field (0) serializes as.
        ''' </summary>
        _blank_ = 0
    End Enum

    ''' <summary>
    ''' Order_Type likewise accepts only _blank_ when records are read.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_ledger_entries")>
    Public Enum Order_Type As Integer
        _blank_ = 0
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Item_Ledger_Entries_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/item_ledger_entries")>
    Partial Public Class Item_Ledger_Entries_Service
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' The ReadMultiple operation is bound to the item_ledger_entries namespace. A mismatch
        ''' with the server's binding makes the call fail with a SOAP fault.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/item_ledger_entries:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/item_ledger_entries", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/item_ledger_entries", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Item_Ledger_Entries_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Item_Ledger_Entries", IsNullable:=False)> Item_Ledger_Entries()
            ' Invoke returns the out values in order. Only index 0, the record array, is used.
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            ' An absent result array comes back as Nothing, so callers should check for it before
            ' looping.
            Return CType(results(0), Item_Ledger_Entries())
        End Function
    End Class
End Namespace
