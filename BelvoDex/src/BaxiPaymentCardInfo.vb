' Holds the details of one card payment in shared properties, so all code reads and writes a
' single copy rather than per-instance values.
Imports BelvoDex.BaxiCadena
Imports BelvoDex.BpTi
Imports System.Net.Sockets
Imports BelvoDex.BpTi.Messages
Imports BelvoDex.My

''' <summary>
''' Every member is Shared, so values set for one payment remain until another assignment replaces
''' them.
''' </summary>
Public Class BaxiPaymentCardInfo
    Public Shared Property Acquirer As String
    Public Shared Property StoreNumber As String
    Public Shared Property TermId As String
    Public Shared Property CreateDateTime As Date
    Public Shared Property PurchaseType As String
    Public Shared Property Amount As Decimal
    Public Shared Property Vat As Decimal
    Public Shared Property Total As Decimal

    Public Shared Property MaskedNumber As String
    Public Shared Property Type As String
    Public Shared Property PaymentInfo As String
    Public Shared Property RRN As String
    Public Shared Property AID As String
    Public Shared Property TVR As String
    Public Shared Property TSI As String
    Public Shared Property VerificationMethod As Integer

End Class
