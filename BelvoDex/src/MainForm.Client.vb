Imports System.Data.SqlClient
Imports BelvoDex.Core

' The start path's company (client) handling and licence fetch: the company database is named by a client
' file (an INI file whose [Database] ConnectionString SqlDatabase reads), the last one opened is kept in
' the registry as RecentDatabase.
Partial Public Class MainForm

    ''' <summary>
    ''' Fetches this computer's licence from the licence server and stores it in the registry. Nothing
    ''' is stored when no licence key is registered or the server gives nothing back.
    ''' </summary>
    Public Sub GetLicense()
        Try
            Dim licenseKey As String = License.GetLicenseKeyInRegistry()
            If String.IsNullOrEmpty(licenseKey) Then Exit Sub

            Dim backOffice As New wsBackOffice.Service2011 With {.Timeout = 30 * 1000}
            Dim licenseByte As Byte() = backOffice.GetLicense2(Globals.WebServiceAuthGuid, licenseKey, My.Application.Info.Version.ToString, Environment.OSVersion.VersionString, licenseKey)
            If licenseByte IsNot Nothing AndAlso licenseByte.Length > 0 Then
                License.SaveLicenseKeyAndByteToRegistry(licenseByte)
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "GetLicense")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the company database that the client file names: the schema is brought up to date, the
    ''' company's tables and screens are loaded, the recent user (user 1 at first) is logged in as at the
    ''' start and the file is remembered as RecentDatabase. False when the file names no database that
    ''' can be opened.
    ''' </summary>
    Private Function ChangeClientDatabase(ByVal clientFile As String) As Boolean
        Try
            Dim database As New SqlDatabase
            Dim connectionString As String = database.GetConnectionStringFromClientFile(clientFile)
            If String.IsNullOrEmpty(connectionString) Then Return False

            Using connection As New SqlConnection(connectionString)
                connection.Open()
            End Using
            database.Update(connectionString)

            Globals.ConnectionString = connectionString
            myCurrentDatabase = clientFile
            My.Computer.Registry.SetValue(Globals.RegistryKeyName, "RecentDatabase", clientFile)

            Globals.ClientTable = New SqlTable(connectionString, "ClientTable", True, "*", "", "", False)
            Globals.VatTable = New SqlTable(connectionString, "VatTable", True, "*", "", "", False)
            Globals.ArticleGroupCategoryTable = New SqlTable(connectionString, "ArticleGroupCategoryTable", True, "*", "", "", False)
            Globals.AccountTable = Nothing
            Globals.ArticlesTableFields = Globals.GetArticlesTableFields()
            Globals.GetArticlesTable()

            InitializeSettings()
            InitializeArticles()
            InitializeCustomers()
            myHistoryTabUserControl.EnsureTable()
            myCashButtonsTable = New SqlTable(connectionString, "CashButtonsTable", True, "*", "LayerID=0", "", False)
            myUsersTable = New SqlTable(connectionString, "UserTable", True, "*", "", "", False)
            myUserGroupsTable = New SqlTable(connectionString, "UserGroupsTable", True, "*", "", "", False)
            myUserFunctionsTable = New SqlTable(connectionString, "UserFunctionsTable", True, "*", "", "", False)
            myCashButtonsPanel.ButtonTable = myCashButtonsTable
            SetClientClosed(True)
            Text = GetMyTitle()
            NewReceipt()
            SetUser(CType(Tools.GetRegistryValue("RecentUser", 1, "Cash", "BelvoDex"), Integer))
            Return True
        Catch ex As Exception
            Globals.ErrorHandler(ex, "ChangeClientDatabase")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Enables the commands that work on a company (True) or disables them while no company is open
    ''' (False). The file tab, where a company is opened or created, stays usable.
    ''' </summary>
    Private Sub SetClientClosed(ByVal clientOpen As Boolean)
        Try
            For Each tab As Infragistics.Win.UltraWinToolbars.RibbonTab In UltraToolbarsManager1.Ribbon.Tabs
                If String.Equals(tab.Key, "FileTab", StringComparison.OrdinalIgnoreCase) Then Continue For
                For Each group As Infragistics.Win.UltraWinToolbars.RibbonGroup In tab.Groups
                    For Each tool As Infragistics.Win.UltraWinToolbars.ToolBase In group.Tools
                        tool.SharedProps.Enabled = clientOpen
                    Next
                Next
            Next
            If Not clientOpen Then
                Globals.ConnectionString = ""
                Text = GetMyTitle()
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "SetClientClosed")
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user open a company file or create a new company database, and opens the chosen one.
    ''' recentFailed tells the dialog that the last company could not be opened.
    ''' </summary>
    Private Sub ShowClientDialog(ByVal recentFailed As Boolean)
        Try
            NewClientGuide = New NewClientGuide(recentFailed)
            Using NewClientGuide
                If NewClientGuide.ShowDialog(Me) = DialogResult.OK AndAlso NewClientGuide.ClientFile.Length > 0 Then
                    If Not ChangeClientDatabase(NewClientGuide.ClientFile) Then
                        SetClientClosed(False)
                    End If
                End If
            End Using
            NewClientGuide = Nothing
        Catch ex As Exception
            Globals.ErrorHandler(ex, "ShowClientDialog")
        End Try
    End Sub

End Class
