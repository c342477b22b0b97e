' Stand-in for the Infragistics Windows Forms controls: Infragistics.Win.UltraWinGrid.
' UltraGrid shows its DataSource through a DataGridView it holds; rows, cells, selection and the
' active row are read from that view and its bound list. UltraCombo is a drop-down list over its
' DataSource. The band's column filters hide the rows they filter out, and its summaries show in a
' footer under the rows; in the OutlookGroupBy view style Rows gives a group row per value of the
' group-by column (the view shows the rows sorted, not in drawn groups). Layout and styling settings
' are kept and, apart from column order, width, caption and visibility, not drawn.

Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinGrid

#Region "Enums"

  Public Enum ViewStyle
    SingleBand
    MultiBand
  End Enum

  Public Enum ViewStyleBand
    Vertical
    Horizontal
    OutlookGroupBy
  End Enum

  Public Enum ScrollStyle
    [Default]
    Deferred
    Immediate
  End Enum

  Public Enum ScrollBounds
    [Default]
    ScrollToLastItem
    ScrollToFill
  End Enum

  Public Enum HeaderClickAction
    [Default]
    [Select]
    SortSingle
    SortMulti
    ExternalSortSingle
    ExternalSortMulti
  End Enum

  Public Enum CellClickAction
    [Default]
    Edit
    RowSelect
    CellSelect
    EditAndSelectText
  End Enum

  Public Enum AutoFitStyle
    None
    ResizeAllColumns
    ExtendLastColumn
  End Enum

  Public Enum EditAreaDisplayStyle
    [Default]
    DisplayText
    MultiUseButtons
    [ReadOnly]
  End Enum

  Public Enum SelectType
    [Default]
    None
    [Single]
    Extended
    SingleAutoDrag
    ExtendedAutoDrag
  End Enum

  Public Enum ShowExpansionIndicator
    [Default]
    Always
    Never
    CheckOnExpand
    CheckOnDisplay
  End Enum

  Public Enum AllowAddNew
    [Default]
    No
    Yes
    TemplateOnTop
    TemplateOnBottom
    FixedAddRowOnTop
    FixedAddRowOnBottom
  End Enum

  Public Enum AllowColSizing
    [Default]
    None
    Free
    Synchronized
  End Enum

  Public Enum EmptyRowStyle
    AlignWithDataRows
    ExtendFirstCell
    PrefixWithEmptyCell
    ExtendRowSelector
    HideRowSelector
  End Enum

  Public Enum SortIndicator
    None
    Ascending
    Descending
    Disabled
  End Enum

  Public Enum UltraComboStyle
    DropDown
    DropDownList
  End Enum

  Public Enum RowSelectorHeaderStyle
    [Default]
    None
    SeparateElement
    ExtendFirstColumn
    ColumnChooserButton
  End Enum

  Public Enum GroupByMode
    [Default]
    Value
    [Date]
    Text
  End Enum

  Public Enum FilterComparisionOperator
    Equals
    NotEquals
    LessThan
    LessThanOrEqualTo
    GreaterThan
    GreaterThanOrEqualTo
    [Like]
    Contains
    StartsWith
    EndsWith
    Custom
    Match
  End Enum

  Public Enum Activation
    AllowEdit
    ActivateOnly
    NoEdit
    Disabled
  End Enum

  Public Enum ColumnStyle
    [Default]
    Edit
    EditButton
    CheckBox
    TriStateCheckBox
    DropDown
    DropDownList
    DropDownValidate
    Button
    DropDownCalendar
    [Date]
    DateWithoutDropDown
    DateWithSpin
    DateTime
    DateTimeWithoutDropDown
    DateTimeWithSpin
    Color
    Currency
    CurrencyNonNegative
    [Double]
    DoubleNonNegative
    DoubleWithSpin
    DoublePositive
    Image
    [Integer]
    IntegerNonNegative
    IntegerPositive
    IntegerWithSpin
    Time
    TimeWithSpin
    URL
  End Enum

  Public Enum ColumnAutoSizeMode
    [Default]
    None
    VisibleRows
    SiblingRowsOnly
    AllRowsInBand
  End Enum

  Public Enum UpdateMode
    OnRowChange
    OnCellChange
    OnUpdate
    OnRowChangeOrLostFocus
    OnCellChangeOrLostFocus
  End Enum

  Public Enum AllowColMoving
    [Default]
    NotAllowed
    WithinBand
    WithinGroup
  End Enum

  Public Enum RowLayoutSizing
    [Default]
    None
    Horizontal
    Vertical
    Both
  End Enum

#End Region

#Region "Layout"

  Public Class GroupByBox
    Public Property Appearance As New Appearance
    Public Property BandLabelAppearance As New Appearance
    Public Property PromptAppearance As New Appearance
    Public Property BorderStyle As UIElementBorderStyle
    Public Property Hidden As Boolean = True
    Public Property Prompt As String
    ''' <summary>
    ''' Reset leaves Prompt as it was in this stub; the real Reset puts every property of the box
    ''' back to its default.
    ''' </summary>
    Public Sub Reset()
      Appearance = New Appearance
      BandLabelAppearance = New Appearance
      PromptAppearance = New Appearance
      BorderStyle = UIElementBorderStyle.Default
      Hidden = True
    End Sub
  End Class

  Public Class EmptyRowSettings
    Public Property ShowEmptyRows As Boolean
    Public Property Style As EmptyRowStyle
  End Class

  Public Class UltraGridOverride
    Public Property ActiveCellAppearance As New Appearance
    Public Property ActiveRowAppearance As New Appearance
    Public Property CardAreaAppearance As New Appearance
    Public Property CellAppearance As New Appearance
    Public Property GroupByRowAppearance As New Appearance
    Public Property HeaderAppearance As New Appearance
    Public Property RowAppearance As New Appearance
    Public Property SelectedRowAppearance As New Appearance
    Public Property TemplateAddRowAppearance As New Appearance
    Public Property BorderStyleCell As UIElementBorderStyle
    Public Property BorderStyleRow As UIElementBorderStyle
    Public Property CellClickAction As CellClickAction
    Public Property CellPadding As Integer
    Public Property HeaderClickAction As HeaderClickAction
    Public Property HeaderStyle As HeaderStyle
    Public Property RowSelectors As DefaultableBoolean
    Public Property RowSelectorStyle As HeaderStyle
    Public Property AllowColSizing As AllowColSizing
    Public Property AllowColMoving As AllowColMoving
    Public Property AllowRowLayoutCellSizing As RowLayoutSizing
    Public Property AllowGroupBy As DefaultableBoolean
    Public Property AllowRowFiltering As DefaultableBoolean
    Public Property AllowAddNew As AllowAddNew
    Public Property AllowDelete As DefaultableBoolean
    Public Property AllowUpdate As DefaultableBoolean
    Public Property ExpansionIndicator As ShowExpansionIndicator
    Public Property MinRowHeight As Integer
    Public Property SelectTypeRow As SelectType
    Public Property SelectTypeCell As SelectType
    Public Property SelectTypeCol As SelectType
  End Class

  Public Class ValueListsCollection
    Inherits System.Collections.ObjectModel.KeyedCollection(Of String, ValueList)

    Protected Overrides Function GetKeyForItem(item As ValueList) As String
      Return item.Key
    End Function

    Public Overloads Function Add(key As String) As ValueList
      Dim list As New ValueList(key)
      Add(list)
      Return list
    End Function

    Public Function Exists(key As String) As Boolean
      Return Contains(key)
    End Function
  End Class

  ''' <summary>The grid's DisplayLayout: its bands and the settings the designers set.</summary>
  Public Class UltraGridLayout
    Private ReadOnly myGrid As UltraGridBase

    Friend Sub New(grid As UltraGridBase)
      myGrid = grid
      Bands = New BandsCollection(grid)
    End Sub

    Public ReadOnly Property Grid As UltraGridBase
      Get
        Return myGrid
      End Get
    End Property

    Public ReadOnly Property Bands As BandsCollection
    Public Property Override As New UltraGridOverride
    Public Property GroupByBox As New GroupByBox
    Public Property EmptyRowSettings As New EmptyRowSettings
    Public ReadOnly Property ValueLists As New ValueListsCollection
    Public Property Appearance As New Appearance
    Public Property BorderStyle As UIElementBorderStyle
    Public Property CaptionVisible As DefaultableBoolean
    Public Property MaxColScrollRegions As Integer
    Public Property MaxRowScrollRegions As Integer
    Public Property ScrollBounds As ScrollBounds
    Public Property ScrollStyle As ScrollStyle
    Public Property ViewStyle As ViewStyle
    Public Property ViewStyleBand As ViewStyleBand
    Public Property InterBandSpacing As Integer

    Public Property Scrollbars As Scrollbars
      Get
        Return myScrollbars
      End Get
      Set(value As Scrollbars)
        myScrollbars = value
        myGrid.OnScrollbarsChanged()
      End Set
    End Property
    Private myScrollbars As Scrollbars

    Public Property AutoFitStyle As AutoFitStyle
      Get
        Return myAutoFitStyle
      End Get
      Set(value As AutoFitStyle)
        myAutoFitStyle = value
        myGrid.OnAutoFitStyleChanged()
      End Set
    End Property
    Private myAutoFitStyle As AutoFitStyle
  End Class

  Public Class BandsCollection
    Implements IEnumerable(Of UltraGridBand)

    Private ReadOnly myBand As UltraGridBand

    Friend Sub New(grid As UltraGridBase)
      myBand = New UltraGridBand(grid)
    End Sub

    ''' <summary>The grid shows one band: its list's rows.</summary>
    Default Public ReadOnly Property Item(index As Integer) As UltraGridBand
      Get
        ' Only one band exists here, so any index but 0 throws. The real grid keeps a band for
        ' each level of related data, so a DataSet with relations gives child bands at index 1 and
        ' up.
        If index <> 0 Then Throw New ArgumentOutOfRangeException(NameOf(index))
        Return myBand
      End Get
    End Property

    Default Public ReadOnly Property Item(key As String) As UltraGridBand
      Get
        If Not String.Equals(key, myBand.Key, StringComparison.OrdinalIgnoreCase) Then Throw New ArgumentException("Key not found: " & key)
        Return myBand
      End Get
    End Property

    Public ReadOnly Property Count As Integer
      Get
        Return 1
      End Get
    End Property

    Public Function GetEnumerator() As IEnumerator(Of UltraGridBand) Implements IEnumerable(Of UltraGridBand).GetEnumerator
      Return DirectCast({myBand}, IEnumerable(Of UltraGridBand)).GetEnumerator
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  Public Class UltraGridBand
    Private ReadOnly myGrid As UltraGridBase

    Friend Sub New(grid As UltraGridBase)
      myGrid = grid
      Columns = New ColumnsCollection(Me)
      ColumnFilters = New ColumnFiltersCollection(Me)
      Summaries = New SummarySettingsCollection(Me)
    End Sub

    Public ReadOnly Property Layout As UltraGridLayout
      Get
        Return myGrid.DisplayLayout
      End Get
    End Property

    Friend ReadOnly Property Grid As UltraGridBase
      Get
        Return myGrid
      End Get
    End Property

    ''' <summary>The name of the list the band shows: the data member, else the table's name.</summary>
    Public ReadOnly Property Key As String
      Get
        Return myGrid.ListName
      End Get
    End Property

    Public ReadOnly Property Index As Integer
      Get
        Return 0
      End Get
    End Property

    Public ReadOnly Property Columns As ColumnsCollection
    Public Property Override As New UltraGridOverride
    Public Property Hidden As Boolean
    Public Property HeaderVisible As Boolean
    Public Property ColHeadersVisible As Boolean = True
    Public ReadOnly Property ColumnFilters As ColumnFiltersCollection
    Public ReadOnly Property Summaries As SummarySettingsCollection
    Public ReadOnly Property SortedColumns As New SortedColumnsCollection(Me)

    ''' <summary>Adds a row to the bound list; it is kept when the grid's UpdateData ends the edit.</summary>
    Public Function AddNew() As UltraGridRow
      Return myGrid.AddNewRow()
    End Function
  End Class

  Public Class ColumnsCollection
    Implements IEnumerable(Of UltraGridColumn)

    Private ReadOnly myBand As UltraGridBand

    Friend Sub New(band As UltraGridBand)
      myBand = band
    End Sub

    Private ReadOnly Property All As List(Of UltraGridColumn)
      Get
        Return myBand.Grid.GetColumns()
      End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As UltraGridColumn
      Get
        Return All(index)
      End Get
    End Property

    Default Public ReadOnly Property Item(key As String) As UltraGridColumn
      Get
        Dim col = All.FirstOrDefault(Function(c) String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase))
        If col Is Nothing Then Throw New ArgumentException("Key not found: " & key, NameOf(key))
        Return col
      End Get
    End Property

    Public ReadOnly Property Count As Integer
      Get
        Return All.Count
      End Get
    End Property

    Public Function Exists(key As String) As Boolean
      Return All.Any(Function(c) String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>Adds an unbound column, whose cells hold their own values.</summary>
    Public Function Add(key As String) As UltraGridColumn
      Return myBand.Grid.AddUnboundColumn(key, key)
    End Function

    Public Function Add(key As String, caption As String) As UltraGridColumn
      Return myBand.Grid.AddUnboundColumn(key, caption)
    End Function

    Public Function GetEnumerator() As ColumnEnumerator
      Return New ColumnEnumerator(All)
    End Function

    Private Function GetEnumerator0() As IEnumerator(Of UltraGridColumn) Implements IEnumerable(Of UltraGridColumn).GetEnumerator
      Return GetEnumerator()
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  ''' <summary>The columns the band's rows are sorted by, in order; each Add sorts the bound list again.</summary>
  Public Class SortedColumnsCollection
    Implements IEnumerable(Of UltraGridColumn)

    Private ReadOnly myBand As UltraGridBand
    Private ReadOnly mySorts As New List(Of KeyValuePair(Of String, Boolean))
    Private ReadOnly myGroupBy As New List(Of String)

    Friend Sub New(band As UltraGridBand)
      myBand = band
    End Sub

    ''' <summary>The columns the rows are grouped by, in order.</summary>
    Friend ReadOnly Property GroupByKeys As List(Of String)
      Get
        Return myGroupBy
      End Get
    End Property

    Public Function Add(column As UltraGridColumn, descending As Boolean) As UltraGridColumn
      Return Add(column.Key, descending, False)
    End Function

    Public Function Add(column As UltraGridColumn, descending As Boolean, groupBy As Boolean) As UltraGridColumn
      Return Add(column.Key, descending, groupBy)
    End Function

    Public Function Add(key As String, descending As Boolean) As UltraGridColumn
      Return Add(key, descending, False)
    End Function

    ''' <summary>A group-by column sorts the rows like the others; in the OutlookGroupBy view style the rows also come in groups.</summary>
    Public Function Add(key As String, descending As Boolean, groupBy As Boolean) As UltraGridColumn
      mySorts.RemoveAll(Function(p) String.Equals(p.Key, key, StringComparison.OrdinalIgnoreCase))
      mySorts.Add(New KeyValuePair(Of String, Boolean)(key, descending))
      myGroupBy.RemoveAll(Function(k) String.Equals(k, key, StringComparison.OrdinalIgnoreCase))
      If groupBy Then myGroupBy.Add(key)
      Dim column = myBand.Columns(key)
      column.SortIndicator = If(descending, SortIndicator.Descending, SortIndicator.Ascending)
      myBand.Grid.ApplySort(mySorts)
      Return column
    End Function

    Public Sub Clear()
      mySorts.Clear()
      myGroupBy.Clear()
      myBand.Grid.ApplySort(mySorts)
    End Sub

    Public ReadOnly Property Count As Integer
      Get
        Return mySorts.Count
      End Get
    End Property

    Public Function GetEnumerator() As IEnumerator(Of UltraGridColumn) Implements IEnumerable(Of UltraGridColumn).GetEnumerator
      Return mySorts.Select(Function(p) myBand.Columns(p.Key)).ToList.GetEnumerator
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  Public Class ColumnHeader
    Private ReadOnly myColumn As UltraGridColumn

    Friend Sub New(column As UltraGridColumn)
      myColumn = column
    End Sub

    Public Property Caption As String
      Get
        Return myColumn.ViewColumn.HeaderText
      End Get
      Set(value As String)
        myColumn.ViewColumn.HeaderText = value
      End Set
    End Property

    ''' <summary>Position among the columns, left to right; the others move aside (Mono's view does not move them itself).</summary>
    Public Property VisiblePosition As Integer
      Get
        Return myColumn.ViewColumn.DisplayIndex
      End Get
      Set(value As Integer)
        Dim grid = myColumn.ViewColumn.DataGridView
        If grid Is Nothing Then myColumn.ViewColumn.DisplayIndex = value : Return
        Dim order = grid.Columns.Cast(Of DataGridViewColumn).OrderBy(Function(c) c.DisplayIndex).ThenBy(Function(c) c.Index).ToList
        order.Remove(myColumn.ViewColumn)
        order.Insert(Math.Max(0, Math.Min(value, order.Count)), myColumn.ViewColumn)
        ' Through free positions first, so that no two columns share one on the way.
        For k = 0 To order.Count - 1
          order(k).DisplayIndex = k + order.Count
        Next
        For k = 0 To order.Count - 1
          order(k).DisplayIndex = k
        Next
      End Set
    End Property

    Public Property Appearance As New Appearance
    Public Property ToolTipText As String
  End Class

  ''' <summary>A column of band 0; it stands on a column of the grid's view.</summary>
  Public Class UltraGridColumn
    Private ReadOnly myView As DataGridViewColumn
    Private ReadOnly myBand As UltraGridBand
    Private myCellAppearance As Appearance

    Friend Sub New(band As UltraGridBand, view As DataGridViewColumn)
      myBand = band
      myView = view
      Header = New ColumnHeader(Me)
    End Sub

    Friend ReadOnly Property ViewColumn As DataGridViewColumn
      Get
        Return myView
      End Get
    End Property

    Public ReadOnly Property Band As UltraGridBand
      Get
        Return myBand
      End Get
    End Property

    Public ReadOnly Property Key As String
      Get
        If Not String.IsNullOrEmpty(myView.DataPropertyName) Then Return myView.DataPropertyName
        Return myView.Name
      End Get
    End Property

    Public ReadOnly Property IsBound As Boolean
      Get
        Return Not String.IsNullOrEmpty(myView.DataPropertyName)
      End Get
    End Property

    Public ReadOnly Property Index As Integer
      Get
        Return myView.Index
      End Get
    End Property

    Public ReadOnly Property Header As ColumnHeader

    Public Property Hidden As Boolean
      Get
        Return Not myView.Visible
      End Get
      Set(value As Boolean)
        myView.Visible = Not value
      End Set
    End Property

    Public Property Width As Integer
      Get
        Return myView.Width
      End Get
      Set(value As Integer)
        myView.Width = Math.Max(value, myView.MinimumWidth)
      End Set
    End Property

    Public ReadOnly Property DataType As Type
      Get
        If myView.ValueType IsNot Nothing Then Return myView.ValueType
        Return GetType(Object)
      End Get
    End Property

    Public Property Format As String
      Get
        Return myView.DefaultCellStyle.Format
      End Get
      Set(value As String)
        myView.DefaultCellStyle.Format = value
      End Set
    End Property

    Public Property CellAppearance As Appearance
      Get
        If myCellAppearance Is Nothing Then Me.CellAppearance = New Appearance
        Return myCellAppearance
      End Get
      Set(value As Appearance)
        myCellAppearance = value
        AddHandler value.Changed, AddressOf ApplyCellAppearance
        ApplyCellAppearance(value, EventArgs.Empty)
      End Set
    End Property

    Private Sub ApplyCellAppearance(sender As Object, e As EventArgs)
      Dim a = myCellAppearance
      ' Only the back colour, fore colour and horizontal alignment of the cell appearance reach
      ' the view. Any other appearance setting is kept and not drawn, where the real grid draws
      ' it.
      If Not a.BackColor.IsEmpty Then myView.DefaultCellStyle.BackColor = a.BackColor
      If Not a.ForeColor.IsEmpty Then myView.DefaultCellStyle.ForeColor = a.ForeColor
      Select Case a.TextHAlign
        Case HAlign.Left : myView.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Case HAlign.Center : myView.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Case HAlign.Right : myView.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      End Select
    End Sub

    Public Property CellActivation As Activation
      Get
        Return myActivation
      End Get
      Set(value As Activation)
        myActivation = value
        ' Every value but AllowEdit only makes the view column read-only, so a Disabled cell can
        ' still be made current and selected here. In the real grid a Disabled cell cannot be
        ' activated.
        myView.ReadOnly = value <> Activation.AllowEdit
      End Set
    End Property
    Private myActivation As Activation

    Public Property CellClickAction As CellClickAction
    Public Property AutoSizeMode As ColumnAutoSizeMode
    Public Property GroupByMode As GroupByMode
    ''' <summary>
    ''' HiddenWhenGroupBy is kept but never read in this stub. In the real grid, a column set this
    ''' way leaves the view while the rows are grouped by it.
    ''' </summary>
    Public Property HiddenWhenGroupBy As DefaultableBoolean
    ''' <summary>
    ''' ValueList is kept but not used, so cells show and edit their raw values. The real grid turns
    ''' a column with a value list into a drop-down that shows each item's display text.
    ''' </summary>
    Public Property ValueList As ValueList
    ''' <summary>
    ''' Style is kept but not applied: a column's editor here follows only its property type (a
    ''' check box for Boolean, a text box for all else). The real grid uses the editor the style
    ''' names, such as a date drop-down or a button.
    ''' </summary>
    Public Property Style As ColumnStyle
    ''' <summary>
    ''' Setting SortIndicator only records it in this stub, and the rows sort only through the
    ''' band's SortedColumns. The real grid sorts by a column whose indicator is set to Ascending or
    ''' Descending.
    ''' </summary>
    Public Property SortIndicator As SortIndicator
    ''' <summary>
    ''' MaxLength is kept but never passed to the view, so typing is not cut off at that length as
    ''' it is in the real grid.
    ''' </summary>
    Public Property MaxLength As Integer
    Public Property Nullable As Integer
    Public Property Tag As Object
  End Class

#End Region

#Region "Rows and cells"

  ''' <summary>One row of the grid; ListObject is the item of the bound list it shows.</summary>
  Public Class UltraGridRow
    Private ReadOnly myGrid As UltraGridBase
    Private ReadOnly myView As DataGridViewRow

    Friend Sub New(grid As UltraGridBase, view As DataGridViewRow)
      myGrid = grid
      myView = view
      Cells = New CellsCollection(Me)
    End Sub

    Friend ReadOnly Property ViewRow As DataGridViewRow
      Get
        Return myView
      End Get
    End Property

    Friend ReadOnly Property Grid As UltraGridBase
      Get
        Return myGrid
      End Get
    End Property

    Public ReadOnly Property Band As UltraGridBand
      Get
        Return myGrid.DisplayLayout.Bands(0)
      End Get
    End Property

    Public ReadOnly Property Cells As CellsCollection

    Public Overridable ReadOnly Property Index As Integer
      Get
        Return myView.Index
      End Get
    End Property

    Public ReadOnly Property ListIndex As Integer
      Get
        Return Index
      End Get
    End Property

    Public Overridable ReadOnly Property ListObject As Object
      Get
        Return myView.DataBoundItem
      End Get
    End Property

    Public Overridable ReadOnly Property IsDataRow As Boolean
      Get
        Return True
      End Get
    End Property

    Public Overridable ReadOnly Property IsGroupByRow As Boolean
      Get
        Return False
      End Get
    End Property

    ''' <summary>Hidden by the code; a row also stays out of view while the band's filters filter it out.</summary>
    Public Property Hidden As Boolean
      Get
        Return myHidden
      End Get
      Set(value As Boolean)
        myHidden = value
        myGrid.ShowRow(Me)
      End Set
    End Property
    Private myHidden As Boolean

    Public ReadOnly Property IsFilteredOut As Boolean
      Get
        If IsGroupByRow Then Return False
        Return Band.ColumnFilters.FiltersOut(Me)
      End Get
    End Property

    ''' <summary>The bands below this row: a data row of the one band has none, a group row its group's rows.</summary>
    Public Overridable ReadOnly Property ChildBands As ChildBandsCollection
      Get
        Return New ChildBandsCollection(New List(Of UltraGridChildBand))
      End Get
    End Property

    ''' <summary>The rows below a row always show.</summary>
    Public Sub ExpandAll()
    End Sub

    Public Overridable Property Selected As Boolean
      Get
        Return myGrid.IsRowSelected(Me)
      End Get
      Set(value As Boolean)
        myGrid.SelectRow(Me, value)
      End Set
    End Property

    Public Property Activated As Boolean
      Get
        Return myGrid.ActiveRow Is Me
      End Get
      Set(value As Boolean)
        If value Then myGrid.ActiveRow = Me
      End Set
    End Property

    Public Function Activate() As Boolean
      myGrid.ActiveRow = Me
      Return Activated
    End Function

    Public Property Appearance As New Appearance
    Public Property Tag As Object

    Public Sub Refresh()
      If myView.DataGridView IsNot Nothing Then myView.DataGridView.InvalidateRow(myView.Index)
    End Sub

    Public Sub Update()
      Dim editable = TryCast(ListObject, IEditableObject)
      If editable IsNot Nothing Then editable.EndEdit()
    End Sub

    Public Sub Delete()
      myGrid.DeleteRow(Me)
    End Sub
  End Class

  ''' <summary>
  ''' A row that stands for the rows sharing one value of the band's group-by column. The view still
  ''' shows those rows one under another, sorted; the group's rows are its ChildBands(0).Rows.
  ''' </summary>
  Public Class UltraGridGroupByRow
    Inherits UltraGridRow

    Private myBands As New ChildBandsCollection(New List(Of UltraGridChildBand))

    Friend Sub New(grid As UltraGridBase, column As UltraGridColumn, value As Object)
      MyBase.New(grid, New DataGridViewRow)
      Me.Column = column
      Me.Value = value
    End Sub

    Public ReadOnly Property Column As UltraGridColumn
    Public ReadOnly Property Value As Object

    Public ReadOnly Property Rows As RowsCollection
      Get
        Return myBands(0).Rows
      End Get
    End Property

    Public ReadOnly Property Description As String
      Get
        Return String.Format("{0}: {1} ({2})", Column.Header.Caption, Value, Rows.Count)
      End Get
    End Property

    Friend Sub SetRows(rows As List(Of UltraGridRow))
      myBands = New ChildBandsCollection(New List(Of UltraGridChildBand) From {New UltraGridChildBand(New RowsCollection(Grid, rows))})
    End Sub

    Public Overrides ReadOnly Property ChildBands As ChildBandsCollection
      Get
        Return myBands
      End Get
    End Property

    Public Overrides ReadOnly Property IsDataRow As Boolean
      Get
        Return False
      End Get
    End Property

    Public Overrides ReadOnly Property IsGroupByRow As Boolean
      Get
        Return True
      End Get
    End Property

    Public Overrides ReadOnly Property ListObject As Object
      Get
        Return Nothing
      End Get
    End Property

    Public Overrides ReadOnly Property Index As Integer
      Get
        Return Grid.Rows.IndexOf(Me)
      End Get
    End Property

    ''' <summary>Selecting a group selects no data row.</summary>
    Public Overrides Property Selected As Boolean
      Get
        Return False
      End Get
      Set(value As Boolean)
      End Set
    End Property
  End Class

  Public Class CellsCollection
    Implements IEnumerable(Of UltraGridCell)

    Private ReadOnly myRow As UltraGridRow
    Private ReadOnly myCells As New Dictionary(Of UltraGridColumn, UltraGridCell)

    Friend Sub New(row As UltraGridRow)
      myRow = row
    End Sub

    Default Public ReadOnly Property Item(column As UltraGridColumn) As UltraGridCell
      Get
        Dim cell As UltraGridCell = Nothing
        If Not myCells.TryGetValue(column, cell) Then
          cell = New UltraGridCell(myRow, column)
          myCells(column) = cell
        End If
        Return cell
      End Get
    End Property

    Default Public ReadOnly Property Item(key As String) As UltraGridCell
      Get
        Return Item(myRow.Band.Columns(key))
      End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As UltraGridCell
      Get
        Return Item(myRow.Band.Columns(index))
      End Get
    End Property

    Public ReadOnly Property Count As Integer
      Get
        Return myRow.Band.Columns.Count
      End Get
    End Property

    Public Function Exists(key As String) As Boolean
      Return myRow.Band.Columns.Exists(key)
    End Function

    Public Function GetEnumerator() As IEnumerator(Of UltraGridCell) Implements IEnumerable(Of UltraGridCell).GetEnumerator
      Return myRow.Band.Columns.Select(Function(c) Item(c)).ToList.GetEnumerator
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  Public Class UltraGridCell
    Private ReadOnly myRow As UltraGridRow
    Private ReadOnly myColumn As UltraGridColumn

    Friend Sub New(row As UltraGridRow, column As UltraGridColumn)
      myRow = row
      myColumn = column
    End Sub

    Public ReadOnly Property Row As UltraGridRow
      Get
        Return myRow
      End Get
    End Property

    Public ReadOnly Property Column As UltraGridColumn
      Get
        Return myColumn
      End Get
    End Property

    Private ReadOnly Property Descriptor As PropertyDescriptor
      Get
        If Not myColumn.IsBound OrElse myRow.ListObject Is Nothing Then Return Nothing
        Return TypeDescriptor.GetProperties(myRow.ListObject).Find(myColumn.Key, True)
      End Get
    End Property

    ''' <summary>
    ''' A bound cell reads and writes its list item; a data row's change is ended at once,
    ''' a new row's when the grid's UpdateData runs.
    ''' </summary>
    Public Property Value As Object
      Get
        Dim pd = Descriptor
        If pd IsNot Nothing Then
          Dim v = pd.GetValue(myRow.ListObject)
          If v Is Nothing Then Return DBNull.Value
          Return v
        End If
        Dim own = myRow.ViewRow.Cells(myColumn.Index).Value
        If own Is Nothing Then Return DBNull.Value
        Return own
      End Get
      Set(value As Object)
        Dim pd = Descriptor
        If pd IsNot Nothing Then
          If value Is Nothing Then value = DBNull.Value
          pd.SetValue(myRow.ListObject, value)
          Dim drv = TryCast(myRow.ListObject, DataRowView)
          If drv IsNot Nothing AndAlso Not drv.IsNew Then drv.EndEdit()
          myRow.Refresh()
        Else
          myRow.ViewRow.Cells(myColumn.Index).Value = value
        End If
        myRow.Grid.OnCellValueSet(Me)
      End Set
    End Property

    Public ReadOnly Property Text As String
      Get
        Dim v = Value
        If v Is Nothing OrElse v Is DBNull.Value Then Return ""
        Return v.ToString
      End Get
    End Property

    Public ReadOnly Property OriginalValue As Object
      Get
        ' OriginalValue gives the current value in this stub. The real cell gives the value it
        ' held before the pending edit, so code comparing the two sees no change here.
        Return Value
      End Get
    End Property

    ''' <summary>
    ''' A cell's own Activation is kept but not read. Whether a cell can be edited depends only on
    ''' its column, the layout and the band here, while the real grid also honours NoEdit or
    ''' Disabled set on a single cell.
    ''' </summary>
    Public Property Activation As Activation
    Public Property Appearance As New Appearance
    Public Property Tag As Object

    Public Property Selected As Boolean
      Get
        Return myRow.ViewRow.Cells(myColumn.Index).Selected
      End Get
      Set(value As Boolean)
        myRow.ViewRow.Cells(myColumn.Index).Selected = value
      End Set
    End Property

    Public Sub Activate()
      myRow.Grid.ActivateCell(Me)
    End Sub

    ''' <summary>The cell's drawn rectangle, or Nothing when it is out of view.</summary>
    Public Function GetUIElement(rowScrollRegion As RowScrollRegion, colScrollRegion As ColScrollRegion) As CellUIElement
      ' Both scroll regions are ignored, and the rectangle comes from the one view. The real grid
      ' finds the cell's element within the given row and column scroll regions.
      Return GetUIElement()
    End Function

    Public Function GetUIElement() As CellUIElement
      Dim view = myRow.ViewRow.DataGridView
      If view Is Nothing Then Return Nothing
      Dim rect = view.GetCellDisplayRectangle(myColumn.Index, myRow.Index, False)
      If rect.IsEmpty Then Return Nothing
      Return New CellUIElement(Me, rect)
    End Function
  End Class

  Public Class CellUIElement
    Inherits UIElement

    Private ReadOnly myCell As UltraGridCell

    Friend Sub New(cell As UltraGridCell, rect As Rectangle)
      MyBase.New(rect)
      myCell = cell
    End Sub

    Public ReadOnly Property Cell As UltraGridCell
      Get
        Return myCell
      End Get
    End Property
  End Class

  Public Class RowScrollRegion
  End Class

  Public Class ColScrollRegion
  End Class

  ''' <summary>
  ''' The grid's rows in the order shown, or the group rows while the grid groups them; a group's
  ''' collection holds that group's rows.
  ''' </summary>
  Public Class RowsCollection
    Implements IEnumerable(Of UltraGridRow)

    Private ReadOnly myGrid As UltraGridBase
    Private ReadOnly myGroupRows As List(Of UltraGridRow)

    Friend Sub New(grid As UltraGridBase)
      myGrid = grid
    End Sub

    Friend Sub New(grid As UltraGridBase, groupRows As List(Of UltraGridRow))
      myGrid = grid
      myGroupRows = groupRows
    End Sub

    Default Public ReadOnly Property Item(index As Integer) As UltraGridRow
      Get
        If myGroupRows IsNot Nothing Then Return myGroupRows(index)
        If myGrid.IsGrouped Then Return myGrid.GroupRows()(index)
        Return myGrid.RowAt(index)
      End Get
    End Property

    Public ReadOnly Property Count As Integer
      Get
        If myGroupRows IsNot Nothing Then Return myGroupRows.Count
        If myGrid.IsGrouped Then Return myGrid.GroupRows().Count
        Return myGrid.RowCount
      End Get
    End Property

    Public Function IndexOf(row As UltraGridRow) As Integer
      If myGroupRows IsNot Nothing Then Return myGroupRows.IndexOf(row)
      If myGrid.IsGrouped Then Return myGrid.GroupRows().IndexOf(row)
      Return row.Index
    End Function

    ''' <summary>The data rows of this collection, those of each group where it holds groups.</summary>
    Friend Function DataRows() As List(Of UltraGridRow)
      If myGroupRows IsNot Nothing Then Return myGroupRows
      Dim list As New List(Of UltraGridRow)
      For i = 0 To myGrid.RowCount - 1
        list.Add(myGrid.RowAt(i))
      Next
      Return list
    End Function

    Public ReadOnly Property Band As UltraGridBand
      Get
        Return myGrid.DisplayLayout.Bands(0)
      End Get
    End Property

    ''' <summary>Groups are never collapsed, so all rows always show.</summary>
    Public Sub ExpandAll(recursive As Boolean)
    End Sub

    ''' <summary>
    ''' Does nothing in this stub; the real grid collapses each row so that the rows under it leave
    ''' the view.
    ''' </summary>
    Public Sub CollapseAll(recursive As Boolean)
    End Sub

    ''' <summary>The rows that show: neither hidden nor filtered out.</summary>
    Public ReadOnly Property VisibleRowCount As Integer
      Get
        Return DataRows().Where(Function(r) Not r.Hidden AndAlso Not r.IsFilteredOut).Count
      End Get
    End Property

    ''' <summary>The data rows the band's filters let through, in the order shown.</summary>
    Public Function GetFilteredInNonGroupByRows() As UltraGridRow()
      Return DataRows.Where(Function(r) Not r.IsFilteredOut).ToArray
    End Function

    ''' <summary>The band's summaries worked out over these rows.</summary>
    Public ReadOnly Property SummaryValues As SummaryValuesCollection
      Get
        Return New SummaryValuesCollection(Me)
      End Get
    End Property

    Public Function GetEnumerator() As RowEnumerator
      If myGroupRows Is Nothing AndAlso myGrid.IsGrouped Then Return New RowEnumerator(myGrid.GroupRows())
      Return New RowEnumerator(DataRows)
    End Function

    Private Function GetEnumerator0() As IEnumerator(Of UltraGridRow) Implements IEnumerable(Of UltraGridRow).GetEnumerator
      Return GetEnumerator()
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  Public Class SelectedRowsCollection
    Implements IEnumerable(Of UltraGridRow)

    Private ReadOnly myGrid As UltraGridBase

    Friend Sub New(grid As UltraGridBase)
      myGrid = grid
    End Sub

    Private ReadOnly Property All As List(Of UltraGridRow)
      Get
        Return myGrid.Rows.DataRows.Where(Function(r) r.Selected).ToList
      End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As UltraGridRow
      Get
        Return All(index)
      End Get
    End Property

    Public ReadOnly Property Count As Integer
      Get
        Return All.Count
      End Get
    End Property

    Public Sub Clear()
      For Each row In All
        row.Selected = False
      Next
    End Sub

    Public Sub Add(row As UltraGridRow)
      row.Selected = True
    End Sub

    Public Function GetEnumerator() As RowEnumerator
      Return New RowEnumerator(All)
    End Function

    Private Function GetEnumerator0() As IEnumerator(Of UltraGridRow) Implements IEnumerable(Of UltraGridRow).GetEnumerator
      Return GetEnumerator()
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  Public Class Selected
    Friend Sub New(grid As UltraGridBase)
      Rows = New SelectedRowsCollection(grid)
    End Sub
    Public ReadOnly Property Rows As SelectedRowsCollection
  End Class

  ''' <summary>A test of a cell's value: the operator and the value it compares with.</summary>
  Public Class FilterCondition
    Public Sub New()
    End Sub
    Public Sub New(comparisionOperator As FilterComparisionOperator, compareValue As Object)
      Me.ComparisionOperator = comparisionOperator
      Me.CompareValue = compareValue
    End Sub
    Public Sub New(column As UltraGridColumn, comparisionOperator As FilterComparisionOperator, compareValue As Object)
      Me.New(comparisionOperator, compareValue)
      Me.Column = column
    End Sub
    Public Property Column As UltraGridColumn
    Public Property ComparisionOperator As FilterComparisionOperator
    Public Property CompareValue As Object

    ''' <summary>
    ''' Whether a cell's value passes: numbers and dates compare as such, text without regard to case;
    ''' Like takes the wildcards * ? # and [ ], Match a regular expression found anywhere in the text.
    ''' </summary>
    Friend Function Passes(value As Object) As Boolean
      Dim empty = value Is Nothing OrElse value Is DBNull.Value
      Dim text = If(empty, "", value.ToString)
      Dim pattern = If(CompareValue Is Nothing OrElse CompareValue Is DBNull.Value, "", CompareValue.ToString)
      Select Case ComparisionOperator
        Case FilterComparisionOperator.Like
          Return Microsoft.VisualBasic.CompilerServices.LikeOperator.LikeString(text, pattern, CompareMethod.Text)
        Case FilterComparisionOperator.Match
          Return System.Text.RegularExpressions.Regex.IsMatch(text, pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Case FilterComparisionOperator.Contains
          Return text.IndexOf(pattern, StringComparison.OrdinalIgnoreCase) >= 0
        Case FilterComparisionOperator.StartsWith
          Return text.StartsWith(pattern, StringComparison.OrdinalIgnoreCase)
        Case FilterComparisionOperator.EndsWith
          Return text.EndsWith(pattern, StringComparison.OrdinalIgnoreCase)
        Case FilterComparisionOperator.Custom
          Return True
      End Select
      Dim order = CompareTo(value)
      Select Case ComparisionOperator
        Case FilterComparisionOperator.Equals : Return order.HasValue AndAlso order.Value = 0
        Case FilterComparisionOperator.NotEquals : Return Not order.HasValue OrElse order.Value <> 0
        Case FilterComparisionOperator.LessThan : Return order.HasValue AndAlso order.Value < 0
        Case FilterComparisionOperator.LessThanOrEqualTo : Return order.HasValue AndAlso order.Value <= 0
        Case FilterComparisionOperator.GreaterThan : Return order.HasValue AndAlso order.Value > 0
        Case Else : Return order.HasValue AndAlso order.Value >= 0
      End Select
    End Function

    ''' <summary>The value's order against CompareValue; none where one of them is empty and the other not.</summary>
    Private Function CompareTo(value As Object) As Integer?
      Dim emptyValue = value Is Nothing OrElse value Is DBNull.Value
      Dim emptyCompare = CompareValue Is Nothing OrElse CompareValue Is DBNull.Value
      If emptyValue OrElse emptyCompare Then
        If emptyValue AndAlso emptyCompare Then Return 0
        Return Nothing
      End If
      If TypeOf value Is Date AndAlso IsDate(CompareValue) Then Return Date.Compare(CDate(value), CDate(CompareValue))
      If TypeOf value IsNot String AndAlso IsNumeric(value) AndAlso IsNumeric(CompareValue) Then Return Decimal.Compare(Convert.ToDecimal(value), Convert.ToDecimal(CompareValue))
      If TypeOf value Is Boolean Then Return If(String.Equals(value.ToString, CompareValue.ToString, StringComparison.OrdinalIgnoreCase), 0, 1)
      Return String.Compare(value.ToString, CompareValue.ToString, StringComparison.OrdinalIgnoreCase)
    End Function
  End Class

  Public Class FilterConditionsCollection
    Inherits System.Collections.ObjectModel.Collection(Of FilterCondition)

    Friend Event Changed As EventHandler

    Public Overloads Function Add(comparisionOperator As FilterComparisionOperator, compareValue As Object) As FilterCondition
      Dim c As New FilterCondition(comparisionOperator, compareValue)
      Add(c)
      Return c
    End Function

    Protected Overrides Sub InsertItem(index As Integer, item As FilterCondition)
      MyBase.InsertItem(index, item)
      RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub
    Protected Overrides Sub RemoveItem(index As Integer)
      MyBase.RemoveItem(index)
      RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub
    Protected Overrides Sub ClearItems()
      MyBase.ClearItems()
      RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub
    Protected Overrides Sub SetItem(index As Integer, item As FilterCondition)
      MyBase.SetItem(index, item)
      RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub
  End Class

  ''' <summary>The conditions on one column, joined by LogicalOperator (And unless set).</summary>
  Public Class ColumnFilter
    Private ReadOnly myOwner As ColumnFiltersCollection
    Private myLogicalOperator As FilterLogicalOperator = FilterLogicalOperator.And

    Friend Sub New(owner As ColumnFiltersCollection, key As String)
      myOwner = owner
      Me.Key = key
      AddHandler FilterConditions.Changed, Sub() myOwner.OnChanged()
    End Sub

    Friend ReadOnly Property Key As String
    Public ReadOnly Property FilterConditions As New FilterConditionsCollection

    Public Property LogicalOperator As FilterLogicalOperator
      Get
        Return myLogicalOperator
      End Get
      Set(value As FilterLogicalOperator)
        myLogicalOperator = value
        myOwner.OnChanged()
      End Set
    End Property

    Public Sub ClearFilterConditions()
      FilterConditions.Clear()
    End Sub

    Friend Function Passes(value As Object) As Boolean
      If myLogicalOperator = FilterLogicalOperator.Or Then Return FilterConditions.Any(Function(c) c.Passes(value))
      Return FilterConditions.All(Function(c) c.Passes(value))
    End Function
  End Class

  ''' <summary>The band's filters by column key; the columns' filters are joined by LogicalOperator (And unless set).</summary>
  Public Class ColumnFiltersCollection
    Private ReadOnly myBand As UltraGridBand
    Private ReadOnly myFilters As New Dictionary(Of String, ColumnFilter)(StringComparer.OrdinalIgnoreCase)
    Private myLogicalOperator As FilterLogicalOperator = FilterLogicalOperator.And

    Friend Sub New(band As UltraGridBand)
      myBand = band
    End Sub

    Default Public ReadOnly Property Item(key As String) As ColumnFilter
      Get
        If Not myFilters.ContainsKey(key) Then myFilters(key) = New ColumnFilter(Me, key)
        Return myFilters(key)
      End Get
    End Property

    Public Property LogicalOperator As FilterLogicalOperator
      Get
        Return myLogicalOperator
      End Get
      Set(value As FilterLogicalOperator)
        myLogicalOperator = value
        OnChanged()
      End Set
    End Property

    Public Sub ClearAllFilters()
      For Each f In myFilters.Values
        f.FilterConditions.Clear()
      Next
      myLogicalOperator = FilterLogicalOperator.And
      OnChanged()
    End Sub

    Friend Sub OnChanged()
      myBand.Grid.OnFiltersChanged()
    End Sub

    ''' <summary>True when the row fails the filters of the columns that have conditions.</summary>
    Friend Function FiltersOut(row As UltraGridRow) As Boolean
      Dim active = myFilters.Values.Where(Function(f) f.FilterConditions.Count > 0 AndAlso myBand.Columns.Exists(f.Key)).ToList
      If active.Count = 0 Then Return False
      Dim passes As Func(Of ColumnFilter, Boolean) = Function(f) f.Passes(row.Cells(f.Key).Value)
      If myLogicalOperator = FilterLogicalOperator.Or Then Return Not active.Any(passes)
      Return Not active.All(passes)
    End Function
  End Class

  ''' <summary>Steps through a list taken when the enumerator was made.</summary>
  Public MustInherit Class ListEnumerator(Of T)
    Implements IEnumerator(Of T)

    Private ReadOnly myItems As List(Of T)
    Private myIndex As Integer = -1

    Protected Sub New(items As IEnumerable(Of T))
      myItems = items.ToList
    End Sub

    Public ReadOnly Property Current As T Implements IEnumerator(Of T).Current
      Get
        Return myItems(myIndex)
      End Get
    End Property

    Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
      Get
        Return Current
      End Get
    End Property

    Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
      If myIndex < myItems.Count Then myIndex += 1
      Return myIndex < myItems.Count
    End Function

    Public Sub Reset() Implements IEnumerator.Reset
      myIndex = -1
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
  End Class

  Public Class RowEnumerator
    Inherits ListEnumerator(Of UltraGridRow)
    Friend Sub New(rows As IEnumerable(Of UltraGridRow))
      MyBase.New(rows)
    End Sub
  End Class

  Public Class ColumnEnumerator
    Inherits ListEnumerator(Of UltraGridColumn)
    Friend Sub New(columns As IEnumerable(Of UltraGridColumn))
      MyBase.New(columns)
    End Sub
  End Class

  ''' <summary>The bands below a row, each with the rows it holds for that row.</summary>
  Public Class ChildBandsCollection
    Inherits System.Collections.ObjectModel.ReadOnlyCollection(Of UltraGridChildBand)
    Friend Sub New(bands As IList(Of UltraGridChildBand))
      MyBase.New(bands)
    End Sub
  End Class

  Public Class UltraGridChildBand
    Friend Sub New(rows As RowsCollection)
      Me.Rows = rows
    End Sub
    Public ReadOnly Property Rows As RowsCollection
  End Class

#End Region

#Region "Event args"

  Public Class InitializeLayoutEventArgs
    Inherits EventArgs
    Public Sub New(layout As UltraGridLayout)
      Me.Layout = layout
    End Sub
    Public ReadOnly Property Layout As UltraGridLayout
  End Class

  Public Delegate Sub InitializeLayoutEventHandler(sender As Object, e As InitializeLayoutEventArgs)

  Public Class InitializeRowEventArgs
    Inherits EventArgs
    Public Sub New(row As UltraGridRow, reInitialize As Boolean)
      Me.Row = row
      Me.ReInitialize = reInitialize
    End Sub
    Public ReadOnly Property Row As UltraGridRow
    Public ReadOnly Property ReInitialize As Boolean
  End Class

  Public Delegate Sub InitializeRowEventHandler(sender As Object, e As InitializeRowEventArgs)

  Public Class CellEventArgs
    Inherits EventArgs
    Public Sub New(cell As UltraGridCell)
      Me.Cell = cell
    End Sub
    Public ReadOnly Property Cell As UltraGridCell
  End Class

  Public Delegate Sub CellEventHandler(sender As Object, e As CellEventArgs)

  Public Class ClickCellEventArgs
    Inherits CellEventArgs
    Public Sub New(cell As UltraGridCell)
      MyBase.New(cell)
    End Sub
  End Class

  Public Delegate Sub ClickCellEventHandler(sender As Object, e As ClickCellEventArgs)

  Public Class DoubleClickRowEventArgs
    Inherits EventArgs
    Public Sub New(row As UltraGridRow)
      Me.Row = row
    End Sub
    Public ReadOnly Property Row As UltraGridRow
  End Class

  Public Delegate Sub DoubleClickRowEventHandler(sender As Object, e As DoubleClickRowEventArgs)

  Public Class AfterSelectChangeEventArgs
    Inherits EventArgs
    Public Sub New(type As Type)
      Me.Type = type
    End Sub
    Public ReadOnly Property Type As Type
  End Class

  Public Delegate Sub AfterSelectChangeEventHandler(sender As Object, e As AfterSelectChangeEventArgs)

#End Region

  ''' <summary>What the grid and the combo share: a data source, its band and its rows.</summary>
  Public MustInherit Class UltraGridBase
    Inherits Control
    Implements ISupportInitialize

    Friend MustOverride ReadOnly Property ListName As String
    Friend MustOverride Function GetColumns() As List(Of UltraGridColumn)
    Friend MustOverride Function RowAt(index As Integer) As UltraGridRow
    Friend MustOverride ReadOnly Property RowCount As Integer
    Friend MustOverride Function AddNewRow() As UltraGridRow
    Friend MustOverride Function AddUnboundColumn(key As String, caption As String) As UltraGridColumn
    Friend MustOverride Sub DeleteRow(row As UltraGridRow)
    Friend MustOverride Sub ActivateCell(cell As UltraGridCell)
    Friend MustOverride Function IsRowSelected(row As UltraGridRow) As Boolean
    Friend MustOverride Sub SelectRow(row As UltraGridRow, selected As Boolean)
    Friend Overridable Sub OnCellValueSet(cell As UltraGridCell)
    End Sub
    Friend Overridable Sub OnAutoFitStyleChanged()
    End Sub
    Friend Overridable Sub OnScrollbarsChanged()
    End Sub
    Friend Overridable Sub OnSummariesChanged()
    End Sub

    ''' <summary>Shows each row as its Hidden flag and the band's filters say.</summary>
    Friend Overridable Sub OnFiltersChanged()
      For Each row In Rows.DataRows
        ShowRow(row)
      Next
    End Sub

    ''' <summary>True in the OutlookGroupBy view style while the band has a group-by column.</summary>
    Friend ReadOnly Property IsGrouped As Boolean
      Get
        Return DisplayLayout.ViewStyleBand = ViewStyleBand.OutlookGroupBy AndAlso DisplayLayout.Bands(0).SortedColumns.GroupByKeys.Count > 0
      End Get
    End Property

    Private ReadOnly myGroups As New Dictionary(Of Object, UltraGridGroupByRow)

    ''' <summary>
    ''' A group row per value of the first group-by column (a date's day for a date column), in the order
    ''' the values first show; each keeps its identity while its value has rows.
    ''' </summary>
    Friend Function GroupRows() As List(Of UltraGridRow)
      ' Only the first group-by column makes groups here, and any later group-by columns only
      ' sort. The real grid nests a further level of group rows for each of them.
      Dim column = DisplayLayout.Bands(0).Columns(DisplayLayout.Bands(0).SortedColumns.GroupByKeys(0))
      Dim members As New Dictionary(Of Object, List(Of UltraGridRow))
      Dim order As New List(Of Object)
      For Each row In Rows.DataRows
        Dim value = row.Cells(column).Value
        ' The column's GroupByMode is never read: dates always group by day and other values by
        ' the value itself. The real grid groups as the mode says, for example by the displayed
        ' text.
        If TypeOf value Is Date Then value = CDate(value).Date
        If Not members.ContainsKey(value) Then
          members(value) = New List(Of UltraGridRow)
          order.Add(value)
        End If
        members(value).Add(row)
      Next
      Dim result As New List(Of UltraGridRow)
      For Each value In order
        Dim group As UltraGridGroupByRow = Nothing
        If Not myGroups.TryGetValue(value, group) OrElse group.Column IsNot column Then
          group = New UltraGridGroupByRow(Me, column, value)
          myGroups(value) = group
        End If
        group.SetRows(members(value))
        result.Add(group)
      Next
      Return result
    End Function

    ''' <summary>
    ''' For a combo row this sets a view row that no control shows, so the combo's list keeps its
    ''' hidden and filtered-out items. The real combo leaves them out of its drop-down.
    ''' </summary>
    Friend Overridable Sub ShowRow(row As UltraGridRow)
      row.ViewRow.Visible = Not (row.Hidden OrElse row.IsFilteredOut)
    End Sub

    ''' <summary>Lets the owner draw chosen elements of the grid itself.</summary>
    Public Property DrawFilter As IUIElementDrawFilter
    ''' <summary>
    ''' The creation filter is kept but never called in this stub. The real grid calls it whenever
    ''' it builds an element's children, so that the owner can add, change or remove elements.
    ''' </summary>
    Public Property CreationFilter As IUIElementCreationFilter

    ''' <summary>Sorts the bound list by the given columns (key, descending).</summary>
    Friend Sub ApplySort(sorts As List(Of KeyValuePair(Of String, Boolean)))
      ' The bound list itself is sorted here, so every other control bound to the same list sees
      ' the new order. The real grid sorts its own rows and leaves the data source's order alone.
      Dim list = TryCast(BoundList, IBindingListView)
      If list Is Nothing OrElse Not list.SupportsAdvancedSorting Then
        Dim simple = TryCast(BoundList, IBindingList)
        If simple Is Nothing OrElse Not simple.SupportsSorting Then Return
        If sorts.Count = 0 Then
          simple.RemoveSort()
        Else
          ' A list that sorts by one property gets only the last column added, so the earlier sort
          ' columns are dropped. For example, adding Name and then Price gives price order alone,
          ' where the real grid would sort by Name and then by Price.
          Dim last = sorts.Last
          simple.ApplySort(ListBindingHelper.GetListItemProperties(simple).Find(last.Key, True), If(last.Value, ListSortDirection.Descending, ListSortDirection.Ascending))
        End If
        Return
      End If
      If sorts.Count = 0 Then
        list.RemoveSort()
        Return
      End If
      Dim props = ListBindingHelper.GetListItemProperties(list)
      Dim descriptions = sorts.Select(Function(p) New ListSortDescription(props.Find(p.Key, True), If(p.Value, ListSortDirection.Descending, ListSortDirection.Ascending))).Where(Function(d) d.PropertyDescriptor IsNot Nothing).ToArray
      list.ApplySort(New ListSortDescriptionCollection(descriptions))
    End Sub

    ''' <summary>The list the rows come from, or Nothing.</summary>
    Friend MustOverride ReadOnly Property BoundList As IList

    Public Event InitializeLayout As InitializeLayoutEventHandler
    Public Event InitializeRow As InitializeRowEventHandler

    Protected Sub New()
      DisplayLayout = New UltraGridLayout(Me)
      Rows = New RowsCollection(Me)
    End Sub

    Public ReadOnly Property DisplayLayout As UltraGridLayout
    Public ReadOnly Property Rows As RowsCollection
    Public MustOverride Property ActiveRow As UltraGridRow

    Public Property UseOsThemes As DefaultableBoolean
    Public Property UseFlatMode As DefaultableBoolean
    Public Property UseAppStyling As Boolean = True
    ''' <summary>
    ''' UpdateMode is kept but never read, so the point at which an edit reaches the list is the
    ''' same whatever the mode. In the real grid the mode chooses when edits are written to the data
    ''' source.
    ''' </summary>
    Public Property UpdateMode As UpdateMode
    ''' <summary>
    ''' SyncWithCurrencyManager is kept but never read, and the view always follows the currency
    ''' manager's position. In the real grid, False stops the active row from following it.
    ''' </summary>
    Public Property SyncWithCurrencyManager As Boolean = True

    Public Sub BeginUpdate()
      ' SuspendLayout holds back only layout, so the grid goes on painting between BeginUpdate and
      ' EndUpdate. The real BeginUpdate stops painting until EndUpdate.
      SuspendLayout()
    End Sub

    Public Sub EndUpdate()
      ResumeLayout()
      ApplyLayout()
      Invalidate(True)
    End Sub

    Protected Sub RaiseInitializeLayout()
      RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(DisplayLayout))
      ApplyLayout()
    End Sub

    ''' <summary>Shows the layout's row selectors, column headers and row selection type.</summary>
    Friend Overridable Sub ApplyLayout()
    End Sub

    Protected Sub RaiseInitializeRow(row As UltraGridRow, reInitialize As Boolean)
      RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(row, reInitialize))
    End Sub

    Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
  End Class

  ''' <summary>
  ''' The grid: a DataGridView bound to DataSource (a DataSet shows its first table, or DataMember).
  ''' Its rows are the view's rows in the order shown.
  ''' </summary>
  Public Class UltraGrid
    Inherits UltraGridBase

    Public Event AfterSelectChange As AfterSelectChangeEventHandler
    Public Event ClickCell As ClickCellEventHandler
    Public Event DoubleClickRow As DoubleClickRowEventHandler
    Public Event DoubleClickCell As ClickCellEventHandler
    Public Event AfterCellUpdate As CellEventHandler
    Public Event AfterRowActivate As EventHandler
    Public Event AfterEnterEditMode As EventHandler
    Public Event AfterExitEditMode As EventHandler
    Public Event MouseLeaveGrid As EventHandler
    Public Event SelectionChanged As EventHandler

    Private WithEvents myView As New GridView
    Private ReadOnly myColumns As New Dictionary(Of DataGridViewColumn, UltraGridColumn)
    Private ReadOnly myRows As New Dictionary(Of DataGridViewRow, UltraGridRow)
    Private myDataSource As Object
    Private myDataMember As String = ""
    Private myLayoutRaised As Boolean
    Private myInitializing As Boolean
    Private myBound As Boolean

    ''' <summary>The view, telling whether a selection change comes from the user's mouse or keys.</summary>
    Private Class GridView
      Inherits DataGridView

      Public UserInput As Boolean

      Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        UserInput = True
        Try
          MyBase.OnMouseDown(e)
        Finally
          UserInput = False
        End Try
      End Sub

      Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        UserInput = e.Button <> MouseButtons.None
        Try
          MyBase.OnMouseMove(e)
        Finally
          UserInput = False
        End Try
      End Sub

      Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        UserInput = True
        Try
          MyBase.OnKeyDown(e)
        Finally
          UserInput = False
        End Try
      End Sub

      Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
        UserInput = True
        Try
          Return MyBase.ProcessDataGridViewKey(e)
        Finally
          UserInput = False
        End Try
      End Function
    End Class

    ''' <summary>The strip under the rows that shows the band's summaries.</summary>
    Private Class SummaryFooter
      Inherits Control

      Private ReadOnly myGrid As UltraGrid

      Public Sub New(grid As UltraGrid)
        myGrid = grid
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        Dock = DockStyle.Bottom
        Visible = False
      End Sub

      Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        myGrid.PaintSummaries(e.Graphics)
      End Sub
    End Class

    Private ReadOnly myFooter As New SummaryFooter(Me)

    ''' <summary>
    ''' Where each summary that is not hidden shows: under its position column (else its source column),
    ''' or across the footer as its position says; summaries in one place stand one line under another.
    ''' </summary>
    Private Function SummaryPlaces() As List(Of Tuple(Of SummarySettings, UltraGridColumn, Integer))
      Dim places As New List(Of Tuple(Of SummarySettings, UltraGridColumn, Integer))
      Dim lines As New Dictionary(Of String, Integer)
      For Each settings In DisplayLayout.Bands(0).Summaries
        If settings.Hidden Then Continue For
        Dim column = If(settings.SummaryPosition = SummaryPosition.UseSummaryPositionColumn, If(settings.SummaryPositionColumn, settings.SourceColumn), Nothing)
        Dim place = If(column Is Nothing, settings.SummaryPosition.ToString, "column " & column.Key)
        Dim line = 0
        lines.TryGetValue(place, line)
        lines(place) = line + 1
        places.Add(Tuple.Create(settings, column, line))
      Next
      Return places
    End Function

    Private ReadOnly Property SummaryLineHeight As Integer
      Get
        Return Font.Height + 4
      End Get
    End Property

    Friend Overrides Sub OnSummariesChanged()
      Dim places = SummaryPlaces()
      myFooter.Visible = places.Count > 0
      If places.Count > 0 Then myFooter.Height = 6 + (places.Max(Function(p) p.Item3) + 1) * SummaryLineHeight
      InvalidateSummaries()
    End Sub

    Private Sub InvalidateSummaries()
      If myFooter.Visible Then myFooter.Invalidate()
    End Sub

    ''' <summary>
    ''' Draws the separator line (the DrawFilter may draw it instead) and each summary's text in its
    ''' appearance's colour.
    ''' </summary>
    Private Sub PaintSummaries(g As Graphics)
      Dim separator As New SpecialRowSeparatorUIElement(New Rectangle(0, 1, myFooter.Width, 2))
      Dim drawn = False
      ' Only the summary footer's separator passes through the draw filter here, and only in its
      ' BeforeDrawElement phase. The real grid offers every element it draws, in each phase the
      ' filter asks for.
      If DrawFilter IsNot Nothing Then
        Dim params As New UIElementDrawParams(separator, g)
        If (DrawFilter.GetPhasesToFilter(params) And DrawPhase.BeforeDrawElement) = DrawPhase.BeforeDrawElement Then drawn = DrawFilter.DrawElement(DrawPhase.BeforeDrawElement, params)
      End If
      If Not drawn Then g.DrawLine(SystemPens.ControlDark, 0, 1, myFooter.Width, 1)
      For Each place In SummaryPlaces()
        Dim settings = place.Item1, column = place.Item2
        Dim bounds As New Rectangle(0, 3 + place.Item3 * SummaryLineHeight, myFooter.Width, SummaryLineHeight)
        If column IsNot Nothing Then
          If column.Hidden Then Continue For
          Dim cell = myView.GetColumnDisplayRectangle(column.Index, False)
          If cell.Width = 0 Then Continue For
          bounds.X = cell.X
          bounds.Width = cell.Width
        End If
        Dim align As TextFormatFlags
        Select Case If(settings.Appearance.TextHAlign <> HAlign.Default, settings.Appearance.TextHAlign, If(column Is Nothing, CType(settings.SummaryPosition + 1, HAlign), HAlign.Right))
          Case HAlign.Left : align = TextFormatFlags.Left
          Case HAlign.Center : align = TextFormatFlags.HorizontalCenter
          Case Else : align = TextFormatFlags.Right
        End Select
        Dim color = If(settings.Appearance.ForeColor.IsEmpty, ForeColor, settings.Appearance.ForeColor)
        TextRenderer.DrawText(g, Rows.SummaryValues(settings).SummaryText, Font, bounds, color, align Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
      Next
    End Sub

    Friend Overrides Sub OnFiltersChanged()
      MyBase.OnFiltersChanged()
      InvalidateSummaries()
    End Sub

    ''' <summary>
    ''' A row leaving the view stops being the current one first, as the view asks: the first row that stays
    ''' becomes current. Where no row stays, the view keeps its current row in sight (it cannot hide it),
    ''' though the row counts as filtered out.
    ''' </summary>
    Friend Overrides Sub ShowRow(row As UltraGridRow)
      Dim visible = Not (row.Hidden OrElse row.IsFilteredOut)
      Dim view = row.ViewRow
      If view.Visible = visible OrElse view.DataGridView Is Nothing Then Return
      Dim cm = Manager
      If visible OrElse cm Is Nothing OrElse cm.Position <> view.Index Then
        view.Visible = visible
        Return
      End If
      Dim stays = Rows.DataRows.FirstOrDefault(Function(r) r IsNot row AndAlso Not r.Hidden AndAlso Not r.IsFilteredOut)
      If stays IsNot Nothing Then
        If Not stays.ViewRow.Visible Then stays.ViewRow.Visible = True
        ActiveRow = stays
        view.Visible = False
      Else
        SetCurrentCell(Nothing)
        Try
          view.Visible = False
        Catch ex As InvalidOperationException
        End Try
      End If
    End Sub

    Friend Overrides Sub OnScrollbarsChanged()
      Select Case DisplayLayout.Scrollbars
        Case Scrollbars.None : myView.ScrollBars = System.Windows.Forms.ScrollBars.None
        Case Scrollbars.Horizontal : myView.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Case Scrollbars.Vertical : myView.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Case Else : myView.ScrollBars = System.Windows.Forms.ScrollBars.Both
      End Select
    End Sub

    Private Sub myView_LayoutChanged(sender As Object, e As EventArgs) Handles myView.Scroll, myView.ColumnWidthChanged, myView.ColumnDisplayIndexChanged, myView.RowsAdded, myView.RowsRemoved
      InvalidateSummaries()
    End Sub

    Public Sub New()
      myView.Dock = DockStyle.Fill
      myView.AutoGenerateColumns = False
      ' The view never shows a row for adding, and the Override's AllowAddNew is never read. In
      ' the real grid, the template and fixed add-row settings show a row the user can type a new
      ' record into.
      myView.AllowUserToAddRows = False
      myView.AllowUserToDeleteRows = False
      myView.SelectionMode = DataGridViewSelectionMode.FullRowSelect
      myView.RowHeadersWidth = 24
      myView.BackgroundColor = SystemColors.Window
      Controls.Add(myView)
      Controls.Add(myFooter)
      Size = New Size(300, 150)
    End Sub

    ''' <summary>The view the grid shows its rows in.</summary>
    Public ReadOnly Property View As DataGridView
      Get
        Return myView
      End Get
    End Property

    Public Property DataSource As Object
      Get
        Return myDataSource
      End Get
      Set(value As Object)
        SetDataBinding(value, Nothing)
      End Set
    End Property

    Public Property DataMember As String
      Get
        Return myDataMember
      End Get
      Set(value As String)
        SetDataBinding(myDataSource, value)
      End Set
    End Property

    Public Sub SetDataBinding(dataSource As Object, dataMember As String)
      myDataSource = dataSource
      myDataMember = If(dataMember, "")
      myLayoutRaised = False
      myBound = False
      mySelection.Clear()
      myColumns.Clear()
      myRows.Clear()
      myView.DataSource = Nothing
      myView.Columns.Clear()
      If Not myInitializing Then Bind()
    End Sub

    Friend Overrides ReadOnly Property ListName As String
      Get
        If myDataMember.Length > 0 Then Return myDataMember
        Dim ds = TryCast(myDataSource, DataSet)
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then Return ds.Tables(0).TableName
        Dim dt = TryCast(myDataSource, DataTable)
        If dt IsNot Nothing Then Return ""
        Return ""
      End Get
    End Property

    ''' <summary>The view binds once it has a binding context; a grid on no form gets its own.</summary>
    Private Sub Bind()
      If myDataSource Is Nothing Then Return
      If BindingContext Is Nothing Then myView.BindingContext = New BindingContext
      If Not myBound Then
        ' The grid makes the columns itself, so they and the layout set on them stay when the view binds again.
        If myList IsNot Nothing Then RemoveHandler myList.ListChanged, AddressOf OnListChanged
        myList = TryCast(ListBindingHelper.GetList(myDataSource, ListName), IBindingList)
        If myList IsNot Nothing Then AddHandler myList.ListChanged, AddressOf OnListChanged
        AddMissingColumns()
        myView.DataMember = ListName
        ' A grid shows its rows with none selected.
        mySelection.Clear()
        KeepSelection(Sub() myView.DataSource = myDataSource)
        myBound = True
      End If
      If Not myLayoutRaised AndAlso myView.Columns.Count > 0 Then
        myLayoutRaised = True
        RaiseInitializeLayout()
        ' InitializeRow is raised only for the rows present when the layout is first raised after
        ' a binding. Rows added later and changed values raise nothing here, while the real grid
        ' raises it for each new row and again, with ReInitialize set, when a row's values change.
        For Each row In Rows.DataRows
          RaiseInitializeRow(row, False)
        Next
      End If
    End Sub

    Private myList As IBindingList

    ''' <summary>Gives each property of the list's items a column, as the list gains them.</summary>
    Private Sub AddMissingColumns()
      For Each pd As PropertyDescriptor In ListBindingHelper.GetListItemProperties(ListBindingHelper.GetList(myDataSource, ListName))
        If GetType(IList).IsAssignableFrom(pd.PropertyType) Then Continue For
        If myView.Columns.Cast(Of DataGridViewColumn).Any(Function(c) c.DataPropertyName = pd.Name) Then Continue For
        Dim column As DataGridViewColumn
        If pd.PropertyType Is GetType(Boolean) Then
          column = New DataGridViewCheckBoxColumn
        Else
          column = New DataGridViewTextBoxColumn
        End If
        column.Name = pd.Name
        column.DataPropertyName = pd.Name
        column.HeaderText = pd.DisplayName
        column.ValueType = pd.PropertyType
        column.ReadOnly = pd.IsReadOnly
        myView.Columns.Add(column)
      Next
    End Sub

    Private Sub OnListChanged(sender As Object, e As ListChangedEventArgs)
      If e.ListChangedType = ListChangedType.PropertyDescriptorAdded Then AddMissingColumns()
      InvalidateSummaries()
    End Sub

    Protected Overrides Sub OnBindingContextChanged(e As EventArgs)
      If BindingContext IsNot Nothing AndAlso myView.BindingContext IsNot BindingContext Then myView.BindingContext = Nothing
      MyBase.OnBindingContextChanged(e)
      If Not myInitializing Then Bind()
    End Sub

    Protected Overrides Sub OnParentChanged(e As EventArgs)
      MyBase.OnParentChanged(e)
      If Parent IsNot Nothing AndAlso Parent.BindingContext IsNot Nothing Then
        myView.BindingContext = Nothing
        If Not myInitializing Then Bind()
      End If
    End Sub

    Public Overrides Sub BeginInit()
      myInitializing = True
    End Sub

    Public Overrides Sub EndInit()
      myInitializing = False
      Bind()
    End Sub

    Friend Overrides Function GetColumns() As List(Of UltraGridColumn)
      Dim list As New List(Of UltraGridColumn)
      For Each c As DataGridViewColumn In myView.Columns
        Dim col As UltraGridColumn = Nothing
        If Not myColumns.TryGetValue(c, col) Then
          col = New UltraGridColumn(DisplayLayout.Bands(0), c)
          myColumns(c) = col
        End If
        list.Add(col)
      Next
      Return list
    End Function

    Friend Overrides Function AddUnboundColumn(key As String, caption As String) As UltraGridColumn
      Dim i = myView.Columns.Add(key, caption)
      Return GetColumns()(i)
    End Function

    Friend Overrides ReadOnly Property RowCount As Integer
      Get
        Return myView.Rows.Count
      End Get
    End Property

    Friend Overrides Function RowAt(index As Integer) As UltraGridRow
      Return Wrap(myView.Rows(index))
    End Function

    Private Function Wrap(view As DataGridViewRow) As UltraGridRow
      If view Is Nothing OrElse view.Index < 0 Then Return Nothing
      Dim row As UltraGridRow = Nothing
      If Not myRows.TryGetValue(view, row) Then
        row = New UltraGridRow(Me, view)
        myRows(view) = row
      End If
      Return row
    End Function

    Private ReadOnly Property Manager As CurrencyManager
      Get
        Dim context = myView.BindingContext
        If context Is Nothing OrElse myDataSource Is Nothing Then Return Nothing
        Return DirectCast(context(myDataSource, ListName), CurrencyManager)
      End Get
    End Property

    Friend Overrides ReadOnly Property BoundList As IList
      Get
        Dim cm = Manager
        If cm Is Nothing Then Return Nothing
        Return cm.List
      End Get
    End Property

    Friend Overrides Function AddNewRow() As UltraGridRow
      Dim cm = Manager
      KeepSelection(Sub() cm.AddNew())
      Dim row = RowAt(cm.Position)
      ActiveRow = row
      Return row
    End Function

    Friend Overrides Sub DeleteRow(row As UltraGridRow)
      Dim cm = Manager
      cm.RemoveAt(row.Index)
    End Sub

    Friend Overrides Sub ActivateCell(cell As UltraGridCell)
      If cell.Column.Hidden Then
        ActiveRow = cell.Row
      Else
        SetCurrentCell(cell.Row.ViewRow.Cells(cell.Column.Index))
      End If
    End Sub

    Public ReadOnly Property Selected As New Selected(Me)

    Public Overrides Property ActiveRow As UltraGridRow
      Get
        Return Wrap(myView.CurrentRow)
      End Get
      Set(value As UltraGridRow)
        If value Is Nothing Then
          myView.CurrentCell = Nothing
          Return
        End If
        For Each c As DataGridViewCell In value.ViewRow.Cells
          If c.Visible Then
            SetCurrentCell(c)
            Exit For
          End If
        Next
      End Set
    End Property

    ''' <summary>
    ''' The selected rows, by their list item (a table row for a DataRowView). The user's clicks and
    ''' keys change it; the view's own changes (binding, sorting, activating) are put back to it.
    ''' </summary>
    Private ReadOnly mySelection As New List(Of Object)
    Private myKeepSelection As Boolean

    Private Shared Function SelectionKey(item As Object) As Object
      If TypeOf item Is DataRowView Then Return DirectCast(item, DataRowView).Row
      Return item
    End Function

    Friend Overrides Function IsRowSelected(row As UltraGridRow) As Boolean
      Return mySelection.Contains(SelectionKey(row.ListObject))
    End Function

    Friend Overrides Sub SelectRow(row As UltraGridRow, selected As Boolean)
      Dim key = SelectionKey(row.ListObject)
      If selected = mySelection.Contains(key) Then Return
      ' A grid of single row selection keeps only the row selected last.
      If selected AndAlso Not myView.MultiSelect Then mySelection.Clear()
      If selected Then mySelection.Add(key) Else mySelection.Remove(key)
      ShowSelection()
      RaiseEvent AfterSelectChange(Me, New AfterSelectChangeEventArgs(GetType(UltraGridRow)))
      RaiseEvent SelectionChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>Makes the view's selected rows those of the record.</summary>
    Private Sub ShowSelection()
      myKeepSelection = True
      Try
        For Each r As DataGridViewRow In myView.Rows
          Dim wanted = mySelection.Contains(SelectionKey(r.DataBoundItem))
          If r.Selected <> wanted Then r.Selected = wanted
        Next
      Finally
        myKeepSelection = False
      End Try
    End Sub

    Private Sub SetCurrentCell(cell As DataGridViewCell)
      KeepSelection(Sub() myView.CurrentCell = cell)
    End Sub

    Private Sub KeepSelection(action As Action)
      myKeepSelection = True
      Try
        action()
      Finally
        myKeepSelection = False
      End Try
      ShowSelection()
    End Sub

    Public ReadOnly Property ActiveCell As UltraGridCell
      Get
        Dim c = myView.CurrentCell
        If c Is Nothing Then Return Nothing
        Return Wrap(c.OwningRow).Cells(c.ColumnIndex)
      End Get
    End Property

    Public ReadOnly Property ActiveRowScrollRegion As New RowScrollRegion
    Public ReadOnly Property ActiveColScrollRegion As New ColScrollRegion

    ''' <summary>Ends pending edits and commits a new row to the list.</summary>
    Public Sub UpdateData()
      myView.EndEdit()
      Dim cm = Manager
      If cm Is Nothing Then Return
      KeepSelection(Sub()
                      cm.EndCurrentEdit()
                      ' A committed new row can reach the view twice; binding again shows the list as it is.
                      If myView.Rows.Count <> cm.Count Then
                        Dim position = cm.Position
                        myRows.Clear()
                        myView.DataSource = Nothing
                        myView.DataMember = ListName
                        myView.DataSource = myDataSource
                        If position >= 0 AndAlso position < myView.Rows.Count Then myView.CurrentCell = myView.Rows(position).Cells.Cast(Of DataGridViewCell).FirstOrDefault(Function(c) c.Visible)
                      End If
                    End Sub)
    End Sub

    Public Overrides Sub Refresh()
      MyBase.Refresh()
      myView.Refresh()
    End Sub

    ''' <summary>Does what a key of the grid would: leave or enter the edit of the active cell, commit or undo.</summary>
    Public Function PerformAction(action As UltraGridAction) As Boolean
      Select Case action
        Case UltraGridAction.ExitEditMode : Return myView.EndEdit()
        Case UltraGridAction.EnterEditMode : Return myView.BeginEdit(True)
        Case UltraGridAction.CommitRow
          UpdateData()
          Return True
        ' Every action other than the three above, UndoRow included, only cancels the current
        ' cell's edit here. The real grid's UndoRow puts back every changed cell of the active
        ' row.
        Case Else : Return myView.CancelEdit()
      End Select
    End Function

    Friend Overrides Sub ApplyLayout()
      Dim layout = DisplayLayout.Override, band = DisplayLayout.Bands(0)
      myView.RowHeadersVisible = layout.RowSelectors <> DefaultableBoolean.False AndAlso band.Override.RowSelectors <> DefaultableBoolean.False
      myView.ColumnHeadersVisible = band.ColHeadersVisible
      Dim rowSelect As SelectType = If(band.Override.SelectTypeRow <> SelectType.Default, band.Override.SelectTypeRow, layout.SelectTypeRow)
      ' SelectType None works the same as Single here, so a row can still be selected. In the real
      ' grid, None lets no row be selected.
      myView.MultiSelect = rowSelect <> SelectType.Single AndAlso rowSelect <> SelectType.SingleAutoDrag AndAlso rowSelect <> SelectType.None
    End Sub

    Friend Overrides Sub OnAutoFitStyleChanged()
      ' ExtendLastColumn is treated as None, so the last column keeps its width. The real grid
      ' stretches the last column to fill the grid's width.
      myView.AutoSizeColumnsMode = If(DisplayLayout.AutoFitStyle = AutoFitStyle.ResizeAllColumns, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
    End Sub

    Friend Overrides Sub OnCellValueSet(cell As UltraGridCell)
      InvalidateSummaries()
      RaiseEvent AfterCellUpdate(Me, New CellEventArgs(cell))
    End Sub

    Private Sub myView_SelectionChanged(sender As Object, e As EventArgs) Handles myView.SelectionChanged
      If myKeepSelection Then Return
      ' The view's own changes are put back once its binding completes or the action ends.
      If Not myView.UserInput Then Return
      Dim now As New List(Of Object)
      For Each r As DataGridViewRow In myView.Rows
        If r.Selected Then now.Add(SelectionKey(r.DataBoundItem))
      Next
      If now.SequenceEqual(mySelection) Then Return
      mySelection.Clear()
      mySelection.AddRange(now)
      RaiseEvent AfterSelectChange(Me, New AfterSelectChangeEventArgs(GetType(UltraGridRow)))
      RaiseEvent SelectionChanged(Me, e)
    End Sub

    Private Sub myView_CurrentCellChanged(sender As Object, e As EventArgs) Handles myView.CurrentCellChanged
      ' AfterRowActivate is raised on every change of the current cell here, including moves
      ' between cells of one row and clearing the current cell. The real grid raises it only when
      ' another row becomes active.
      RaiseEvent AfterRowActivate(Me, e)
    End Sub

    Private Sub myView_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles myView.CellClick
      If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
      RaiseEvent ClickCell(Me, New ClickCellEventArgs(RowAt(e.RowIndex).Cells(e.ColumnIndex)))
    End Sub

    Private Sub myView_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles myView.CellDoubleClick
      If e.RowIndex < 0 Then Return
      If e.ColumnIndex >= 0 Then RaiseEvent DoubleClickCell(Me, New ClickCellEventArgs(RowAt(e.RowIndex).Cells(e.ColumnIndex)))
      RaiseEvent DoubleClickRow(Me, New DoubleClickRowEventArgs(RowAt(e.RowIndex)))
    End Sub

    Private Sub myView_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles myView.CellEndEdit
      If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
      RaiseEvent AfterExitEditMode(Me, EventArgs.Empty)
    End Sub

    ''' <summary>A cell is edited only where the layout, band and column allow updates.</summary>
    Private Sub myView_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles myView.CellBeginEdit
      Dim layout = DisplayLayout.Override, band = DisplayLayout.Bands(0).Override
      Dim column = GetColumns()(e.ColumnIndex)
      If layout.AllowUpdate = DefaultableBoolean.False OrElse band.AllowUpdate = DefaultableBoolean.False OrElse
         layout.CellClickAction = CellClickAction.RowSelect OrElse band.CellClickAction = CellClickAction.RowSelect OrElse
         column.CellClickAction = CellClickAction.RowSelect OrElse column.CellActivation <> Activation.AllowEdit Then
        e.Cancel = True
        Return
      End If
      RaiseEvent AfterEnterEditMode(Me, EventArgs.Empty)
    End Sub

    Private Sub myView_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles myView.CellValueChanged
      If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse Not myView.IsCurrentCellInEditMode Then Return
      RaiseEvent AfterCellUpdate(Me, New CellEventArgs(RowAt(e.RowIndex).Cells(e.ColumnIndex)))
    End Sub

    Private Sub myView_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles myView.DataBindingComplete
      If e.ListChangedType = ListChangedType.Reset Then myRows.Clear()
      MyBase.OnFiltersChanged()
      InvalidateSummaries()
      ShowSelection()
      If Not myLayoutRaised AndAlso myBound AndAlso Not myInitializing AndAlso myView.Columns.Count > 0 Then
        myLayoutRaised = True
        RaiseInitializeLayout()
        For Each row In Rows.DataRows
          RaiseInitializeRow(row, False)
        Next
      End If
    End Sub

    Private Sub myView_MouseLeave(sender As Object, e As EventArgs) Handles myView.MouseLeave
      RaiseEvent MouseLeaveGrid(Me, e)
    End Sub

    Private Sub myView_MouseDown(sender As Object, e As MouseEventArgs) Handles myView.MouseDown
      OnMouseDown(e)
    End Sub

    Private Sub myView_MouseUp(sender As Object, e As MouseEventArgs) Handles myView.MouseUp
      OnMouseUp(e)
    End Sub

    Private Sub myView_KeyDown(sender As Object, e As KeyEventArgs) Handles myView.KeyDown
      OnKeyDown(e)
    End Sub

    Private Sub myView_DoubleClick(sender As Object, e As EventArgs) Handles myView.DoubleClick
      OnDoubleClick(e)
    End Sub

    Private Sub myView_Click(sender As Object, e As EventArgs) Handles myView.Click
      OnClick(e)
    End Sub
  End Class

  ''' <summary>
  ''' A drop-down list over its DataSource: it shows DisplayMember and gives ValueMember as Value.
  ''' Its rows are the list's items, the selected one being SelectedRow and ActiveRow.
  ''' </summary>
  Public Class UltraCombo
    Inherits UltraGridBase

    Public Event ValueChanged As EventHandler
    Public Event RowSelected As RowSelectedEventHandler
    Public Event BeforeDropDown As CancelEventHandler
    Public Event AfterDropDown As EventHandler
    Public Event AfterCloseUp As EventHandler

    ''' <summary>
    ''' The drop-down here is a plain combo box with one line of text per item, from the display
    ''' member. The real control drops down a grid with a column for each property of the list's
    ''' items.
    ''' </summary>
    Private WithEvents myBox As New ComboBox
    Private ReadOnly myColumns As New Dictionary(Of String, UltraGridColumn)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly myColumnView As New DataGridView
    Private ReadOnly myRows As New Dictionary(Of Object, UltraGridRow)
    Private myDataSource As Object
    Private myDataMember As String = ""
    Private myDropDownStyle As UltraComboStyle = UltraComboStyle.DropDown
    Private myInitializing As Boolean
    Private myLayoutRaised As Boolean

    Private ReadOnly myAppearance As AppearanceHolder
    Private ReadOnly myImageBox As New PictureBox With {.Dock = DockStyle.Right, .Width = 18, .SizeMode = PictureBoxSizeMode.CenterImage, .Visible = False}
    Private myEditAreaDisplayStyle As EditAreaDisplayStyle

    ''' <summary>The appearance's image shows at the right of the list box.</summary>
    Public Sub New()
      myBox.Dock = DockStyle.Fill
      myBox.FormattingEnabled = True
      ' Its own binding context: combos over one list keep their own selection, as the real control does.
      myBox.BindingContext = New BindingContext
      Controls.Add(myBox)
      Controls.Add(myImageBox)
      Size = New Size(144, 21)
      myAppearance = New AppearanceHolder(Me)
      AddHandler myAppearance.Applied, Sub()
                                         myImageBox.Image = myAppearance.Value.GetImage
                                         myImageBox.Visible = myImageBox.Image IsNot Nothing
                                       End Sub
    End Sub

    Public Property Appearance As Appearance
      Get
        Return myAppearance.Value
      End Get
      Set(value As Appearance)
        myAppearance.Value = value
      End Set
    End Property

    ''' <summary>ReadOnly blocks typing in the edit area: only list items can be chosen.</summary>
    Public Property EditAreaDisplayStyle As EditAreaDisplayStyle
      Get
        Return myEditAreaDisplayStyle
      End Get
      Set(value As EditAreaDisplayStyle)
        myEditAreaDisplayStyle = value
        If value = EditAreaDisplayStyle.ReadOnly Then myBox.DropDownStyle = ComboBoxStyle.DropDownList
      End Set
    End Property

    ''' <summary>The list box the combo shows.</summary>
    Public ReadOnly Property Box As ComboBox
      Get
        Return myBox
      End Get
    End Property

    Public Property DataSource As Object
      Get
        Return myDataSource
      End Get
      Set(value As Object)
        SetDataBinding(value, Nothing)
      End Set
    End Property

    Public Property DataMember As String
      Get
        Return myDataMember
      End Get
      Set(value As String)
        SetDataBinding(myDataSource, value)
      End Set
    End Property

    Public Sub SetDataBinding(dataSource As Object, dataMember As String)
      myDataSource = dataSource
      myDataMember = If(dataMember, "")
      myColumns.Clear()
      myColumnView.Columns.Clear()
      myRows.Clear()
      myLayoutRaised = False
      If Not myInitializing Then Bind()
    End Sub

    Private Sub Bind()
      Dim display = DisplayMember, valueMember = Me.ValueMember
      If myDataSource Is Nothing Then
        myBox.DataSource = Nothing
        Return
      End If
      Dim list = ListBindingHelper.GetList(myDataSource, myDataMember)
      ' A new list selects no row: the list box's own first selection, before its members are set, raises nothing.
      myBinding = True
      Try
        myBox.DataSource = list
        myBox.ValueMember = If(String.IsNullOrEmpty(valueMember), FirstColumn, valueMember)
        myBox.DisplayMember = If(String.IsNullOrEmpty(display), myBox.ValueMember, display)
        myBox.SelectedIndex = -1
      Finally
        myBinding = False
      End Try
      If Not myLayoutRaised Then
        myLayoutRaised = True
        RaiseInitializeLayout()
        For Each row In Rows.DataRows
          RaiseInitializeRow(row, False)
        Next
      End If
    End Sub

    Friend Overrides ReadOnly Property BoundList As IList
      Get
        If myBox.DataSource Is Nothing Then Return Nothing
        Return DirectCast(myBox.DataSource, IList)
      End Get
    End Property

    Private ReadOnly Property Items As IList
      Get
        If myDataSource Is Nothing Then Return New ArrayList
        Return DirectCast(ListBindingHelper.GetList(myDataSource, myDataMember), IList)
      End Get
    End Property

    Public Property DisplayMember As String
      Get
        Return myDisplayMember
      End Get
      Set(value As String)
        myDisplayMember = value
        If myBox.DataSource IsNot Nothing Then SetMembers(myBox.ValueMember, If(String.IsNullOrEmpty(value), myBox.ValueMember, value))
      End Set
    End Property
    Private myDisplayMember As String = ""

    ''' <summary>Without a ValueMember the first column gives the value; without a DisplayMember the value column shows.</summary>
    Public Property ValueMember As String
      Get
        Return myValueMember
      End Get
      Set(value As String)
        myValueMember = value
        If myBox.DataSource Is Nothing Then Return
        Dim member = If(String.IsNullOrEmpty(value), FirstColumn, value)
        SetMembers(member, If(String.IsNullOrEmpty(myDisplayMember), member, myDisplayMember))
      End Set
    End Property
    Private myValueMember As String = ""

    ''' <summary>New members keep the row chosen and raise nothing (Mono's list box reselects when they change).</summary>
    Private Sub SetMembers(valueMember As String, displayMember As String)
      Dim index = myBox.SelectedIndex
      myBinding = True
      Try
        myBox.ValueMember = valueMember
        myBox.DisplayMember = displayMember
        myBox.SelectedIndex = index
      Finally
        myBinding = False
      End Try
    End Sub

    Private ReadOnly Property FirstColumn As String
      Get
        Dim columns = GetColumns()
        If columns.Count = 0 Then Return ""
        Return columns(0).Key
      End Get
    End Property

    Friend Overrides ReadOnly Property ListName As String
      Get
        If myDataMember.Length > 0 Then Return myDataMember
        Dim ds = TryCast(myDataSource, DataSet)
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then Return ds.Tables(0).TableName
        Return ""
      End Get
    End Property

    ''' <summary>The list's properties as columns; their width, caption and visibility are kept.</summary>
    Friend Overrides Function GetColumns() As List(Of UltraGridColumn)
      If myDataSource IsNot Nothing AndAlso myColumnView.Columns.Count = 0 Then
        For Each pd As PropertyDescriptor In ListBindingHelper.GetListItemProperties(ListBindingHelper.GetList(myDataSource, myDataMember))
          Dim c As New DataGridViewTextBoxColumn With {.Name = pd.Name, .DataPropertyName = pd.Name, .HeaderText = pd.DisplayName, .ValueType = pd.PropertyType}
          myColumnView.Columns.Add(c)
        Next
      End If
      Dim list As New List(Of UltraGridColumn)
      For Each c As DataGridViewColumn In myColumnView.Columns
        If Not myColumns.ContainsKey(c.Name) Then myColumns(c.Name) = New UltraGridColumn(DisplayLayout.Bands(0), c)
        list.Add(myColumns(c.Name))
      Next
      Return list
    End Function

    Friend Overrides Function AddUnboundColumn(key As String, caption As String) As UltraGridColumn
      GetColumns()
      myColumnView.Columns.Add(key, caption)
      Return GetColumns().Last
    End Function

    Friend Overrides ReadOnly Property RowCount As Integer
      Get
        Return Items.Count
      End Get
    End Property

    Friend Overrides Function RowAt(index As Integer) As UltraGridRow
      Dim item = Items(index)
      Dim key As Object = item
      If TypeOf item Is DataRowView Then key = DirectCast(item, DataRowView).Row
      Dim row As UltraGridRow = Nothing
      If Not myRows.TryGetValue(key, row) Then
        row = New UltraComboRow(Me, item)
        myRows(key) = row
      End If
      DirectCast(row, UltraComboRow).Item = item
      Return row
    End Function

    Friend Function IndexOfRow(row As UltraGridRow) As Integer
      Return Items.IndexOf(row.ListObject)
    End Function

    Friend Overrides Function AddNewRow() As UltraGridRow
      Dim list = TryCast(Items, IBindingList)
      If list Is Nothing OrElse Not list.AllowNew Then Throw New NotSupportedException("The list takes no new rows.")
      Dim item = list.AddNew
      Return RowAt(Items.IndexOf(item))
    End Function

    Friend Overrides Sub DeleteRow(row As UltraGridRow)
      Items.Remove(row.ListObject)
    End Sub

    Friend Overrides Function IsRowSelected(row As UltraGridRow) As Boolean
      Return SelectedRow Is row
    End Function

    Friend Overrides Sub SelectRow(row As UltraGridRow, selected As Boolean)
      If selected Then SelectedRow = row
    End Sub

    Friend Overrides Sub ActivateCell(cell As UltraGridCell)
      ActiveRow = cell.Row
    End Sub

    Public Overrides Property ActiveRow As UltraGridRow
      Get
        Return SelectedRow
      End Get
      Set(value As UltraGridRow)
        SelectedRow = value
      End Set
    End Property

    Public Property SelectedRow As UltraGridRow
      Get
        If myBox.SelectedIndex < 0 OrElse myBox.SelectedIndex >= RowCount Then Return Nothing
        Return RowAt(myBox.SelectedIndex)
      End Get
      Set(value As UltraGridRow)
        If value Is Nothing Then
          myBox.SelectedIndex = -1
        Else
          myBox.SelectedIndex = IndexOfRow(value)
        End If
      End Set
    End Property

    Public ReadOnly Property SelectedItem As Object
      Get
        Return myBox.SelectedItem
      End Get
    End Property

    ''' <summary>
    ''' The ValueMember of the selected row (the row itself without one); with no row
    ''' selected, the text typed. Setting it selects the row that holds the value.
    ''' </summary>
    Public Property Value As Object
      Get
        If myBox.SelectedIndex >= 0 Then
          If Not String.IsNullOrEmpty(myBox.ValueMember) Then Return myBox.SelectedValue
          Return myBox.SelectedItem
        End If
        If myBox.Text.Length = 0 Then Return Nothing
        Return myBox.Text
      End Get
      Set(value As Object)
        If value Is Nothing OrElse value Is DBNull.Value Then
          myBox.SelectedIndex = -1
          If myBox.DropDownStyle <> ComboBoxStyle.DropDownList Then myBox.Text = ""
          Return
        End If
        Dim index = FindValue(value)
        If index >= 0 Then
          myBox.SelectedIndex = index
        Else
          myBox.SelectedIndex = -1
          If myBox.DropDownStyle <> ComboBoxStyle.DropDownList Then myBox.Text = value.ToString
        End If
      End Set
    End Property

    Private Function FindValue(value As Object) As Integer
      Dim member = If(String.IsNullOrEmpty(myBox.ValueMember), myBox.DisplayMember, myBox.ValueMember)
      For i = 0 To myBox.Items.Count - 1
        Dim item = myBox.Items(i)
        Dim v As Object = item
        If Not String.IsNullOrEmpty(member) Then
          Dim pd = TypeDescriptor.GetProperties(item).Find(member, True)
          If pd IsNot Nothing Then v = pd.GetValue(item)
        End If
        If Object.Equals(v, value) OrElse (v IsNot Nothing AndAlso v IsNot DBNull.Value AndAlso v.ToString = value.ToString) Then Return i
      Next
      Return -1
    End Function

    Public Overrides Property Text As String
      Get
        Return myBox.Text
      End Get
      Set(value As String)
        If myBox.DropDownStyle = ComboBoxStyle.DropDownList Then
          myBox.SelectedIndex = myBox.FindStringExact(value)
        Else
          myBox.Text = value
        End If
      End Set
    End Property

    Public Property DropDownStyle As UltraComboStyle
      Get
        Return myDropDownStyle
      End Get
      Set(value As UltraComboStyle)
        myDropDownStyle = value
        myBox.DropDownStyle = If(value = UltraComboStyle.DropDownList OrElse myEditAreaDisplayStyle = EditAreaDisplayStyle.ReadOnly, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
      End Set
    End Property

    Public Property IsDroppedDown As Boolean
      Get
        Return myBox.DroppedDown
      End Get
      Set(value As Boolean)
        myBox.DroppedDown = value
      End Set
    End Property

    Public Sub ToggleDropdown()
      myBox.DroppedDown = Not myBox.DroppedDown
    End Sub

    ''' <summary>
    ''' CheckedListSettings is kept but not read, so the drop-down shows no check boxes. The real
    ''' control uses it to show a check box on each row, tied to the CheckStateMember.
    ''' </summary>
    Public Property CheckedListSettings As New CheckedListSettings
    ''' <summary>
    ''' AutoCompleteMode and DropDownWidth are only kept and never passed to the list box. Typed
    ''' text is not completed and the drop-down takes the box's width, unlike the real control.
    ''' </summary>
    Public Property AutoCompleteMode As AutoCompleteMode
    Public Property DropDownWidth As Integer
    Public Property Nullable As Boolean = True

    Public Property [ReadOnly] As Boolean
      Get
        Return Not myBox.Enabled
      End Get
      Set(value As Boolean)
        myBox.Enabled = Not value
      End Set
    End Property

    Public Overrides Sub BeginInit()
      myInitializing = True
    End Sub

    Public Overrides Sub EndInit()
      myInitializing = False
      If myDataSource IsNot Nothing Then Bind()
    End Sub

    Private myBinding As Boolean

    Private Sub myBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles myBox.SelectedIndexChanged
      If myBinding Then Return
      RaiseEvent RowSelected(Me, New RowSelectedEventArgs(SelectedRow))
      RaiseEvent ValueChanged(Me, e)
    End Sub

    Private Sub myBox_TextChanged(sender As Object, e As EventArgs) Handles myBox.TextChanged
      OnTextChanged(e)
      If myBox.SelectedIndex < 0 AndAlso Not myBinding Then RaiseEvent ValueChanged(Me, e)
    End Sub

    Private Sub myBox_DropDown(sender As Object, e As EventArgs) Handles myBox.DropDown
      ' The event gets a new CancelEventArgs whose Cancel is never read, so a handler cannot stop
      ' the drop-down here as it can in the real control; AfterDropDown follows at once.
      RaiseEvent BeforeDropDown(Me, New CancelEventArgs)
      RaiseEvent AfterDropDown(Me, e)
    End Sub

    Private Sub myBox_DropDownClosed(sender As Object, e As EventArgs) Handles myBox.DropDownClosed
      RaiseEvent AfterCloseUp(Me, e)
    End Sub

    Private Sub myBox_KeyDown(sender As Object, e As KeyEventArgs) Handles myBox.KeyDown
      OnKeyDown(e)
    End Sub

    Private Sub myBox_Click(sender As Object, e As EventArgs) Handles myBox.Click
      OnClick(e)
    End Sub
  End Class

  ''' <summary>A row of a combo's list: no view row stands behind it.</summary>
  Friend Class UltraComboRow
    Inherits UltraGridRow

    Friend Sub New(combo As UltraCombo, item As Object)
      MyBase.New(combo, New DataGridViewRow)
      Me.Item = item
    End Sub

    Friend Property Item As Object

    Public Overrides ReadOnly Property ListObject As Object
      Get
        Return Item
      End Get
    End Property

    Public Overrides ReadOnly Property Index As Integer
      Get
        Return DirectCast(Grid, UltraCombo).IndexOfRow(Me)
      End Get
    End Property

    Public Overrides Property Selected As Boolean
      Get
        Return Grid.ActiveRow Is Me
      End Get
      Set(value As Boolean)
        If value Then Grid.ActiveRow = Me
      End Set
    End Property
  End Class

  Public Class CheckedListSettings
    Public Property CheckStateMember As String
    Public Property ItemCheckArea As Integer
  End Class

  Public Class RowSelectedEventArgs
    Inherits EventArgs
    Public Sub New(row As UltraGridRow)
      Me.Row = row
    End Sub
    Public ReadOnly Property Row As UltraGridRow
  End Class

  Public Delegate Sub RowSelectedEventHandler(sender As Object, e As RowSelectedEventArgs)

End Namespace
