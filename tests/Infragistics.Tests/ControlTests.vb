Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

''' <summary>
''' Each test builds its own form and table, so no state passes between tests.
''' </summary>
Public Class ControlTests

    ''' <summary>
    ''' Returns a fresh three-row table on every call: Kaffe 25, Te 20 and Bulle 15, with IDs 1 to
    ''' 3.
    ''' </summary>
    Private Shared Function Articles() As DataTable
        Dim table As New DataTable("Articles")
        table.Columns.Add("ID", GetType(Integer))
        table.Columns.Add("Name", GetType(String))
        table.Columns.Add("Price", GetType(Decimal))
        table.Rows.Add(1, "Kaffe", 25D)
        table.Rows.Add(2, "Te", 20D)
        table.Rows.Add(3, "Bulle", 15D)
        Return table
    End Function

    <Fact>
    Public Sub GridShowsTableRowsCellsAndActiveRow()
        Using form As New Form
            Dim grid As New UltraGrid
            ' Adding the grid to a form gives it the form's BindingContext, through which it binds
            ' to the table.
            form.Controls.Add(grid)
            Dim layouts As Integer = 0, rows As Integer = 0
            ' The counters show that binding a table raises InitializeLayout once and
            ' InitializeRow once per row.
            AddHandler grid.InitializeLayout, Sub(s, e) layouts += 1
            AddHandler grid.InitializeRow, Sub(s, e) rows += 1
            Dim table = Articles()
            grid.DataSource = table

            Assert.Equal(1, layouts)
            Assert.Equal(3, rows)
            Assert.Equal(3, grid.Rows.Count)
            Assert.Equal(3, grid.DisplayLayout.Bands(0).Columns.Count)
            Assert.Equal("Te", grid.Rows(1).Cells("Name").Value)
            Assert.Equal(15D, grid.Rows(2).Cells("Price").Value)

            grid.Rows(2).Activate()
            Assert.Same(grid.Rows(2), grid.ActiveRow)
            Assert.Equal(3, grid.ActiveRow.Cells("ID").Value)

            ' A cell's new value reaches the table, and a filter on the table's view hides rows.
            grid.Rows(0).Cells("Price").Value = 30D
            Assert.Equal(30D, table.Rows(0)("Price"))
            ' The grid follows the table's default view. Kaffe now costs 30, so "Price < 25"
            ' leaves Te 20 and Bulle 15, with Te first.
            table.DefaultView.RowFilter = "Price < 25"
            Assert.Equal(2, grid.Rows.Count)
            Assert.Equal("Te", grid.Rows(0).Cells("Name").Value)
        End Using
    End Sub

    <Fact>
    Public Sub GridAddsRowThroughBandAndKeepsSelection()
        Using form As New Form
            Dim grid As New UltraGrid
            form.Controls.Add(grid)
            Dim table = Articles()
            grid.DataSource = table

            ' Activating a row does not select it; a selected row stays selected when the view is sorted.
            grid.Rows(0).Activate()
            Assert.Equal(0, grid.Selected.Rows.Count)
            grid.Rows(0).Selected = True
            ' Sorting by price puts Kaffe (25) last, after Bulle and Te, yet it is still the
            ' selected row.
            table.DefaultView.Sort = "Price"
            Assert.Equal("Kaffe", grid.Selected.Rows.Single.Cells("Name").Value)

            ' AddNew on the band gives a new row with Price left empty. UpdateData commits it,
            ' making four rows in both the table and the grid.
            Dim row = grid.DisplayLayout.Bands(0).AddNew
            row.Cells("ID").Value = 4
            row.Cells("Name").Value = "Saft"
            grid.UpdateData()
            Assert.Equal(4, table.Rows.Count)
            Assert.Equal(4, grid.Rows.Count)
            ' The added row is not selected, so the count stays at one.
            Assert.Equal(1, grid.Selected.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ExpandableGroupBoxCollapsesAndExpands()
        ' The check-box indicator lets the box collapse, and 120 is the height it must return to.
        Dim box As New UltraExpandableGroupBox With {.Size = New Size(300, 120), .ExpansionIndicator = GroupBoxExpansionIndicator.CheckBox}
        Dim panel As New UltraExpandableGroupBoxPanel
        box.Controls.Add(panel)
        Dim changes As Integer = 0
        AddHandler box.ExpandedStateChanged, Sub(s, e) changes += 1

        box.Expanded = False
        ' Collapsed, the box shrinks to CollapsedHeight and hides its panel, while ExpandedSize
        ' keeps the full 300 by 120.
        Assert.Equal(box.CollapsedHeight, box.Height)
        Assert.True(box.Height < 120)
        Assert.False(panel.Visible)
        Assert.Equal(New Size(300, 120), box.ExpandedSize)

        box.Expanded = True
        Assert.Equal(120, box.Height)
        ' One event fires per change of state: one for collapsing and one for expanding.
        Assert.Equal(2, changes)
    End Sub

    <Fact>
    Public Sub ComboValueFollowsSelectedRow()
        Using form As New Form
            Dim combo As New UltraCombo With {.DropDownStyle = UltraComboStyle.DropDownList}
            form.Controls.Add(combo)
            Dim table = Articles()
            combo.DataSource = table
            ' Value comes from ID and Text from Name, so row 1 (Te) gives 2 and "Te".
            combo.ValueMember = "ID"
            combo.DisplayMember = "Name"

            Assert.Equal(3, combo.Rows.Count)
            combo.SelectedRow = combo.Rows(1)
            Assert.Equal(2, combo.Value)
            Assert.Equal("Te", combo.Text)

            ' Setting Value finds the row whose ID is 3 (Bulle) and makes it both selected and
            ' active.
            combo.Value = 3
            Assert.Equal("Bulle", combo.SelectedRow.Cells("Name").Value)
            Assert.Same(combo.Rows(2), combo.ActiveRow)

            ' Combos over the same table (as the settings dialogs bind them) keep their own values.
            Dim other As New UltraCombo, editor As New UltraComboEditor, editor2 As New UltraComboEditor
            form.Controls.AddRange({other, editor, editor2})
            other.DataSource = table : other.ValueMember = "ID" : other.DisplayMember = "Name"
            For Each e In {editor, editor2}
                e.DataSource = table : e.ValueMember = "ID" : e.DisplayMember = "Name"
            Next
            other.Value = 1
            editor.Value = 2
            editor2.Value = 1
            ' Each control keeps its own value although all share one table: combo 3, other 1,
            ' editor 2 and editor2 1.
            Assert.Equal({3, 1, 2, 1}, {combo.Value, other.Value, editor.Value, editor2.Value})
        End Using
    End Sub

    <Fact>
    Public Sub GridGroupsRowsByDateInOutlookGroupByStyle()
        Using form As New Form
            Dim grid As New UltraGrid
            form.Controls.Add(grid)
            Dim table = Articles()
            table.Columns.Add("OrderDate", GetType(Date))
            table.Rows(0)("OrderDate") = #2024-05-01 10:00#
            table.Rows(1)("OrderDate") = #2024-05-02 09:00#
            ' Kaffe and Bulle fall on the first day and Te on the second.
            table.Rows(2)("OrderDate") = #2024-05-01 15:00#
            grid.DataSource = table
            grid.DisplayLayout.ViewStyleBand = ViewStyleBand.OutlookGroupBy
            ' The two True arguments ask for a descending sort and grouping, so rows are grouped
            ' by date with the later day first.
            grid.DisplayLayout.Bands(0).SortedColumns.Add("OrderDate", True, True)

            ' Newest day first; each group holds its day's rows, and the data rows stay selectable.
            Assert.Equal(2, grid.Rows.Count)
            ' Top-level rows are now group rows, one per day, and the first group holds only Te.
            Assert.True(grid.Rows(0).IsGroupByRow)
            Assert.Equal({"Te"}, grid.Rows(0).ChildBands(0).Rows.Select(Function(r) r.Cells("Name").Text))
            Dim first = grid.Rows(1).ChildBands(0).Rows(0)
            first.Selected = True
            Assert.Same(first, grid.Selected.Rows.Single)
            ' The earlier day's group holds Kaffe and Bulle.
            Assert.Equal(2, grid.Rows(1).ChildBands(0).Rows.Count)
            Assert.Equal(3, grid.Rows.VisibleRowCount)
        End Using
    End Sub

    ''' <summary>A payment calculator as the till's: what is paid, minus the receipt total.</summary>
    Private Class RestCalculator
        Implements ICustomSummaryCalculator
        ''' <summary>
        ''' Total must be set before the custom summary is computed, because BeginCustomSummary
        ''' reads that summary's value.
        ''' </summary>
        Public Total As SummarySettings
        Private myRest As Decimal
        Public Sub BeginCustomSummary(settings As SummarySettings, rows As RowsCollection) Implements ICustomSummaryCalculator.BeginCustomSummary
            ' Starting at minus the total makes the result equal to paid minus total once every
            ' row's Paid has been added.
            myRest = -CDec(rows.SummaryValues(Total).Value)
        End Sub
        Public Sub AggregateCustomSummary(settings As SummarySettings, row As UltraGridRow) Implements ICustomSummaryCalculator.AggregateCustomSummary
            myRest += CDec(row.Cells("Paid").Value)
        End Sub
        Public Function EndCustomSummary(settings As SummarySettings, rows As RowsCollection) As Object Implements ICustomSummaryCalculator.EndCustomSummary
            Return myRest
        End Function
    End Class

    <Fact>
    Public Sub SummariesSumCustomAndFollowFilters()
        Using form As New Form
            Dim grid As New UltraGrid
            form.Controls.Add(grid)
            Dim table = Articles()
            ' An expression column that gives 70 paid on the row with ID 1 and 0 on the others.
            table.Columns.Add("Paid", GetType(Decimal), "IIF(ID = 1, 70, 0)")
            grid.DataSource = table
            Dim band = grid.DisplayLayout.Bands(0)
            Dim rest As New RestCalculator
            rest.Total = band.Summaries.Add("Total", SummaryType.Sum, band.Columns("Price"))
            Dim restSummary = band.Summaries.Add("Rest", SummaryType.Custom, rest, band.Columns("Paid"), SummaryPosition.UseSummaryPositionColumn, band.Columns("Paid"))
            Assert.Equal(60D, grid.Rows.SummaryValues(rest.Total).Value)
            ' Total = 25 + 20 + 15 = 60, and Rest = -60 + 70 + 0 + 0 = 10.
            Assert.Equal(10D, grid.Rows.SummaryValues(restSummary).Value)
            Assert.Equal(3, grid.Rows.SummaryValues(band.Summaries.Add(SummaryType.Count, band.Columns("ID"))).Value)

            ' Filters on two columns, joined by And: a regular expression on the name and a number below a limit.
            ' The active row may be filtered out.
            grid.Rows(1).Activate()
            ' The pattern keeps Te and Bulle, and Price below 20 keeps only Bulle. Joined by And,
            ' only Bulle stays visible.
            band.ColumnFilters("name").FilterConditions.Add(New FilterCondition(FilterComparisionOperator.Match, "^(Te|Bulle)$"))
            band.ColumnFilters("Price").FilterConditions.Add(FilterComparisionOperator.LessThan, 20)
            Assert.True(grid.Rows(1).IsFilteredOut)
            Assert.False(grid.Rows(2).IsFilteredOut)
            Assert.Equal(1, grid.Rows.VisibleRowCount)
            ' Summaries count only the rows that pass the filters, so Total drops to Bulle's 15.
            Assert.Equal(15D, grid.Rows.SummaryValues("Total").Value)
            ' With Or a row passes if it meets either filter: Te passes by name, Bulle by both and
            ' Kaffe by neither.
            band.ColumnFilters.LogicalOperator = FilterLogicalOperator.Or
            Assert.Equal({"Te", "Bulle"}, grid.Rows.GetFilteredInNonGroupByRows.Select(Function(r) r.Cells("Name").Text))
            band.ColumnFilters.ClearAllFilters()
            Assert.Equal(3, grid.Rows.VisibleRowCount)
            ' Clearing the filters brings back all three rows and the full total of 60.
            Assert.Equal(60D, grid.Rows.SummaryValues("Total").Value)
        End Using
    End Sub

    <Fact>
    Public Sub TabStripWrapsSoThatEveryTabCanBeClicked()
        Using form As New Form With {.ClientSize = New Size(300, 200)}
            ' Twelve tabs sit in a 300 by 200 client area, and the last one must still be
            ' reachable by a click.
            Dim tabs As New Infragistics.Win.UltraWinTabControl.UltraTabControl With {.Dock = DockStyle.Fill}
            form.Controls.Add(tabs)
            For i As Integer = 1 To 12
                tabs.Tabs.Add("Tab" & i, "Inställningar " & i)
            Next
            form.Show()
            ' OnMouseClick is protected on Control, so reflection is used to call it and feed
            ' clicks without a real mouse.
            Dim click = GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            ' A click somewhere inside the control, above the page, reaches the last tab.
            Dim reached = Enumerable.Range(0, 60).SelectMany(Function(x) Enumerable.Range(0, 40).Select(Function(y) New Point(x * 5, y * 5))).
                Where(Function(p) p.Y < tabs.PageArea.Top).FirstOrDefault(Function(p)
                                                                             ' Points on a 5-pixel grid, 60 × 40 = 2400 of them,
                                                                             ' are clicked in turn, but only those above the page
                                                                             ' area. FirstOrDefault stops at the first point that
                                                                             ' selects Tab12.
                                                                             click.Invoke(tabs, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
                                                                             Return tabs.SelectedTab Is tabs.Tabs("Tab12")
                                                                         End Function)
            ' If no point reached the last tab, SelectedTab is some other tab and this assertion
            ' fails.
            Assert.Same(tabs.Tabs("Tab12"), tabs.SelectedTab)
            ' The tab rows leave room below them for the page.
            Assert.True(tabs.PageArea.Height > 0)
        End Using
    End Sub

End Class
