' Chooses which Visma Administration client the sync constructs: a non-empty connection string
' selects the 2017 client with registry-stored credentials, otherwise the older client without
' them, and both read their logging flag from the registry.
Imports System.Web.Services.Description
Imports edtFTPnet
Imports BelvoDex.Core.Entity
Imports BelvoDex.Core.BelvoDexWebService
Imports BelvoDex.Core.BelvoDexWebService2
Imports BelvoDex.Core.Tools
Imports BelvoDex.Integration.Dynamics

Partial Public Class Sync

#Region "Reporting Services"

#End Region

#Region "ERPS"


    Private Function VismaOpen(connectonString)

        ' Only the string's length matters here, since its content is never passed on, and the
        ' argument must not be Nothing.
        If connectonString.Length > 0 Then
            Return New BelvoDex.Sync.VismaAdministration.Adk2017(VismaTools.CompanyPath2016, VismaTools.CommonPath, CBool(GetRegistryValue("ApiLogg", False, "Integration\Visma Administration\Connection", "BelvoDex")), GetRegistryValue("User ID", "", "Integration\Visma Administration\Connection", "BelvoDex"), GetRegistryValue("Password", "", "Integration\Visma Administration\Connection", "BelvoDex"))
        Else
            Return New BelvoDex.Sync.Visma.VismaAdk(VismaTools.CompanyPath2016, VismaTools.CommonPath, CBool(GetRegistryValue("ApiLogg", False, "Integration\Visma Administration\Connection", "BelvoDex")))
        End If
    End Function



#End Region

End Class
