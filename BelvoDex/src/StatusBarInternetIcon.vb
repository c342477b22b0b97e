''' <summary>The status bar's sign that the till talks to a service on the internet; MainForm.StatusbarInternetPanel shows and hides its panel.</summary>
Public Class StatusBarInternetIcon

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
