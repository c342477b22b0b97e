''' <summary>
''' Holds the details of one warning: its type code, denomination and count, their display strings,
''' a message and extra information.
''' </summary>
Public Class CashGuardWarningClass
    Property warningType As Int16
    Property denomination As Integer
    Property numberOf As Int16
    Property typeString As String
    Property denominationString As String
    Property warningMessage As String
    Property extInfo As String
End Class
