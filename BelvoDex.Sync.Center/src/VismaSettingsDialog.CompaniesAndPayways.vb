' Fills the Visma settings dialog's company picker and its payment-method pickers from Visma
' company data, reading stored choices and connection options from the registry. The company combo
' loads lazily on its first drop-down: it opens each folder under the root path shown in
' CompanyRootLabel and keeps the folders that report a client name. Choosing a company rebuilds
' the connection string and then reloads every payway combo, so BuildConnectionString must run
' before GetPayways. VismaOpen uses the 2017 API with stored credentials when the connection
' string is non-empty and the older API otherwise. Each caller of VismaOpen closes the returned
' instance in a Finally block.
Imports Infragistics.Win.UltraWinGrid
Imports System.IO
Imports Microsoft.VisualBasic.ApplicationServices
Imports BelvoDex.Core
Imports BelvoDex.Sync.Visma

Partial Public Class VismaSettingsDialog
    Inherits System.Windows.Forms.Form

#Region "Company selection"
    ''' <summary>
    ''' Builds a Name/Path/Folder table with one row per company folder that opens and has a
    ''' non-blank client name, then binds it to the company combo and preselects
    ''' VismaTools.CompanyPath2016.
    ''' </summary>
    Private Sub GetCompanies()
        Tools.WriteConsole("GetCompanies")
        ' Declared as Object so both the per-folder loop and the Finally block can close whichever
        ' instance is open; at most one instance is alive at a time.
        Dim vismaAdk As Object = Nothing
        Try
            ' If the root path cannot be listed, the outer Catch reports the error before
            ' DataSource is set, so the combo stays unbound and the next drop-down tries again.
            Dim directories() As String = Directory.GetDirectories(CompanyRootLabel.Text)
            ' Column order matters: InitializeLayout addresses these columns by index 0, 1 and 2.
            Dim dt As New DataTable("Visma")
            dt.Columns.Add("Name", GetType(String))
            dt.Columns.Add("Path", GetType(String))
            dt.Columns.Add("Folder", GetType(String))
            For Each companyFolder As String In directories
                Try
                    ' Closes the previous folder's connection before opening the next one, so only
                    ' one company is held open during the scan.
                    If vismaAdk IsNot Nothing Then
                        vismaAdk.Close()
                        vismaAdk = Nothing
                    End If
                    vismaAdk = New VismaAdk(companyFolder, VismaTools.CommonPath, CBool(Tools.GetRegistryValue("ApiLogg", False, "Integration\Visma Administration\Connection", "BelvoDex")))
                    ' Folders that open but return a blank client name are left out of the list.
                    If vismaAdk.ClientName.Trim.Length > 0 Then
                        Dim row As DataRow = dt.NewRow
                        row("Name") = vismaAdk.ClientName
                        row("Path") = companyFolder.ToString
                        ' Keeps the text after the last backslash, for example "C:\Data\Company1"
                        ' gives "Company1"; with no backslash, LastIndexOf returns -1 and the
                        ' whole path is kept.
                        row("Folder") = companyFolder.Substring(companyFolder.LastIndexOf("\") + 1)
                        dt.Rows.Add(row)
                    End If
                Catch ex As System.AccessViolationException
                    Logg(ex.Message, EventLogEntryType.Information)
                Catch ex As System.Exception
                    DebugLogg(ex.Message, EventLogEntryType.Error)
                End Try
            Next
            With Me.CompaniesUltraCombo
                .DataSource = dt
                .ValueMember = "Path"
                .DisplayMember = "Name"
                ' Binding uses Path as the value, so the combo's Value is a full folder path and
                ' other methods test it with Directory.Exists.
                .Value = VismaTools.CompanyPath2016
            End With
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        Finally
            ' Closes the last folder's instance, which the loop leaves open, and any instance left
            ' open when an exception ends the scan.
            If vismaAdk IsNot Nothing Then
                vismaAdk.Close()
                vismaAdk = Nothing
            End If
        End Try
    End Sub
    Private Sub CompaniesUltraCombo_AfterDropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompaniesUltraCombo.AfterDropDown
        Try
            ' Loads the companies only on the first drop-down; once DataSource is set, later
            ' drop-downs reuse the list without rescanning the folders.
            If CompaniesUltraCombo.DataSource Is Nothing Then
                Me.Cursor = Cursors.WaitCursor
                GetCompanies()
            End If
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        Finally
            ' Resets the cursor on every path, including the case where no loading happened.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub CompaniesUltraCombo_BeforeDropDown(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CompaniesUltraCombo.BeforeDropDown
        Try
            ' No columns exist before data is bound, so the guard avoids indexing an empty
            ' collection. Example: a combo 300 pixels wide gives the name column 180 pixels.
            If Me.CompaniesUltraCombo.DisplayLayout.Bands(0).Columns.Count > 0 Then
                Me.CompaniesUltraCombo.DisplayLayout.Bands(0).Columns(0).Width = CInt(Me.CompaniesUltraCombo.Width * 0.6)
            End If
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    Private Sub CompaniesUltraCombo_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles CompaniesUltraCombo.InitializeLayout
        Try
            With e.Layout.Grid
                .BeginUpdate()
                .DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
                .Text = ""
                .AllowDrop = False
                .TabStop = False
                With .DisplayLayout
                    .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                    .ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
                    .ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Horizontal
                    .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                    .EmptyRowSettings.Style = Infragistics.Win.UltraWinGrid.EmptyRowStyle.HideRowSelector
                    .Override.MinRowHeight = 25
                    .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                End With
                With .DisplayLayout.Bands(0)
                    .ColHeadersVisible = False
                    .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    .Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
                    .Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default
                    .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                    .Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
                    .Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                    With .Layout.Override
                        .AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                        .AllowDelete = Infragistics.Win.DefaultableBoolean.False
                        .AllowUpdate = Infragistics.Win.DefaultableBoolean.False
                        .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        .SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
                        .SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                        .SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                        .HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
                    End With
                    ' Index 0 is Name, 1 is the hidden Path used as the value, and 2 is Folder,
                    ' following the column order created in GetCompanies.
                    .Columns(0).Header.Caption = "Namn"
                    .Columns(1).Hidden = True
                    .Columns(2).Header.Caption = "Katalog"
                End With
                .EndUpdate()
            End With
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When focus leaves the customer-number box, looks up that customer in the selected company
    ''' and shows its sales price list and VAT handling in PricelistInfoLabel; the label stays empty
    ''' when nothing is found.
    ''' </summary>
    Private Sub CustomerNumberRequiredTextEditor_Leave(sender As Object, e As EventArgs) Handles CustomerNumberRequiredTextEditor.Leave
        Tools.WriteConsole("CustomerNumberRequiredTextEditor.Leave")
        Dim vismaInstance As Object = Nothing
        Try
            PricelistInfoLabel.Text = ""
            ' Lets the cleared label repaint before the connection opens, which can take a while.
            Application.DoEvents()
            ' A Return inside the Try still runs the Finally block, where vismaInstance is still
            ' Nothing, so nothing is closed.
            If Me.CustomerNumberRequiredTextEditor.TextLength = 0 Then Return
            If Me.CompaniesUltraCombo.Value Is Nothing Then Return

            vismaInstance = VismaOpen(vismaConnectionString)

            ' Calls are late-bound on Object, so they resolve at run time against whichever API
            ' class VismaOpen returned.
            Dim customer = vismaInstance.GetCustomer(CustomerNumberRequiredTextEditor.Text)
            If customer IsNot Nothing Then
                ' The price list is found through the customer's PriceListCode. A customer or
                ' price list that is not found leaves the label empty.
                Dim pricelist As Object = vismaInstance.GetSalesPricelist(customer.PriceListCode)
                If pricelist IsNot Nothing Then
                    ' Shows the description, two spaces, then a note in Swedish chosen by InclVat,
                    ' saying whether prices include VAT or exclude it with rounding up to the next
                    ' whole krona.
                    PricelistInfoLabel.Text = String.Format("{0}  {1}", pricelist.Description, IIf(pricelist.InclVat, "(inkl moms)", "(exkl moms där alla priser avrundas till närmaste högre krona)"))
                End If
            End If
        Catch ex As System.Exception
            ErrorHandler(ex, Nothing)
        Finally
            If vismaInstance IsNot Nothing Then
                vismaInstance.Close()
                vismaInstance = Nothing
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Loads one payway list and binds that same list to each payway combo, then preselects each
    ''' combo from its registry value under the Payway key.
    ''' </summary>
    Private Sub GetPayways()
        Try
            Dim PayWays2017 As Object
            ' A non-empty connection string means the 2017 API, whose payway type is
            ' VismaAdministration.PayWay; otherwise the older PayWay list is used.
            If vismaConnectionString.Length > 0 Then
                PayWays2017 = GetPaywayList2017()
            Else
                PayWays2017 = GetPaywayList()
            End If
            With Me.PaywayCashRequiredComboBox
                .DataSource = PayWays2017
                .ValueMember = "Code"
                .DisplayMember = "Description"
                ' The default "" is used when no cash payway has been stored.
                .Value = Tools.GetRegistryValue("Cash", "", "Integration\Visma Administration\Payway", "BelvoDex")
            End With
            With Me.PaywayCardRequiredComboBox
                .DataSource = PayWays2017
                .ValueMember = "Code"
                .DisplayMember = "Description"
                .Value = Tools.GetRegistryValue("Card", "", "Integration\Visma Administration\Payway", "BelvoDex")
            End With
            With Me.PaywayGiftcardRequiredComboBox
                .DataSource = PayWays2017
                .ValueMember = "Code"
                .DisplayMember = "Description"
                .Value = Tools.GetRegistryValue("Giftcard", "", "Integration\Visma Administration\Payway", "BelvoDex")
            End With
            With Me.RoundOffRequiredComboBox
                .DataSource = PayWays2017
                .ValueMember = "Code"
                .DisplayMember = "Description"
                .Value = Tools.GetRegistryValue("RoundOff", "", "Integration\Visma Administration\Payway", "BelvoDex")
            End With
            ' The optional combos are bound only when the matching payment setting exists in
            ' Globals; otherwise they are left untouched and keep whatever they already showed.
            If Globals.Integration.VismaAdministration.PaymentAutogiro IsNot Nothing Then
                With Me.PaywayAutogiroRequiredComboBox
                    .DataSource = PayWays2017
                    .ValueMember = "Code"
                    .DisplayMember = "Description"
                    .Value = Tools.GetRegistryValue("Autogiro", "", "Integration\Visma Administration\Payway", "BelvoDex")
                End With
            End If
            If Globals.Integration.VismaAdministration.PaymentCoupon IsNot Nothing Then
                With Me.PaywayCouponRequiredComboBox
                    .DataSource = PayWays2017
                    .ValueMember = "Code"
                    .DisplayMember = "Description"
                    .Value = Tools.GetRegistryValue("Coupon", "", "Integration\Visma Administration\Payway", "BelvoDex")
                End With
            End If
            If Globals.Integration.VismaAdministration.PaymentKlarna IsNot Nothing Then
                With Me.PaywayKlarnaRequiredComboBox
                    .DataSource = PayWays2017
                    .ValueMember = "Code"
                    .DisplayMember = "Description"
                    .Value = Tools.GetRegistryValue("Klarna", "", "Integration\Visma Administration\Payway", "BelvoDex")
                End With
            End If
            If Globals.Integration.VismaAdministration.PaymentSeqr IsNot Nothing Then
                With Me.PaymentSeqrRequiredComboBox
                    .DataSource = PayWays2017
                    .ValueMember = "Code"
                    .DisplayMember = "Description"
                    .Value = Tools.GetRegistryValue("SEQR", "", "Integration\Visma Administration\Payway", "BelvoDex")
                End With
            End If
            ' Swish depends on a license check rather than on a payment setting.
            If Globals.LicenseInfo.IsAppPresent("SWISH") Then
                With Me.SwishRequiredComboBox
                    .DataSource = PayWays2017
                    .ValueMember = "Code"
                    .DisplayMember = "Description"
                    .Value = Tools.GetRegistryValue("Swish", "", "Integration\Visma Administration\Payway", "BelvoDex")
                End With
            End If
        Catch ex As System.Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the payways of the company as old-API PayWay items, or an empty list when no company
    ''' is selected, its folder is missing, or the lookup fails.
    ''' </summary>
    Private Function GetPaywayList() As List(Of PayWay)
        Tools.WriteConsole("GetPaywayList")
        Dim vismaInstance As Object = Nothing
        Try
            ' Both guards return an empty list without opening a connection, so the combos are
            ' bound to an empty list instead of failing.
            If Me.CompaniesUltraCombo.Value Is Nothing Then Return New List(Of PayWay)
            If Not System.IO.Directory.Exists(CType(Me.CompaniesUltraCombo.Value, String)) Then Return New List(Of PayWay)
            vismaInstance = VismaOpen(vismaConnectionString)
            ' The return value is evaluated before the Finally block runs, so the list is read
            ' before the instance is closed.
            Return vismaInstance.GetPaywayAsList()
        Catch ex As System.Exception
            ErrorHandler(ex, Nothing)
            Return New List(Of PayWay)
        Finally
            If vismaInstance IsNot Nothing Then
                vismaInstance.Close()
                vismaInstance = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same flow as GetPaywayList, but returns VismaAdministration.PayWay items for the 2017 API.
    ''' </summary>
    Private Function GetPaywayList2017() As List(Of VismaAdministration.PayWay)
        Tools.WriteConsole("GetPaywayList")
        Dim vismaInstance As Object = Nothing
        Try
            If Me.CompaniesUltraCombo.Value Is Nothing Then Return New List(Of VismaAdministration.PayWay)
            If Not System.IO.Directory.Exists(CType(Me.CompaniesUltraCombo.Value, String)) Then Return New List(Of VismaAdministration.PayWay)
            vismaInstance = VismaOpen(vismaConnectionString)
            Return vismaInstance.GetPaywayAsList()
        Catch ex As System.Exception
            ErrorHandler(ex, Nothing)
            Return New List(Of VismaAdministration.PayWay)
        Finally
            If vismaInstance IsNot Nothing Then
                vismaInstance.Close()
                vismaInstance = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' The parameter has no type, so it is Object and Length is resolved at run time; an empty
    ''' string selects the older API.
    ''' </summary>
    Private Function VismaOpen(connectonString) As Object
        If connectonString.Length > 0 Then
            ' The 2017 API also takes the user ID and password stored under the Connection key;
            ' both APIs open VismaTools.CompanyPath2016 with the same logging flag.
            Return New VismaAdministration.Adk2017(VismaTools.CompanyPath2016, VismaTools.CommonPath, CBool(Tools.GetRegistryValue("ApiLogg", False, "Integration\Visma Administration\Connection", "BelvoDex")), CStr(Tools.GetRegistryValue("User ID", "", "Integration\Visma Administration\Connection", "BelvoDex")), CStr(Tools.GetRegistryValue("Password", "", "Integration\Visma Administration\Connection", "BelvoDex")))
        Else
            Return New VismaAdk(VismaTools.CompanyPath2016, VismaTools.CommonPath, CBool(Tools.GetRegistryValue("ApiLogg", False, "Integration\Visma Administration\Connection", "BelvoDex")))
        End If
    End Function
    ''' <summary>
    ''' Lays out each payway combo's dropdown. It repeats the company grid setup but leaves column
    ''' captions and visibility unchanged.
    ''' </summary>
    Private Sub PaywaysUltraCombo_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PaywayCashRequiredComboBox.InitializeLayout, PaywayCardRequiredComboBox.InitializeLayout, PaywayGiftcardRequiredComboBox.InitializeLayout, PaywayAutogiroRequiredComboBox.InitializeLayout, PaywayCouponRequiredComboBox.InitializeLayout, PaywayKlarnaRequiredComboBox.InitializeLayout, PaymentSeqrRequiredComboBox.InitializeLayout, RoundOffRequiredComboBox.InitializeLayout, SwishRequiredComboBox.InitializeLayout
        Try
            With e.Layout.Grid
                ' BeginUpdate and EndUpdate batch the property changes so the dropdown repaints
                ' once instead of after each setting.
                .BeginUpdate()
                .DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
                .Text = ""
                .AllowDrop = False
                .TabStop = False
                With .DisplayLayout
                    .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                    .ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
                    .ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Horizontal
                    .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                    .EmptyRowSettings.Style = Infragistics.Win.UltraWinGrid.EmptyRowStyle.HideRowSelector
                    .Override.MinRowHeight = 25
                    .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                End With
                ' No columns are addressed by index here, so this layout works whichever payway
                ' list type is bound.
                With .DisplayLayout.Bands(0)
                    .ColHeadersVisible = False
                    .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                    .Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
                    .Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Default
                    .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                    .Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
                    .Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                    With .Layout.Override
                        .AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                        .AllowDelete = Infragistics.Win.DefaultableBoolean.False
                        .AllowUpdate = Infragistics.Win.DefaultableBoolean.False
                        .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                        .SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
                        .SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                        .SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                        .HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
                    End With
                End With
                .EndUpdate()
            End With
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub
#End Region

#Region "Various"
    ''' <summary>
    ''' Runs whenever the selected company changes, including when GetCompanies assigns the initial
    ''' Value.
    ''' </summary>
    Private Sub CompaniesUltraCombo_ValueChanged(sender As Object, e As EventArgs) Handles CompaniesUltraCombo.ValueChanged
        Tools.WriteConsole("CompaniesUltraCombo.ValueChanged")
        Try
            ' Must come first: GetPayways reads vismaConnectionString to choose between the two
            ' payway APIs.
            BuildConnectionString()
            GetPayways()
            ' Both settings groups are enabled only while the combo shows a company name; the
            ' payway group always follows the other group.
            Me.OtherUltraExpandableGroupBox.Enabled = (Me.CompaniesUltraCombo.Text.Length <> 0)
            Me.PaywayUltraExpandableGroupBox.Enabled = Me.OtherUltraExpandableGroupBox.Enabled
        Catch ex As Exception
            ErrorHandler(ex, Nothing)
        End Try
    End Sub
#End Region


End Class
