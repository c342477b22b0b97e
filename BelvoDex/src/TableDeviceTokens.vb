''' <summary>
''' Holds one device-token record; IDs default to zero, strings to empty, and Enabled to true.
''' </summary>
Public Class TableDeviceTokens

    Property ID As Long = 0

    Property CashID As Long = 0

    Property CreatedBy As String = ""

    Property BongDeviceToken As String = ""

    Property Enabled As Boolean = True

End Class
