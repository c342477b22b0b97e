' The newer Visma Administration interface (ADK 2017 and later) that Sync.VismaOpen.vb and VismaSettingsDialog.CompaniesAndPayways.vb open when a
' Visma SQL connection string is set: the same company API as BelvoDex.Sync.Visma.VismaAdk, opened with the user ID and
' password stored under Integration\Visma Administration\Connection.
Namespace Global.BelvoDex.Sync.VismaAdministration

    Public Class PayWay
        Public Property Code As String = ""
        Public Property Description As String = ""
        Public Property Account As String = ""
    End Class

    Public Class Adk2017
        Inherits BelvoDex.Sync.Visma.VismaAdk

        Public ReadOnly Property UserID As String
        Public ReadOnly Property Password As String

        Sub New(companyPath As String, commonPath As String, apiLogg As Boolean, userID As String, password As String)
            MyBase.New(companyPath, commonPath, apiLogg)
            Me.UserID = userID
            Me.Password = password
        End Sub

        Public Shadows Function GetPaywayAsList() As List(Of PayWay)
            Return MyBase.GetPaywayAsList().Select(Function(p) New PayWay With {.Code = p.Code, .Description = p.Description, .Account = p.Account}).ToList
        End Function
    End Class
End Namespace
