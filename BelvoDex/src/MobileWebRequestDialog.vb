''' <summary>
''' The payment dialog of Swish, Klarna and Svea Ekonomi: the mobile payment dialog, shown over the
''' till.
''' </summary>
Public Class MobileWebRequestDialog
    Inherits SeqrSendInvoiceDialog

    Public Sub New()
        MyBase.New()
        TopMost = True
    End Sub

End Class
