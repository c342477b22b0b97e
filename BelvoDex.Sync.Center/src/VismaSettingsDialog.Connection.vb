' Builds the SQL connection string for the chosen Visma company and adjusts the connection
' controls to the kind of installation it finds. BuildConnectionString reads Ftg.ini in the
' company folder. A DBInstance entry shows the server, user and password fields and builds the
' shared vismaConnectionString from them; without that entry the fields are hidden and the string
' is emptied. Leaving the server field runs it again, so edits reach the string. Picking a new
' root folder clears the company combo, and entering the server or user field puts black help text
' in InfoUltraLabel, replacing any red warning.
Partial Public Class VismaSettingsDialog
    Inherits System.Windows.Forms.Form

    Private Sub BuildConnectionString()

        Try

            ' The combo's Value is the company folder; for example "C:\Ftg\F0001" gives
            ' "C:\Ftg\F0001\Ftg.ini". If that file does not exist, nothing changes and
            ' vismaConnectionString keeps its earlier value.
            Dim ftgIniFileName As String = String.Format("{0}\Ftg.ini", CompaniesUltraCombo.Value)

            If System.IO.File.Exists(ftgIniFileName) Then

                Dim ftgini As New BelvoDex.Core.INIReader(ftgIniFileName)
                Dim dbinstance As String = ftgini.ReadString("DataSource", "DBInstance", "")

                If dbinstance.Length > 0 Then

                    'Visma 2014 och 2015 Lokalt installerat eller Separate Server med SQL

                    ConnectionGroup.Height = 150

                    ServerIPLabel.Visible = True
                    ServerUltraTextEditor.Visible = True
                    UserNameLabel.Visible = True
                    UserIDUltraTextEditor.Visible = True
                    HidePasswordUltraCheckEditor.Visible = True
                    PasswordUltraTextEditor.Visible = True


                    Dim dbName As String = ftgini.ReadString("DataSource", "DBName", "")

                    ' No separator is inserted, so AdmIni is joined directly to the file name.
                    ftgIniFileName = String.Format("{0}SpcsAdm.ini", VismaTools.AdmIni)
                    If System.IO.File.Exists(ftgIniFileName) Then
                        ftgini = New BelvoDex.Core.INIReader(ftgIniFileName)

                        ' If the ADMPath key is absent, VismaTools.CommonPath is used as the
                        ' default.
                        Dim admPath As String = ftgini.ReadString("Prog", "ADMPath", VismaTools.CommonPath)

                        If admPath.StartsWith("\\") Then
                            ' Takes the host part of a UNC path: "\\SRV01\Visma\Prog" gives
                            ' Substring(2) = "SRV01\Visma\Prog", whose IndexOf("\") is 5, so the
                            ' host is "SRV01". A path with no further backslash makes the length
                            ' -1, which throws; the outer Catch passes that to ErrorHandler.
                            Dim server As String = admPath.Substring(2, admPath.Substring(2).IndexOf("\"))
                            ' The instance is assumed to be named VISMA on that host, so "SRV01"
                            ' becomes "SRV01\VISMA".
                            dbinstance = server & "\VISMA"
                            If ServerUltraTextEditor.TextLength = 0 Then ServerUltraTextEditor.Text = dbinstance
                            If Not IsNumeric(server.Substring(0, Math.Min(3, server.Length))) Then
                                InfoUltraLabel.Text = "Du har en SQL version av Visma och en klientinstallation från " & server & vbNewLine & vbNewLine & _
                                                      "Du behöver ändra server här i inställningarna till det IP nummer som servern/datorn har där SQL databasen finns."
                                InfoUltraLabel.Appearance.ForeColor = Color.Red
                            End If
                        Else
                            Dim rootd As New System.IO.DriveInfo(admPath.First)
                            If rootd.DriveType = IO.DriveType.Network Then
                            End If
                        End If
                    End If

                    ' A server derived from a UNC path is written above only into an empty field; this fills in
                    ' the instance only when nothing else has.
                    If ServerUltraTextEditor.TextLength = 0 Then ServerUltraTextEditor.Text = dbinstance

                    Dim dbUser As String = UserIDUltraTextEditor.Text

                    ' Prefixes the database name unless the user already contains it, e.g. "F0001"
                    ' and "BelvoDex" give "F0001_BelvoDex". An empty dbName is contained in any
                    ' string, so the user is then left as typed.
                    If Not dbUser.Contains(dbName) Then dbUser = String.Format("{0}_{1}", dbName, dbUser)

                    ' The server comes from the text field rather than dbinstance, so a value the
                    ' user typed wins. The catalog is the DBName read from Ftg.ini.
                    vismaConnectionString = String.Format("Data Source={0};Initial Catalog={1};", ServerUltraTextEditor.Text, dbName)

                    ' Any typed user ID switches to SQL login with the prefixed user name. An
                    ' empty field falls back to Windows authentication.
                    If UserIDUltraTextEditor.TextLength > 0 Then
                        vismaConnectionString &= String.Format("User ID={0};Password={1};", dbUser, PasswordUltraTextEditor.Text)
                    Else
                        vismaConnectionString &= "Integrated Security=True;"
                    End If

                Else

                    ' An empty string marks that no SQL connection is built for this kind of
                    ' installation.
                    vismaConnectionString = ""

                    'Visma 2017

                    ConnectionGroup.Height = 100

                    ServerIPLabel.Visible = False
                    ServerUltraTextEditor.Visible = False
                    UserNameLabel.Visible = False
                    UserIDUltraTextEditor.Visible = False
                    HidePasswordUltraCheckEditor.Visible = False
                    PasswordUltraTextEditor.Visible = False

                    ' Calls the group's expand-state handler with no sender or arguments after the
                    ' height change.
                    GroupBox_ExpandedStateChanged(Nothing, Nothing)
                End If

            End If


        Catch ex As Exception
            ErrorHandler(ex, Nothing)

        End Try

    End Sub


    Private Sub CompanyRootPathUltraButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompanyRootPathUltraButton.Click
        Try

            Try
                Dim fbd As New System.Windows.Forms.FolderBrowserDialog

                With fbd
                    If CompanyRootLabel.Text.Length > 0 Then .SelectedPath = CompanyRootLabel.Text

                    .ShowNewFolderButton = False

                    ' Everything below runs only on OK; on cancel, only the Finally block runs.
                    If .ShowDialog(Me) = DialogResult.OK Then
                        ' The form is disabled and DoEvents is pumped so the wait state and the
                        ' new label text are painted before the combo is reset.
                        Me.Enabled = False
                        Application.DoEvents()
                        Me.Cursor = Cursors.WaitCursor
                        CompanyRootLabel.Text = .SelectedPath
                        Application.DoEvents()

                        ' Clearing DataSource, Text and Value removes the companies listed for the
                        ' old root, so no stale company stays selected.
                        With CompaniesUltraCombo
                            .DataSource = Nothing
                            .Text = ""
                            .Value = Nothing
                        End With
                        Me.Enabled = True
                        Application.DoEvents()
                        CompaniesUltraCombo.ToggleDropdown()

                    End If

                End With
            Catch ex As Exception
                ErrorHandler(ex, Nothing)
            End Try

        Finally
            ' Runs on OK, cancel or error alike, so the wait cursor never stays.
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    Private Sub CompanyRootPathRequiredTextEditor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try

    End Sub

    Private Sub ServerUltraTextEditor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ServerUltraTextEditor.Enter
        ' Entering the field also turns the label black, replacing the red warning set while
        ' building the connection string.
        InfoUltraLabel.Text = "Här anger du IP nummer på din server där du har Visma installerat. " &
               "Har du Visma lokal installerat i den här datorn behöver du inte ändra något."
        InfoUltraLabel.Appearance.ForeColor = Color.Black
    End Sub

    Private Sub UserIDUltraTextEditor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles UserIDUltraTextEditor.Enter
        InfoUltraLabel.Text = "Har du behörighet angivet på ditt företag behöver du ange din inloggningsuppgifter här." & vbNewLine & vbNewLine &
               "Ett tips är att lägga upp en användare i Visma som du döper till BelvoDex med lösenord belvodex och sätter den med full behörighet på samma sätt som för sysop. Öppna också varje företag i Visma som den användaren så Visma sätter rättigheter på företaget. Då slipper du behörighetsfrågor varje gång du öppnar inställningarna."
        InfoUltraLabel.Appearance.ForeColor = Color.Black

    End Sub


    Private Sub ServerUltraTextEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ServerUltraTextEditor.Leave
        ' Rebuilds the string on leaving the field so an edited server address is used.
        BuildConnectionString()
    End Sub

    Private Sub HidePasswordUltraCheckEditor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HidePasswordUltraCheckEditor.CheckedChanged
        If HidePasswordUltraCheckEditor.Checked Then
            ' With ChrW(0) as PasswordChar the password shows as plain text; otherwise it is
            ' masked with asterisks.
            PasswordUltraTextEditor.PasswordChar = ChrW(0)
        Else
            PasswordUltraTextEditor.PasswordChar = "*"c
        End If
    End Sub


End Class
