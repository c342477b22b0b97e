Imports BelvoDex.Core

''' <summary>
''' The gift card settings page: the magnetic cards sold (MagneticCardTable) with their balance,
''' who sold them and when they were last used. GetData reads the list again.
''' </summary>
Public Class MagneticCardUserControl

    Public Sub GetData()
        Try
            If String.IsNullOrEmpty(Globals.ConnectionString) Then Exit Sub
            UltraGrid1.DataSource = New SqlTable(Globals.ConnectionString, "MagneticCardTable", True, "*", "", "LastUsedDateTime DESC", False)
        Catch ex As Exception
            ErrorHandler(ex, "MagneticCardUserControl.GetData")
        End Try
    End Sub

End Class
