''' <summary>
''' One product line of a GalsarixSale; productId defaults to empty, quantity to zero.
''' </summary>
<Serializable()>
Public Class GalsarixSaleProduct

    Public Property productId As String = ""
    Public Property quantity As Decimal = 0

End Class
