''' <summary>
''' Describes one line of a sales document: its type, number, quantities, price, discount and codes.
''' Type defaults to navSales_Order.Type.Item. Numbers start at zero and text at an empty string,
''' except VariantCode, which starts as Nothing, so an unset variant differs from an empty one.
''' </summary>
Public Class SalesDocumentLine

    Public Property Type As navSales_Order.Type = navSales_Order.Type.Item            'Required
    Public Property No As String = ""                                    'Required
    Public Property Quantity As Decimal = 0                                   'Required
    Public Property UnitPrice As Decimal = 0                                  'Optional (enddto navision, utan värde genererat av navision)
    Public Property LineDiscountPercent As Decimal = 0                        'Optional
    Public Property QuantityToShip As Decimal = 0                             'Optional
    Public Property Description As String = ""                                'Optional
    Public Property UnitOfMeasureCode As String = ""
    Public Property VatProdPostingGroup As String = ""
    Public Property VariantCode As String = Nothing
    Public Property LocationCode As String = ""
End Class
