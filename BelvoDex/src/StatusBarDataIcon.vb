''' <summary>The status bar's sign that the till is working on its data; MainForm.StatusbarDataPanel shows and hides its panel.</summary>
Public Class StatusBarDataIcon

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
