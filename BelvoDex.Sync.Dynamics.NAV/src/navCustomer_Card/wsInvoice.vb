' The option values and sub-page records that the customer_card page record compiled in from
' the till's wsInvoice\Customer_Card.vb uses, in its namespace.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsInvoice

    ''' <summary>
    ''' XmlSerializer writes and reads these members by name, not by number, so the integer values
    ''' matter only to code that casts or compares them, and renaming a member changes the text on
    ''' the wire.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Blocked As Integer
        ''' <summary>
        ''' A field of this type starts at 0, this member, and is written as the literal text
        ''' _blank_.
        ''' </summary>
        _blank_ = 0
        Ship = 1
        Invoice = 2
        All = 3
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Application_Method As Integer
        ''' <summary>
        ''' Manual is both the default and the only member, so it is the only value a field of this
        ''' type can send or accept.
        ''' </summary>
        Manual = 0
    End Enum

    ''' <summary>
    ''' With _blank_ as its only member, any other text the service returns for a field of this type
    ''' makes XmlSerializer throw while reading the response.
    ''' </summary>
    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Approval_Status As Integer
        _blank_ = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Auto_Giro_Type As Integer
        _blank_ = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Copy_Sell_to_Addr_to_Qte_From As Integer
        Company = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Partner_Type As Integer
        _blank_ = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Reserve As Integer
        Never = 0
    End Enum

    <System.SerializableAttribute(), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Public Enum Shipping_Advice As Integer
        ''' <summary>
        ''' The brackets only escape the Visual Basic keyword; the serialized text is Partial.
        ''' </summary>
        [Partial] = 0
    End Enum

    <System.SerializableAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Partial Public Class Aged_Acc_Receivable_Chart
    End Class

    <System.SerializableAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>
    Partial Public Class Sales_Price_and_Line_Discounts
    End Class
End Namespace
