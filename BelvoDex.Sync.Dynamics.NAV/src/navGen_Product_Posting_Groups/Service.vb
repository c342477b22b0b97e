' Client side of the Dynamics NAV web service page Gen_Product_Posting_Groups: the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navGen_Product_Posting_Groups

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/gen_product_posting_groups")>
    Public Enum Gen_Product_Posting_Groups_Fields As Integer
        ''' <summary>
        ''' Code is the sole member, so it is both the default and the only field name this type can
        ''' carry, and it is written as the text Code.
        ''' </summary>
        Code = 0
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Gen_Product_Posting_Groups_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/gen_product_posting_groups")>
    Partial Public Class Gen_Product_Posting_Groups_Service
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' ReadMultiple is the only operation this class declares here, so these groups are only
        ''' read; each filter entry becomes its own filter element inside the request.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/gen_product_posting_groups:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/gen_product_posting_groups", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/gen_product_posting_groups", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Gen_Product_Posting_Groups_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Gen_Product_Posting_Groups", IsNullable:=False)> Gen_Product_Posting_Groups()
            ' Invoke blocks until the response arrives and returns its out values, with the result
            ' array first.
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            ' The records come back inside ReadMultiple_Result as Gen_Product_Posting_Groups
            ' elements; CType passes a Nothing result through unchanged.
            Return CType(results(0), Gen_Product_Posting_Groups())
        End Function
    End Class
End Namespace
