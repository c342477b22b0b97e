' Handles switching operators and locking the screen on the main form. Locking covers the selected
' tab with a translucent panel, disables the toolbars and asks for a PIN through LoginDialog.
' Switching finds the user in myUsersTable, may ask for a PIN, and then makes that user current.
' ClickOnUserToolbar and SetUser both store a most-recent-first list of user IDs in registry
' values RecentUser1_, RecentUser2_ and so on, suffixed with the first client row's name.
' AddUsersToRibbon reads that list back to place buttons. The Logout button's caption, "Lås" or
' "Lås upp", also serves as the lock state that ClickOnUserToolbar checks.
Imports BelvoDex.Core
Imports System.Threading
Imports System.Linq
Imports System.Data.SqlClient
Imports BelvoDex.Framework.UI.Images
Imports BelvoDex.Pos
Imports BelvoDex.Framework.Bpti

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form



#Region "User"


    Private Sub UserLogOut(Optional forceLogout As Boolean = False)
        Tools.WriteConsole("")

        Try
            ' The timer is switched off before any branch and switched back on only after a
            ' successful unlock, so the kiosk and blocked exits below leave it off.
            myLogoutTimer.Enabled = False
            If Globals.LicenseInfo.IsAppPresent("CLOCKKIOSK") = True Then
                ' On a clock kiosk the screen is never locked. Instead the user ID stored under
                ' Integration\Clock is made current, with 1 passed as the default, and SetUser
                ' skips the PIN prompt.
                SetUser(CInt(Tools.GetRegistryValue("UserID", 1, "Integration\Clock", "BelvoDex")))
                Exit Sub
            ElseIf RowsTable.Rows.Count > 0 And Not forceLogout Then
                Exit Sub
            ElseIf GetButton("CancelReceipt").Enabled And Not forceLogout Then
                Exit Sub
            Else
                'Gör den genomskinlig
                AlphaPanel1.Parent = FileUltraTabControl.SelectedTab.TabPage
                ' The panel is parented to the active tab page and brought to the front, so it
                ' covers that page while the dialog is open.
                AlphaPanel1.SetAlpha(150)
                AlphaPanel1.BringToFront()

                'Ändra logout knappen till unlock-knapp 
                Dim myLogoutButton As Infragistics.Win.UltraWinToolbars.ButtonTool = UltraToolbarsManager1.Tools("tabHome.Logout")
                With myLogoutButton.SharedProps
                    .AppearancesLarge.Appearance.Image = Image.GetImageByName("lock_32px")
                    .AppearancesSmall.Appearance.Image = My.Resources.lock_16x16
                    .Caption = "Lås upp"
                End With
                ' Disabling the toolbars and status bar blocks user switching and other commands
                ' while locked. LoggedOut is passed to the dialog as Locked.
                UltraToolbarsManager1.Enabled = False
                UltraStatusBar1.Enabled = False
                LoggedOut = True

                'Show formen
                Dim frmLoginDialog As New LoginDialog(myUsersTable)
                With frmLoginDialog
                    .Locked = LoggedOut
                    .Text = "Ange pinkod för att låsa upp programmet"
                    'Valt vald användare i korrekt ordning
                    .UserID = myUserID
                    'Byt användaren eller lås upp
                    If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                        ' On OK the overlay is removed and the button returns to the lock icon
                        ' with the "Lås" caption, which ClickOnUserToolbar reads as the unlocked
                        ' state.
                        AlphaPanel1.Visible = False
                        UltraToolbarsManager1.Enabled = True
                        UltraStatusBar1.Enabled = True
                        'Om ny användare har loggat in
                        If Not .UserID = myUserID Then
                            Dim myButton As Infragistics.Win.UltraWinToolbars.StateButtonTool = UltraToolbarsManager1.Tools("mnuUser.User" & .UserID.ToString)
                            myButton.Checked = True
                        End If
                        With myLogoutButton.SharedProps
                            .AppearancesLarge.Appearance.Image = Image.GetImageByName("lock_open_32px")
                            .AppearancesSmall.Appearance.Image = My.Resources.lock_open_16x16
                            .Caption = "Lås"
                        End With
                        myLogoutTimer.Enabled = True
                    End If
                End With
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "UserLogOut")
        End Try
        'Byt användare eller lås upp
        Try
            ' This block also runs after a cancelled dialog. The overlay is then hidden and the
            ' toolbars re-enabled, while LoggedOut stays True and the button keeps the "Lås upp"
            ' caption.
            AlphaPanel1.Visible = False
            UltraToolbarsManager1.Enabled = True
            UltraStatusBar1.Enabled = True
        Catch exx As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Returns True only when the user was made current. A missing row or a cancelled PIN dialog
    ''' falls through to End Function, so the default False is returned.
    ''' </summary>
    Private Function ClickOnUserToolbar(ByVal userID As Integer, Optional checkPassword As Boolean = True) As Boolean
        Tools.WriteConsole(userID.ToString)
        Try
            ' The ID is an Integer, so the filter is always a plain numeric comparison.
            Dim userRows() As DataRow = myUsersTable.Select("ID=" & userID.ToString)
            If userRows.Length > 0 Then
                Dim myUserMayChange As Boolean = True
                Dim logOutButton As Infragistics.Win.UltraWinToolbars.ButtonTool = UltraToolbarsManager1.Tools("tabHome.Logout")
                'Om man har fattats inloggningsuppgifter så kommer man till loginformen (om man inte klicka på redan inloggad användare)
                If userRows(0)("Password").ToString.Length > 0 And UltraToolbarsManager1.Tools("tabHome.Logout").SharedProps.Caption = "Lås" Then
                    Dim frmLoginDialog As New LoginDialog(myUsersTable)
                    With frmLoginDialog
                        .Locked = LoggedOut
                        .Text = "Ange pinkod för att byta användare"
                        'Valt vald användare i korrekt ordning
                        .UserID = userID
                        'Byt användaren eller lås upp
                        If Not .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                            myUserMayChange = False
                        End If
                    End With
                End If
                If myUserMayChange Then
                    Dim recentUserList As New List(Of String)
                    'Update user from registry
                    If My.Computer.Registry.GetValue(Globals.RegistryKeyName & "\Cash", "RecentUser1_" & Globals.ClientTable.Rows(0)("Name").ToString, 0) > 0 Then
                        recentUserList.Add(My.Computer.Registry.GetValue(Globals.RegistryKeyName & "\Cash", "RecentUser1_" & Globals.ClientTable.Rows(0)("Name").ToString, 0).ToString)
                    End If
                    If My.Computer.Registry.GetValue(Globals.RegistryKeyName & "\Cash", "RecentUser2_" & Globals.ClientTable.Rows(0)("Name").ToString, 0) > 0 Then
                        recentUserList.Add(My.Computer.Registry.GetValue(Globals.RegistryKeyName & "\Cash", "RecentUser2_" & Globals.ClientTable.Rows(0)("Name").ToString, 0).ToString)
                    End If
                    If My.Computer.Registry.GetValue(Globals.RegistryKeyName & "\Cash", "RecentUser3_" & Globals.ClientTable.Rows(0)("Name").ToString, 0) > 0 Then
                        recentUserList.Add(My.Computer.Registry.GetValue(Globals.RegistryKeyName & "\Cash", "RecentUser3_" & Globals.ClientTable.Rows(0)("Name").ToString, 0).ToString)
                    End If
                    'Remove existing ID from list
                    For i As Integer = 0 To recentUserList.Count - 1
                        If recentUserList.Item(i).ToString = userID.ToString Then
                            recentUserList.RemoveAt(i)
                            Exit For
                        End If
                    Next
                    'Insert this userID as the first user
                    recentUserList.Insert(0, userID.ToString)
                    ' Writes one value per list entry. With stored list 5, 7, 9, clicking 7 gives
                    ' 7, 5, 9, while clicking 2 gives 2, 5, 7, 9 and also writes RecentUser4_,
                    ' which is never read back.
                    For i As Integer = 0 To recentUserList.Count - 1
                        My.Computer.Registry.SetValue(Globals.RegistryKeyName & "\Cash", "RecentUser" & (i + 1).ToString & "_" & Globals.ClientTable.Rows(0)("Name").ToString, CInt(recentUserList.Item(i)))
                    Next

                    myUserRow = userRows(0)
                    myUserID = myUserRow("ID")
                    myUserPassword = myUserRow("Password").ToString
                    Globals.UserName = myUserRow("Name").ToString
                    ' The ribbon is rebuilt after myUserID changes, because the check state of
                    ' each button is set from myUserID when the buttons are created.
                    AddUsersToRibbon()
                    LoggedOut = False
                    BaxiSetCashierId()
                    'licensinfo
                    If Globals.LicenseInfo IsNot Nothing Then
                        ' Users whose UserGroupID is greater than 1 get restricted access; group 1
                        ' or lower does not.
                        Globals.LicenseInfo.RestrictedAccess = IIf(myUserRow("UserGroupID") > 1, True, False)
                    End If

                    Return True
                End If
            Else
                MsgBox("Fel har uppstått med den användaren du tryckte på!", vbCritical, "Användare")
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "ChangeUser")
        End Try
    End Function

    ''' <summary>
    ''' Does the same work as ClickOnUserToolbar without any PIN prompt and also updates the
    ''' status-bar name. An unknown ID changes nothing.
    ''' </summary>
    Private Sub SetUser(ByVal userID As Integer)
        Tools.WriteConsole(userID.ToString)
        Try
            Dim userRows() As DataRow = myUsersTable.Select("ID=" & userID.ToString)
            If userRows.Length > 0 Then
                Dim recentUserList As New List(Of String)
                'Update user from registry
                If My.Computer.Registry.GetValue(Globals.RegistryKeyName & "\Cash", "RecentUser1_" & Globals.ClientTable.Rows(0)("Name").ToString, 0) > 0 Then
                    recentUserList.Add(My.Computer.Registry.GetValue(Globals.RegistryKeyName & "\Cash", "RecentUser1_" & Globals.ClientTable.Rows(0)("Name").ToString, 0).ToString)
                End If
                If My.Computer.Registry.GetValue(Globals.RegistryKeyName & "\Cash", "RecentUser2_" & Globals.ClientTable.Rows(0)("Name").ToString, 0) > 0 Then
                    recentUserList.Add(My.Computer.Registry.GetValue(Globals.RegistryKeyName & "\Cash", "RecentUser2_" & Globals.ClientTable.Rows(0)("Name").ToString, 0).ToString)
                End If
                If My.Computer.Registry.GetValue(Globals.RegistryKeyName & "\Cash", "RecentUser3_" & Globals.ClientTable.Rows(0)("Name").ToString, 0) > 0 Then
                    recentUserList.Add(My.Computer.Registry.GetValue(Globals.RegistryKeyName & "\Cash", "RecentUser3_" & Globals.ClientTable.Rows(0)("Name").ToString, 0).ToString)
                End If
                'Remove existing ID from list
                For i As Integer = 0 To recentUserList.Count - 1
                    If recentUserList.Item(i).ToString = userID.ToString Then
                        recentUserList.RemoveAt(i)
                        Exit For
                    End If
                Next
                'Insert this userID as the first user
                recentUserList.Insert(0, userID.ToString)
                For i As Integer = 0 To recentUserList.Count - 1
                    My.Computer.Registry.SetValue(Globals.RegistryKeyName & "\Cash", "RecentUser" & (i + 1).ToString & "_" & Globals.ClientTable.Rows(0)("Name").ToString, CInt(recentUserList.Item(i)))
                Next

                myUserRow = userRows(0)
                myUserID = myUserRow("ID")
                myUserPassword = myUserRow("Password").ToString
                Globals.UserName = myUserRow("Name").ToString

                myUserNameStatusPanel.Text = Globals.UserName
                AddUsersToRibbon()
                LoggedOut = False
                BaxiSetCashierId()
                'licensinfo
                If Globals.LicenseInfo IsNot Nothing Then
                    Globals.LicenseInfo.RestrictedAccess = IIf(myUserRow("UserGroupID") > 1, True, False)
                End If
            End If

        Catch ex As Exception
            Globals.ErrorHandler(ex, "ChangeUser")
        End Try
    End Sub
    ''' <summary>
    ''' Looks the user up by name and switches through ClickOnUserToolbar, so the PIN rules still
    ''' apply. The result is ignored.
    ''' </summary>
    Private Sub SelectUser(ByVal userName As String)
        Tools.WriteConsole(userName)
        Try
            ' Single quotes are doubled for the DataTable filter syntax, so O'Brien becomes
            ' Name='O''Brien'.
            Dim userRows() As DataRow = myUsersTable.Select("Name='" & Replace(userName, "'", "''") & "'")
            If userRows.Length > 0 Then
                ClickOnUserToolbar(userRows(0)("ID"))
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "SelectUser")
        End Try
    End Sub

    Private Sub AddUsersToRibbon()
        'Tar bort användare
        Tools.WriteConsole("")
        Try
            'Tar bort användare i Ribbon
            UltraToolbarsManager1.Ribbon.Tabs("homeTab").Groups("UserGroup").Tools.Clear()


            'Tar bort användare i users-menyn
            While True
                ' Removing a tool changes the collection being enumerated, so after each removal
                ' the scan starts again from the top until a full pass finds no tool tagged
                ' "user".
                For Each tool As Infragistics.Win.UltraWinToolbars.ToolBase In UltraToolbarsManager1.Tools
                    If Not tool.Tag Is Nothing Then
                        If tool.Tag.ToString.ToLower = "user" Then
                            UltraToolbarsManager1.Tools.Remove(tool)
                            Continue While
                        End If
                    End If
                Next
                Exit While
            End While
            myUserMenu.Tools.Clear()

            'Lägger till alla användare alfabetiskt i Users-menyn
            For Each row As DataRow In myUsersTable.Rows
                ' One state button is created for every user in the table's row order. It is
                ' tagged "user" so the next rebuild can remove it, and it is checked when its ID
                ' equals myUserID.
                Dim myButton As Infragistics.Win.UltraWinToolbars.StateButtonTool = CreateStateButtonTool("mnuUser.User" & row("ID").ToString, row("Name").ToString, UltraToolbarsManager1.OptionSets("UsersOptionSet"), IIf(row("ID") = myUserID, True, False), "user", Image.GetImageByName(Globals.GetUserPictureFilePath(row("Picture"), 16)), Image.GetImageByName(Globals.GetUserPictureFilePath(row("Picture"), 32)), "Byt till användare " & row("Name").ToString & " (högerklicka för att lägga till, ändra eller ta bort användare)", Shortcut.None, True)
            Next

            'Hämtar recent users
            Dim recentUsersList As New List(Of String)
            Dim userID As Integer = 0
            ' Stored recent IDs are kept only if CheckIfUserExists returns a positive value, so
            ' deleted users drop out of the list.
            userID = My.Computer.Registry.GetValue(Globals.RegistryKeyName & "\Cash", "RecentUser1_" & Globals.ClientTable.Rows(0)("Name").ToString, 0) 'hämtar användaren från registret och lägger till i list om användaren finns.
            If CheckIfUserExists(userID) > 0 Then recentUsersList.Add(userID.ToString)
            userID = My.Computer.Registry.GetValue(Globals.RegistryKeyName & "\Cash", "RecentUser2_" & Globals.ClientTable.Rows(0)("Name").ToString, 0) 'hämtar användaren från registret och lägger till i list om användaren finns.
            If CheckIfUserExists(userID) > 0 Then recentUsersList.Add(userID.ToString)
            userID = My.Computer.Registry.GetValue(Globals.RegistryKeyName & "\Cash", "RecentUser3_" & Globals.ClientTable.Rows(0)("Name").ToString, 0) 'hämtar användaren från registret och lägger till i list om användaren finns.
            If CheckIfUserExists(userID) > 0 Then recentUsersList.Add(userID.ToString)
            ' Every remaining user is appended after the recent ones, in table row order, and
            ' duplicates are skipped.
            For Each row As DataRow In myUsersTable.Rows
                Dim userIsAdded As Boolean = False
                For i As Integer = 0 To recentUsersList.Count - 1
                    If recentUsersList.Item(i).ToString = row("ID").ToString Then
                        userIsAdded = True
                        Exit For
                    End If
                Next
                If Not userIsAdded Then recentUsersList.Add(row("ID").ToString)
            Next

            ' The first three IDs go to the ribbon and the rest to the user menu. With users 1 to
            ' 5 and recent list 4, 2 the order is 4, 2, 1, 3, 5: buttons 4, 2 and 1 go to the
            ' ribbon, and 3 and 5 go to the menu.
            For i As Integer = 0 To recentUsersList.Count - 1
                If i <= 2 Then
                    UltraToolbarsManager1.Ribbon.Tabs("homeTab").Groups("UserGroup").Tools.AddTool("mnuUser.User" & recentUsersList(i).ToString)
                Else
                    myUserMenu.Tools.AddTool("mnuUser.User" & recentUsersList(i).ToString)
                End If
            Next

            ' The menu button is added only when the table holds more than three users, which is
            ' exactly when some users were placed in the menu.
            If myUsersTable.Rows.Count > 3 Then
                UltraToolbarsManager1.Ribbon.Tabs("homeTab").Groups("UserGroup").Tools.AddTool("tabHome.UserMenu")
            End If
            ' The Logout button is added last, so it always ends the group after the user buttons.
            UltraToolbarsManager1.Ribbon.Tabs("homeTab").Groups("UserGroup").Tools.AddTool("tabHome.Logout")
        Catch ex As Exception
            Globals.ErrorHandler(ex, "AddUsersToRibbon")
        End Try
    End Sub

#End Region

    
    ''' <summary>
    ''' Creates a LimeLog web service client and sends it the service auth GUID, the license key and
    ''' the form caption. Any failure, including a missing license, is swallowed.
    ''' </summary>
    Private Sub LimeLogg(textToLog As String)
        Try
            Dim lime As New wsLimeLog.LimeLog
            lime.Add(Globals.WebServiceAuthGuid, Globals.LicenseInfo.LicenseKey, Me.Text)

        Catch ex As Exception

        End Try
    End Sub

End Class
