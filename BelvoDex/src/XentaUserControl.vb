''' <summary>
''' The card terminal's status box in the ribbon. It is the same box as the cash machine's, so
''' MainForm can keep either in a CashGuardUserControl field.
''' </summary>
Public Class XentaUserControl
    Inherits CashGuardUserControl

    Public Enum ColorTheeme
        Green = 0
        Yellow = 1
        Red = 2
    End Enum

End Class
