''' <summary>
''' Describes a price list and, through ArticlePrice, an article's price on one list;
''' ArticlePrice.Pricelist starts as Nothing until set.
''' </summary>
Public Class Pricelist

  Public Property Code As String = ""
  Public Property Description As String = ""
  Public Property InclVat As Boolean = False
End Class

Public Class ArticlePrice

  Public Property ArticleNumber As String = ""
  Public Property Pricelist As Pricelist = Nothing

  Public Property PriceExclVat As Decimal = 0
  Public Property PriceInclVat As Decimal = 0
  Public Property VatAddProcent As Decimal = 0
  Public Property VatSubstractProcent As Decimal = 0
End Class
