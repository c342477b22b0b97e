''' <summary>
''' The customer's window: the last article rung up (DescriptionLabel, QuantityLabel,
''' UltraPictureBox1) and the receipt's total (PriceLabel), filled by the till.
''' </summary>
Public Class CustomerDisplayForm

End Class
