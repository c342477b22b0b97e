' Dynamics NAV web service page Sales_Order_List: the filter-field and option types its record and filter
' classes lack (nothing calls this page).
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navSales_Order_List

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order_list")>
    Public Enum Sales_Order_List_Fields As Integer
        No = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order_list")>
    Public Enum Status As Integer
        Open = 0
    End Enum
End Namespace
