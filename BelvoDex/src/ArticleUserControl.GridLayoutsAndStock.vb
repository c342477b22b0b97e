' Sets up the identifier and variant grids on the article control and handles several of its
' editor events, including a stock quantity lookup and background SQL commands. Each grid setup
' first hides every column, then shows and captions only the columns meant to be seen. The
' identifier grid also fills a unit dropdown from UnitTable. The stock lookup queries Dynamics NAV
' away from the UI thread and passes its total back through Invoke, with myIsInProgress raised
' meanwhile so that handlers that check it, such as the printer name Leave handler, do nothing.
' RunSqlQuery hands a command to SqlRunQueryInNewThread on a new background thread.
Imports System.Net.Mail
Imports BelvoDex.Core
Imports BelvoDex.Design
Imports BelvoDex.Sync.Dynamics.NAV
Imports System.Threading
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports BelvoDex.Sync.VismaAdministration
Imports System.Data.SqlClient

Partial Public Class ArticleUserControl
    Inherits System.Windows.Forms.UserControl

    Public Delegate Sub ArticlesEnableEventHandler(ByVal enabled As Boolean)
    Public Delegate Sub CancelChangesEventHandler()
    Public Delegate Sub CombiArticles_HasChangedEventHandler()
    Public Delegate Sub IsInEditModeEventHandler()
    ''' <summary>
    ''' The row is passed ByRef, so a handler can replace the reference the raiser holds, alongside
    ''' the count of rows involved.
    ''' </summary>
    Public Delegate Sub SelectionChangedEventHandler(ByRef row As DataRow, ByVal rowCount As Integer)
    Public Delegate Sub SetSaveButtonEventHandler(ByVal enabled As Boolean)
    Public Delegate Sub StatusMessageEventHandler(ByVal message As String)

#Region "Grids"

    Private Sub IdentifierGrid_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles IdentifierGrid.InitializeLayout
        Try

            ' This runs whenever the grid's layout is initialized, so every setting here is
            ' applied again on each rebind rather than only once.
            With IdentifierGrid.UltraGrid1
                .Tag = "IdentifierGrid"
                .Dock = DockStyle.Fill
                .DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                .DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
                .DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Horizontal
                .DisplayLayout.Override.MinRowHeight = 30
                .DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                With .DisplayLayout.Override
                    .ActiveRowAppearance = GridActiveRowAppearance
                    .SelectedRowAppearance = GridSelectedRowAppearance
                End With

                With .DisplayLayout.Bands(0)
                    ' Every column is hidden first, so a column later added to the bound data
                    ' stays invisible unless it is explicitly shown below.
                    For n As Integer = 0 To .Columns.Count - 1
                        .Columns(n).Hidden = True
                    Next
                    .ColHeadersVisible = True

                    With .Columns("Code")
                        .Hidden = False
                        .Header.Caption = "Streckkod"
                        ' VisiblePosition orders the shown columns: the barcode first, then the
                        ' unit.
                        .Header.VisiblePosition = 1
                        .Width = 250
                    End With

                    With .Columns("Unit")
                        .Hidden = False
                        .Header.Caption = "Enhet"
                        .Header.VisiblePosition = 2
                        .Width = 110
                    End With

                    'Set value list for columns
                    '
                    '       UNIT VALUELIST
                    '
                    If Not e.Layout.ValueLists.Exists("UnitValueList") Then
                        UnitValueList = IdentifierGrid.UltraGrid1.DisplayLayout.ValueLists.Add("UnitValueList")
                        UnitValueList.DisplayStyle = ValueListDisplayStyle.DisplayTextAndPicture
                    End If
                    If UnitValueList IsNot Nothing Then
                        ' Clearing first stops units from appearing twice when the layout is
                        ' initialized more than once.
                        UnitValueList.ValueListItems.Clear()
                        For Each row As DataRow In UnitTable.Rows
                            Dim valueListItem As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
                            valueListItem.DisplayText = CStr(row("Description"))
                            ' Description is used as both the shown text and the stored value, so
                            ' the Unit cell holds the unit's description text rather than a key.
                            valueListItem.DataValue = row("Description")
                            UnitValueList.ValueListItems.Add(valueListItem)
                        Next
                    End If
                    ' The list is looked up by key instead of through UnitValueList, so the column
                    ' still gets the list when the field was not set in this call.
                    .Columns("Unit").ValueList = IdentifierGrid.UltraGrid1.DisplayLayout.ValueLists("UnitValueList")

                    .Override.AllowRowFiltering = DefaultableBoolean.False
                End With

                ' Edits are written back to the data source only when the user leaves the row or
                ' the grid loses focus, not on every keystroke.
                .UpdateMode = UpdateMode.OnRowChangeOrLostFocus

                'Settings for all bands
                With .DisplayLayout.Bands(0)
                    .Override.AllowRowFiltering = DefaultableBoolean.False
                    .Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
                    .Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default
                    .Override.RowSelectors = DefaultableBoolean.False
                    .Layout.ScrollBounds = ScrollBounds.ScrollToFill
                    .Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                    With .Layout.Override
                        .AllowAddNew = AllowAddNew.Yes
                        .AllowDelete = DefaultableBoolean.True
                        .AllowUpdate = DefaultableBoolean.True
                        .CellClickAction = CellClickAction.EditAndSelectText
                        .SelectTypeCell = SelectType.None
                        .SelectTypeCol = SelectType.None
                        ' Extended row selection lets the user pick several rows with Ctrl or
                        ' Shift, and SortMulti allows sorting on more than one column at a time.
                        .SelectTypeRow = SelectType.Extended
                        .HeaderClickAction = HeaderClickAction.SortMulti
                    End With
                End With
            End With

        Catch ex As Exception
            ErrorHandler(ex, "IdentifierGrid_InitilizeLayout")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the identifier grid setup, showing Code and Description with no value list.
    ''' </summary>
    Private Sub VariantGrid_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles VariantGrid.InitializeLayout
        Try
            With VariantGrid.UltraGrid1
                .Tag = "VariantGrid"
                .Dock = DockStyle.Fill
                .DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                .DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
                .DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Horizontal
                .DisplayLayout.Override.MinRowHeight = 30

                .DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                With .DisplayLayout.Override
                    .ActiveRowAppearance = GridActiveRowAppearance
                    .SelectedRowAppearance = GridSelectedRowAppearance
                End With

                With .DisplayLayout.Bands(0)
                    For n As Integer = 0 To .Columns.Count - 1
                        .Columns(n).Hidden = True
                    Next
                    .ColHeadersVisible = True

                    With .Columns("Code")
                        .Hidden = False
                        .Header.Caption = "Kod"
                        .Header.VisiblePosition = 1
                        .Width = 250
                    End With

                    ' Description is given no width, so ExtendLastColumn stretches it to fill the
                    ' rest of the grid.
                    With .Columns("Description")
                        .Hidden = False
                        .Header.Caption = "Benämning"
                        .Header.VisiblePosition = 2
                    End With

                    .Override.AllowRowFiltering = DefaultableBoolean.False
                End With

                .UpdateMode = UpdateMode.OnRowChangeOrLostFocus

                'Settings for all bands
                With .DisplayLayout.Bands(0)
                    .Override.AllowRowFiltering = DefaultableBoolean.False
                    .Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
                    .Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default
                    .Override.RowSelectors = DefaultableBoolean.False
                    .Layout.ScrollBounds = ScrollBounds.ScrollToFill
                    .Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                    With .Layout.Override
                        .AllowAddNew = AllowAddNew.Yes
                        .AllowDelete = DefaultableBoolean.True
                        .AllowUpdate = DefaultableBoolean.True
                        .CellClickAction = CellClickAction.EditAndSelectText
                        .SelectTypeCell = SelectType.None
                        .SelectTypeCol = SelectType.None
                        .SelectTypeRow = SelectType.Extended
                        .HeaderClickAction = HeaderClickAction.SortMulti
                    End With
                End With
            End With

        Catch ex As Exception
            ErrorHandler(ex, "VariantGrid_InitilizeLayout")
        End Try
    End Sub

#End Region

    Private Sub HotBongPrinterNameComboBox_Leave(sender As Object, e As System.EventArgs) Handles HotBongPrinterNameComboBox.Leave
        Try
            ' The handler returns early while myIsInProgress is set, so programmatic UI updates
            ' elsewhere in the control do not trigger a database write.
            If myIsInProgress Then Return
            Me.Cursor = Cursors.WaitCursor
            Dim oldvalue As String = SettingsTable.Rows(0)("BongHotPrinterName").ToString
            Dim sqlDataAccess = New SQLData(ConnectionString)
            ' Single quotes in the typed name are doubled before being placed in the SQL literal.
            ' The statement has no WHERE clause, so it writes the name to every row of
            ' SettingsTable.
            sqlDataAccess.RunQuery(String.Format("UPDATE SettingsTable SET BongHotPrinterName='{0}'", HotBongPrinterNameComboBox.Text.Replace("'", "''")), False, True, 0)
        Catch ex As Exception
            ErrorHandler(ex, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub StockQuantityLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles StockQuantityLinkLabel.LinkClicked
        Try
            ' The registry flag defaults to False, so the all-locations dialog opens only when the
            ' Item_Ledger_Entries web service has been switched on in the settings.
            If CBool(GetRegistryValue("Item_Ledger_Entries", False, "Integration\Dynamics NAV\WebServices", "BelvoDex")) Then
                ' The dialog receives the article number from NumberTextBox and is shown modally
                ' over this control.
                Dim stockDialog As New StockQuantityAllLocationsDialog(NumberTextBox.Text)
                stockDialog.ShowDialog(Me)
            Else
                MsgBox("Du har inte webtjänsten aktiverad för att hämta lagersaldon från samtliga lagerplatser! Konfigerera och slå på den i inställningarna för Sync Center.", MsgBoxStyle.Information, "Lagersaldon")
                Return
            End If
        Catch ex As Exception
            ErrorHandler(ex, "ArticleUserControl.StockQuantityLinkLabel.LinkClicked")
        End Try
    End Sub

    ''' <summary>
    ''' Takes Object so it can serve as a thread start. The parameter must be a
    ''' DynamicsItemThreadParameters, or the cast throws and is reported below.
    ''' </summary>
    Private Sub DynamicsGetStockQuantity(param As Object)
        Try
            Dim StockQuantity As Decimal = 0
            Dim myparams As DynamicsItemThreadParameters = CType(param, DynamicsItemThreadParameters)
            ' The NAV data layer is initialized and given its timeout before the ledger query.
            Sync.Dynamics.NAV.Data.Initilize()
            Sync.Dynamics.NAV.Data.TimeOut = 5000
            ' Entries are filtered by the article number passed in and by the location code from
            ' the registry, which defaults to an empty string.
            Dim Item_Ledger_Entries As List(Of Sync.Dynamics.NAV.navItem_Ledger_Entries.Item_Ledger_Entries) = Sync.Dynamics.NAV.Data.GetItemLedgerEntries(myparams.No, CStr(GetRegistryValue("LocationCode", "", "Integration\Dynamics NAV", "BelvoDex")))
            If Item_Ledger_Entries IsNot Nothing Then
                ' The total is the plain sum of Quantity over all returned entries. For example,
                ' entries of 5, -2 and 3 give 6. A null or empty result leaves the total at 0,
                ' which is still written to the label.
                If Item_Ledger_Entries.Count > 0 Then
                    For Each row As Sync.Dynamics.NAV.navItem_Ledger_Entries.Item_Ledger_Entries In Item_Ledger_Entries
                        StockQuantity += row.Quantity
                    Next
                End If
            End If
            ' Invoke marshals the label update onto the control's UI thread and blocks this thread
            ' until that update finishes.
            Invoke(Sub()
                       ' The flag is raised around the label change and DoEvents, so any events
                       ' those messages fire see an update in progress and skip their own work.
                       myIsInProgress = True
                       StockQuantityLinkLabel.Text = CStr(StockQuantity)
                       Application.DoEvents()
                       myIsInProgress = False
                       DebugLogg(String.Format("DynamicsUpdateStockQuantityUI.Count: {0}", StockQuantity))
                   End Sub)
            DebugLogg(String.Format("Item_Ledger_Entries.Count: {0}", StockQuantity))
        Catch ex As Exception
            ErrorHandler(ex, "DynamicsGetStockQuantity")
        End Try
    End Sub

    Private Sub RunSqlQuery(command As String)
        Try
            ' A new thread is started for each call, so the caller returns at once and gets no
            ' result or completion signal back.
            Dim sqlSeprarateThread As New Thread(AddressOf SqlRunQueryInNewThread)
            With sqlSeprarateThread
                Dim Variables As New SqlRunQueryInSeprarateThreadParameters
                Variables.Commmand = command
                ' As a background thread it does not keep the application alive if the program
                ' exits while the query is still running.
                .IsBackground = True
                .Start(Variables)
            End With
        Catch ex As Exception
            ErrorHandler(ex, "RunSqlQuery")
        End Try
    End Sub

    Private Sub SqlRunQueryInNewThread(param As Object)
        Try
            Dim Vars As SqlRunQueryInSeprarateThreadParameters = CType(param, SqlRunQueryInSeprarateThreadParameters)
            ' A separate SQLData is created on the worker thread for each command.
            Dim sqlDataAccess As New SQLData(ConnectionString)
            sqlDataAccess.RunQuery(Vars.Commmand, False, True, 0)
        Catch ex As Exception
            ' A failure inside the thread is reported through ErrorHandler here, because the
            ' exception cannot reach RunSqlQuery.
            ErrorHandler(ex, "SqlRunQueryInNewThread")
        End Try
    End Sub

    Private Sub StockPictureBox_MouseHover(sender As Object, e As EventArgs) Handles StockPictureBox.MouseHover
    End Sub

    Private Sub ArticleUserControl_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            ' The splitter is kept at 70% of the control's width. For example, a width of 1000
            ' gives a distance of 700.
            SplitContainerNameHeadingLabel.SplitterDistance = CInt(Me.Width * 0.7)
        Catch
        End Try
    End Sub

    Private Sub CampaignDiscountUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles CampaignDiscountUltraCheckEditor.CheckedChanged
        Try
            ' Checking the box enables the amount and percent discount editors and disables the
            ' fixed campaign price, so only one of the two pricing modes can be edited at a time.
            CampaignDiscountAmountUltraNumericEditor.Enabled = CampaignDiscountUltraCheckEditor.Checked
            CampaignDiscountPercentUltraNumericEditor.Enabled = CampaignDiscountUltraCheckEditor.Checked
            CampaignPriceUltraNumericEditor.Enabled = Not CampaignDiscountUltraCheckEditor.Checked
            ' Calling this with a Nothing sender syncs the editors' enabled state without marking
            ' the form as changed.
            If sender IsNot Nothing Then FormHasChanged()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' There is no Handles clause, so this runs only if it has been attached with AddHandler.
    ''' </summary>
    Private Sub CampaignDiscountOnlyOnceUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs)
        FormHasChanged()
    End Sub

    Private Sub CampaignDiscountAmountUltraNumericEditor_ValueChanged(sender As Object, e As EventArgs) Handles CampaignDiscountAmountUltraNumericEditor.ValueChanged
        FormHasChanged()
    End Sub

    Private Sub CampaignDiscountPercentUltraNumericEditor_ValueChanged(sender As Object, e As EventArgs) Handles CampaignDiscountPercentUltraNumericEditor.ValueChanged
        FormHasChanged()
    End Sub

End Class
