' The till opens Visma Administration through VismaTools.VismaOpen (Sync Center's VismaTools is compiled in
' as a linked file): the newer interface when a Visma SQL connection string is set, as Sync Center opens it.
Partial Public Class VismaTools

    Public Shared Function VismaOpen(ByVal connectionString As String) As Object
        Dim apiLogg As Boolean = CBool(Core.Tools.GetRegistryValue("ApiLogg", False, "Integration\Visma Administration\Connection", "BelvoDex"))
        If connectionString IsNot Nothing AndAlso connectionString.Length > 0 Then
            Return New Sync.VismaAdministration.Adk2017(CompanyPath2016, CommonPath, apiLogg,
                                                        CStr(Core.Tools.GetRegistryValue("User ID", "", "Integration\Visma Administration\Connection", "BelvoDex")),
                                                        CStr(Core.Tools.GetRegistryValue("Password", "", "Integration\Visma Administration\Connection", "BelvoDex")))
        End If
        Return New Sync.Visma.VismaAdk(CompanyPath2016, CommonPath, apiLogg)
    End Function

End Class
