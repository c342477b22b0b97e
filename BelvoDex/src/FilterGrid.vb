Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' A grid over a table of the database with a search box and a combo of filters above it.
''' The chosen filter's WHERE clause and sort fetch the rows (Table.GetRows); the search text then
''' narrows the rows shown to those where each word stands in one of the visible columns. With the
''' timer on, the search runs FilterTextRunDelay ms after typing stops; with it off, on Enter.
''' </summary>
Public Class FilterGrid

    ''' <summary>One entry of the filter combo.</summary>
    Public Class Filter
        Public Text As String
        ''' <summary>WHERE clause without the word WHERE; empty for all rows.</summary>
        Public WhereClause As String
        Public Sort As String
        ''' <summary>Fields to fetch; empty for all.</summary>
        Public Fields As String
        ''' <summary>The filter chosen when it is added.</summary>
        Public IsDefault As Boolean
        ''' <summary>The search text is not applied while this filter is chosen.</summary>
        Public IgnoreFilterText As Boolean

        Public Sub New(text As String, whereClause As String, sort As String, fields As String, isDefault As Boolean, ignoreFilterText As Boolean)
            Me.Text = text
            Me.WhereClause = whereClause
            Me.Sort = sort
            Me.Fields = fields
            Me.IsDefault = isDefault
            Me.IgnoreFilterText = ignoreFilterText
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ''' <summary>Which moves the last selection change of a filter grid left possible.</summary>
    Public Class NavigationState
        Public FirstRow As Boolean
        Public PageUp As Boolean
        Public PreviousRow As Boolean
        Public NextRow As Boolean
        Public PageDown As Boolean
        Public LastRow As Boolean
    End Class

    ''' <summary>Set by the grid whose selection changed last, before it raises SelectionChanged.</summary>
    Public Shared ButtonState As New NavigationState

    Public Event FilterComboSelectedIndexChanged()
    Public Event FilterTimerHasChanged(ByVal enabled As Boolean)
    Public Event InitializeLayout(ByRef grid As UltraGrid)
    Public Event MouseLeaveGrid()
    Public Event SelectionChanged(ByRef row As DataRow)
    Public Event SelectionChangedList(ByVal item As Object)
    Public Event StatusMessage(ByVal message As String)

    Private myIsLoading As Boolean
    Private myLastItem As Object
    Private myRaisedEmpty As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Properties"
    ''' <summary>The grid's data source when it is a table of the database.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Table As Core.SqlTable
        Get
            Return TryCast(Grid.DataSource, Core.SqlTable)
        End Get
        Set(value As Core.SqlTable)
            If value Is Nothing AndAlso Grid.DataSource Is Nothing Then Return
            myLastItem = Nothing
            myRaisedEmpty = False
            Grid.DataSource = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FieldTranslationDictionary As Dictionary(Of String, String)

    ''' <summary>Translations of column names (TranslateObject.GetTranslationCollection), used where the dictionary has none.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property TranslationFrom As Collection

    Public Property FilterText As String
        Get
            Return FilterTextBox.Text
        End Get
        Set(value As String)
            myIsLoading = True
            Try
                FilterTextBox.Text = value
            Finally
                myIsLoading = False
            End Try
        End Set
    End Property

    Public Property FilterTextRunDelay As Integer
        Get
            Return FilterTimer.Interval
        End Get
        Set(value As Integer)
            If value > 0 Then FilterTimer.Interval = value
        End Set
    End Property

    ''' <summary>True: the search runs while typing (after FilterTextRunDelay); False: on Enter.</summary>
    Public Property UseTimer As Boolean
        Get
            Return TimerCheckBox.Checked
        End Get
        Set(value As Boolean)
            myIsLoading = True
            Try
                TimerCheckBox.Checked = value
            Finally
                myIsLoading = False
            End Try
        End Set
    End Property

    ''' <summary>Shows the check box by which the user turns the search-while-typing on or off.</summary>
    Public Property ShowTimerOptions As Boolean
        Get
            Return TimerCheckBox.Visible
        End Get
        Set(value As Boolean)
            TimerCheckBox.Visible = value
        End Set
    End Property

    Public Property Enable As Boolean
        Get
            Return Enabled
        End Get
        Set(value As Boolean)
            Enabled = value
        End Set
    End Property

    ''' <summary>The control the host wants focus back in; kept for the host, Nothing clears it.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property LastFocuesControl As Object

    Public ReadOnly Property RowCount As Integer
        Get
            Return DataRows().Count
        End Get
    End Property
#End Region

#Region "Filters"
    Public Sub AddFilter(ByVal filter As Filter)
        myIsLoading = True
        Try
            Dim index As Integer = FilterComboBox.Items.Add(filter)
            If filter.IsDefault OrElse FilterComboBox.SelectedIndex < 0 Then FilterComboBox.SelectedIndex = index
        Finally
            myIsLoading = False
        End Try
    End Sub

    Public Sub ClearFilters()
        myIsLoading = True
        Try
            FilterComboBox.Items.Clear()
            FilterTextBox.Text = ""
        Finally
            myIsLoading = False
        End Try
    End Sub

    Public Sub HideFilterComboBox()
        FilterComboBox.Visible = False
        FilterTextBox.Width = If(TimerCheckBox.Visible, TimerCheckBox.Left, FilterPanel.Width) - FilterTextBox.Left - 6
    End Sub

    Public Sub HideFilterSearch()
        FilterPanel.Visible = False
    End Sub

    Private ReadOnly Property CurrentFilter As Filter
        Get
            Return TryCast(FilterComboBox.SelectedItem, Filter)
        End Get
    End Property

    ''' <summary>Fetches the rows of the given WHERE clause alone (the chosen filter's sort kept) and shows them all.</summary>
    Public Sub RunFilter(ByVal filter As String, Optional ByVal activateFirstRow As Boolean = True, Optional ByVal clearFilterText As Boolean = False)
        If clearFilterText Then FilterText = ""
        Quietly(Sub()
                    Fetch(filter, False)
                    If activateFirstRow Then ActivateRow(0)
                End Sub)
        ' A filter run is a new load: its selection is raised also where it is the one raised before.
        myLastItem = Nothing
        myRaisedEmpty = False
        RaiseSelection()
    End Sub

    ''' <summary>
    ''' Fetches the rows of the chosen filter again, applies the search text and activates the row
    ''' whose keyField holds keyValue (the first row when there is none).
    ''' </summary>
    Public Sub RefreshGrid(ByVal keyField As String, ByVal keyValue As Object, Optional ByVal activate As Boolean = True, Optional ByVal clearFilterText As Boolean = False)
        If clearFilterText Then FilterText = ""
        Dim f = CurrentFilter
        Quietly(Sub() Fetch(If(f Is Nothing, "", f.WhereClause), f Is Nothing OrElse Not f.IgnoreFilterText))
        If activate Then
            Dim index As Integer = 0
            If Not String.IsNullOrEmpty(keyField) AndAlso keyValue IsNot Nothing Then
                For i As Integer = 0 To DataRows().Count - 1
                    Dim v = DataRows()(i).Cells(keyField).Value
                    If v IsNot Nothing AndAlso v IsNot DBNull.Value AndAlso v.ToString = keyValue.ToString Then
                        index = i
                        Exit For
                    End If
                Next
            End If
            Quietly(Sub() ActivateRow(index))
        End If
        RaiseSelection()
    End Sub

    ''' <summary>Runs the action without the grid's own selection events reaching the host.</summary>
    Private Sub Quietly(ByVal action As Action)
        Dim wasLoading = myIsLoading
        myIsLoading = True
        Try
            action()
        Finally
            myIsLoading = wasLoading
        End Try
    End Sub

    Private Sub Fetch(ByVal whereClause As String, ByVal useFilterText As Boolean)
        Dim t = Table
        If t IsNot Nothing AndAlso t.TableName.Length > 0 AndAlso Not String.IsNullOrEmpty(t.Database) Then
            Dim f = CurrentFilter
            Dim fields As String = If(f Is Nothing OrElse String.IsNullOrEmpty(f.Fields), "*", f.Fields)
            t.GetRows(fields, whereClause, If(f Is Nothing, "", f.Sort), False)
        End If
        ApplyFilterText(If(useFilterText, FilterText, ""))
        RaiseEvent StatusMessage(String.Format("Antal: {0}", RowCount))
    End Sub

    ''' <summary>Shows the rows where every word of the text stands in one of the visible columns.</summary>
    Private Sub ApplyFilterText(ByVal text As String)
        Dim view As DataView = Nothing
        If TypeOf Grid.DataSource Is DataTable Then view = DirectCast(Grid.DataSource, DataTable).DefaultView
        If TypeOf Grid.DataSource Is DataView Then view = DirectCast(Grid.DataSource, DataView)
        If view Is Nothing Then Return
        Dim words = text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim parts As New List(Of String)
        If words.Length > 0 Then
            Dim columns As New List(Of String)
            For Each c As DataColumn In view.Table.Columns
                If IsSearchColumn(c) Then columns.Add(c.ColumnName)
            Next
            For Each word In words
                Dim pattern = EscapeLike(word)
                parts.Add("(" & String.Join(" OR ", columns.Select(Function(name) String.Format("CONVERT([{0}], 'System.String') LIKE '*{1}*'", name.Replace("]", "\]"), pattern))) & ")")
            Next
            If columns.Count = 0 Then parts.Add("FALSE")
        End If
        view.RowFilter = String.Join(" AND ", parts)
    End Sub

    Private Function IsSearchColumn(ByVal c As DataColumn) As Boolean
        If c.DataType Is GetType(Byte()) Then Return False
        Try
            If Grid.DisplayLayout.Bands.Count > 0 AndAlso Grid.DisplayLayout.Bands(0).Columns.Exists(c.ColumnName) Then
                Return Not Grid.DisplayLayout.Bands(0).Columns(c.ColumnName).Hidden
            End If
        Catch ex As Exception
        End Try
        Return True
    End Function

    ''' <summary>A DataView LIKE pattern that takes the word literally.</summary>
    Private Shared Function EscapeLike(ByVal word As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each ch As Char In word
            Select Case ch
                Case "*"c, "%"c, "["c, "]"c : sb.Append("[").Append(ch).Append("]")
                Case "'"c : sb.Append("''")
                Case Else : sb.Append(ch)
            End Select
        Next
        Return sb.ToString
    End Function
#End Region

#Region "Navigation"
    Public Sub MoveFirstRow()
        MoveTo(0)
    End Sub

    Public Sub MoveLastRow()
        MoveTo(DataRows().Count - 1)
    End Sub

    Public Sub MoveNextRow()
        MoveTo(ActiveIndex() + 1)
    End Sub

    Public Sub MovePreviousRow()
        MoveTo(ActiveIndex() - 1)
    End Sub

    Public Sub MovePageDown()
        MoveTo(ActiveIndex() + PageSize())
    End Sub

    Public Sub MovePageUp()
        MoveTo(ActiveIndex() - PageSize())
    End Sub

    Private Function ActiveIndex() As Integer
        If Grid.ActiveRow Is Nothing Then Return -1
        Return DataRows().IndexOf(Grid.ActiveRow)
    End Function

    ''' <summary>The data rows in the order shown, those of each group row in its place.</summary>
    Public Function DataRows() As List(Of UltraGridRow)
        Return Grid.Rows.Cast(Of UltraGridRow).SelectMany(Function(r) If(r.IsGroupByRow, r.ChildBands(0).Rows.Cast(Of UltraGridRow), {r})).ToList
    End Function

    Private Function PageSize() As Integer
        Return Math.Max(1, Grid.View.DisplayedRowCount(False))
    End Function

    Private Sub MoveTo(ByVal index As Integer)
        If DataRows().Count = 0 Then Return
        Quietly(Sub() ActivateRow(Math.Max(0, Math.Min(DataRows().Count - 1, index))))
        RaiseSelection()
    End Sub

    Private Sub ActivateRow(ByVal index As Integer)
        If index < 0 OrElse index >= DataRows().Count Then Return
        For Each r As UltraGridRow In Grid.Selected.Rows.Cast(Of UltraGridRow).ToList
            r.Selected = False
        Next
        Dim row = DataRows()(index)
        row.Activate()
        row.Selected = True
    End Sub

    ''' <summary>Sets ButtonState and raises SelectionChanged (or SelectionChangedList) when the active row changed.</summary>
    Private Sub RaiseSelection()
        Dim active As UltraGridRow = Grid.ActiveRow
        If active Is Nothing AndAlso Grid.Selected.Rows.Count > 0 Then active = Grid.Selected.Rows(0)
        Dim item As Object = If(active Is Nothing, Nothing, active.ListObject)
        If item Is Nothing Then
            If myRaisedEmpty Then Return
        ElseIf item Is myLastItem OrElse (TypeOf item Is DataRowView AndAlso TypeOf myLastItem Is DataRowView AndAlso DirectCast(item, DataRowView).Row Is DirectCast(myLastItem, DataRowView).Row) Then
            Return
        End If
        myLastItem = item
        myRaisedEmpty = item Is Nothing
        Dim index As Integer = If(active Is Nothing, -1, DataRows().IndexOf(active))
        Dim last As Integer = DataRows().Count - 1
        ButtonState = New NavigationState With {
            .FirstRow = index > 0, .PageUp = index > 0, .PreviousRow = index > 0,
            .NextRow = index >= 0 AndAlso index < last, .PageDown = index >= 0 AndAlso index < last, .LastRow = index >= 0 AndAlso index < last}
        If item Is Nothing OrElse TypeOf item Is DataRowView Then
            Dim row As DataRow = If(item Is Nothing, Nothing, DirectCast(item, DataRowView).Row)
            RaiseEvent SelectionChanged(row)
        Else
            RaiseEvent SelectionChangedList(item)
        End If
    End Sub
#End Region

#Region "Controls"
    Private Sub Grid_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles Grid.InitializeLayout
        Try
            For Each band As UltraGridBand In e.Layout.Bands
                For Each column As UltraGridColumn In band.Columns
                    Dim caption As String = Nothing
                    If FieldTranslationDictionary IsNot Nothing AndAlso FieldTranslationDictionary.TryGetValue(column.Key, caption) Then
                        column.Header.Caption = caption
                    ElseIf TranslationFrom IsNot Nothing AndAlso TranslationFrom.Contains(column.Key) Then
                        column.Header.Caption = TranslationFrom(column.Key).ToString
                    End If
                Next
            Next
            RaiseEvent InitializeLayout(Grid)
        Catch ex As Exception
            ErrorHandler(ex, "FilterGrid.InitializeLayout " & Name)
        End Try
    End Sub

    Private Sub Grid_SelectionChanged(sender As Object, e As EventArgs) Handles Grid.AfterSelectChange, Grid.AfterRowActivate
        If myIsLoading Then Return
        Try
            RaiseSelection()
        Catch ex As Exception
            ErrorHandler(ex, "FilterGrid.SelectionChanged " & Name)
        End Try
    End Sub

    Private Sub Grid_MouseLeaveGrid(sender As Object, e As EventArgs) Handles Grid.MouseLeaveGrid
        RaiseEvent MouseLeaveGrid()
    End Sub

    Private Sub FilterComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FilterComboBox.SelectedIndexChanged
        If myIsLoading Then Return
        RaiseEvent FilterComboSelectedIndexChanged()
    End Sub

    Private Sub FilterTextBox_TextChanged(sender As Object, e As EventArgs) Handles FilterTextBox.TextChanged
        If myIsLoading Then Return
        FilterTimer.Stop()
        If UseTimer Then FilterTimer.Start()
    End Sub

    Private Sub FilterTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles FilterTextBox.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                FilterTimer.Stop()
                RunSearch(True)
                e.Handled = True
                e.SuppressKeyPress = True
            Case Keys.Down
                MoveNextRow()
                e.Handled = True
            Case Keys.Up
                MovePreviousRow()
                e.Handled = True
        End Select
    End Sub

    Private Sub FilterTimer_Tick(sender As Object, e As EventArgs) Handles FilterTimer.Tick
        FilterTimer.Stop()
        RunSearch(False)
    End Sub

    ''' <summary>
    ''' Enter fetches the rows again; the timer only narrows the rows already fetched, unless none
    ''' are (a table read for its schema only).
    ''' </summary>
    Private Sub RunSearch(ByVal fetchRows As Boolean)
        Try
            Dim t = TryCast(Grid.DataSource, DataTable)
            If Not fetchRows AndAlso t IsNot Nothing AndAlso t.Rows.Count > 0 Then
                Dim f = CurrentFilter
                Quietly(Sub()
                            ApplyFilterText(If(f Is Nothing OrElse Not f.IgnoreFilterText, FilterText, ""))
                            ActivateRow(0)
                        End Sub)
                RaiseEvent StatusMessage(String.Format("Antal: {0}", RowCount))
                RaiseSelection()
                Return
            End If
            Dim key As Object = Nothing
            RefreshGrid("", key, True, False)
        Catch ex As Exception
            ErrorHandler(ex, "FilterGrid.RunSearch " & Name)
        End Try
    End Sub

    ''' <summary>The user's choice is kept in the registry (FilterTimer.&lt;Name&gt;), which the hosts read.</summary>
    Private Sub TimerCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles TimerCheckBox.CheckedChanged
        If myIsLoading Then Return
        Core.Tools.SetRegistryValue("FilterTimer." & Name, TimerCheckBox.Checked, "Settings", "BelvoDex")
        RaiseEvent FilterTimerHasChanged(TimerCheckBox.Checked)
    End Sub
#End Region

End Class
