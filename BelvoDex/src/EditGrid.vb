Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' A grid whose rows the user edits in place (the article's identifiers and variants); the host
''' binds UltraGrid1 and lays it out in InitializeLayout.
''' </summary>
Public Class EditGrid

    Public Event InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs)

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub UltraGrid1_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles UltraGrid1.InitializeLayout
        RaiseEvent InitializeLayout(sender, e)
    End Sub

End Class
