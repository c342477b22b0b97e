' Dynamics NAV web service page Item_Units_of_Measure: the filter-field and option types its record and filter
' classes lack (nothing calls this page).
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItem_Units_of_Measure

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_units_of_measure")>
    Public Enum Item_Units_of_Measure_Fields As Integer
        Item_No = 0
        Code = 1
    End Enum
End Namespace
