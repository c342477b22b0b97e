''' <summary>
''' A question answered with Ja, Nej or Avbryt (ErrorUltraButton). ShowDialog returns Yes, No or
''' Cancel; closing the window also gives Cancel.
''' </summary>
Public Class YesNoCancelDialog

End Class
