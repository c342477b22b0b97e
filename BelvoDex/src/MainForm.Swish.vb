' Swish: the polling thread (MainForm.SwishPayments.vb) calls SwishPaid on the UI thread when the payment request is
' paid; the waiting dialog then closes with OK, which keeps the Swish amount on the receipt.
Partial Public Class MainForm

    Private Sub SwishPaid()
        With mySeqrSendInvoiceDialog
            .StatusLabel.Text = "Betalning klar"
            .CancelUltraButton.Visible = False
            Application.DoEvents()
            Threading.Thread.Sleep(1000)
            .DialogResult = DialogResult.OK
        End With
    End Sub

End Class
