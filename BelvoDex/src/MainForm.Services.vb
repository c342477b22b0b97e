' MainForm's clients of the maker's services that its code calls by the service's name.
Partial Public Class MainForm

    ''' <summary>The Pinchos service that gift card sales are reported to (MainForm.SaveAfterPayment.vb).</summary>
    Private wsPinchos As New wsPinchos.BelvoDex

End Class
