' Client side of the Dynamics NAV web service page Shop_Item_Card: the SOAP client class with the
' operation Data calls, and the page's record, filter and filter-field types.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItem_Card

    <System.SerializableAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/shop_item_card")>
    Partial Public Class Shop_Item_Card
        ''' <summary>
        ''' Data passes the last card's Key back as bookmarkKey, so the next ReadMultiple call
        ''' starts after that record.
        ''' </summary>
        Public Property Key As String
        Public Property No As String
        Public Property Description As String
    End Class

    <System.SerializableAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/shop_item_card")>
    Partial Public Class Shop_Item_Card_Filter
        ''' <summary>
        ''' Criteria is a string, so Data's True and False become the text "True" and "False" when
        ''' assigned, which Option Strict Off allows.
        ''' </summary>
        Public Property Field As Shop_Item_Card_Fields
        Public Property Criteria As String
    End Class

    ''' <summary>
    ''' XmlSerializer writes these members by name, so a name must match the page's field name
    ''' exactly; the numbers are not sent.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/shop_item_card")>
    Public Enum Shop_Item_Card_Fields As Integer
        No = 0
        Blocked = 1
        Shop_Item = 2
        Last_Date_Modified = 3
    End Enum

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     WebServiceBindingAttribute(Name:="Shop_Item_Card_Binding", [Namespace]:="urn:microsoft-dynamics-schemas/page/shop_item_card")>
    Partial Public Class Shop_Item_Card_Service
        Inherits SoapHttpClientProtocol

        ''' <summary>The address comes from the project's setting; Data sets the one it builds before each call.</summary>
        Public Sub New()
            Me.Url = Global.BelvoDex.Sync.Dynamics.NAV.ShopItem.My.MySettings.Default.BelvoDex_Sync_Dynamics_NAV_ShopItem_navItem_Card_Shop_Item_Card_Service
        End Sub

        ''' <summary>
        ''' The action and namespaces must match the page's schema. The reply is read from the
        ''' ReadMultiple_Result element.
        ''' </summary>
        <SoapDocumentMethodAttribute("urn:microsoft-dynamics-schemas/page/shop_item_card:ReadMultiple", RequestNamespace:="urn:microsoft-dynamics-schemas/page/shop_item_card", ResponseElementName:="ReadMultiple_Result", ResponseNamespace:="urn:microsoft-dynamics-schemas/page/shop_item_card", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReadMultiple(<XmlElementAttribute("filter")> ByVal filter() As Shop_Item_Card_Filter, ByVal bookmarkKey As String, ByVal setSize As Integer) As <XmlArrayAttribute("ReadMultiple_Result"), XmlArrayItemAttribute("Shop_Item_Card", IsNullable:=False)> Shop_Item_Card()
            ' Invoke matches this array to the method's parameters by position, so its order must
            ' stay filter, bookmarkKey, setSize. setSize caps how many cards one call returns.
            Dim results() As Object = Me.Invoke("ReadMultiple", New Object() {filter, bookmarkKey, setSize})
            ' The reply's only part is the card array, which Data reads as one page of results.
            Return CType(results(0), Shop_Item_Card())
        End Function
    End Class
End Namespace
