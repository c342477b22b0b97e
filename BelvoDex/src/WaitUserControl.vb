''' <summary>Covers the till while a receipt is saved and printed (MainForm.WaitMode).</summary>
Public Class WaitUserControl

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
