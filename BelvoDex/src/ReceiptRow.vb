''' <summary>
''' Holds one receipt line's counts for an article, split by price kind, with each property starting
''' empty or zero.
''' </summary>
Public Class ReceiptRow
    '{
    '"ArticleNumber" : "a;sdjfh9",
    '"FreePriceCount" : 2303,
    '"CampainPriceCount" : 0,
    '"RegularPriceCount" : 0,
    '"Total" : 2303            
    '}
    Public Property ArticleNumber As String = ""
    Public Property FreePriceCount As Double = 0.0
    Public Property CampainPriceCount As Double = 0.0
    Public Property RegularPriceCount As Double = 0.0
    ''' <summary>
    ''' Set on its own; nothing here keeps it equal to the sum of the three counts.
    ''' </summary>
    Public Property Total As Double = 0.0
End Class
