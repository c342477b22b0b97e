' Drives the customer list grid (FilterGrid) and the per-customer order grid (OrderFilterGrid) of
' the customer control. InitlizeFilterGrid and ReloadGrid bind the grid to CustomersTable, and
' FilterGrid_InitializeLayout decides which customer columns are shown and in what order. Picking
' a customer raises SelectionChanged, fills the form through ShowData and, depending on the
' selected tab, loads orders through GetOrders or raises NavFetchSalesOrderToGrid. Order rows come
' either from a SQL query on the Visma database or from a VismaAdk object, and the order grid
' layout expects the column aliases that query produces. RefreshGrid and the filter-combo handler
' skip the grid refresh while myIsInProgress is set, and SelectPicture stores the chosen image in
' myImageFileName and myImagePath for later saving.
Imports System.IO
Imports BelvoDex.Core
Imports BelvoDex.Framework
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.Misc
Imports Infragistics.Documents
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports BelvoDex.Common
Imports BelvoDex.Apps
Imports BelvoDex.Core.Tools
Imports BelvoDex.Core.SqlTable
Imports BelvoDex.Sync
Imports BelvoDex.Sync.Visma

Partial Public Class CustomersUserControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Loads the open orders of the active customer into OrderFilterGrid, only when the VISMAADMIN
    ''' app is licensed and the company has a Visma connection. Every early Exit Sub sits inside the
    ''' outer Try, so the Finally still restores the default cursor.
    ''' </summary>
    Private Sub GetOrders()
        Dim row As UltraGridRow
        Dim custNumber As String
        Dim ordersTable As DataTable
        Dim app As Object = Nothing
        Try

            Globals.DebugLogg("GetOrders")

            row = FilterGrid.Grid.ActiveRow

            If row IsNot Nothing Then
                Cursor = Cursors.WaitCursor

                ' The customer number comes from the Number cell of the active row, and an empty
                ' number skips the lookup.
                custNumber = row.Cells("Number").Value.ToString

                If custNumber.Length > 0 Then

                    If LicenseInfo.IsAppPresent("VISMAADMIN") Then
                        ' Leaving here still runs the outer Finally, so the wait cursor set above
                        ' is not left on screen.
                        If Not VismaTools.CompanyHasConnection() Then Exit Sub
                        Try
                            Dim conString As String = GetRegistryValue("ConnectionString", "", "Integration\Visma Administration\Connection", "BelvoDex")

                            ' The opened object is held in app so that the inner Finally can close
                            ' it on both branches, including when the query throws.
                            app = VismaTools.VismaOpen(conString)
                            If conString.Length > 0 Then
                                ' Single quotes are doubled so the number stays one SQL string
                                ' literal, e.g. O'Hara becomes 'O''Hara'. The aliases OrderNumber,
                                ' OrderDate, TotalExclVat and TotalInclVat are the column keys
                                ' OrderFilterGrid_InitializeLayout configures, and InclVat,
                                ' Reference and YourOrderNumber are the ones it hides.
                                ordersTable = New Core.SqlTable(conString, "ViewTable", String.Format("Select DokNr AS OrderNumber, DATUM1 AS OrderDate, " +
                                                             "VAERDE_KRX AS TotalExclVat, TOTALT AS TotalInclVat, INKLMOMS AS InclVat, " +
                                                             "ERREF AS Reference, ERORDER AS YourOrderNumber " +
                                                             "FROM Oof " +
                                                             "WHERE DokTyp='O' AND KundNr='{0}' " +
                                                             "AND MAKUL=0 AND KOPPL_DOK2 IS NULL", custNumber.Replace("'", "''")), False)

                                OrderFilterGrid.Grid.DataSource = ordersTable
                            Else
                                ' Without a stored connection string the orders come from a
                                ' VismaAdk object opened on CompanyPath2016. Because app is
                                ' declared As Object, GetOrdersAsList and Close are late-bound
                                ' calls.
                                app = New VismaAdk(VismaTools.CompanyPath2016, VismaTools.CommonPath, GetRegistryValue("ApiLogg", False, "Integration\Visma Administration\Connection", "BelvoDex"))

                                OrderFilterGrid.Grid.DataSource = app.GetOrdersAsList(row.Cells("Number").Value.ToString)

                            End If
                        Catch ex As Exception
                            ' Failures here are only logged, not shown through ErrorHandler, so
                            ' the order grid keeps whatever data source it had before.
                            Globals.Logg(ex.Message, "BelvoDex")
                        Finally
                            If app IsNot Nothing Then
                                app.Close()
                                app = Nothing
                            End If
                        End Try
                    End If
                End If
            End If

        Catch ex As Exception
            ErrorHandler(ex, "Customer.GetOrders")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Alternative order loader that binds GetOrdersList of a VismaAdk on CompanyPath for the given
    ''' number. The Finally closes the link and resets the cursor even after the early exit, when
    ''' iLink is still Nothing.
    ''' </summary>
    Private Sub GetOrdersVisma(ByVal number As String)
        Dim iLink As VismaAdk = Nothing
        Try
            If Not VismaTools.IsPresentForThisCompany Then Exit Sub

            Cursor = Cursors.WaitCursor

            Globals.DebugLogg("GetOrders.Visma")
            iLink = New VismaAdk(VismaTools.CompanyPath, VismaTools.CommonPath, GetRegistryValue("VismaApiLogg", False, "Sync", "BelvoDex"))

            OrderFilterGrid.Grid.DataSource = iLink.GetOrdersList(number)

        Catch ex As Exception
            ErrorHandler(ex, "GetOrdersVisma")

        Finally
            If iLink IsNot Nothing Then
                iLink.Close()
                iLink = Nothing
            End If
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub FilterOrders()
        Try ' Visma Admin Order Grid  
            ' Like comparison with the text box value as the pattern on the DebtorNumber column.
            ' The collection is cleared first so only this one condition is ever active.
            Dim iFilterCondition As New Infragistics.Win.UltraWinGrid.FilterCondition(FilterComparisionOperator.Like, NumberTextBox.Text)
            Dim fc As Infragistics.Win.UltraWinGrid.FilterConditionsCollection = OrderFilterGrid.Grid.DisplayLayout.Bands(0).ColumnFilters("DebtorNumber").FilterConditions
            ' first clear the filters and then add the new filter condition
            fc.Clear()
            fc.Add(iFilterCondition)

            Globals.DebugLogg("FilterOrders.Done")
            ' Raising OrderSelected with Nothing tells listeners that no order is selected after
            ' the filter changed.
            RaiseEvent OrderSelected(Nothing)
            Globals.DebugLogg("FilterOrders.RaiseEvent=OrderSelected")

        Catch ex As Exception
            ' An exception whose message is exactly "Key not found" is swallowed, for example when
            ' the band has no DebtorNumber column. Every other exception goes to ErrorHandler.
            Select Case ex.Message
                Case "Key not found" 'Ingore this error happens only on local machine for developpers
                Case Else
                    ErrorHandler(ex, "FilterOrders")
            End Select

        End Try
    End Sub

    ''' <summary>
    ''' Configures the order grid each time its layout initializes. Multi-band view and expansion
    ''' indicators are turned on only with the VISMAADMIN licence; otherwise the grid is single-band
    ''' with no indicators. OrderNumber and OrderDate are accessed unguarded, so a source lacking
    ''' them ends in the outer Catch.
    ''' </summary>
    Private Sub OrderFilterGrid_InitializeLayout(ByRef grid As UltraGrid) Handles OrderFilterGrid.InitializeLayout

        WriteConsole("")
        Try
            Globals.DebugLogg("OrderFilterGrid.InitializeLayout")

            With grid.DisplayLayout
                ' Set view style

                .ViewStyle = CInt(IIf(LicenseInfo.IsAppPresent("VISMAADMIN"), Infragistics.Win.UltraWinGrid.ViewStyle.MultiBand, Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand))
                ' OutlookGroupBy lets rows be grouped by code while the hidden GroupByBox keeps
                ' users from changing the grouping.
                .ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy

                ' Disable GroupBy as users are not allowed to change it
                .GroupByBox.Reset()
                .GroupByBox.Hidden = True

                With grid.DisplayLayout.Override
                    .SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                    .SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
                    .SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                    .CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                    ' Clicking any cell selects the whole row, matching the single-row selection
                    ' set above.
                    .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                    .CellPadding = 4 : .ExpansionIndicator = CInt(IIf(LicenseInfo.IsAppPresent("VISMAADMIN"), Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Default, Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never))

                    .ActiveRowAppearance = GridActiveRowAppearance
                    .SelectedRowAppearance = Globals.GridSelectedRowAppearance
                    .MinRowHeight = 25
                End With

                With grid.DisplayLayout.Bands(0)

                    With .Columns("OrderNumber")
                        .Header.Caption = "Ordernr"
                        .CellAppearance.TextHAlign = HAlign.Right
                        .Width = 80
                        .Header.VisiblePosition = 0
                    End With

                    With .Columns("OrderDate")
                        .Header.Caption = "Orderdatum"
                        .GroupByMode = CType(9, Infragistics.Win.UltraWinGrid.GroupByMode)
                        .HiddenWhenGroupBy = Infragistics.Win.DefaultableBoolean.False
                        ' Date cells are disabled so they cannot be activated or edited.
                        .CellActivation = Activation.Disabled
                        .CellAppearance.TextHAlign = HAlign.Right
                        .Format = "ddd yyyy-MM-dd"
                        .Width = 130
                        .Header.VisiblePosition = 1
                    End With
                    ' Adds OrderDate as a descending sort that is also the group-by column, so
                    ' orders are grouped by date with the newest first.
                    .SortedColumns.Add("OrderDate", True, True)

                    If LicenseInfo.IsAppPresent("VISMAADMIN") Then

                        With .Columns("TotalExclVat")
                            .Header.Caption = "Exkl moms"
                            .CellAppearance.TextHAlign = HAlign.Right
                            .Style = ColumnStyle.Double
                            .Width = 80
                            .Header.VisiblePosition = 2
                        End With

                        With .Columns("TotalInclVat")
                            .Header.Caption = "Totalt kr"
                            .CellAppearance.TextHAlign = HAlign.Right
                            .Style = ColumnStyle.Double
                            .Width = 80
                            .Header.VisiblePosition = 3

                        End With
                        ' Hiding is wrapped separately so a source that lacks one of these columns
                        ' does not abort the rest of the layout. Hidden columns after the missing
                        ' one stay visible.
                        Try
                            .Columns("InclVat").Hidden = True
                            .Columns("Reference").Hidden = True
                            .Columns("YourOrderNumber").Hidden = True
                        Catch ex As Exception

                        End Try

                    End If
                    ' Expand all groups to make all rows visible
                End With

            End With
            ' Runs after the group-by sort has been added so the date groups it creates start out
            ' expanded.
            grid.Rows.ExpandAll(False)
            Globals.DebugLogg("OrderFilterGrid.InitializeLayout.Done")

        Catch ex As Exception
            ErrorHandler(ex, "CustomersUserControl.InitializeLayout")

        End Try

    End Sub

    ''' <summary>
    ''' Forwards a DataRow selection from the order grid unchanged to this control's listeners.
    ''' </summary>
    Private Sub OrderFilterGrid_SelectionChanged(ByRef row As System.Data.DataRow) Handles OrderFilterGrid.SelectionChanged
        Try
            RaiseEvent OrderSelected(row)

        Catch ex As Exception
            ErrorHandler(ex, "OrderFilterGrid.SelectionChanged")

        End Try
    End Sub

    ''' <summary>
    ''' Forwards selections that arrive as list items rather than DataRows, which is what list-bound
    ''' order sources such as the VismaAdk branches produce.
    ''' </summary>
    Private Sub OrderFilterGrid_SelectionChangedList(item As Object) Handles OrderFilterGrid.SelectionChangedList
        Try
            RaiseEvent OrderSelectedList(item)

        Catch ex As Exception
            ErrorHandler(ex, "OrderFilterGrid.SelectionChanged")

        End Try
    End Sub

    ''' <summary>
    ''' First-time setup of the customer grid. It uses a fixed 1000 filter run delay and a timer
    ''' flag read from the registry, defaulting to True. The final SqlTable argument is always True
    ''' here, unlike ReloadGrid, which derives it from the timer setting.
    ''' </summary>
    Private Sub InitlizeFilterGrid()
        WriteConsole("")
        Try

            With FilterGrid
                .Name = "Customer"
                .HideFilterComboBox()
                .FilterTextRunDelay = 1000
                .UseTimer = GetRegistryValue("FilterTimer.Customer", True, "Settings", "BelvoDex")
                .FieldTranslationDictionary = TranslationDictionary

                .Grid.DataSource = New Core.SqlTable(Globals.ConnectionString, "CustomersTable", True, "*", "", "", True)

            End With

        Catch ex As Exception
            ErrorHandler(ex, "CustomersUserControl.InitilizeFilterGrid")
        End Try
    End Sub

    Public Sub ReloadGrid()
        WriteConsole("")
        Try
            ' With no connection string nothing is rebuilt and the grid keeps its current data
            ' source.
            If Globals.ConnectionString.Length = 0 Then Exit Sub

            Globals.DebugLogg("CustomersUserControl.ReloadGrid:")

            ' The final argument is the inverse of the FilterTimer.Customer setting: timer on
            ' passes False, timer off passes True.
            FilterGrid.Grid.DataSource = New Core.SqlTable(Globals.ConnectionString, "CustomersTable", True, "*", "", "", IIf(GetRegistryValue("FilterTimer.Customer", True, "Settings", "BelvoDex"), False, True))

            With FilterGrid
                ' Rebuilds the filter combo after the data source is replaced.
                AddFilterGroups()

                .FilterTextBox.SelectAll()
                .FilterTextBox.Focus()
                ' On a non-empty grid the first customer is activated and selected so the form has
                ' a current customer. With zero rows nothing is selected.
                If .Grid.Rows.Count > 0 Then
                    .Grid.Rows(0).Activate()
                    .Grid.Rows(0).Selected = True
                End If
            End With

        Catch ex As Exception
            ErrorHandler(ex, "CustomersUserControl.ReloadGrid")

        End Try
    End Sub

    ''' <summary>
    ''' Clears every filter entry and then adds the single "Alla" filter on the Name column, so
    ''' repeated calls never duplicate it.
    ''' </summary>
    Private Sub AddFilterGroups()
        Try
            With FilterGrid
                .FilterComboBox.Items.Clear()

                .AddFilter(New FilterGrid.Filter("Alla", "", "Name", "", True, False))

            End With

        Catch ex As Exception
            ErrorHandler(ex, "CustomersUserControl.AddFilterGroups")

        End Try

    End Sub

    ''' <summary>
    ''' Refreshes the customer grid and keeps the selection by passing the ID of the first selected
    ''' row, or no key when nothing is selected. The refresh is skipped while myIsInProgress is set,
    ''' yet the order reload and label reset below still run.
    ''' </summary>
    Public Sub RefreshGrid()
        WriteConsole("")
        Try
            If Not myIsInProgress Then
                If FilterGrid.Grid.Selected.Rows.Count > 0 Then
                    FilterGrid.RefreshGrid("ID", FilterGrid.Grid.Selected.Rows(0).Cells("ID").Value, True, False)
                Else
                    FilterGrid.RefreshGrid("", Nothing, True, False)
                End If
            End If

            If UltraTabControl1.SelectedTab IsNot Nothing Then
                ' The tab key is compared lowercased here, while FilterGrid_SelectionChanged
                ' compares against "Orders" exactly. The licence check is left to GetOrders
                ' itself.
                If UltraTabControl1.SelectedTab.Key.ToLower = "orders" Then
                    GetOrders()
                End If
            End If

            MessageLabel.Text = ""

        Catch ex As Exception
            ErrorHandler(ex, "CustomersUserControl.RefreshGrid")

        End Try
    End Sub

    ''' <summary>
    ''' Re-reads the timer setting from the registry and then runs ReloadGrid before RefreshGrid, so
    ''' the refresh works on the newly built data source.
    ''' </summary>
    Private Sub FilterGrid_FilterTimerHasChanged(enabled As Boolean) Handles FilterGrid.FilterTimerHasChanged
        Try
            FilterGrid.UseTimer = CBool(GetRegistryValue("FilterTimer.Customer", True, "Settings", "BelvoDex"))
            ReloadGrid()
            RefreshGrid()

        Catch ex As Exception
            ErrorHandler(ex, "")

        End Try
    End Sub

    Private Sub FilterGrid_FilterComboSelectedIndexChanged() Handles FilterGrid.FilterComboSelectedIndexChanged
        ' Changing the filter combo refreshes only when no other operation has set myIsInProgress.
        If Not myIsInProgress Then
            RefreshGrid()
        End If
    End Sub

    ''' <summary>
    ''' Hides every customer column and then reveals a chosen set in a fixed order, with captions
    ''' and widths. responsibleCount holds the last position used. Traced: Name 1, Photo 2, Address
    ''' 3 … Email 11, then Notes 12; with the MEMBER licence Sex through DirectDebit take 12 to 17
    ''' and Notes moves to 18.
    ''' </summary>
    Private Sub FilterGrid_InitializeLayout(ByRef grid As UltraGrid) Handles FilterGrid.InitializeLayout
        WriteConsole("")
        Try
            grid.DisplayLayout.Override.MinRowHeight = 30
            grid.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle


            With grid.DisplayLayout.Override
                .ActiveRowAppearance = GridActiveRowAppearance
                .SelectedRowAppearance = GridSelectedRowAppearance
            End With
            With grid.DisplayLayout.Bands(0)

                Dim i As Integer
                For i = 0 To .Columns.Count - 1
                    .Columns(i).Hidden = True
                Next

                Dim responsibleCount As Integer = 1


                ' Show the Name column
                With .Columns("Name")
                    .Hidden = False
                    .Header.Caption = "Namn"
                    .Header.VisiblePosition = 1
                    .SortIndicator = SortIndicator.Ascending
                    .Width = 160
                End With
                ' Sorts customers by Name ascending (False means not descending), matching the
                ' ascending indicator set above.
                .SortedColumns.Add(.Columns("Name"), False)
                ' Resets the counter to Name's position, so each later column is placed at
                ' responsibleCount + 1.
                responsibleCount = 1

                ' Show the Image column
                With .Columns("Photo")
                    .Hidden = False
                    .Header.Caption = "Bild"
                    .Header.VisiblePosition = responsibleCount + 1
                    responsibleCount += 1
                    .CellAppearance.ImageHAlign = HAlign.Center
                    .CellAppearance.ImageVAlign = VAlign.Middle
                    .Style = ColumnStyle.Image
                End With

                With .Columns("Address")
                    .Hidden = False
                    .Header.Caption = "Adress"
                    .Header.VisiblePosition = responsibleCount + 1
                    responsibleCount += 1
                    .Width = 160
                End With

                With .Columns("ZipCode")
                    .Hidden = False
                    .Header.Caption = "Postnr"
                    .Header.VisiblePosition = responsibleCount + 1
                    responsibleCount += 1
                    .Width = 80
                End With
                With .Columns("City")
                    .Hidden = False
                    .Header.Caption = "Ort"
                    .Header.VisiblePosition = responsibleCount + 1
                    responsibleCount += 1
                    .Width = 120
                End With

                ' Show the Phone column

                With .Columns("Phone")
                    .Hidden = False
                    .Header.Caption = "Telefon"
                    .Header.VisiblePosition = responsibleCount + 1
                    responsibleCount += 1
                    .Width = 80
                End With

                With .Columns("Number")
                    .Hidden = False
                    .Header.Caption = "Nummer"
                    .Header.VisiblePosition = responsibleCount + 1
                    responsibleCount += 1
                    .Width = 80
                End With

                With .Columns("CorporateNumber")
                    .Hidden = False
                    .Header.Caption = "Orgnr"
                    .Header.VisiblePosition = responsibleCount + 1
                    responsibleCount += 1
                    .Width = 80
                End With

                With .Columns("Reference")
                    .Hidden = False
                    .Header.Caption = "Referens"
                    .Header.VisiblePosition = responsibleCount + 1
                    responsibleCount += 1
                    .Width = 80
                End With

                With .Columns("Mobile")
                    .Hidden = False
                    .Header.Caption = "Mobil"
                    .Header.VisiblePosition = responsibleCount + 1
                    responsibleCount += 1
                    .Width = 80
                End With

                With .Columns("Email")
                    .Hidden = False
                    .Header.Caption = "E-post"
                    .Header.VisiblePosition = responsibleCount + 1
                    responsibleCount += 1
                End With

                ' Member-only columns are shown solely when the MEMBER app is licensed; otherwise
                ' they stay hidden from the loop above.
                If LicenseInfo.IsAppPresent("MEMBER") Then

                    With .Columns("Sex")
                        .Hidden = False
                        .Header.Caption = "Kön"
                        .Header.VisiblePosition = responsibleCount + 1
                        responsibleCount += 1
                    End With

                    With .Columns("BankAccount")
                        .Hidden = False
                        .Header.Caption = "Bankkonto"
                        .Header.VisiblePosition = responsibleCount + 1
                        responsibleCount += 1
                    End With
                    With .Columns("BankName")
                        .Hidden = False
                        .Header.Caption = "Bank"
                        .Header.VisiblePosition = responsibleCount + 1
                        responsibleCount += 1
                    End With
                    With .Columns("MemberStart")
                        .Hidden = False
                        .Header.Caption = "Start"
                        .Header.VisiblePosition = responsibleCount + 1
                        responsibleCount += 1
                    End With
                    With .Columns("MemberEnd")
                        .Hidden = False
                        .Header.Caption = "Slut"
                        .Header.VisiblePosition = responsibleCount + 1
                        responsibleCount += 1
                    End With
                    With .Columns("DirectDebit")
                        .Hidden = False
                        .Header.Caption = "Autogiro"
                        .Header.VisiblePosition = responsibleCount + 1
                        responsibleCount += 1
                    End With
                End If ' App "Member"

                With .Columns("Notes")
                    .Hidden = False
                    .Header.Caption = "Notering"
                    .Header.VisiblePosition = responsibleCount + 1
                    responsibleCount += 1
                End With

            End With

        Catch ex As Exception
            ErrorHandler(ex, "CustomersUserControl.InitializeLayout")

        End Try
    End Sub

    ''' <summary>
    ''' When the mouse leaves the grid, focus goes back to the last control remembered in
    ''' myLastFocuesControl, if one is set.
    ''' </summary>
    Private Sub FilterGrid_MouseLeaveGrid() Handles FilterGrid.MouseLeaveGrid
        If myLastFocuesControl IsNot Nothing Then myLastFocuesControl.focus()
    End Sub

    ''' <summary>
    ''' Reacts to a new customer selection. Listeners always get the row together with the total row
    ''' count of the grid's table, including when row is Nothing.
    ''' </summary>
    Private Sub FilterGrid_SelectionChanged(ByRef row As System.Data.DataRow) Handles FilterGrid.SelectionChanged
        WriteConsole("")
        Globals.DebugLogg("FilterGrid.SelectionChanged")
        Try

            RaiseEvent SelectionChanged(row, FilterGrid.Table.Rows.Count)

            If row IsNot Nothing Then

                ' With a row present the form is filled first, and only then is tab-specific data
                ' loaded.
                ShowData(row)
                If UltraTabControl1.SelectedTab IsNot Nothing Then
                    If UltraTabControl1.SelectedTab.Key = "Orders" Then
                        If LicenseInfo.IsAppPresent("VISMAADMIN") Then
                            GetOrders()
                        End If
                    ElseIf UltraTabControl1.SelectedTab.Key = "NAV2015" Then
                        ' The NAV sales order table is initialized only once, the first time the
                        ' NAV2015 tab is active. The fetch is raised with the number text box
                        ' value rather than a cell of the row.
                        If NavSalesOrderTable Is Nothing Then
                            NavSalesOrderInitialize()
                        End If
                        RaiseEvent NavFetchSalesOrderToGrid(NumberTextBox.Text)
                    End If
                End If

                UltraTabControl1.Enabled = True
            Else
                ' With no selection the form is blanked, the first tab is reselected and the tab
                ' control is disabled until a customer is picked again.
                BlankForm()
                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs(0)
                UltraTabControl1.Enabled = False
            End If

        Catch ex As Exception
            ErrorHandler(ex, "CustomersUserControl.FilterGrid_SelectionChanged")
        End Try
    End Sub

    Private Sub ImageUltraButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageUltraButton.Click
        Try
            SelectPicture("Lägg till bild på kunden")

        Catch ex As Exception
            ErrorHandler(ex, "CustomersUserControl.ImageUltraButton.Click")

        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick an image file for the customer. The dialog opens in the last used image
    ''' folder, and on OK that folder is remembered in Globals.ImagePath.
    ''' </summary>
    Private Sub SelectPicture(title As String)
        Try
            Dim openFileDialog As New OpenFileDialog
            With openFileDialog
                .Filter = "Bilder (*.png;*.jpg;*.jpeg;*.gif;*.bmp;*.tif;*.tiff)|*.png;*.jpg;*.jpeg;*.gif;*.bmp;*.tif;*.tiff|Alla filer (*.*)|*.*"
                .DefaultExt = "png"
                .Title = title
                .FileName = ""


                .InitialDirectory = Globals.ImagePath

                If .ShowDialog() = DialogResult.OK Then
                    Globals.ImagePath = System.IO.Path.GetDirectoryName(.FileName)
                    With PhotoUltraPictureBox
                        ' The old image is disposed only after the new one is assigned, so the
                        ' picture box never shows a disposed image. Image.FromFile keeps the
                        ' chosen file locked while the image is in use.
                        Dim oldImage As IDisposable = TryCast(.Image, IDisposable)
                        .Image = Image.FromFile(openFileDialog.FileName)
                        If oldImage IsNot Nothing Then oldImage.Dispose()
                        .Visible = True
                    End With
                    ' The add-image button is hidden once a picture is shown, and FormHasChanged
                    ' marks the customer as edited.
                    ImageUltraButton.Visible = False
                    myImageFileName = .FileName
                    FormHasChanged()

                    ' myImageFileName keeps the path as the dialog returned it, while myImagePath
                    ' holds the fully resolved path.
                    myImagePath = Path.GetFullPath(.FileName)
                End If

            End With

        Catch ex As Exception
            ErrorHandler(ex, "CustomersUserControl.SelectPicture")
        End Try
    End Sub


End Class
