' Client side of the Dynamics NAV web service page VAT_Posting_Setup: the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navVAT_Posting_Setup

    ''' <summary>
    ''' The names become the Field text in each filter. An unset Field is VAT_Identifier, the zero
    ''' member, not VAT_Percent.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/vat_posting_setup")>
    Public Enum VAT_Posting_Setup_Fields As Integer
        VAT_Identifier = 0
        VAT_Percent = 1
    End Enum

    <System.SerializableAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/vat_posting_setup")>
    Partial Public Class VAT_Posting_Setup
        ''' <summary>
        ''' Strings left as Nothing are omitted when written, while VAT_Percent is always written,
        ''' as 0 if unset.
        ''' </summary>
        Public Property Key As String
        Public Property VAT_Prod_Posting_Group As String
        Public Property VAT_Identifier As String
        Public Property VAT_Percent As Decimal
    End Class

    <System.SerializableAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/vat_posting_setup")>
    Partial Public Class VAT_Posting_Setup_Filter
        ''' <summary>
        ''' Field is a value type and is always sent, so a filter without an explicit Field filters
        ''' on VAT_Identifier.
        ''' </summary>
        Public Property Field As VAT_Posting_Setup_Fields
        ''' <summary>
        ''' Criteria is sent as plain text with no checking on this side. For example, Field
        ''' VAT_Percent with Criteria 25 becomes a Field element holding VAT_Percent and a Criteria
        ''' element holding 25.
        ''' </summary>
        Public Property Criteria As String
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="VAT_Posting_Setup_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/vat_posting_setup")>
    Partial Public Class VAT_Posting_Setup_Service
        Inherits SoapHttpClientProtocol

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/vat_posting_setup:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/vat_posting_setup", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/vat_posting_setup", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As VAT_Posting_Setup_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("VAT_Posting_Setup", IsNullable:=False)> VAT_Posting_Setup()
            ' Each filter in the array becomes its own filter element, and no filter elements are
            ' sent when the array is Nothing or empty.
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            ' The first Invoke value is the ReadMultiple_Result array of VAT_Posting_Setup items,
            ' returned as is, including Nothing.
            Return CType(results(0), VAT_Posting_Setup())
        End Function
    End Class
End Namespace
