''' <summary>
''' Product record whose properties default to empty strings, zero decimals and False, so unset
''' fields are never null.
''' </summary>
<Serializable()>
Public Class GalsarixProduct

    Public Property id As String = ""
    Public Property productNo As String = ""
    Public Property internalPrice As Decimal = 0
    Public Property mobileAccess As Boolean = False
    Public Property description As String = ""
    Public Property vat As Decimal = 0
    Public Property obsolentProductId As String = ""
End Class
