' Keeps an article editing form in step with its fields: it clears them, reloads the lookup tables
' when the client database changes, and marks the form as edited when a user changes a field.
' Nearly every field-change handler goes through FormHasChanged. That method checks the shared
' flag myIsInProgress, so code that fills or clears fields sets that flag first and its own
' changes are not counted as edits. When an edit does count, the handler turns off OS theming on
' its control as the visual mark. The group and unit combos read from ArticleGroupsTable and
' UnitTable, which the dialog helpers discard and reload after editing. The weight check box is
' the exception: on a read-only article it writes straight to the database.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports BelvoDex.Core
Imports System.Timers
Imports System.Drawing.Printing
Imports System.ComponentModel

Partial Public Class ArticleUserControl
    Inherits UserControl

    ''' <summary>
    ''' Clears every field so the form can take a new article or be shown empty. myIsInProgress
    ''' stays True throughout, so each ValueChanged or TextChanged handler fired by the clearing
    ''' returns through FormHasChanged without marking the form as edited.
    ''' </summary>
    Public Sub BlankForm()
        Try
            myIsInProgress = True
            MessageLabel.Text = ""
            NameHeadingLabel.Text = "Varor"

            NumberTextBox.Text = ""
            DescriptionTextBox.Text = ""
            BarCodeTextEditor.Text = ""
            ' The combos get both a zero value and empty text, so neither a stale selection nor
            ' typed text remains.
            With GroupUltraComboEditor
                .Value = 0
                .Text = ""
            End With
            With UnitUltraComboEditor
                .Value = 0
                .Text = ""
            End With
            SellPriceInclNumericEditor.Value = 0
            StockQuantityUltraNumericEditor.Value = 0
            PlaceInStockUltraTextEditor.Text = ""
            PurchasePriceNumericEditor.Value = 0
            TagsUltraTextEditor.Text = ""
            LastSaleDateLabel.Text = ""
            ModifiedDateLabel.Text = ""
            CreatedDateLabel.Text = ""
            SalesAccountNumberLabel.Text = ""
            VatAddProcentLabel.Text = ""
            CampaignStartDateUltraDateTimeEditor.Value = Nothing
            CampaignEndDateUltraDateTimeEditor.Value = Nothing
            CampaignPriceUltraNumericEditor.Value = 0
            AdvertisementUltraTextEditor.Text = ""
            ActiveUltraCheckEditor.Checked = False
            ImageUltraButton.Visible = True
            PhotoUltraPictureBox.Image = Nothing
            DiscountQuantityUltraNumericEditor.Value = 0
            DiscountPriceUltraNumericEditor.Value = 0
            PackageArticleNumberUltraTextEditor.Text = ""
            CombiStartDateUltraDateTimeEditor.Value = Nothing
            CombiEndDateUltraDateTimeEditor.Value = Nothing
            CombiQuantityUltraNumericEditor.Value = 0
            CombiDiscountAmountUltraNumericEditor.Value = 0
            CombiUltraCheckEditor.Checked = False
            CampaignDiscountUltraCheckEditor.Checked = False
            CampaignDiscountAmountUltraNumericEditor.Value = Nothing
            CampaignDiscountPercentUltraNumericEditor.Value = Nothing
            ' These three check boxes each have their own Try, so a failure on any one of them is
            ' ignored and the rest of the clearing still runs.
            Try
                BongHotUltraCheckEditor.Checked = False
            Catch ex As Exception
            End Try
            Try
                NeverDiscountThisArticleUltraCheckEditor.Checked = False
            Catch ex As Exception
            End Try
            Try
                LunchBongUltraCheckEditor.Checked = False
            Catch ex As Exception
            End Try
            wwNotShowInSalesInfoUltraCheckEditor.Checked = False

            ' Resets the VAT fraction to zero, matching the emptied VAT label above.
            myVatAddProcent = New Decimal

            ResetForm()
            ' The heading split container shows its second panel only when LicenseInfo exists and
            ' collapses it otherwise.
            If LicenseInfo IsNot Nothing Then
                SplitContainerNameHeadingLabel.Panel2Collapsed = False
            Else
                SplitContainerNameHeadingLabel.Panel2Collapsed = True
            End If
            myIsInProgress = False
        Catch ex As Exception
            ErrorHandler(ex, "Article.BlankForm")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the article groups dialog on ArticleGroupsTable, then reloads that table and puts the
    ''' user's choice into the group combo. On OK the combo gets the chosen ID and description. On
    ''' cancel, if the filter grid was disabled when the dialog opened, the form's edits are undone.
    ''' </summary>
    Public Sub ShowArticleGroups()
        Try
            ' Records whether FilterGrid was disabled before the dialog opens; only that case
            ' triggers UndoChanges on cancel.
            Dim myInitialEditMode As Boolean = Not FilterGrid.Enabled

            ' The call is made for its effect on ArticleGroupsTable, which the following lines
            ' read; the returned row is discarded.
            If ArticleGroupsTable Is Nothing Then GetArticleGroupRow(1)
            Dim myGroupsDialog As New ArticleGroupsDialog

            With myGroupsDialog
                Try
                    ' DataColumnCollection.Add throws when the column already exists, so an error
                    ' here is ignored and a second call to this method is not affected.
                    ArticleGroupsTable.Columns.Add("CategoryName", GetType(String))
                Catch ex As Exception

                End Try

                .FilterGrid1.Table = ArticleGroupsTable
                If GroupUltraComboEditor IsNot Nothing Then
                    ' With a combo present, the dialog acts as a picker: its OK button is
                    ' relabelled and starts disabled.
                    .OKButton.Text = "&Välj"
                    .OKButton.Enabled = False
                    ' Preselects the combo's current group in the dialog, but only when the value
                    ' is numeric, so an empty combo opens with no preselection.
                    If IsNumeric(GroupUltraComboEditor.Value) Then .ID = GroupUltraComboEditor.Value
                End If
                Dim myResult As DialogResult = .ShowDialog

                ' Drops the cached table and reloads it, so groups added, renamed or deleted in
                ' the dialog reach the combo's new DataSource.
                ArticleGroupsTable = Nothing
                GetArticleGroupRow(1)

                If GroupUltraComboEditor IsNot Nothing Then
                    Dim myID As Integer = myGroupsDialog.ID
                    Dim myValue As String = myGroupsDialog.Description
                    With GroupUltraComboEditor
                        .DataSource = ArticleGroupsTable
                        If myResult = Windows.Forms.DialogResult.OK Then
                            .Value = myID
                            .Text = myValue
                        ElseIf myInitialEditMode Then
                            UndoChanges()
                        End If
                    End With
                End If
                ' Refreshes the sales account and VAT labels for whatever group the combo now
                ' holds, whether it was chosen, kept or restored.
                GetGroupInfo()
                AddFilterGroups()
            End With
        Catch ex As Exception
            ErrorHandler(ex, "ShowArticleGroups")
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the form to the current connection: it clears the fields, reloads the group and unit
    ''' tables into their combos, rebuilds and reloads the filter grid, and fills the printer list.
    ''' </summary>
    Public Sub ChangeClientDatabase()
        Try
            BlankForm()

            ' BlankForm has already cleared the flag on its way out, so it is set again to keep
            ' the rebinding below from counting as an edit; Finally clears it even on error.
            myIsInProgress = True

            ArticleGroupsTable = Nothing
            GetArticleGroupRow(1)
            With GroupUltraComboEditor
                .DataSource = ArticleGroupsTable
                .DisplayMember = "Description"
                .ValueMember = "ID"
                .Appearance = ControlAppearance
            End With

            ' UnitTable is set to Nothing just before the test, so the test always passes and a
            ' fresh table is read from the new connection.
            UnitTable = Nothing
            If UnitTable Is Nothing Then
                UnitTable = New SqlTable(ConnectionString, "ArticleUnitsTable", True, "*", "", "", False)
            End If
            With UnitUltraComboEditor
                .DataSource = UnitTable
                .DisplayMember = "Description"
                .ValueMember = "ID"
                .Appearance = ControlAppearance
            End With

            InitlizeFilterGrid()
            ReloadGrid()

            ' Reads the saved printer name from the first settings row; with no rows this throws
            ' and ErrorHandler takes over.
            Dim myBongPrinter As String = SettingsTable.Rows(0)("BongHotPrinterName").ToString

            With HotBongPrinterNameComboBox
                'populate the combo box with the names of the installed printers      
                .Items.Clear()

                For Each strPrinter As Object In PrinterSettings.InstalledPrinters
                    .Items.Add(strPrinter)
                Next
                'sort the names alphabetically      
                .Sorted = True

                'select the first printer in the list that matches the saved printer name
                For Each objItemInList As Object In .Items
                    ' Matching is by substring, and because Sorted is set before this loop, the
                    ' first item in alphabetical order that contains the saved name wins. For
                    ' example, a saved name "Kök" selects "Kök 1" ahead of "Kök 2". An empty saved
                    ' name selects nothing.
                    If objItemInList.ToString.Contains(myBongPrinter) And myBongPrinter.Length > 0 Then
                        .SelectedItem = objItemInList
                        Exit For
                    End If
                Next

            End With
        Catch ex As Exception
            ErrorHandler(ex, "ArticleUserControl.ChangeClientDatabase")
        Finally
            myIsInProgress = False
        End Try

    End Sub

    ''' <summary>
    ''' Decides whether a field change counts as a user edit. It returns False when the license
    ''' check says the named app is present, or while myIsInProgress is set. Otherwise it shows the
    ''' changed message, clears the combi selection, raises IsInEditMode and returns True. If an
    ''' exception reaches the outer Catch, the function ends without a Return and yields False.
    ''' </summary>
    Private Function FormHasChanged() As Boolean
        Try
            Try
                ' Any exception from the license check is ignored and the remaining checks run as
                ' if the app were absent.
                If LicenseInfo.IsAppPresent("VISMANET") Then Return False
            Catch ex As Exception

            End Try

            If myIsInProgress Then Return False

            ' With no active grid row, ID is set to 0 before edit mode is entered.
            If FilterGrid.Grid.ActiveRow Is Nothing Then ID = 0

            With Me.MessageLabel
                .Text = myChangedMessage
                .ForeColor = ControlAppearance.ForeColor
            End With

            Dim myDataRow As DataRow = Nothing
            ' Passes a Nothing row to the combi selection handler as part of entering edit mode.
            CombiFilterGrid_SelectionChanged(myDataRow)

            RaiseEvent IsInEditMode()
            Return True
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Function

    ''' <summary>
    ''' Like most field handlers below, this one turns off OS theming on its control only when
    ''' FormHasChanged accepts the change, which gives edited fields a distinct look.
    ''' </summary>
    Private Sub NumberTextBox_TextChanged(sender As Object, e As EventArgs) Handles NumberTextBox.TextChanged
        If FormHasChanged() Then
            NumberTextBox.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    ''' <summary>
    ''' Remembers which editor last had focus and clears the grid's own record, so only one of the
    ''' two holds a last-focused control.
    ''' </summary>
    Private Sub Controls_Enter(sender As Object, e As EventArgs) Handles DescriptionTextBox.Enter, NumberTextBox.Enter, PurchasePriceNumericEditor.Enter, BarCodeTextEditor.Enter, UnitUltraComboEditor.Enter, GroupUltraComboEditor.Enter, SellPriceInclNumericEditor.Enter, UnitContextMenuStrip.Enter, StockQuantityUltraNumericEditor.Enter, CampaignPriceUltraNumericEditor.Enter
        myLastFocuesControl = sender
        FilterGrid.LastFocuesControl = Nothing
    End Sub

    Private Sub DescriptionTextBox_TextChanged(sender As Object, e As EventArgs) Handles DescriptionTextBox.TextChanged
        If FormHasChanged() Then
            DescriptionTextBox.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    ''' <summary>
    ''' Loads the groups table, if it has not been loaded yet, before the list opens.
    ''' </summary>
    Private Sub GroupUltraComboEditor_BeforeDropDown(sender As Object, e As CancelEventArgs) Handles GroupUltraComboEditor.BeforeDropDown
        Try
            If Debugger.IsAttached Then Console.WriteLine(GroupUltraComboEditor.ReadOnly)

            If ArticleGroupsTable Is Nothing Then
                GetArticleGroupRow(1)
            End If

        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' After the edit check, this updates the sales account label and the VAT fractions from the
    ''' cached groups table for the newly selected group. A VAT row with AddProcent 25 gives
    ''' myVatAddProcent 0.25 and the label "25%"; SubtractProcent is divided by 100 the same way.
    ''' </summary>
    Private Sub GroupUltraComboEditor_valueChanged(sender As Object, e As EventArgs) Handles GroupUltraComboEditor.ValueChanged
        If FormHasChanged() Then
            GroupUltraComboEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
        ' And evaluates both operands, so the lookup is skipped when either the table or the value
        ' is Nothing. If no group has that ID, the labels keep their previous values.
        If (ArticleGroupsTable IsNot Nothing) And GroupUltraComboEditor.Value IsNot Nothing Then
            Dim myDataRows As DataRow() = ArticleGroupsTable.Select("ID=" & GroupUltraComboEditor.Value & "")
            If myDataRows.Length > 0 Then
                SalesAccountNumberLabel.Text = myDataRows(0)("SalesAccountNumber")
                myVatAddProcent = GetVatRow(myDataRows(0)("VatID"))("AddProcent") / 100
                VatAddProcentLabel.Text = myVatAddProcent * 100 & "%"
                myVatSubstractProcent = GetVatRow(myDataRows(0)("VatID"))("SubtractProcent") / 100
            End If
        End If
    End Sub

    Private Sub BarCodeTextEditor_TextChanged(sender As Object, e As EventArgs) Handles BarCodeTextEditor.TextChanged
        If FormHasChanged() Then
            BarCodeTextEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If

        ' Only while a debugger is attached, this writes the bar code and whether it contains a
        ' carriage return to the console.
        If Debugger.IsAttached Then Console.WriteLine(BarCodeTextEditor.Text & " " & BarCodeTextEditor.Text.Contains(vbCr))

    End Sub

    Private Sub StockQuantityUltraNumericEditor_ValueChanged(sender As Object, e As EventArgs) Handles StockQuantityUltraNumericEditor.ValueChanged
        If FormHasChanged() Then
            StockQuantityUltraNumericEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    Private Sub PlaceInStockUltraTextEditor_TextChanged(sender As Object, e As EventArgs) Handles PlaceInStockUltraTextEditor.TextChanged
        If FormHasChanged() Then
            PlaceInStockUltraTextEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    Private Sub PurchasePriceNumericEditor_ValueChanged(sender As Object, e As EventArgs) Handles PurchasePriceNumericEditor.ValueChanged
        If FormHasChanged() Then
            PurchasePriceNumericEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    Private Sub SellPriceInclNumericEditor_ValueChanged(sender As Object, e As EventArgs) Handles SellPriceInclNumericEditor.ValueChanged
        If FormHasChanged() Then
            SellPriceInclNumericEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    Private Sub Tags_ValueChanged(sender As Object, e As EventArgs) Handles TagsUltraTextEditor.TextChanged
        If FormHasChanged() Then
            TagsUltraTextEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    Private Sub UnitUltraComboEditor_ValueChanged(sender As Object, e As EventArgs) Handles UnitUltraComboEditor.ValueChanged
        If FormHasChanged() Then
            UnitUltraComboEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    ''' <summary>
    ''' Handles Enter for both campaign date editors, but only the start date gets today's date when
    ''' it is empty. Any error here is ignored.
    ''' </summary>
    Private Sub CampaignStartDateUltraDateTimeEditor_Enter(sender As Object, e As EventArgs) Handles CampaignEndDateUltraDateTimeEditor.Enter, CampaignStartDateUltraDateTimeEditor.Enter
        Try
            If CampaignStartDateUltraDateTimeEditor.Value = Nothing Then
                CampaignStartDateUltraDateTimeEditor.Value = Date.Now
            End If
            myLastFocuesControl = sender
            FilterGrid.LastFocuesControl = Nothing
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the campaign end date from falling before its start by moving the end date to one
    ''' month after the start. AddMonths clamps to the month's last day, so a start on the 31st
    ''' followed by a 30-day month gives an end on the 30th. Setting the end date raises its own
    ''' ValueChanged, which runs the edit check again.
    ''' </summary>
    Private Sub CampaignStartDateUltraDateTimeEditor_ValueChanged(sender As Object, e As EventArgs) Handles CampaignStartDateUltraDateTimeEditor.ValueChanged
        Try
            If FormHasChanged() Then
                CampaignStartDateUltraDateTimeEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
            End If
            If CampaignEndDateUltraDateTimeEditor.Value < CampaignStartDateUltraDateTimeEditor.Value Then
                Dim myDate As Date = CampaignStartDateUltraDateTimeEditor.Value
                CampaignEndDateUltraDateTimeEditor.Value = myDate.AddMonths(1)
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CampaignEndDateUltraDateTimeEditor_ValueChanged(sender As Object, e As EventArgs) Handles CampaignEndDateUltraDateTimeEditor.ValueChanged
        If FormHasChanged() Then
            CampaignEndDateUltraDateTimeEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    Private Sub CampaignPriceUltraNumericEditor_ValueChanged(sender As Object, e As EventArgs) Handles CampaignPriceUltraNumericEditor.ValueChanged
        If FormHasChanged() Then
            CampaignPriceUltraNumericEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    Private Sub AdvertisementUltraTextEditor_TextChanged(sender As Object, e As EventArgs) Handles AdvertisementUltraTextEditor.TextChanged
        If FormHasChanged() Then
            AdvertisementUltraTextEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    Private Sub ActiveUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles ActiveUltraCheckEditor.CheckedChanged
        If FormHasChanged() Then
            ActiveUltraCheckEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub


    ''' <summary>
    ''' The hot-value panel is enabled or disabled only when the change counts as an edit; while
    ''' myIsInProgress is set, the panel keeps its current state.
    ''' </summary>
    Private Sub BongHotUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles BongHotUltraCheckEditor.CheckedChanged
        If FormHasChanged() Then
            BongHotUltraCheckEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
            HotValuePanel.Enabled = BongHotUltraCheckEditor.Checked
        End If
    End Sub

    ''' <summary>
    ''' Only enters edit mode; unlike the other handlers, this one changes no theming.
    ''' </summary>
    Private Sub HotValueStoveRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles HotValueStoveRadioButton.CheckedChanged
        FormHasChanged()
    End Sub

    Private Sub NeverDiscountThisArticleUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles NeverDiscountThisArticleUltraCheckEditor.CheckedChanged
        If FormHasChanged() Then
            NeverDiscountThisArticleUltraCheckEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    Private Sub DiscountQuantityUltraNumericEditor_ValueChanged(sender As Object, e As EventArgs) Handles DiscountQuantityUltraNumericEditor.ValueChanged
        If FormHasChanged() Then
            DiscountQuantityUltraNumericEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    Private Sub DiscountPriceUltraNumericEditor_ValueChanged(sender As Object, e As EventArgs) Handles DiscountPriceUltraNumericEditor.ValueChanged
        If FormHasChanged() Then
            DiscountPriceUltraNumericEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    Private Sub PackageArticleNumberUltraTextEditor_TextChanged(sender As Object, e As EventArgs) Handles PackageArticleNumberUltraTextEditor.TextChanged
        If FormHasChanged() Then
            PackageArticleNumberUltraTextEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    ''' <summary>
    ''' Applies the same one-month correction to the combi end date that the campaign start handler
    ''' applies to the campaign end date.
    ''' </summary>
    Private Sub CombiStartDateUltraDateTimeEditor_ValueChanged(sender As Object, e As EventArgs) Handles CombiStartDateUltraDateTimeEditor.ValueChanged
        Try
            If FormHasChanged() Then
                CombiStartDateUltraDateTimeEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
            End If
            If CombiEndDateUltraDateTimeEditor.Value < CombiStartDateUltraDateTimeEditor.Value Then
                Dim myDate As Date = CombiStartDateUltraDateTimeEditor.Value
                CombiEndDateUltraDateTimeEditor.Value = myDate.AddMonths(1)
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CombiEndDateUltraDateTimeEditor_ValueChanged(sender As Object, e As EventArgs) Handles CombiEndDateUltraDateTimeEditor.ValueChanged
        If FormHasChanged() Then
            CombiEndDateUltraDateTimeEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    Private Sub CombiQuantityUltraNumericEditor_ValueChanged(sender As Object, e As EventArgs) Handles CombiQuantityUltraNumericEditor.ValueChanged
        If FormHasChanged() Then
            CombiQuantityUltraNumericEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    Private Sub CombiDiscountAmountUltraNumericEditor_ValueChanged(sender As Object, e As EventArgs) Handles CombiDiscountAmountUltraNumericEditor.ValueChanged
        If FormHasChanged() Then
            CombiDiscountAmountUltraNumericEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    Private Sub LunchBongUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles LunchBongUltraCheckEditor.CheckedChanged
        If FormHasChanged() Then
            LunchBongUltraCheckEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    Private Sub wwNotShowInSalesInfoUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles wwNotShowInSalesInfoUltraCheckEditor.CheckedChanged
        If FormHasChanged() Then
            wwNotShowInSalesInfoUltraCheckEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        End If
    End Sub

    ''' <summary>
    ''' Behaves in one of two ways. When NumberTextBox is read-only and no fill is in progress, the
    ''' flag is saved at once with an UPDATE of 1 or 0 for Me.ID and mirrored into the active grid
    ''' row. Otherwise the change is treated like any other field edit.
    ''' </summary>
    Private Sub WeightArticleUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles WeightArticleUltraCheckEditor.CheckedChanged
        Try
            If NumberTextBox.ReadOnly And Not myIsInProgress Then
                Dim mySQLData As New SQLData(ConnectionString)
                ' Writes only the WeightThisArticle column, so other pending edits on the form are
                ' not saved by this.
                mySQLData.RunQuery(String.Format("UPDATE ArticlesTable SET WeightThisArticle={0} WHERE ID={1}", IIf(WeightArticleUltraCheckEditor.Checked, 1, 0), Me.ID), False, True, 0)
                With FilterGrid.Grid.ActiveRow
                    .Cells("WeightThisArticle").Value = WeightArticleUltraCheckEditor.Checked
                    mySyncMessage = "Varan har sparats"
                    ' SyncMessageTimer is started with a 10,000 ms interval after the green saved
                    ' message is shown.
                    With SyncMessageTimer
                        .Interval = 10000
                        .Enabled = True
                    End With
                    MessageLabel.ForeColor = Color.Green
                    MessageLabel.Text = mySyncMessage
                End With
            Else
                If FormHasChanged() Then
                    WeightArticleUltraCheckEditor.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the units dialog on UnitTable with the current unit preselected. On OK, and only if a
    ''' different unit was picked, the table is reloaded and the dialog's ID and description are put
    ''' into the combo.
    ''' </summary>
    Private Sub ShowUnits()
        Try

            Dim myUnitsDialog As New ArticleUnitsDialog
            With myUnitsDialog
                .FilterGrid1.Table = UnitTable
                ' Preselection happens only for a numeric value, so an empty combo opens the
                ' dialog with nothing chosen.
                If IsNumeric(UnitUltraComboEditor.Value) Then .ID = UnitUltraComboEditor.Value
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    If UnitUltraComboEditor.Value <> .ID Then
                        UnitTable = New SqlTable(ConnectionString, "ArticleUnitsTable", True, "*", "", "", False)
                        With UnitUltraComboEditor
                            If .DataSource Is Nothing Then .DataSource = UnitTable
                            .Value = myUnitsDialog.ID
                            .Text = myUnitsDialog.Description
                        End With
                    End If
                End If
            End With
        Catch ex As Exception
            ErrorHandler(ex, "ArticleUserControl.ShowUnits")
        End Try
    End Sub


    ''' <summary>
    ''' Looks up the combo's group through GetArticleGroupRow and fills the sales account label and
    ''' both VAT fractions from it, the same way the combo's ValueChanged handler does from the
    ''' cached table. Any row passed in is replaced by this lookup. A non-numeric combo value leaves
    ''' everything unchanged.
    ''' </summary>
    Private Sub GetGroupInfo(Optional groupRow As DataRow = Nothing)
        Try
            If Not IsNumeric(GroupUltraComboEditor.Value) Then Exit Sub
            groupRow = GetArticleGroupRow(GroupUltraComboEditor.Value)
            SalesAccountNumberLabel.Text = groupRow("SalesAccountNumber")
            myVatAddProcent = GetVatRow(groupRow("VatID"))("AddProcent") / 100
            VatAddProcentLabel.Text = myVatAddProcent * 100 & "%"
            myVatSubstractProcent = GetVatRow(groupRow("VatID"))("SubtractProcent") / 100
        Catch ex As Exception
            ErrorHandler(ex, "GetGroupInfo")
        End Try

    End Sub

    Private Sub UnitShowListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnitShowListToolStripMenuItem.Click
        Try
            ShowUnits()
        Catch ex As Exception
            ErrorHandler(ex, "UnitShowListToolStripMenuItem.Click")
        End Try
    End Sub

    ''' <summary>
    ''' After a Yes to the confirmation, deletes the unit with the combo's ID from UnitTable and
    ''' saves the table. If rows remain, the combo selects the first one. When no row has that ID,
    ''' nothing is deleted or saved.
    ''' </summary>
    Private Sub UnitDeleteThisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnitDeleteThisToolStripMenuItem.Click
        Try
            If MsgBox("Vill du ta bort enheten " & Me.UnitUltraComboEditor.Text & " ?", MsgBoxStyle.YesNo, "Ta bort") = MsgBoxResult.Yes Then
                Dim myRows As DataRow() = UnitTable.Select("ID=" & Me.UnitUltraComboEditor.Value.ToString)
                If myRows.Length > 0 Then
                    myRows(0).Delete()
                    UnitTable.Save(False)
                    If UnitTable.Rows.Count > 0 Then Me.UnitUltraComboEditor.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "UnitDeleteThisToolStripMenuItem_Click")
        End Try
    End Sub

End Class
