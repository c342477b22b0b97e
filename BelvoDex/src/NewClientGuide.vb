Imports System.Data.SqlClient
Imports BelvoDex.Core

''' <summary>
''' Chooses the company the till works in: an existing company file (*.belvodex) is opened, or a new
''' company database is created on the SQL server set in the SQL server settings (registry Sql) and a
''' company file written for it. ClientFile holds the chosen file after OK.
''' </summary>
Public Class NewClientGuide

    Public Property ClientFile As String = ""

    Private ReadOnly mySqlServerUserControl As SqlServerUserControl

    Public Sub New(ByVal recentFailed As Boolean)
        InitializeComponent()
        Dim path As String = CStr(GetRegistryValue("Path", "", "Sql", "BelvoDex"))
        mySqlServerUserControl = New SqlServerUserControl(path) With {.Dock = DockStyle.Fill}
        ServerPanel.Controls.Add(mySqlServerUserControl)
        If recentFailed Then
            InfoLabel.Text = "Det senast använda företaget kunde inte öppnas. Öppna ett företag eller skapa ett nytt."
        End If
    End Sub

    Private Sub OpenButton_Click(sender As Object, e As EventArgs) Handles OpenButton.Click
        Using openDialog As New OpenFileDialog With {.Filter = "BelvoDex-företag (*.belvodex)|*.belvodex", .InitialDirectory = Globals.MyDocumentsCompanyFolder}
            If openDialog.ShowDialog(Me) = DialogResult.OK Then
                ClientFile = openDialog.FileName
                DialogResult = DialogResult.OK
            End If
        End Using
    End Sub

    Private Sub CreateButton_Click(sender As Object, e As EventArgs) Handles CreateButton.Click
        Dim companyName As String = NameTextBox.Text.Trim
        If companyName.Length = 0 Then
            MsgBox("Ange företagets namn.", MsgBoxStyle.Information, Text)
            NameTextBox.Focus()
            Exit Sub
        End If
        Try
            Cursor = Cursors.WaitCursor
            ' The server, sign-in and path chosen in the SQL server control are what CreateClient reads.
            With mySqlServerUserControl
                SetRegistryValue("ServerName", .ServerNameComboBox.Text, "Sql", "BelvoDex")
                SetRegistryValue("IntegratedSecurity", .IntegratedRadioButton.Checked, "Sql", "BelvoDex")
                SetRegistryValue("Username", .UserNameTextBox.Text, "Sql", "BelvoDex")
                SetRegistryValue("Password", .PasswordTextBox.Text, "Sql", "BelvoDex")
                SetRegistryValue("Path", .DatabasePathTextBox.Text, "Sql", "BelvoDex")
            End With
            ClientFile = CreateClient(companyName)
            DialogResult = DialogResult.OK
        Catch ex As Exception
            Globals.ErrorHandler(ex, "NewClientGuide.CreateClient")
            MsgBox("Företaget kunde inte skapas: " & ex.Message, MsgBoxStyle.Critical, Text)
            DialogResult = DialogResult.Cancel
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Creates the company database with the program's schema, names the company in it and writes the
    ''' company file that points at it. Returns the file's full path.
    ''' </summary>
    Public Shared Function CreateClient(ByVal companyName As String) As String
        Dim serverName As String = CStr(GetRegistryValue("ServerName", "", "Sql", "BelvoDex"))
        Dim userName As String = CStr(GetRegistryValue("Username", "", "Sql", "BelvoDex"))
        Dim password As String = CStr(GetRegistryValue("Password", "", "Sql", "BelvoDex"))
        Dim integratedSecurity As Boolean = CBool(GetRegistryValue("IntegratedSecurity", True, "Sql", "BelvoDex"))
        Dim path As String = CStr(GetRegistryValue("Path", "", "Sql", "BelvoDex")).TrimEnd("\"c)

        Dim database As New SqlDatabase
        Dim databaseName As String = database.Create(serverName, path, companyName, IIf(integratedSecurity, "", userName), IIf(integratedSecurity, "", password))

        Dim builder As New SqlConnectionStringBuilder With {.DataSource = serverName, .InitialCatalog = databaseName}
        If integratedSecurity Then
            builder.IntegratedSecurity = True
        Else
            builder.UserID = userName
            builder.Password = password
        End If
        Dim connectionString As String = builder.ConnectionString

        Using connection As New SqlConnection(connectionString)
            connection.Open()
            Using command As New SqlCommand("UPDATE ClientTable SET Name = @name", connection)
                command.Parameters.AddWithValue("@name", companyName)
                command.ExecuteNonQuery()
            End Using
        End Using

        IO.Directory.CreateDirectory(Globals.MyDocumentsCompanyFolder)
        Dim clientFile As String = IO.Path.Combine(Globals.MyDocumentsCompanyFolder, database.GetCompanyFilename(Globals.MyDocumentsCompanyFolder, companyName, connectionString))
        IO.File.WriteAllText(clientFile, "[Database]" & vbCrLf & "ConnectionString=" & connectionString & vbCrLf)
        Return clientFile
    End Function

End Class
