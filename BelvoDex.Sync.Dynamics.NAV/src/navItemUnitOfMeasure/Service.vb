' Client side of the Dynamics NAV web service page ItemUnitOfMeasure: the SOAP client class with the operations
' Data and the till call, and the page's record, filter-field and option types that its other files lack.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItemUnitOfMeasure

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/itemunitofmeasure")>
    Public Enum ItemUnitOfMeasure_Fields As Integer
        Item_No = 0
        Code = 1
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="ItemUnitOfMeasure_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/itemunitofmeasure")>
    Partial Public Class ItemUnitOfMeasure_Service
        Inherits SoapHttpClientProtocol

        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/itemunitofmeasure:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/itemunitofmeasure", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/itemunitofmeasure", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As ItemUnitOfMeasure_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("ItemUnitOfMeasure", IsNullable:=False)> ItemUnitOfMeasure()
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            Return CType(results(0), ItemUnitOfMeasure())
        End Function
    End Class
End Namespace
