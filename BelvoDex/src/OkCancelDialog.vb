''' <summary>
''' A question answered with OK or Avbryt (ErrorUltraButton). ShowDialog returns OK or Cancel.
''' </summary>
Public Class OkCancelDialog

End Class
