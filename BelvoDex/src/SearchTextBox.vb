Imports BelvoDex.Common
Imports BelvoDex.Core

''' <summary>
''' Text box that looks up its text in a database table when focus leaves. One match is taken at
''' once; otherwise the user picks in a pop-up. Linked child boxes are reset when the chosen row
''' changes.
''' </summary>
Public Class SearchTextBox

    Public PopUpForm As SearchTextBoxPopUpForm
    ''' <summary>
    ''' The Datarow last selected in the communication to the SQL server. NULL if no row is selected.
    ''' </summary>
    Public ResultRow As DataRow
    ''' <summary>
    ''' The ID of the selected row. ID = -1 if no row is selected.
    ''' </summary>
    Public ID As Integer = -1
    Private ConnectionString As String = ""
    Private TableName As String = ""
    Private FieldsToSelect As String = ""
    Private ReturnColumn As String = ""
    Private Filter As String = ""
    Private Sort As String = ""
    Public ValidatedValue As String = ""
    Private PopUpTitle As String = ""
    Private InitialText As String = ""
    Private FieldsToShow As String = ""
    Private HideOnLeve As Boolean = False

    Public ChildTextBoxes As New List(Of SearchTextBox)

    ''' <summary>
    ''' ID of the parent's row when this box was last reset. ClearChildBoxes(True) leaves children
    ''' alone when this already equals the parent's ID.
    ''' </summary>
    Public ParentID As Integer = -1

    ''' <summary>
    ''' Exception thrown when an error occurred in the search for data
    ''' </summary>
    Public Class SearchTextBoxDataException
        Inherits Exception
        Public Sub New(message As String, InnerException As Exception)
            MyBase.New(message, InnerException)
        End Sub
    End Class

    ''' <summary>
    ''' Delegate for event MatchFound
    ''' </summary>
    Public Delegate Sub MatchFoundEventHandler()
    ''' <summary>
    ''' Delegate for event MatchNotFound
    ''' </summary>
    Public Delegate Sub MatchNotFoundEventHandler()
    ''' <summary>
    ''' Indicates that a row in the database is matching the search criteria
    ''' </summary>
    ''' <remarks>The event is raised both if there is single row matching or if the user selects a row in the database from a list of matching rows</remarks>
    Public Event MatchFound As MatchFoundEventHandler
    ''' <summary>
    ''' Indicates that no rows in the database matching the criteria are found
    ''' </summary>
    ''' <remarks>The event is raised both if no rows are found in the database or if the user presses the 'cancel' button in the database-search window</remarks>
    Public Event MatchNotFound As MatchNotFoundEventHandler

    ''' <summary>
    ''' Creates a new instance of SearchTextBox
    ''' </summary>
    ''' <remarks>The instance will have Hideonleave = false</remarks>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Dim Pic As New Bitmap(My.Resources.view, 15, 15)
        Me.Appearance.Image = Pic
    End Sub
    ''' <summary>
    ''' Creates a new instance of SearchTextBox
    ''' </summary>
    ''' <remarks>The instance will have Hideonleave = <paramref name="hideOnLeave"/></remarks>
    Public Sub New(hideOnLeave As Boolean)
        MyBase.New()
        InitializeComponent()
        Dim Pic As New Bitmap(My.Resources.view, 15, 15)
        Me.Appearance.Image = Pic
        Me.HideOnLeve = hideOnLeave
    End Sub
    ''' <summary>
    ''' Creates a new instance of SearchTextBox
    ''' </summary>
    ''' <param name="defaultText">The textBox will have <paramref name="defaultText"/> as its default value</param>
    ''' <remarks>The instance will have Hideonleave = false</remarks>
    Public Sub New(defaultText As String)
        MyBase.New()
        InitializeComponent()
        Dim Pic As New Bitmap(My.Resources.view, 15, 15)
        Me.Appearance.Image = Pic
        Me.Text = defaultText
    End Sub

    Private Sub SearchTextBox_AfterEnterEditMode(sender As Object, e As EventArgs) Handles Me.AfterEnterEditMode
        If Me.Text.Length > 0 Then
            Me.SelectionStart = Me.Text.Length
        End If
    End Sub
    ''' <summary>
    ''' Specifies the parameters for the search in the SQL communication
    ''' </summary>
    ''' <param name="connectionString">The connectionString to be used in the communication with the database. See BelvoDex.Common.Database for more info</param>
    ''' <param name="table">The table(s) used in the select-dml</param>
    ''' <param name="ReturnColumn">This column will be returned as the textboxes value after the search is done. If more than one row is matching the result, this value will be set to the return-column value of the selected row in the secondary dialog</param>
    ''' <param name="Filter">The filter (where-clause) to use in the select dml</param>
    ''' <param name="popUpTitle">The Text to be set as the Text-property of the secondary dialog messagebox if more than one row is matching the filter statements</param>
    ''' <param name="InitialText">The text shown in the textbox in top of the secondary dialog. Normally this is set to the same text as located in the search textbox at beginning of the search</param>
    ''' <param name="FieldsToSelect">The fields to be selected in the select-dml</param>
    ''' <param name="Sort">Optional syntax to sort the result when searching in the database</param>
    ''' <param name="FieldsToShow">A comma separated list of the columns to show in the secondary dialog. For more info see BelvoDex.SearchTextBoxPopUpForm</param>
    Public Sub SetSearchParameters(connectionString As String, table As String, ReturnColumn As String, Filter As String, popUpTitle As String, InitialText As String, Optional FieldsToSelect As String = "*", Optional Sort As String = "", Optional FieldsToShow As String = "*")
        ' All four of these must be non-empty. A Nothing argument fails on .Length before this
        ' check. Each successful call creates a new pop-up form.
        If connectionString.Length > 0 And table.Length > 0 And ReturnColumn.Length > 0 And Filter.Length > 0 Then
            Me.ConnectionString = connectionString
            Me.PopUpTitle = popUpTitle
            Me.TableName = table
            Me.FieldsToSelect = FieldsToSelect
            Me.ReturnColumn = ReturnColumn
            Me.Filter = Filter
            Me.Sort = Sort
            If Me.PopUpForm IsNot Nothing Then Me.PopUpForm.Dispose()
            Me.PopUpForm = New SearchTextBoxPopUpForm
            Me.InitialText = InitialText
            Me.FieldsToShow = FieldsToShow
        Else
            Throw New SearchTextBoxDataException("Check input-variables for missing data!", Nothing)
        End If
    End Sub

    ''' <summary>
    ''' With parentID True, only children whose ParentID differs from this box's ID are cleared.
    ''' Reselecting the same row therefore keeps what the children hold.
    ''' </summary>
    Private Sub ClearChildBoxes(Optional parentID As Boolean = False)
        If parentID Then
            For Each c As SearchTextBox In ChildTextBoxes
                If Me.ID <> c.ParentID Then
                    c.ResultRow = Nothing
                    c.ParentID = Me.ID
                    c.ID = -1
                    c.Text = ""
                    c.Enabled = True
                End If
            Next
        Else
            For Each c As SearchTextBox In ChildTextBoxes
                c.ResultRow = Nothing
                c.ParentID = Me.ID
                c.ID = -1
                c.Text = ""
                c.Enabled = True
            Next
        End If
    End Sub

    Private WriteOnly Property ChildsEnabled As Boolean
        Set(value As Boolean)
            For Each c As SearchTextBox In ChildTextBoxes
                c.Enabled = value

            Next
        End Set
    End Property

    ''' <summary>
    ''' Hidden after searching only when built with hideOnLeave True.
    ''' </summary>
    Private Sub SearchTextBox_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        SearchValueInDatabase()
        If HideOnLeve Then
            Me.Visible = False
        End If
    End Sub

    Public Sub SearchValueInDatabase(Optional AllowEmptyText As Boolean = False)
        ' Empty text clears the match and the children. The condition below is then false, so no
        ' query runs.
        If Me.Text.Length = 0 And Not AllowEmptyText Then
            ResultRow = Nothing
            Me.ID = -1
            ValidatedValue = ""
            InitialText = ""
            ClearChildBoxes()
            RaiseEvent MatchNotFound()
        End If
        If (ConnectionString.Length > 0 And Me.Text.Length > 0) Or (ConnectionString.Length > 0 And AllowEmptyText) Then

            ' Unchanged text that has already been validated does not query again. Both-empty can
            ' only get here when AllowEmptyText is True.
            If (ValidatedValue.Length = 0 And Me.Text.Length = 0) Or (Not Me.Text = ValidatedValue) Then

                Try


                    ' Requires the box to be placed on a parent control.
                    Me.Parent.Cursor = Cursors.WaitCursor
                    ' Adds ID to the select list because ID is read from every chosen row. "*"
                    ' already includes it. The change is kept, so the prefix is added only once.
                    If Not FieldsToSelect.IndexOf("ID") >= 0 And FieldsToSelect <> "*" Then FieldsToSelect = "ID," & FieldsToSelect
                    Dim table As SqlTable = Nothing
                    ' The "{}" placeholder in Filter receives the text with single quotes doubled,
                    ' so O'Brien becomes O''Brien inside an SQL literal.
                    table = New SqlTable(ConnectionString, TableName, True, FieldsToSelect, Replace(Filter, "{}", Me.Text.Replace("'", "''")), Sort, False)
                    If table.Rows.Count = 1 And Not AllowEmptyText Then
                        ResultRow = table.Rows(0)
                        Me.ID = table.Rows(0).Item("ID")
                        Me.Text = table.Rows(0).Item(ReturnColumn).ToString
                        ValidatedValue = Me.Text
                        InitialText = Me.Text
                        ClearChildBoxes(True)
                        ChildsEnabled = True
                        RaiseEvent MatchFound()
                    Else

                        ' With zero or several rows and the text still equal to InitialText,
                        ' nothing happens and no event is raised.
                        If InitialText <> Me.Text Or AllowEmptyText Then
                            ' Narrows the loaded rows to exact matches by removing % and turning
                            ' LIKE into =. For example, "Name LIKE '{}%'" with Ann becomes "Name =
                            ' 'Ann'". Only uppercase LIKE is replaced.
                            Dim dataview As New DataView(table, Replace(Filter, "{}", Me.Text.Replace("'", "''")).Replace("%", "").Replace("LIKE", "="), ReturnColumn, DataViewRowState.CurrentRows)
                            If dataview.Count = 1 And Not AllowEmptyText Then
                                ResultRow = dataview.Item(0).Row
                                Me.ID = dataview.Item(0).Row.Item("ID")
                                Me.Text = dataview.Item(0).Row(ReturnColumn).ToString
                                ValidatedValue = Me.Text
                                InitialText = Me.Text
                                ClearChildBoxes(True)
                                ChildsEnabled = True
                                RaiseEvent MatchFound()
                            Else

                                ' Zero rows, or several exact matches, leave the choice to the
                                ' user. The whole result table is shown.
                                PopUpForm.Text = PopUpTitle
                                PopUpForm.FieldsToShowInGrid = FieldsToShow
                                PopUpForm.ResultGrid.DataSource = table
                                PopUpForm.ResultTextBox.Text = Me.Text
                                PopUpForm.SearchTable = table
                                PopUpForm.Fields = FieldsToSelect
                                PopUpForm.Sort = Sort
                                PopUpForm.Filter = Filter
                                PopUpForm.ShowDialog()
                                If Not PopUpForm.ResultRow Is Nothing Then
                                    ResultRow = PopUpForm.ResultGrid.ActiveRow.ListObject.Row
                                    Me.ID = ResultRow.Item("ID")
                                    ' A DBNull return value gives an empty text.
                                    Me.Text = IIf(Not ResultRow(ReturnColumn) Is System.DBNull.Value, ResultRow.Item(ReturnColumn), "")
                                    ValidatedValue = Me.Text
                                    InitialText = Me.Text
                                    ClearChildBoxes(True)
                                    ChildsEnabled = True
                                    RaiseEvent MatchFound()
                                Else
                                    ResultRow = Nothing
                                    Me.ID = -1
                                    ClearChildBoxes()
                                    ChildsEnabled = False
                                    RaiseEvent MatchNotFound()
                                End If
                            End If
                        End If
                    End If

                    Me.Parent.Cursor = Cursors.Default
                Catch ex As Exception
                    ' Errors show a message box, clear the match and the children, and raise
                    ' MatchNotFound.
                    Me.Parent.Cursor = Cursors.Default
                    MsgBox("Fel har uppstått i sökningen.", MsgBoxStyle.Critical, "Felhantering")
                    ResultRow = Nothing
                    Me.ID = -1
                    ValidatedValue = ""
                    ClearChildBoxes()
                    RaiseEvent MatchNotFound()

                End Try
            End If
        End If
    End Sub
End Class
