''' <summary>
''' Shows the state of a mobile payment (StatusLabel) while a worker thread talks to the payment
''' service; the worker sets DialogResult or closes the dialog. Avbryt (CancelUltraButton) gives
''' Cancel. Without the button the status fills the window (TableLayoutPanel1.SetRowSpan).
''' </summary>
Public Class SeqrSendInvoiceDialog

End Class
