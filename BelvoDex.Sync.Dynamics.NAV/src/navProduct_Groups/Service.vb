' Client side of the Dynamics NAV web service page Product_Groups: the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navProduct_Groups

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/product_groups")>
    Public Enum Product_Groups_Fields As Integer
        Code = 0
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Product_Groups_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/product_groups")>
    Partial Public Class Product_Groups_Service
        Inherits SoapHttpClientProtocol

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/product_groups:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/product_groups", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/product_groups", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Product_Groups_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Product_Groups", IsNullable:=False)> Product_Groups()
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            Return CType(results(0), Product_Groups())
        End Function
    End Class
End Namespace
