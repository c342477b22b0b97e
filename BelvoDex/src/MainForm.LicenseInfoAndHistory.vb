' Reacts to app-store and license events raised by InfoUserControl, and drives the receipt-history
' tab's grid and toolbar. When an app is added or removed, it either reverts the change on the
' license service and shows a notice, or marks receipts as synced and closes the application; any
' other change reloads the license and the article table. Separately, the history tab's selection
' handler prints the selected receipt in history mode and enables or disables the tabHistory.*
' toolbar buttons from the row's State, JournalNumber and payment amounts. The shared LicenseInfo
' object supplies the license key, email and installed apps to both parts.
Imports System.Diagnostics.Process
Imports System.Drawing.Imaging
Imports Infragistics.Win.UltraWinEditors
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.AccessControl
Imports System.Security.Cryptography
Imports System.Text
Imports System.Timers
Imports System.Web
Imports System.Xml.Serialization
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraMessageBox
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinTabbedMdi
Imports Infragistics.Win.UltraWinToolbars
Imports BelvoDex.Core
Imports BelvoDex.Data
Imports BelvoDex.Framework.Bambora
Imports BelvoDex.Framework.UI.Forms
Imports BelvoDex.Framework.UI.Images
Imports BelvoDex.Integration
Imports BelvoDex.Sparakvittot
Imports BelvoDex.Sync.VismaNET
Imports BelvoDex.wsApp
Imports BelvoDex.wsLicense
Imports BelvoDex.Plugins
Imports baxi_dotnet
Imports BelvoDex.CashGuard
Imports BelvoDex.Framework.Bpti
Imports BelvoDex.iPhone
Imports BelvoDex.Valnonia
Imports BelvoDex.Sync.VismaAdministration
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents
    Implements IPluginHost

#Region "Licenses"

    ''' <summary>
    ''' Handles an app being installed (isInstalled True) or removed for appKey. svkQuery starts
    ''' True and is cleared only by branches that revert an install, so POSPLUS, any unlisted key
    ''' and removals of the reverted apps all fall through to the license reload at the end. The
    ''' five cases that call Application.Exit return before that reload.
    ''' </summary>
    Private Sub InfoUserControl_LicenseHasChanged(ByVal appKey As String, ByVal isInstalled As Boolean) Handles InfoUserControl.LicenseHasChanged
        Try
            Dim svkQuery As Boolean = True
            Dim app As New wsApp.App With {
                .Timeout = 30000
            }

            Select Case appKey
                Case "POSPLUS"


                ' An install of this app is not kept: the same revert steps follow in the next two
                ' cases.
                Case "CASHGUARD"
                    If isInstalled Then
                        Dim appClient As New wsApp.App With {
                            .Timeout = 30000
                        }
                        ' Disables the app on the license service for the current license key,
                        ' then unchecks it in the local app-store control, so server and UI both
                        ' show it as not installed.
                        appClient.Disable("YOUR-APP-ID", LicenseInfo.LicenseKey, appKey)
                        InfoUserControl.AppStoreUserControl.SetApp(appKey, False)
                        ' Lets the app-store control repaint its unchecked state before the modal
                        ' message box blocks the UI thread.
                        Application.DoEvents()
                        MsgBox("Den här appen behöver vår support lägga till din licens." + vbNewLine & vbNewLine & "Ring vår support och kundtjänst så hjälper dem dig att lägga till appen." + vbNewLine & vbNewLine & "Observera att det här kräver en CashGuard från www.strongpoint.se och att en startavgift i BelvoDex utgår.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Kortterminal")
                        ' Skips the license reload at the end, since the install was just
                        ' reverted.
                        svkQuery = False

                    End If

                Case "SAMPORT", "NETS"
                    If isInstalled Then
                        Dim appClient As New wsApp.App With {
                            .Timeout = 30000
                        }
                        appClient.Disable("YOUR-APP-ID", LicenseInfo.LicenseKey, appKey)
                        InfoUserControl.AppStoreUserControl.SetApp(appKey, False)
                        Application.DoEvents()
                        MsgBox("Den här appen behöver vår support lägga till din licens." + vbNewLine & vbNewLine & "Ring vår support och kundtjänst så hjälper dem dig att lägga till appen och konfigurera terminalen.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Kortterminal")
                        svkQuery = False

                    End If

                Case "JCAH"
                    If (isInstalled) Then
                        Dim appClient As New wsApp.App With {
                            .Timeout = 30000
                        }
                        appClient.Disable("YOUR-APP-ID", LicenseInfo.LicenseKey, appKey)
                        InfoUserControl.AppStoreUserControl.SetApp(appKey, False)
                        Application.DoEvents()
                        ' Shows a dedicated modal dialog owned by this form instead of a message
                        ' box; the revert steps are otherwise the same as for the card-terminal
                        ' cases.
                        Dim infoDialog As New BelvoDex.YomaniInfoDialog()
                        infoDialog.ShowDialog(Me)
                        svkQuery = False
                    End If


                ' Unlike the next four cases, this branch shows no message on removal and does not
                ' start the Sync Center program, but it still exits the application either way.
                Case "VISMAADMIN"
                    If isInstalled Then
                        MsgBox("Du har lagt till Visma Administration och BelvoDex Kassa måste startas om och initerieras på nytt." + vbNewLine & vbNewLine & "Med programvaran BelvoDex Sync Center ställer du in kommunikationen mot Visma Administration. Programvaran hitttar du under Windows Start och du bör lägga den i Autostart så att den startas upp med automatik när du startar datorn.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Visma Administration")
                        ' Must run before the restart so that receipts recorded before the
                        ' integration was added already carry a SyncDateTime.
                        SetSyncedToAllReceipts()
                        If appKey = "VISMAADMIN" Then
                            ' Loads every CashButtonsTable row whose Command starts with
                            ' GetArticleGroup. If, for example, 3 rows match, the message reports
                            ' 3 cash buttons that sell against an article group.
                            Dim CashButtonsTable As New Core.SqlTable(ConnectionString, "CashButtonsTable", True, "*", "Command LIKE 'GetArticleGroup%'", "", False)
                            If CashButtonsTable.Rows.Count > 0 Then
                                MsgBox(String.Format("Du har {0} kassaknappar som säljer mot varugrupp. Dessa måste göras om till knappar mot varor där du i Visma lägger upp en ny artikel för varan och sätter försäljningskonton på artikeln.", CashButtonsTable.Rows.Count), MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Kassaknappar")
                            End If
                        End If
                    End If
                    ' Application.Exit only asks the message loops to close and then returns, so
                    ' Exit Sub is required to keep the license reload below from running on a
                    ' closing form.
                    Application.Exit()
                    Exit Sub

                Case "NAV2015"
                    If isInstalled Then
                        MsgBox("Du har lagt till Microsoft Dynamics NAV och BelvoDex Kassa måste startas om och initerieras på nytt." + vbNewLine & vbNewLine & "Med programvaran BelvoDex Sync Center ställer du in kommunikationen mot Microsoft Dynamics NAV. Programvaran hitttar du under Windows Start och du bör lägga den i Autostart så att den startas upp med automatik när du startar datorn.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Microsoft Dynamics NAV")
                        SetSyncedToAllReceipts()
                        Dim CashButtonsTable As New Core.SqlTable(ConnectionString, "CashButtonsTable", True, "*", "Command LIKE 'GetArticleGroup%'", "", False)
                        If CashButtonsTable.Rows.Count > 0 Then
                            MsgBox(String.Format("Du har {0} kassaknappar som säljer mot varugrupp. Dessa måste göras om till knappar mot varor där du i Visma lägger upp en ny artikel för varan och sätter försäljningskonton på artikeln.", CashButtonsTable.Rows.Count), MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Kassaknappar")
                        End If
                    Else
                        MsgBox("Du har tagit bort Microsoft Dynamics NAV och BelvoDex Kassa måste startas om och initerieras på nytt.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Microsoft Dynamics NAV")
                    End If
                    Application.Exit()
                    Exit Sub

                Case "EEKONOMI"
                    If isInstalled Then
                        MsgBox("Du har lagt till Visma eEkonomi och BelvoDex Kassa måste startas om och initerieras på nytt." + vbNewLine & vbNewLine & "Med programvaran BelvoDex Sync Center ställer du in kommunikationen mot Visma eEkonomi. Programvaran hitttar du under Windows Start och du bör lägga den i Autostart så att den startas upp med automatik när du startar datorn.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Visma eEkonomi")
                        ' Launches the Sync Center executable from the application's own startup
                        ' folder. Only this case and the FORTNOX and VISMANET cases do this.
                        Process.Start(String.Format("{0}\BelvoDex Sync Center.exe", Application.StartupPath))
                        SetSyncedToAllReceipts()
                        Dim CashButtonsTable As New Core.SqlTable(ConnectionString, "CashButtonsTable", True, "*", "Command LIKE 'GetArticleGroup%'", "", False)
                        If CashButtonsTable.Rows.Count > 0 Then
                            MsgBox(String.Format("Du har {0} kassaknappar som säljer mot varugrupp. Dessa måste göras om till knappar mot varor där du i Visma lägger upp en ny artikel för varan och sätter försäljningskonton på artikeln.", CashButtonsTable.Rows.Count), MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Kassaknappar")
                        End If
                    Else
                        MsgBox("Du har tagit bort Visma eEkonomi och BelvoDex Kassa måste startas om och initerieras på nytt.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Visma eEkonomi")
                    End If
                    Application.Exit()
                    Exit Sub

                Case "FORTNOX"
                    If isInstalled Then
                        MsgBox("Du har lagt till Fortnox och BelvoDex Kassa måste startas om och initerieras på nytt." + vbNewLine & vbNewLine & "Med programvaran BelvoDex Sync Center ställer du in kommunikationen mot Fortnox. Programvaran hitttar du under Windows Start och du bör lägga den i Autostart så att den startas upp med automatik när du startar datorn.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Fortnox")
                        Process.Start(String.Format("{0}\BelvoDex Sync Center.exe", Application.StartupPath))
                        SetSyncedToAllReceipts()
                        Dim CashButtonsTable As New Core.SqlTable(ConnectionString, "CashButtonsTable", True, "*", "Command LIKE 'GetArticleGroup%'", "", False)
                        If CashButtonsTable.Rows.Count > 0 Then
                            MsgBox(String.Format("Du har {0} kassaknappar som säljer mot varugrupp. Dessa måste göras om till knappar mot varor där du i Visma lägger upp en ny artikel för varan och sätter försäljningskonton på artikeln.", CashButtonsTable.Rows.Count), MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Kassaknappar")
                        End If
                    Else
                        MsgBox("Du har tagit bort Fortnox och BelvoDex Kassa måste startas om och initerieras på nytt.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Fortnox ")
                    End If
                    Application.Exit()
                    Exit Sub

                Case "VISMANET"
                    If isInstalled Then
                        MsgBox("Du har lagt till Visma.net Financials och BelvoDex Kassa måste startas om och initerieras på nytt." + vbNewLine & vbNewLine & "Med programvaran BelvoDex Sync Center ställer du in kommunikationen mot Visma . Programvaran hitttar du under Windows Start och du bör lägga den i Autostart så att den startas upp med automatik när du startar datorn.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Visma.net Financials")
                        Process.Start(String.Format("{0}\BelvoDex Sync Center.exe", Application.StartupPath))
                        SetSyncedToAllReceipts()
                        Dim CashButtonsTable As New Core.SqlTable(ConnectionString, "CashButtonsTable", True, "*", "Command LIKE 'GetArticleGroup%'", "", False)
                        If CashButtonsTable.Rows.Count > 0 Then
                            MsgBox(String.Format("Du har {0} kassaknappar som säljer mot varugrupp. Dessa måste göras om till knappar mot varor där du i Visma lägger upp en ny artikel för varan och sätter försäljningskonton på artikeln.", CashButtonsTable.Rows.Count), MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Kassaknappar")
                        End If
                    Else
                        MsgBox("Du har tagit bort Visma.net Financials och BelvoDex Kassa måste startas om och initerieras på nytt.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Visma.net Financials")
                    End If
                    Application.Exit()
                    Exit Sub
            End Select
            ' Refreshes the license from the service, re-checks it, and then rebuilds
            ' ArticlesTableFields before GetArticlesTable runs, so the article table is loaded
            ' with the field list of the new license.
            If svkQuery Then
                GetLicense()
                CheckLicense()

                ArticlesTableFields = GetArticlesTableFields()
                GetArticlesTable()
            End If
        Catch ex As Exception
            ' Any failure, including a license-service call that throws, is passed to ErrorHandler
            ' and leaves the form open.
            ErrorHandler(ex, "MainForm.InfoUserControl.LicenseHasChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the database and settings for a newly added or removed integration. Errors are
    ''' reported through ErrorHandler and do not stop the caller, which goes on to exit the
    ''' application.
    ''' </summary>
    Private Sub SetSyncedToAllReceipts()
        Try
            ' Stamps every CashTable row that has no SyncDateTime with the database server's
            ' current time, so afterwards no receipt in CashTable has a null SyncDateTime.
            RunSqlQuery("UPDATE CashTable SET SyncDateTime=GETDATE() WHERE SyncDateTime IS NULL")
            ' Passes an empty second argument for each of the ClientName, ConnectionString and
            ' Days entries of the Sync group.
            Core.Tools.SetRegistryValue("ClientName", "", "Sync", "BelvoDex")
            Core.Tools.SetRegistryValue("ConnectionString", "", "Sync", "BelvoDex")
            Core.Tools.SetRegistryValue("Days", "", "Sync", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the license payment dialog only for a user who passes the changeLicense access check.
    ''' </summary>
    Private Sub InfoUserControl_RenewLicense() Handles InfoUserControl.RenewLicense
        If UserHasAccess("changeLicense", True) Then
            ShowLicensePaymentDialog()
        End If
    End Sub

    ''' <summary>
    ''' Lets a user with changeLicense access edit the license email. The dialog is pre-filled with
    ''' the current LicenseInfo.Email, and the address is sent to the license service only after the
    ''' dialog returns OK and the text passes the pattern check.
    ''' </summary>
    Private Sub ChangeLicenseEmail() Handles InfoUserControl.ChangeLicenseEmail
        Try
            If UserHasAccess("changeLicense", True) Then
                Dim InputBoxDialog As New ActivationEmailDialog
                With InputBoxDialog
                    .TextBox1.Text = LicenseInfo.Email
                    If .ShowDialog = DialogResult.OK Then
                        If System.Text.RegularExpressions.Regex.IsMatch(.TextBox1.Text, "^(?(" & Chr(34) & ")(" & Chr(34) & ".+?" & Chr(34) & "@)|(([0-9a-zA-Z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-zA-Z])@))(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,6}))$") Then
                            Dim ws As New wsLicense.License()
                            ' A False result from UpdateEmail means the change was not made, so
                            ' the license is not reloaded. On success, GetLicense and CheckLicense
                            ' pick up the new address.
                            If Not ws.UpdateEmail("YOUR-APP-ID", LicenseInfo.LicenseKey, InputBoxDialog.TextBox1.Text) Then
                                MsgBox("E-post adressen kan inte uppdateras just nu. Var god försök senare.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "Ändra e-post adress")
                            Else
                                GetLicense()
                                CheckLicense()
                            End If
                        Else
                            MsgBox("Du har angett en felaktig e-post adress!", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "E-post adress")
                        End If
                    End If
                End With
            End If

        Catch ex As Exception
            ErrorHandler(ex, "CustomerEmailLinkLabel.Clicked")
        Finally
            ' Runs on every path, including when the access check fails or the dialog is
            ' cancelled.
            StatusbarInternetPanel(False)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a wait cursor while the control unit at the configured port is queried. The port comes
    ''' from the ComPort entry of the ControlUnit group, with COM1 as the second argument.
    ''' </summary>
    Private Sub InfoUserControl_SearchCleanCash() Handles InfoUserControl.SearchCleanCash
        Me.Cursor = Cursors.WaitCursor

        ControlUnit_CleanCash_GetInfo(Core.Tools.GetRegistryValue("ComPort", "COM1", "ControlUnit", "BelvoDex"))

        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "History filter grid"

    ''' <summary>
    ''' Applies SetRowState to every data row in the history grid inside one BeginUpdate/EndUpdate
    ''' pair, so the grid repaints once rather than once per row.
    ''' </summary>
    Private Sub SetHistoryGridRowState()
        Try
            myHistoryTabUserControl.HistoryFilterGrid.Grid.BeginUpdate()

            For Each myGroupByRow As UltraGridRow In myHistoryTabUserControl.HistoryFilterGrid.Grid.Rows
                ' When the grid is grouped, top-level rows are group-by rows. Each one is expanded
                ' and the rows of its first child band are visited, so one level of grouping is
                ' handled. Ungrouped rows are passed directly.
                If myGroupByRow.IsGroupByRow Then
                    myGroupByRow.ExpandAll()
                    For Each myRow As UltraGridRow In myGroupByRow.ChildBands(0).Rows
                        myHistoryTabUserControl.SetRowState(myRow)
                    Next
                Else
                    myHistoryTabUserControl.SetRowState(myGroupByRow)
                End If
            Next

        Catch ex As Exception
        Finally
            ' EndUpdate sits in Finally so the grid resumes painting even if a row throws, and
            ' DoEvents then lets that repaint happen.
            myHistoryTabUserControl.HistoryFilterGrid.Grid.EndUpdate()
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever the history grid's selection changes. A Nothing row disables the Correction,
    ''' PrintCopy and Refund buttons. Otherwise the receipt is printed in history mode and each
    ''' button's state is recomputed from the row. The status panel always shows rowCount.
    ''' </summary>
    Private Sub HistoryTabUserControl_SelectionChanged(ByRef row As DataRow, ByVal rowCount As Integer) Handles myHistoryTabUserControl.SelectionChanged
        Core.Tools.WriteConsole("")
        Try
            SetStatusText(Nothing)
            If row Is Nothing Then
                UltraToolbarsManager1.Tools("tabHistory.Correction").SharedProps.Enabled = False
                UltraToolbarsManager1.Tools("tabHistory.PrintCopy").SharedProps.Enabled = False
                UltraToolbarsManager1.Tools("tabHistory.Refund").SharedProps.Enabled = False
            Else
                Try
                    ' A detached row no longer belongs to a table, so its columns are not read and
                    ' the buttons keep their previous state.
                    If row.RowState <> DataRowState.Detached Then
                        ' myIsInHistoryMode is True only while this block runs; the Finally below
                        ' resets it even if printing or a column read throws.
                        myIsInHistoryMode = True
                        PrintOneReceipt(row.Item("ID"), True, True, True, False, False, False, False, True, False, "", False, Nothing)
                        ' PrintCopy is enabled when no copy control code is stored, when the
                        ' receipt is invoiced, or while a debugger is attached. Its caption reads
                        ' as a delivery note for invoiced receipts and as a receipt copy
                        ' otherwise.
                        If (row.Item("ControlBoxCodeCopy") Is DBNull.Value) Or row.Item("State") = ReceiptStatus.Invoiced Or System.Diagnostics.Debugger.IsAttached Then
                            With UltraToolbarsManager1.Tools("tabHistory.PrintCopy").SharedProps
                                .Caption = IIf(row.Item("State") = ReceiptStatus.Invoiced, "Skriv ut följesedel", "Skriv ut kvittokopia")
                                .Enabled = True
                                .AppearancesLarge.Appearance.Image = Framework.UI.Images.Image.GetImageByName("bill_printer_32px")
                            End With
                        Else
                            ' For a receipt whose copy code is set and whose currency is not SEK,
                            ' none of this runs, so the button keeps the caption and state left by
                            ' the previous selection.
                            If myCurrency = "SEK" Then
                                With UltraToolbarsManager1.Tools("tabHistory.PrintCopy").SharedProps
                                    .Caption = "Kvittokopia utskriven"
                                    .Enabled = False
                                    .AppearancesLarge.Appearance.Image = Framework.UI.Images.Image.GetImageByName("scroll_32px")
                                End With
                            End If
                        End If

                        ' Correction and Unpark require that no JournalNumber is set. For example,
                        ' a Normal receipt with a JournalNumber can still be refunded, but cannot
                        ' be corrected.
                        UltraToolbarsManager1.Tools("tabHistory.Correction").SharedProps.Enabled = IIf(row.Item("State") = ReceiptStatus.Normal And row.Item("JournalNumber") Is DBNull.Value, True, False)
                        UltraToolbarsManager1.Tools("Unpark").SharedProps.Enabled = IIf(row.Item("State") = ReceiptStatus.Parked And row.Item("JournalNumber") Is DBNull.Value, True, False)
                        UltraToolbarsManager1.Tools("tabHistory.Refund").SharedProps.Enabled = IIf(row.Item("State") = ReceiptStatus.Normal, True, False)
                        ' When the app is licensed, the Klarna button is first disabled and is
                        ' re-enabled only for a Normal receipt with a non-null, nonzero
                        ' KlarnaAmount. In that case Refund is set to False whatever the State.
                        If LicenseInfo.IsAppPresent("KLARNA") Then
                            UltraToolbarsManager1.Tools("tabHistory.Klarna").SharedProps.Enabled = False
                            ' The DBNull check must come first, because comparing DBNull.Value
                            ' with 0 would throw.
                            If Not row.Item("KlarnaAmount") Is DBNull.Value Then
                                If row.Item("KlarnaAmount") <> 0 Then
                                    UltraToolbarsManager1.Tools("tabHistory.Klarna").SharedProps.Enabled = IIf(row.Item("State") = ReceiptStatus.Normal, True, False)
                                    UltraToolbarsManager1.Tools("tabHistory.Refund").SharedProps.Enabled = IIf(row.Item("State") = ReceiptStatus.Normal, False, False)
                                End If
                            End If
                        End If
                        ' Same rule as for Klarna: a Normal receipt with SwishAmount 100 gets
                        ' Swish enabled and Refund disabled, while SwishAmount 0 leaves Swish
                        ' disabled and Refund as set above.
                        If LicenseInfo.IsAppPresent("SWISH") Then
                            UltraToolbarsManager1.Tools("tabHistory.Swish").SharedProps.Enabled = False
                            If Not row.Item("SwishAmount") Is DBNull.Value Then
                                If row.Item("SwishAmount") <> 0 Then
                                    UltraToolbarsManager1.Tools("tabHistory.Swish").SharedProps.Enabled = IIf(row.Item("State") = ReceiptStatus.Normal, True, False)
                                    UltraToolbarsManager1.Tools("tabHistory.Refund").SharedProps.Enabled = IIf(row.Item("State") = ReceiptStatus.Normal, False, False)
                                End If
                            End If
                        End If
                    End If

                Catch exInRow As RowNotInTableException

                Finally
                    myIsInHistoryMode = False
                End Try
            End If

            ' The paging buttons mirror FilterGrid.ButtonState on every selection change,
            ' including a Nothing row. First and Last are not updated here.
            With UltraToolbarsManager1
                .Tools("tabHistory.PageUp").SharedProps.Enabled = FilterGrid.ButtonState.PageUp
                .Tools("tabHistory.Previous").SharedProps.Enabled = FilterGrid.ButtonState.PreviousRow
                .Tools("tabHistory.Next").SharedProps.Enabled = FilterGrid.ButtonState.NextRow
                .Tools("tabHistory.PageDown").SharedProps.Enabled = FilterGrid.ButtonState.PageDown
            End With

            With myResultStatusPanel1
                .Text = String.Format("Antal: {0}", rowCount)
            End With

        Catch ex As Exception
            ErrorHandler(ex, "myHistoryTabUserControl.SelectionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Maps a history toolbar key to the matching FilterGrid move. Any other key does nothing, and
    ''' the move itself raises SelectionChanged, which updates the buttons.
    ''' </summary>
    Private Sub HistoryNavigate(ByVal ButtonTool As ButtonTool)
        Core.Tools.WriteConsole("")
        Try
            Select Case ButtonTool.Key
                Case "tabHistory.First"
                    myHistoryTabUserControl.HistoryFilterGrid.MoveFirstRow()
                Case "tabHistory.PageUp"
                    myHistoryTabUserControl.HistoryFilterGrid.MovePageUp()
                Case "tabHistory.Previous"
                    myHistoryTabUserControl.HistoryFilterGrid.MovePreviousRow()
                Case "tabHistory.Next"
                    myHistoryTabUserControl.HistoryFilterGrid.MoveNextRow()
                Case "tabHistory.PageDown"
                    myHistoryTabUserControl.HistoryFilterGrid.MovePageDown()
                Case "tabHistory.Last"
                    myHistoryTabUserControl.HistoryFilterGrid.MoveLastRow()
            End Select


        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

#End Region

#Region "Variables"

#End Region

End Class
