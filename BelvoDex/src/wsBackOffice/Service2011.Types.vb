' The data types of the back-office SOAP client (Service2011) that its operations send and return.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Namespace wsBackOffice

    ''' <summary>
    ''' XmlType puts each of these types in the service's XML namespace, which XmlSerializer uses to
    ''' qualify the element names it writes, so it must match what the service expects. ClientInfo,
    ''' SoftwareInfo, IpInfo and ExternalDisplay have no members and travel as empty elements.
    ''' </summary>
    <XmlType([Namespace]:="https://service.example/")>
    Public Class ClientInfo
    End Class

    <XmlType([Namespace]:="https://service.example/")>
    Public Class SoftwareInfo
    End Class

    <XmlType([Namespace]:="https://service.example/")>
    Public Class IpInfo
    End Class

    <XmlType([Namespace]:="https://service.example/")>
    Public Class ExternalDisplay
    End Class

    <XmlType([Namespace]:="https://service.example/")>
    Public Class PosPlus_ControlUnit
        ''' <summary>
        ''' Each public read/write property travels as a child element named exactly after the
        ''' property, so renaming one changes what the service receives.
        ''' </summary>
        Public Property No As String
        Public Property Address As String
        Public Property Version As String
    End Class

    <XmlType([Namespace]:="https://service.example/")>
    Public Enum RecieptTypes
        ''' <summary>
        ''' XmlSerializer writes an enum by member name, so the value on the wire is the text
        ''' normal, spelled as declared.
        ''' </summary>
        normal
    End Enum

    <XmlType([Namespace]:="https://service.example/")>
    Public Class PosPlusModel
        Public Property CorporateNumber As String
        Public Property CashierID As Integer
        Public Property ReceiptNumber As Long
        Public Property ReceiptDateTime As Date
        Public Property ReceiptType As RecieptTypes
        Public Property Amount As Decimal
        Public Property Vat1Amount As Decimal
        Public Property Vat2Amount As Decimal
        Public Property Vat3Amount As Decimal
        Public Property LicenseKey As String
        Public Property OrginReceiptID As Long
    End Class

    <XmlType([Namespace]:="https://service.example/")>
    Public Class PosPlusModel5
        Inherits PosPlusModel
        Public Property SerialNumber As String
        Public Property ControlCode As String
    End Class

End Namespace
