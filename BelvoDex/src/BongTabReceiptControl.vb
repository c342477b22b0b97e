''' <summary>
''' The receipt as the customer's external display shows it: the shop's name on top, the
''' receipt's rows (UltraGrid1) and, below, its payments (UltraGrid2).
''' </summary>
Public Class BongTabReceiptControl

End Class
