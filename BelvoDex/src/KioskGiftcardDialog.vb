''' <summary>
''' The kiosk's gift card payment: the gift card form shown over the kiosk without a title bar.
''' </summary>
Public Class KioskGiftcardDialog
    Inherits GiftcardScanForm

    Public Sub New()
        MyBase.New()
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.Manual
        TopMost = True
    End Sub

End Class
