Imports System.ComponentModel
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports BelvoDex.Core

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public Shared myUserID As Integer
    Public Shared myUserPassword As String

    ''' <summary>
    ''' Returns early until IsInitialized is set, so the saved index loaded at startup is not
    ''' written back and not logged as a user change. Otherwise it stores the chosen destination
    ''' index under key "Destination" with section "Log", then updates the file-related controls.
    ''' </summary>
    Private Sub LoggToUltraComboEditor_ValueChanged(sender As Object, e As EventArgs) Handles LoggToUltraComboEditor.ValueChanged
        Try
            If Not IsInitialized Then Return
            Tools.SetRegistryValue("Destination", LoggToUltraComboEditor.SelectedIndex, "Log", "BelvoDex")
            ' Index 0 hides the file label and both file buttons; any other index shows all three.
            ' For example, SelectedIndex 2 gives Visible = True for each of them.
            LoggTextFilenameLabel.Visible = (LoggToUltraComboEditor.SelectedIndex <> 0)
            LoggTextFileUltraButton.Visible = (LoggToUltraComboEditor.SelectedIndex <> 0)
            OpenLogFilePathUltraButton.Visible = (LoggToUltraComboEditor.SelectedIndex <> 0)
            Logg("Inställningar ändrade för loggning", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "LoggToUltraComboEditor.ValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the destination handler, including the IsInitialized guard, but
    ''' stores the index under "Type" and does not change which controls are shown.
    ''' </summary>
    Private Sub LoggWhatUltraComboEditor_ValueChanged(sender As Object, e As EventArgs) Handles LoggWhatUltraComboEditor.ValueChanged
        Try
            If Not IsInitialized Then Return
            Tools.SetRegistryValue("Type", LoggWhatUltraComboEditor.SelectedIndex, "Log", "BelvoDex")
            Logg("Inställningar ändrade för loggning", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "LoggUltraComboEditor.ValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Has no IsInitialized guard, so setting the check state during startup also writes the value.
    ''' </summary>
    Private Sub LoggKeystrokesCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles LoggKeystrokesCheckBox.CheckedChanged
        Try
            Tools.SetRegistryValue("KeyStrokes", LoggKeystrokesCheckBox.Checked, "Log", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Double-click is what makes the cashier ID editable. Clearing myCasherIdHasChanged here means
    ''' that only value changes made after this unlock count when the editor is left.
    ''' </summary>
    Private Sub CashierIDUltraNumericEditor_DoubleClick(sender As Object, e As EventArgs) Handles CashierIDUltraNumericEditor.DoubleClick
        Try
            CashierIDUltraNumericEditor.ReadOnly = False
            myCasherIdHasChanged = False
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Leaving always writes the current value. Only when ValueChanged has fired since the last
    ''' double-click does it also store CashierIDLocked = True, return the editor to ReadOnly and
    ''' log the change.
    ''' </summary>
    Private Sub CashierIDUltraNumericEditor_Leave(sender As Object, e As EventArgs) Handles CashierIDUltraNumericEditor.Leave
        Try
            Tools.SetRegistryValue("CashierID", CashierIDUltraNumericEditor.Value, "Cash", "BelvoDex")
            If myCasherIdHasChanged Then
                Tools.SetRegistryValue("CashierIDLocked", True, "Cash", "BelvoDex")
                CashierIDUltraNumericEditor.ReadOnly = True
                Logg("Inställningar ändrade för kassa id", "BelvoDex")
            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the flag that the Leave handler reads; only the DoubleClick handler clears it again.
    ''' </summary>
    Private Sub CashierIDUltraNumericEditor_ValueChanged(sender As Object, e As EventArgs) Handles CashierIDUltraNumericEditor.ValueChanged
        Tools.WriteConsole("")
        myCasherIdHasChanged = True
    End Sub
    ''' <summary>
    ''' Writes straight through My.Computer.Registry under RegistryKeyName &amp; "\Cash" instead of
    ''' going through Tools.SetRegistryValue. Any exception is discarded without a message.
    ''' </summary>
    Private Sub IncreaseQuantityCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles IncreaseQuantityCheckBox.CheckedChanged
        Try
            My.Computer.Registry.SetValue(RegistryKeyName + "\Cash", "IncreaseQuantity", IncreaseQuantityCheckBox.Checked)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Saves through SettingsSave. Exceptions are discarded without a message, whereas the
    ''' article-group handler below passes them to ErrorHandler.
    ''' </summary>
    Private Sub CashShowAmountDialogCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles CashShowAmountDialogCheckBox.CheckedChanged
        Try
            SettingsSave()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PrintArticleGroupStatisticsOnReportCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PrintArticleGroupStatisticsOnReportCheckBox.CheckedChanged
        Try
            SettingsSave()
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub UseGiftCardsCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles UseGiftCardsCheckBox.CheckedChanged
        Try
            SettingsSave()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub PrintArticleNoOnReceiptsCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PrintArticleNoOnReceiptsCheckBox.CheckedChanged
        Try
            Tools.SetRegistryValue("PrintArticleNumbersOnReceipt", PrintArticleNoOnReceiptsCheckBox.Checked, "Settings", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub PrintArticleGroupNameOnReceiptCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles PrintArticleGroupNameOnReceiptCheckBox.CheckedChanged
        Try
            Tools.SetRegistryValue("PrintArticleGroupOnReceipt", PrintArticleGroupNameOnReceiptCheckBox.Checked, "Settings", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The Visible check skips both the write and the resize while the form is not shown. The
    ''' receipt panel takes the editor value, and the buttons panel starts at its right edge and
    ''' fills the rest. Example: homeUserControl width 1000 and value 350 give HomeButtonsUltraPanel
    ''' Left 350 and Width 650.
    ''' </summary>
    Private Sub ReceiptUserControlWidthUltraNumericEditor_ValueChanged(sender As Object, e As EventArgs) Handles ReceiptUserControlWidthUltraNumericEditor.ValueChanged
        Try
            If Not Visible Then Return
            Tools.SetRegistryValue("ReceiptUserControl.Width", ReceiptUserControlWidthUltraNumericEditor.Value, "Settings\Mainform", "BelvoDex")
            If homeUserControl IsNot Nothing Then
                homeUserControl.HomeReceiptUltraPanel.Width = ReceiptUserControlWidthUltraNumericEditor.Value
                homeUserControl.HomeButtonsUltraPanel.Left = homeUserControl.HomeReceiptUltraPanel.Width
                homeUserControl.HomeButtonsUltraPanel.Width = homeUserControl.Width - homeUserControl.HomeReceiptUltraPanel.Width
            End If

        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Converts hours to milliseconds and passes the result as both arguments of
    ''' ShutDownTimer.Change. Example: 2 hours gives 1000 * 60 * 60 * 2 = 7,200,000 ms. Like the
    ''' width handler, it does nothing while the form is not visible.
    ''' </summary>
    Private Sub IdleShutdownHoursUltraNumericEditor_Leave(sender As Object, e As EventArgs) Handles IdleShutdownHoursUltraNumericEditor.Leave
        Try
            If Not Visible Then Return
            Tools.SetRegistryValue("IdleShutdownHours", IdleShutdownHoursUltraNumericEditor.Value, "Settings", "BelvoDex")
            IdleShutdownMilliseconds = 1000 * 60 * 60 * IdleShutdownHoursUltraNumericEditor.Value
            ShutDownTimer.Change(IdleShutdownMilliseconds, IdleShutdownMilliseconds)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a target .xls file, with a default name chosen from the selected tab. It exports
    ''' that tab's grid to a new worksheet "Blad1" from row 0, column 0. It then sets date or time
    ''' format strings on the cells of Date- and Time-styled columns, saves the workbook and tries
    ''' to open it through the shell.
    ''' </summary>
    Private Sub FileExportExcel()
        Tools.WriteConsole("")
        Try
            Dim mySaveFileDialog As New SaveFileDialog
            With mySaveFileDialog
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                .RestoreDirectory = True
                .FileName = GetGridExportFileName()
                .DefaultExt = "xls"
                .Filter = "Microsoft Excel (*.xls)|*.xls"
                .FilterIndex = 1
                .Title = "Spara Excel dokument som"

                ' If the dialog is not confirmed, nothing is created or written; the cursor is
                ' still reset after the Try block.
                If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

                    Cursor.Current = Cursors.WaitCursor

                    ' myGrid starts as Nothing, so the check below always takes the grid from
                    ' GetVisibleGrid.
                    Dim myGrid As UltraGrid = Nothing

                    ' Create new workbook
                    Dim myWorkbook As New Workbook
                    ' Create worksheet
                    Dim myWorksheet As Worksheet = myWorkbook.Worksheets.Add("Blad1")

                    If myGrid Is Nothing Then
                        myGrid = GetVisibleGrid()
                    End If

                    ' Export grid to Worksheet
                    Dim myGridExporter As New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
                    ' The formatting loops below place grid row n on worksheet row n + 1, which
                    ' treats worksheet row 0 as the header row written by the exporter.
                    myGridExporter.Export(myGrid, myWorksheet, 0, 0)

                    ' Format date and time columns
                    Dim myColumnEnumurator As ColumnEnumerator = myGrid.DisplayLayout.Bands(0).Columns.GetEnumerator

                    ' Walks every column of band 0; child bands are not formatted.
                    Do Until myColumnEnumurator.MoveNext = False

                        Dim oColumn As UltraGridColumn = myColumnEnumurator.Current
                        ' The exporter writes only the shown columns, in the order shown.
                        If oColumn.Hidden Then Continue Do
                        ' The worksheet column is the number of shown columns whose
                        ' VisiblePosition is lower than this one's. Example: shown columns at
                        ' positions 0, 2 and 5 put the column at position 5 into cell index 2.
                        Dim myCellIndex As Integer = myGrid.DisplayLayout.Bands(0).Columns.Cast(Of UltraGridColumn).Count(Function(c) Not c.Hidden AndAlso c.Header.VisiblePosition < oColumn.Header.VisiblePosition)
                        ' Only Date and Time styles get a format string; all other columns keep
                        ' what the exporter wrote.
                        If oColumn.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Date Then
                            ' Format date column
                            Dim myRowEnumerator As RowEnumerator = GetVisibleGrid.Rows.GetEnumerator
                            Do Until myRowEnumerator.MoveNext = False
                                Dim myRow As UltraGridRow = myRowEnumerator.Current
                                ' Rows are read from a second GetVisibleGrid call and mapped by
                                ' their Index plus one for the header row.
                                myWorksheet.Rows(myRow.Index + 1).Cells(myCellIndex).CellFormat.FormatString = "yyyy-MM-dd"
                            Loop
                        ElseIf oColumn.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Time Then
                            ' Format Time column
                            Dim myRowEnumerator As RowEnumerator = GetVisibleGrid.Rows.GetEnumerator
                            Do Until myRowEnumerator.MoveNext = False
                                Dim myRow As UltraGridRow = myRowEnumerator.Current
                                ' "HH:mm" is a 24-hour clock with minutes and no seconds.
                                myWorksheet.Rows(myRow.Index + 1).Cells(myCellIndex).CellFormat.FormatString = "HH:mm"
                            Loop
                        End If
                    Loop

                    ' Save doc 
                    myWorkbook.Save(.FileName)

                    ' Open doc in Excel 
                    Try
                        ' Opens the saved file with its associated program. FileNotFoundException
                        ' is ignored here, and a Win32Exception from this call is caught by the
                        ' outer handler without any message.
                        Process.Start(.FileName)
                    Catch ex As System.IO.FileNotFoundException
                    End Try
                End If
            End With
        Catch ex As System.ComponentModel.Win32Exception
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
        ' Sits outside the Try, so it runs after success, cancel and every handled exception
        ' alike.
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Maps the selected tab's key to its grid. For any key other than the four listed, or after an
    ''' exception, no Return runs and the function yields Nothing.
    ''' </summary>
    Private Function GetVisibleGrid() As UltraGrid
        Tools.WriteConsole("")
        Try
            Select Case FileUltraTabControl.SelectedTab.Key
                Case "Articles"
                    Return myArticlesUserControl.FilterGrid.Grid
                Case "Receipt"
                    Return myHistoryTabUserControl.HistoryFilterGrid.Grid
                Case "Stat"
                    Return StatUltraGrid
                Case "Customers"
                    Return myCustomersUserControl.FilterGrid.Grid
            End Select
        Catch ex As Exception
            ErrorHandler(ex, "GetVisibleGrid")
        End Try
    End Function

    ''' <summary>
    ''' Uses the same tab keys as GetVisibleGrid to choose a default file name. Other keys, or an
    ''' exception, yield Nothing.
    ''' </summary>
    Private Function GetGridExportFileName() As String
        Tools.WriteConsole("")
        Try
            Select Case FileUltraTabControl.SelectedTab.Key
                Case "Articles"
                    Return "Varulista.xls"
                Case "Receipt"
                    Return "Kvitton.xls"
                Case "Stat"
                    Return "Statistik.xls"
                Case "Customers"
                    Return "Kunder.xls"
            End Select
        Catch ex As Exception
            ErrorHandler(ex, "GetGridExportFileName")
        End Try
    End Function

    ''' <summary>
    ''' When the USERACCESS app is licensed, only a logged-in user with UserGroupID 1 or lower may
    ''' add users. The dialog's group combo is zero-based and is stored as index + 1, so index 0
    ''' becomes group 1.
    ''' </summary>
    Private Sub UserAddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UserAddToolStripMenuItem.Click
        Tools.WriteConsole("")
        Try
            Dim myOkToProceed As Boolean = True

            If LicenseInfo.IsAppPresent("USERACCESS") Then
                If myUserRow("UserGroupID") > 1 Then
                    MsgBox("För att lägga till en användare krävs det att du är ansvarig för kassan!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ny användare")
                    myOkToProceed = False
                End If
            End If

            If myOkToProceed Then
                Dim myUserEditDialog As New UserEditDialog
                With myUserEditDialog
                    .Text = "Ny användare"
                    .CompanyFileNameTextBox.Text = ""
                    .NetsCashierIdUltraNumericEditor.Value = 0
                    .UserGroupComboBox.SelectedIndex = 0
                    With .PictureUltraButton
                        ' Picture ID 0 at size 32 supplies the button image for a user who has no
                        ' picture yet.
                        .Appearance.Image = BelvoDex.Framework.UI.Images.Image.GetImageByName(GetUserPictureFilePath(0, 32))
                        .Appearance.ImageBackground = Nothing
                    End With

                    If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                        Dim myNewUserRow As DataRow = myUsersTable.NewRow
                        myNewUserRow("Name") = .NameTextBox.Text
                        myNewUserRow("Password") = .PincodeTextBox.Text
                        myNewUserRow("Picture") = .PictureUltraCombo.Value
                        myNewUserRow("ClientFileName") = .CompanyFileNameTextBox.Text
                        myNewUserRow("NetsCashierId") = .NetsCashierIdUltraNumericEditor.Value
                        ' CreatedBy is written as machine name, a backslash, then the Windows user
                        ' name.
                        myNewUserRow("CreatedBy") = System.Environment.MachineName.ToString & "\" & System.Environment.UserName
                        myNewUserRow("CreatedDateTime") = Now
                        myNewUserRow("UserGroupID") = .UserGroupComboBox.SelectedIndex + 1

                        myUsersTable.Rows.Add(myNewUserRow)
                        ' The row is saved first and the ribbon is rebuilt after, so the new user
                        ' appears among the ribbon's users.
                        myUsersTable.Save(True)

                        AddUsersToRibbon()

                    End If
                End With
            End If
        Catch ex As Exception
            ErrorHandler(ex, "UserAddToolStripMenuItem_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Labels the edit and remove items with the name and 16-pixel picture of the user whose ID is
    ''' in myClickedUserID. If no row has that ID, the items keep their previous text and image.
    ''' </summary>
    Private Sub UsersContextMenuStrip_Opening(sender As Object, e As CancelEventArgs) Handles UsersContextMenuStrip.Opening
        Tools.WriteConsole("")
        Try
            Dim foundUsers() As DataRow = myUsersTable.Select("ID=" & myClickedUserID.ToString)
            If foundUsers.Length > 0 Then
                With UserPropertiesToolStripMenuItem
                    .Image = BelvoDex.Framework.UI.Images.Image.GetImageByName(GetUserPictureFilePath(foundUsers(0)("Picture"), 16))
                    .Text = "Ändra " & foundUsers(0)("Name").ToString & "..."
                End With
                UserRemoveToolStripMenuItem.Text = "Ta bort " & foundUsers(0)("Name").ToString & "..."
            End If
        Catch ex As Exception
            ErrorHandler(ex, "UsersContextMenuStrip_Opening")
        End Try
    End Sub

    Private Sub UserRemoveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UserRemoveToolStripMenuItem.Click
        Tools.WriteConsole("")
        Try

            ' A table with exactly one row is never emptied; the message explains why and the
            ' method returns before any lookup.
            If myUsersTable.Rows.Count = 1 Then
                MsgBox("Programmet kräver att du har minst en användare och den här användaren kan därför inte tas bort!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ta bort")
                Return
            End If

            Dim foundUsers() As DataRow = myUsersTable.Select("ID=" & myClickedUserID.ToString)
            If foundUsers.Length > 0 Then
                If MsgBox("Vill du ta bort användaren " & foundUsers(0)("Name").ToString & " ?", MsgBoxStyle.YesNo, "Ta bort") = MsgBoxResult.Yes Then
                    ' Delete only marks the row; Save(True) writes the change and AddUsersToRibbon
                    ' rebuilds the user list.
                    foundUsers(0).Delete()
                    myUsersTable.Save(True)
                    AddUsersToRibbon()
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "UserRemoveToolStripMenuItem_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Without USERACCESS, a user whose pincode is not empty can only be edited by that same user.
    ''' With USERACCESS, only a group-1 user may edit, and that path sets myOkToProceedEditUserGroup
    ''' to False. This flag later decides whether the session switches to the edited user or only
    ''' refreshes the current one.
    ''' </summary>
    Private Sub UserPropertiesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UserPropertiesToolStripMenuItem.Click
        Tools.WriteConsole("")
        Try
            Dim foundUsers() As DataRow = myUsersTable.Select("ID=" & myClickedUserID.ToString)
            If foundUsers.Length > 0 Then


                Dim myOkToProceed As Boolean = True
                Dim myOkToProceedEditUserGroup As Boolean = True

                ' Uses And rather than AndAlso, so all three operands are evaluated, including the
                ' license lookup and both ID reads.
                If foundUsers(0)("Password").ToString.Length > 0 And myUserRow("ID") <> foundUsers(0)("ID") And Not LicenseInfo.IsAppPresent("USERACCESS") Then
                    MsgBox("Den här användaren har en pinkod och kan endast ändras av den användaren!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ändra användare")
                    myOkToProceed = False
                ElseIf LicenseInfo.IsAppPresent("USERACCESS") Then
                    If myUserRow("UserGroupID") = 1 Then
                        myOkToProceedEditUserGroup = False
                    Else
                        MsgBox("För att ändra den här användaren krävs det att du är ansvarig för kassan!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Ändra användare")
                        myOkToProceed = False
                    End If
                End If

                If myOkToProceed Then
                    Dim myUserEditDialog As New UserEditDialog
                    With myUserEditDialog
                        .Text = "Ändra användare"
                        .NameTextBox.Text = foundUsers(0)("Name").ToString
                        .PincodeTextBox.Text = foundUsers(0)("Password").ToString
                        .PictureUltraCombo.Value = foundUsers(0)("Picture")
                        ' A stored ClientFileName equal to the literal "CompanyFileNameLabel" is
                        ' shown as an empty text box.
                        .CompanyFileNameTextBox.Text = IIf(foundUsers(0)("ClientFileName").ToString <> "CompanyFileNameLabel", foundUsers(0)("ClientFileName").ToString, "")
                        ' Set to 0 first, so a DBNull NetsCashierId (checked below) leaves the
                        ' editor at 0.
                        .NetsCashierIdUltraNumericEditor.Value = 0
                        ' UserGroupID is one-based and the combo index is zero-based; for example,
                        ' group 2 selects index 1.
                        .UserGroupComboBox.SelectedIndex = foundUsers(0)("UserGroupID") - 1
                        ' Users cannot change the group of the account they are logged in with.
                        If myUserID = foundUsers(0)("ID") Then
                            .UserGroupComboBox.Enabled = False
                        End If

                        If Not foundUsers(0)("NetsCashierId") Is DBNull.Value Then
                            .NetsCashierIdUltraNumericEditor.Value = foundUsers(0)("NetsCashierId")
                        End If

                        If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                            ' Loads only the clicked user's row fresh from UserTable and saves
                            ' through that instance, rather than editing the cached row in
                            ' myUsersTable.
                            Dim myPosition As New SqlTable(ConnectionString, "UserTable", True, "*", String.Format("ID={0}", myClickedUserID), "", False)
                            If myPosition.Rows.Count > 0 Then

                                UserID = myClickedUserID

                                myPosition.Rows(0).Item("Name") = .NameTextBox.Text
                                myPosition.Rows(0).Item("Password") = .PincodeTextBox.Text
                                myPosition.Rows(0).Item("Picture") = .PictureUltraCombo.Value
                                myPosition.Rows(0).Item("ClientFileName") = .CompanyFileNameTextBox.Text
                                myPosition.Rows(0).Item("NetsCashierId") = .NetsCashierIdUltraNumericEditor.Value
                                myPosition.Rows(0).Item("UserGroupID") = .UserGroupComboBox.SelectedIndex + 1

                                myPosition.Save(False)

                                ' Reloads the user, group and function tables after the save, so
                                ' the cached rows reflect the edit.
                                myUsersTable = New SqlTable(ConnectionString, "UserTable", True, "*", "", "", False)
                                myUserGroupsTable = New SqlTable(ConnectionString, "UserGroupsTable", True, "*", "", "", False)
                                myUserFunctionsTable = New SqlTable(ConnectionString, "UserFunctionsTable", True, "*", "", "", False)

                                ' When the flag is True, SetUser switches the session to the
                                ' edited user and the ribbon is rebuilt. Otherwise the current
                                ' user's row, ID, password and name are re-read from the reloaded
                                ' table without switching user.
                                If myOkToProceedEditUserGroup Then
                                    SetUser(myClickedUserID)

                                    AddUsersToRibbon()
                                Else
                                    Dim foundUsersNew() As DataRow = myUsersTable.Select("ID=" & myUserID)
                                    If foundUsersNew.Length > 0 Then
                                        myUserRow = foundUsersNew(0)
                                        myUserID = myUserRow("ID")
                                        myUserPassword = myUserRow("Password").ToString
                                        UserName = myUserRow("Name").ToString
                                    End If
                                End If

                            End If

                        End If
                    End With
                End If

            End If
        Catch ex As Exception
            ErrorHandler(ex, "UserPropertiesToolStripMenuItem_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Logs the tick and runs UserLogOut(False) through Invoke, so the logout executes on the
    ''' thread that owns the form.
    ''' </summary>
    Private Sub myLogoutTimer_Tick(sender As Object, e As EventArgs) Handles myLogoutTimer.Tick
        Try
            DebugLogg("LogoutTimer.Tick")

            Invoke(Sub()
                       UserLogOut(False)
                   End Sub)
        Catch ex As Exception
            ErrorHandler(ex, "myLogoutTimer.Tick")
        End Try
    End Sub

End Class
