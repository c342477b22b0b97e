' Client side of the Dynamics NAV web service page Location_List: the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navLocation_List

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/location_list")>
    Public Enum Location_List_Fields As Integer
        Code = 0
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Location_List_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/location_list")>
    Partial Public Class Location_List_Service
        Inherits SoapHttpClientProtocol

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/location_list:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/location_list", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/location_list", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Location_List_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Location_List", IsNullable:=False)> Location_List()
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            Return CType(results(0), Location_List())
        End Function
    End Class
End Namespace
