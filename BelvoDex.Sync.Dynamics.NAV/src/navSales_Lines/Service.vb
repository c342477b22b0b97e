' Dynamics NAV web service page Sales_Lines: the filter-field and option types its record and filter
' classes lack (nothing calls this page).
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navSales_Lines

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_lines")>
    Public Enum Sales_Lines_Fields As Integer
        No = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_lines")>
    Public Enum Document_Type As Integer
        Quote = 0
    End Enum
End Namespace
