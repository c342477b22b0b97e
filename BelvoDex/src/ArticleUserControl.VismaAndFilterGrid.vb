' Links the article edit form to an external accounting system, drives the searchable article grid
' and generates barcodes. The Visma routines read the form controls and open a VismaAdk session to
' push the article. They report the result through MessageLabel, which SyncMessageTimer clears ten
' seconds later. InitlizeFilterGrid binds FilterGrid to the shared Globals.ArticlesTableView and
' builds the filter list through AddFilterGroups; ReloadGrid and RefreshGrid later rebind and
' requery it. Selection changes flow back through ArticlesFilterGrid_SelectionChanged into
' ShowData or a blank form. The EAN13 menu builds the next barcode from registry prefixes and the
' highest stored code, then appends a computed check digit.
Imports Infragistics.Win.UltraWinToolbars
Imports System.Drawing.Imaging
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports BelvoDex.Core
Imports Infragistics.Win.Misc
Imports BelvoDex.Plugins
Imports BelvoDex.Sync.Visma
Imports BelvoDex.Design
Imports Infragistics.Win
Imports System.Timers

Partial Public Class ArticleUserControl
    Inherits UserControl

    ''' <summary>
    ''' Clears the shared mySyncMessage and the label text, restores the default label colour and
    ''' disables itself. Each message therefore stays visible for the 10000 ms interval the Visma
    ''' routines set just before they enable the timer.
    ''' </summary>
    Private Sub SyncMessageTimer_Elapsed(sender As Object, e As ElapsedEventArgs) Handles SyncMessageTimer.Elapsed
        Try
            mySyncMessage = ""
            With MessageLabel
                .Text = ""
                .ForeColor = ControlAppearance.ForeColor
            End With
            SyncMessageTimer.Enabled = False
        Catch ex As Exception
            Globals.ErrorHandler(ex, "SyncMessageTimer.Elapsed")
        End Try

    End Sub

#Region "Visma Administration"
    ''' <summary>
    ''' Sends the current form values to the accounting system as an Article plus an ArticlePrice,
    ''' and stops at once when VismaTools reports no company connection. The price list is found
    ''' indirectly: the customer number stored in the registry is looked up, and that customer's
    ''' PriceListCode selects the sales price list the price is attached to. The outcome is shown in
    ''' MessageLabel, green on success and red on a false result.
    ''' </summary>
    Private Sub VismaUpdateArticle()
        If Not VismaTools.CompanyHasConnection Then Exit Sub
        Dim myVisma As BelvoDex.Sync.Visma.VismaAdk = Nothing
        Try
            Dim articleGroupRow As DataRow = Globals.GetArticleGroupRow(GroupUltraComboEditor.Value)
            Dim myArticle As New BelvoDex.Sync.Visma.Article
            With myArticle
                .Number = NumberTextBox.Text
                .Name = DescriptionTextBox.Text
                .BarCode = BarCodeTextEditor.Text
                .PurchasePrice = CDbl(PurchasePriceNumericEditor.Value)
                .PriceInclVat = CDbl(SellPriceInclNumericEditor.Value)
                ' The net price is the gross price less the fraction held in
                ' myVatSubstractProcent; for example, 125 with a fraction of 0.2 gives 125 - 25 =
                ' 100. An empty price gives 0.
                .PriceExclVat = CType(IIf(SellPriceInclNumericEditor.Value Is Nothing, 0, SellPriceInclNumericEditor.Value - SellPriceInclNumericEditor.Value * (myVatSubstractProcent)), Decimal)
                ' The group row is looked up from the combo value, and its Number column, not its
                ' ID, identifies the group on the accounting side.
                .Group.Number = articleGroupRow.Item("Number").ToString
                .Unit = UnitUltraComboEditor.Text
            End With
            ' This path uses CompanyPath2016 and the registry keys under Integration\Visma
            ' Administration, while SaveArticleToVisma and AddArticleToVisma use CompanyPath and
            ' the Sync key.
            myVisma = New BelvoDex.Sync.Visma.VismaAdk(VismaTools.CompanyPath2016, VismaTools.CommonPath, GetRegistryValue("ApiLogg", False, "Integration\Visma Administration\Connection", "BelvoDex"))
            Dim customer As New BelvoDex.Sync.Visma.Customer
            customer = myVisma.GetCustomer(GetRegistryValue("CustomerNumber", "", "Integration\Visma Administration\Other", "BelvoDex").ToString)
            Dim pricelist As New BelvoDex.Sync.Visma.Pricelist
            pricelist = myVisma.GetSalesPricelist(customer.PriceListCode)
            Dim articlePrice As New BelvoDex.Sync.Visma.ArticlePrice
            With articlePrice
                .ArticleNumber = myArticle.Number
                .PriceExclVat = myArticle.PriceExclVat
                .PriceInclVat = myArticle.PriceInclVat
                .Pricelist = pricelist
            End With
            If myVisma.UpdateArticle(myArticle, articlePrice) Then
                mySyncMessage = "Varan har uppdaterats i Visma Administration."
                With SyncMessageTimer
                    .Interval = 10000
                    .Enabled = True
                End With
                With MessageLabel
                    .ForeColor = Color.Green
                    .Text = mySyncMessage
                End With
            Else
                mySyncMessage = "Det gick inte att spara varan i Visma Administration."
                With SyncMessageTimer
                    .Interval = 10000
                    .Enabled = True
                End With
                With MessageLabel
                    .ForeColor = Color.Red
                    .Text = mySyncMessage
                End With
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "")
        Finally
            ' The session is closed in Finally, so it is released on success, on a false result
            ' and after an exception.
            If Not myVisma Is Nothing Then myVisma.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Pushes the article through the flat UpdateArticle overload, including stock quantity and
    ''' group description, using the price list code stored in the registry. An empty unit stops
    ''' with an error box, and an empty price list code stops silently. On success it writes an
    ''' Information entry to the event log with the saved values and user name, then shows the green
    ''' message that the timer clears.
    ''' </summary>
    Private Sub SaveArticleToVisma()
        Dim myVisma As BelvoDex.Sync.Visma.VismaAdk = Nothing
        Try
            DebugLogg("SaveArticleToVisma")
            If UnitUltraComboEditor.Text.Length = 0 Then
                MsgBox("Visma Integration kräver att du anger en enhet. Varan kommer inte att sparas i Visma Administration.", vbCritical, "Visma Integration")
                Exit Sub
            End If
            Dim myPriceListCode As String = GetRegistryValue("VismaPriceListCode", "", "Sync", "BelvoDex")
            If myPriceListCode.Length = 0 Then
                Exit Sub
            End If
            DebugLogg("BelvoDex.Visma.UpdateArticle")
            myVisma = New BelvoDex.Sync.Visma.VismaAdk(VismaTools.CompanyPath, VismaTools.CommonPath, GetRegistryValue("VismaApiLogg", False, "Sync", "BelvoDex"))
            Dim articleGroupRow As DataRow = Globals.GetArticleGroupRow(GroupUltraComboEditor.Value)
            myVisma.UpdateArticle(NumberTextBox.Text, DescriptionTextBox.Text, BarCodeTextEditor.Text, PurchasePriceNumericEditor.Value, SellPriceInclNumericEditor.Value, articleGroupRow.Item("Number").ToString, articleGroupRow.Item("Description").ToString, UnitUltraComboEditor.Text, myPriceListCode, StockQuantityUltraNumericEditor.Value)
            WriteEventLog("Uppdatering av vara i Visma Administration" & vbCrLf & vbCrLf & "Beskrivning: " & DescriptionTextBox.Text & vbCrLf & "Nummer: " & NumberTextBox.Text & vbCrLf & "Streckkod: " & BarCodeTextEditor.Text & vbCrLf & "Artikelgrupp: " & GroupUltraComboEditor.Text & vbCrLf & "Enhet: " & UnitUltraComboEditor.Text & vbCrLf & "Inköpspris (exkl moms): " & PurchasePriceNumericEditor.Value.ToString & vbCrLf & "Försäljningspris (inkl moms): " & SellPriceInclNumericEditor.Value.ToString & vbCrLf & vbCrLf & "Användare: " & UserName, EventLogEntryType.Information, 0, 0, "Kassa")
            mySyncMessage = "Varan har uppdaterats i Visma Administration."
            With SyncMessageTimer
                .Interval = 10000
                .Enabled = True
            End With
            With MessageLabel
                .ForeColor = Color.Green
                .Text = mySyncMessage
            End With
        Catch ex As Exception
            ErrorHandler(ex, "SaveArticleToVisma")
            Dim myMessage As String = ex.Message
            ' An error whose text contains konteringskod is replaced with a fixed hint that points
            ' to the default values for new articles in the company settings; any other error text
            ' is shown unchanged.
            If ex.Message.Contains("konteringskod") Then
                myMessage = "Normalvärden för ny artikel i Visma saknas under företagsinställningar och artiklar/lager."
            End If
            MsgBox(String.Format("Felmeddelande från Visma Administration{0}{0}{1}", vbCrLf, myMessage), MsgBoxStyle.Critical, "Visma Administration")
        Finally
            ' Closing and clearing in Finally releases the session whether the update succeeded or
            ' threw.
            If Not myVisma Is Nothing Then
                myVisma.Close()
                myVisma = Nothing
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Creates the article in the accounting system from its number only; the other form fields are
    ''' sent by the update routines. Error handling matches SaveArticleToVisma, including the
    ''' konteringskod hint.
    ''' </summary>
    Private Sub AddArticleToVisma()
        Dim myVisma As BelvoDex.Sync.Visma.VismaAdk = Nothing
        Try
            DebugLogg("AddArticleToVisma")
            ' The number must be 1 to 16 characters long; an empty number and a 17-character
            ' number both stop here with the same message.
            If NumberTextBox.TextLength = 0 Or NumberTextBox.TextLength > 16 Then 'Max length of article number is 16
                MsgBox("Nummer på varan måste anges för att kunna spara varan till Visma Administration", MsgBoxStyle.OkOnly, "Visma")
                Exit Sub
            End If
            myVisma = New BelvoDex.Sync.Visma.VismaAdk(VismaTools.CompanyPath, VismaTools.CommonPath, GetRegistryValue("VismaApiLogg", False, "Sync", "BelvoDex"))
            myVisma.AddArticle(NumberTextBox.Text)
            WriteEventLog("Ny vara i Visma Administration" & vbCrLf & vbCrLf & "Nummer: " & NumberTextBox.Text & vbCrLf & vbCrLf & "Användare: " & UserName, EventLogEntryType.Information, 0, 0, "Kassa")
        Catch ex As Exception
            ErrorHandler(ex, "AddArticleToVisma")
            Dim myMessage As String = ex.Message
            If ex.Message.Contains("konteringskod") Then
                myMessage = "Normalvärden för ny artikel i Visma saknas under företagsinställningar och artiklar/lager."
            End If
            MsgBox(String.Format("Felmeddelande från Visma Administration{0}{0}{1}", vbCrLf, myMessage), MsgBoxStyle.Critical, "Visma Administration")
        Finally
            If Not myVisma Is Nothing Then
                myVisma.Close()
                myVisma = Nothing
            End If
        End Try

    End Sub
#End Region

#Region "Initialize"
    ''' <summary>
    ''' Sets up FilterGrid for articles and, under the COMBIDISCOUNT licence, CombiFilterGrid for
    ''' combination articles. The filter list is built before the table is bound. The registry value
    ''' FilterTimer.Article, which defaults to on, decides whether typed filter text runs by itself
    ''' after a 1000 ms pause.
    ''' </summary>
    Private Sub InitlizeFilterGrid()
        Tools.WriteConsole("")
        Try
            With FilterGrid
                .Name = "Article"
                .ClearFilters()
                AddFilterGroups()
                .FilterTextRunDelay = 1000
                .UseTimer = GetRegistryValue("FilterTimer.Article", True, "Settings", "BelvoDex")
                .FieldTranslationDictionary = Globals.TranslationDictionary
                If Globals.LicenseInfo.IsAppPresent("VBS") Then
                    ' With the VBS licence, the shared select string is replaced by a view that
                    ' joins the VAT and article group tables and adds group description, sales
                    ' account and VAT percent columns. The right and left outer joins keep
                    ' articles that have no VAT row or no group.
                    Globals.ArticleGridSqlString = "SELECT * FROM (SELECT     ArticlesTable.*, ArticleGroupsTable.Description AS Varugrupp, ArticleGroupsTable.SalesAccountNumber AS [Intäktskonto], VatTable.AddProcent AS Moms FROM dbo.VatTable RIGHT OUTER JOIN dbo.ArticlesTable ON dbo.VatTable.ID = dbo.ArticlesTable.VatID LEFT OUTER JOIN dbo.ArticleGroupsTable ON dbo.ArticlesTable.ArticleGroupID = dbo.ArticleGroupsTable.ID ) AS ArticleTableView "
                End If
                ' The SqlTable is stored in Globals so ReloadGrid can rebind the grid to the same
                ' instance.
                Globals.ArticlesTableView = New SqlTable(Globals.ConnectionString, "ArticlesTableView", Globals.ArticleGridSqlString, True)
                .Table = Globals.ArticlesTableView
                ' The two-argument If turns a Nothing registry value into False, so the menu item
                ' starts unchecked when the setting is missing.
                HidePurchasePriceToolStripMenuItem.Checked = If(GetRegistryValue("HidePurchasePrice", False, "Settings", "BelvoDex"), False)
                If HidePurchasePriceToolStripMenuItem.Checked Then PurchasePriceNumericEditor.Visible = False
                ' The PurchasePrice grid column is hidden only when none of the NAV2015, VBS, ASW
                ' or EEKONOMI licences is present, whereas the editor on the form is hidden
                ' whenever the menu item is checked.
                If Not Globals.LicenseInfo.IsAppPresent("NAV2015") And Not Globals.LicenseInfo.IsAppPresent("VBS") And Not Globals.LicenseInfo.IsAppPresent("ASW") And Not Globals.LicenseInfo.IsAppPresent("EEKONOMI") Then
                    .Grid.DisplayLayout.Bands(0).Columns("PurchasePrice").Hidden = HidePurchasePriceToolStripMenuItem.Checked
                End If
            End With
            'CombiArticles
            If Globals.LicenseInfo.IsAppPresent("COMBIDISCOUNT") Then
                With CombiFilterGrid
                    .Name = "CombiArticles"
                    .ClearFilters()
                    .HideFilterComboBox()
                    .FilterTextRunDelay = 1000
                    .UseTimer = True
                    .FieldTranslationDictionary = Globals.TranslationDictionary
                    myCombiArticlesView = New SqlTable(Globals.ConnectionString, "CombiArticlesView", myCombiArticlesSqlString, True)
                    .Table = myCombiArticlesView
                End With
            End If
            ' With EEKONOMI the filter combo is hidden, which leaves only the text filter.
            If Globals.LicenseInfo.IsAppPresent("EEKONOMI") Then FilterGrid.HideFilterComboBox()

        Catch ex As Exception
            ErrorHandler(ex, "InitializeArticles")

        End Try
    End Sub

#End Region

#Region "ReloadGrid"
    'Ladda grid
    Public Sub ReloadGrid()
        Tools.WriteConsole("")
        Try
            ' Without a connection string nothing is rebound, and the grid keeps its previous
            ' state.
            If Globals.ConnectionString.Length = 0 Then Exit Sub
            DebugLogg("Articles.ReloadGrid:")
            FilterGrid.Grid.DataSource = Globals.ArticlesTableView
            PhotoPanel.Visible = Globals.LicenseInfo.IsAppPresent("PHOTO")
            With FilterGrid
                .FilterTextBox.SelectAll()
                If DescriptionTextBox.Enabled Then .FilterTextBox.Focus()
            End With
            ' AddFilterGroups calls Globals.GetArticleGroupRow before it iterates
            ' Globals.ArticleGroupsTable, so that call has to fill the table cleared here.
            Globals.ArticleGroupsTable = Nothing
            AddFilterGroups()
            ReadOnlyControls(False)
            ' On screens narrower than 1024 pixels, the grid is raised above any controls it
            ' overlaps.
            If My.Computer.Screen.WorkingArea.Width < 1024 Then FilterGrid.BringToFront()
            ' Activates and selects the first row so the form has a current article; an empty
            ' result leaves nothing selected.
            If FilterGrid.Grid.Rows.Count > 0 Then
                FilterGrid.Grid.Rows(0).Activate()
                FilterGrid.Grid.Rows(0).Selected = True
            End If
        Catch ex As Exception
            ErrorHandler(ex, "Articles.ReloadGrid")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the filter combo from scratch: first an all-articles entry, then an optional
    ''' combination-discount entry, then one entry per article group whose condition is
    ''' ArticleGroupID equal to that group's ID.
    ''' </summary>
    Private Sub AddFilterGroups()
        Try
            Dim myDr As DataRow = Globals.GetArticleGroupRow(0)
            With FilterGrid
                .FilterComboBox.Items.Clear()
                ' When the filter timer is off, IIf picks the hint text, so the label tells the
                ' user to type a value and press Enter.
                .AddFilter(New FilterGrid.Filter(String.Format("Alla {0}", IIf(GetRegistryValue("FilterTimer.Article", True, "Settings", "BelvoDex"), "", " (ange värde och tryck Enter för att söka)")), "", "Number", "", True, False))
                If Globals.LicenseInfo.IsAppPresent("COMBIDISCOUNT") Then
                    ' Rows with a null or zero CombiQuantity fail this condition and are left out.
                    .AddFilter(New FilterGrid.Filter("Varor med kombinationsrabatt", "CombiQuantity IS NOT NULL AND CombiQuantity <> 0", "", "", False, False))
                End If
                For Each myRow As DataRow In Globals.ArticleGroupsTable.Rows
                    ' A group with a Number shows it in parentheses, for example Varugrupp Frukt
                    ' (12); a group without one shows only its description.
                    If Not myRow.Item("Number") Is System.DBNull.Value Then
                        .AddFilter(New FilterGrid.Filter("Varugrupp " & myRow.Item("Description").ToString & " (" & myRow.Item("Number").ToString & ")", String.Format("ArticleGroupID={0}", myRow.Item("ID")), "", "", False, False))
                    Else
                        .AddFilter(New FilterGrid.Filter("Varugrupp " & myRow.Item("Description").ToString, String.Format("ArticleGroupID={0}", myRow.Item("ID")), "", "", False, False))
                    End If
                Next
            End With
        Catch ex As Exception
            ErrorHandler(ex, "AddFilterGroups")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Requeries the grid while keeping the user's place. With a selected row, its ID is passed so
    ''' the same article is selected again; with none, the first row is selected. Nothing happens
    ''' while myIsInProgress is set; otherwise CombiArticles_HasChanged is raised after each
    ''' refresh.
    ''' </summary>
    Public Sub RefreshGrid()
        Tools.WriteConsole("")
        Try
            If Not myIsInProgress Then
                If FilterGrid.Grid.Selected.Rows.Count > 0 Then
                    FilterGrid.RefreshGrid("ID", FilterGrid.Grid.Selected.Rows(0).Cells("ID").Value, True, False)
                Else
                    FilterGrid.RefreshGrid("", Nothing, True, False)
                    If FilterGrid.Grid.Rows.Count > 0 Then
                        FilterGrid.Grid.Rows(0).Activate()
                        FilterGrid.Grid.Rows(0).Selected = True
                    End If
                End If
                RaiseEvent CombiArticles_HasChanged()
            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

#Region "Controls"
    Private Sub ArticlesFilterGrid_FilterComboSelectedIndexChanged() Handles FilterGrid.FilterComboSelectedIndexChanged
        Try
            If Not myIsInProgress Then RefreshGrid()
        Catch ex As Exception
            ErrorHandler(ex, "FilterGrid.FilterComboSelectedIndexChanged")
        End Try

    End Sub

    ''' <summary>
    ''' The new timer mode is read from the registry rather than from the event argument. ReloadGrid
    ''' then rebuilds the filter list so the all-articles label matches the mode, and RefreshGrid
    ''' requeries.
    ''' </summary>
    Private Sub FilterGrid_FilterTimerHasChanged(enabled As Boolean) Handles FilterGrid.FilterTimerHasChanged
        Try
            FilterGrid.UseTimer = GetRegistryValue("FilterTimer.Article", True, "Settings", "BelvoDex")
            ReloadGrid()
            RefreshGrid()
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Applies the shared article grid layout, then repeats the purchase price column rule from
    ''' InitlizeFilterGrid so the column follows the menu setting after each layout initialisation.
    ''' </summary>
    Private Sub ArticlesFilterGrid_InitializeLayout(ByRef grid As UltraGrid) Handles FilterGrid.InitializeLayout
        Globals.ArticlesFilterGrid_InitializeLayout(grid)
        If Not Globals.LicenseInfo.IsAppPresent("NAV2015") And Not Globals.LicenseInfo.IsAppPresent("VBS") And Not Globals.LicenseInfo.IsAppPresent("ASW") And Not Globals.LicenseInfo.IsAppPresent("EEKONOMI") Then grid.DisplayLayout.Bands(0).Columns("PurchasePrice").Hidden = HidePurchasePriceToolStripMenuItem.Checked
    End Sub

#Region "Controls"

    ''' <summary>
    ''' Returns focus to the last focused editor when the pointer leaves the grid, so typing
    ''' continues in the form.
    ''' </summary>
    Private Sub FilterGrid_MouseLeaveGrid() Handles FilterGrid.MouseLeaveGrid
        Try
            If Not myLastFocuesControl Is Nothing Then myLastFocuesControl.focus()
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Forwards every selection, together with the table's row count, to listeners, then either
    ''' fills the form or handles the no-row case.
    ''' </summary>
    Private Sub ArticlesFilterGrid_SelectionChanged(ByRef row As DataRow) Handles FilterGrid.SelectionChanged
        Tools.WriteConsole("")
        Try
            RaiseEvent SelectionChanged(row, FilterGrid.Table.Rows.Count)
            If Not row Is Nothing Then
                ShowData(row)
                UltraTabControl1.Enabled = True
            Else
                ' When no article matches and the Identifier tab is open under NAV2015, the filter
                ' text is tried as an identifier code. Quotes are doubled so the text stays a
                ' literal inside the SQL condition.
                If LicenseInfo.IsAppPresent("NAV2015") And UltraTabControl1.SelectedTab.Key = "Identifier" Then
                    myIdentifierTable = New SqlTable(ConnectionString, "ArticleIdentifierTable", True, "*", String.Format("Code='{0}'", Replace(FilterGrid.FilterText, "'", "''")), "", False)
                    If myIdentifierTable.Rows.Count > 0 Then
                        UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("Identifier")
                        ' The filter text is switched to the matched article number only for the
                        ' refresh that selects that article, then restored so the user still sees
                        ' what they typed.
                        Dim myLastFilterText As String = FilterGrid.FilterText
                        FilterGrid.FilterText = myIdentifierTable.Rows(0).Item("ArticleNumber")
                        FilterGrid.RefreshGrid("Number", myIdentifierTable.Rows(0).Item("ArticleNumber"), True, False)
                        FilterGrid.FilterText = myLastFilterText
                    Else
                        ' With no match, the form is blanked, the first tab is shown and the tabs
                        ' stay disabled until a row is selected again.
                        BlankForm()
                        UltraTabControl1.SelectedTab = UltraTabControl1.Tabs(0)
                        UltraTabControl1.Enabled = False
                    End If
                Else
                    BlankForm()
                    UltraTabControl1.SelectedTab = UltraTabControl1.Tabs(0)
                    UltraTabControl1.Enabled = False
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "MainForm_ArticlesFilterGrid_SelectionChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Clipboard.SetText throws on an empty string, so with an empty barcode the exception is
    ''' caught before the clearing line and the field stays as it is.
    ''' </summary>
    Private Sub BarCodeCutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BarCodeCutToolStripMenuItem.Click
        Try
            My.Computer.Clipboard.SetText(BarCodeTextEditor.Text)
            BarCodeTextEditor.Text = ""
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BarCodeCopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BarCodeCopyToolStripMenuItem.Click
        Try
            My.Computer.Clipboard.SetText(BarCodeTextEditor.Text)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clipboard.GetText returns an empty string when the clipboard holds no text, so the barcode
    ''' is then cleared.
    ''' </summary>
    Private Sub BarCodePasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BarCodePasteToolStripMenuItem.Click
        Try
            BarCodeTextEditor.Text = My.Computer.Clipboard.GetText
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "EAN13"
    ''' <summary>
    ''' Builds the next EAN-13 code from a two-digit country prefix and a six-digit supplier number
    ''' stored in the registry, then appends the check digit. A missing country setting is replaced
    ''' by 73 and saved. The body is taken from the highest stored barcode with that prefix, in
    ''' descending string order, with its check digit dropped and 1 added; if there is none, the
    ''' sequence starts at 0001.
    ''' </summary>
    Private Sub CreateEAN13CodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateEAN13CodeToolStripMenuItem.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim myCountry As Integer = GetRegistryValue("Country", 0, "Ean13", "BelvoDex")
            If myCountry = 0 Then
                myCountry = 73
                SetRegistryValue("Country", myCountry, "Ean13", "BelvoDex")
            End If
            Dim mySupplier As Integer = GetRegistryValue("Supplier", 0, "Ean13", "BelvoDex")
            Dim myNumber As Long = 0
            Dim mySQL As New BelvoDex.Core.SQLData(Globals.ConnectionString)
            Dim myMaxNumber As Long = mySQL.RunQuery(String.Format("SELECT TOP 1 BarCode FROM ArticlesTable WHERE BarCode LIKE '{0:00}{1:000000}%' ORDER BY BarCode DESC", myCountry, mySupplier), True, False, 0)
            If myMaxNumber > 0 Then
                ' For example, a stored 7300000000011 loses its last digit to become 730000000001,
                ' and adding 1 gives 730000000002.
                myNumber = String.Format("{0}", CType(myMaxNumber.ToString.Substring(0, myMaxNumber.ToString.Length - 1), Long) + 1)
            Else
                ' With country 73 and supplier 0, this gives 730000000001.
                myNumber = String.Format("{0:00}{1:000000}{2:0000}", myCountry, mySupplier, 1)
            End If
            Dim myCode As String = myNumber.ToString
            myCode = myCode & CreateKontrollSiffra(myNumber)
            BarCodeTextEditor.Text = myCode

        Catch ex As Exception
            ErrorHandler(ex, "CreateEAN13CodeToolStripMenuItem.Click")
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Computes the EAN-13 check digit for a 12-digit body: digits in odd positions counted from
    ''' the right are weighted 3 and the others 1, and the result is the amount that brings the
    ''' total up to the next multiple of ten. For 730000000001, 3 × (1+0+0+0+0+3) = 12, plus 7 gives
    ''' 19, so the digit is 1; a total that is already a multiple of ten gives 0.
    ''' </summary>
    Private Function CreateKontrollSiffra(number As String) As Integer

        Dim i, sum1, sum2, sum3 As Integer
        Try
            sum1 = 0
            For i = Len(number) To 1 Step -2
                sum1 = sum1 + CType(number.Substring(i - 1, 1), Double)
            Next i
            sum1 = sum1 * 3
            sum2 = 0
            For i = Len(number) - 1 To 1 Step -2
                sum2 = sum2 + CType(number.Substring(i - 1, 1), Double)
            Next i
            sum1 = sum1 + sum2
            ' The / operator divides as Double, so Ceiling rounds up: 19 / 10 = 1.9 becomes 2,
            ' times 10 is 20, and 20 minus 19 gives 1.
            sum3 = Math.Ceiling(sum1 / 10) * 10 - sum1
            Return sum3
        Catch ex As Exception
            ErrorHandler(ex, "CreateKontrollSiffra")
        End Try
    End Function

    ''' <summary>
    ''' Opens the barcode settings dialog modally; the generator reads Country and Supplier from the
    ''' Ean13 registry section.
    ''' </summary>
    Private Sub Ean13SettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Ean13SettingsToolStripMenuItem.Click
        Try
            Dim myDlgBox As New BelvoDex.BarCodeEan13Dialog
            myDlgBox.ShowDialog()
        Catch ex As Exception
            ErrorHandler(ex, "Ean13SettingsToolStripMenuItem.Click")
        End Try
    End Sub

#End Region

End Class
