''' <summary>
''' The sale page: the receipt on the left (HomeReceiptUltraPanel) and the touch buttons, pay panels
''' and number pad on the right (HomeButtonsUltraPanel); MainForm puts its controls into the two.
''' </summary>
Public Class HomeUserControl

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
