''' <summary>
''' The gift card payment of the restaurant till: the gift card dialog in a larger type for touch
''' screens.
''' </summary>
Public Class PinchosMagneticCardDialog
    Inherits MagneticCardDialog

    Public Sub New()
        MyBase.New()
        Font = New Font(Font.FontFamily, 12)
    End Sub

End Class
