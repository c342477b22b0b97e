''' <summary>
''' Holds one customer's details as plain text properties: identity, address, registration numbers,
''' contact data and posting groups. Every property starts as an empty string, so an unset field
''' reads as empty rather than Nothing.
''' </summary>
Public Class Customer

    Public Property No As String = ""
    Public Property Name As String = ""
    Public Property Address As String = ""
    Public Property PostCode As String = ""
    Public Property City As String = ""
    Public Property VATRegistrationNo As String = ""
    Public Property RegistrationNo As String = ""
    Public Property Contact As String = ""
    Public Property Email As String = ""
    Public Property PhoneNo As String = ""

    '---Added in version 9
    Public Property GenBusPostingGroup As String = ""
    Public Property VATBusPostingGroup As String = ""
    Public Property PostingGroup As String = ""

End Class
