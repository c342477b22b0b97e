' Wraps Infragistics toolbar, grid and label controls with helpers for a WinForms application.
' ToolBar records menu entries through Add in parallel arrays. Render then turns them into popup
' menus, buttons and state buttons on the one toolbar its constructor created, nesting entries by
' dotted keys, and the indexers fetch the built tools by key with type checks. Grid holds shared
' routines that filter, copy, number, hide, show and sum grid rows and columns, and place an
' editor over a cell. Controls changes the text rendering of labels on a form, and failures are
' rewrapped in nested exception types that keep the original as the inner exception.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars

Imports BelvoDex.Logic.Globalization
Imports Infragistics.Win.Misc
Imports BelvoDex.Data

Public Class IGHelper

  ''' <summary>
  ''' Builds one toolbar in a fixed sequence: construct it, call Add for every entry with parents
  ''' before their children, then call Render. Add only records entries, so nothing appears on the
  ''' toolbar until Render runs.
  ''' </summary>
  Public Class ToolBar

    ''' <summary>
    ''' Manager shared by all tools; Render registers each tool in its global Tools collection and
    ''' then places an instance on this toolbar or on a parent popup.
    ''' </summary>
    Public TBM As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

    Public Class IGHelperToolBarException
      Inherits System.Exception

      Public Sub New(ByVal message As String, InnerException As Exception)
        MyBase.New(message, InnerException)
      End Sub

    End Class


    Public Enum ToolBarType
      MainMenuBar
      MenuBar
      IconBar
    End Enum

    ''' <summary>
    ''' Parallel arrays where one index holds the key, caption and settings of one entry. Index 0 is
    ''' never filled, so Add starts at 1 and both Render and HasChilds loop from 1.
    ''' </summary>
    Dim MenuKeys(0) As String
    Dim MenuCaptions(0) As String
    Dim MenuToolTip(0) As String
    Dim MenuShortCut(0) As Shortcut
    Dim MenuImage(0) As Object
    Dim MenuFirstInGroup(0) As Boolean
    Dim MenuEnabled(0) As Boolean
    Dim MenuVisible(0) As Boolean
    Dim MenuCheckBox(0) As Boolean
    Dim MenuChecked(0) As Boolean
    Dim MenuOptionSet(0) As String
    ''' <summary>
    ''' Read by Alt; MenuCaptionsOn is looked up with the same key that names the tool.
    ''' </summary>
    Dim MenuCaptionKeys As New Microsoft.VisualBasic.Collection
    Dim MenuCaptionsOn As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' True after Alt has applied the stored captions with their ampersands, false after it has
    ''' stripped them.
    ''' </summary>
    Public AltOn As Boolean = False
    ''' <summary>
    ''' Key of the toolbar created by the constructor; every toolbar-level lookup in this class goes
    ''' through it.
    ''' </summary>
    Private MenuKey As String = ""

    ''' <summary>
    ''' Registers a new toolbar under key with the manager and sets its caption, dock position, row,
    ''' column and visibility. MainMenuBar also marks it as the form's main menu; MainMenuBar and
    ''' IconBar both show text only, while MenuBar shows image and text.
    ''' </summary>
    Public Sub New(ByVal ToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager, _
                   ByVal key As String, _
                   ByVal text As String, _
                   ByVal dockedRow As Integer, _
                   ByVal dockedColumn As Integer, _
                   ByVal type As ToolBarType, _
                   Optional ByVal visible As Boolean = True, _
                   Optional ByVal dockedPosition As DockedPosition = DockedPosition.Top)

      MenuKey = key

      TBM = ToolBarManager

      Dim UTB As New Infragistics.Win.UltraWinToolbars.UltraToolbar(key)

      TBM.Toolbars.AddToolbar(key)

      With TBM.Toolbars(key)

        If type = ToolBarType.MainMenuBar Then
          .IsMainMenuBar = True
          .Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        ElseIf type = ToolBarType.MenuBar Then
          .Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ElseIf type = ToolBarType.IconBar Then
          .Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        End If

        .DockedPosition = dockedPosition

        .Text = text
        .DockedRow = dockedRow
        .DockedColumn = dockedColumn

        .Visible = visible

      End With

    End Sub

    ''' <summary>
    ''' Only records the entry. The dots in the key set its place in the menu tree, so
    ''' "File.Export.Pdf" goes under "File.Export". optionSet is read only when checkBox is true.
    ''' </summary>
    Public Sub Add(ByVal key As String, _
                   ByVal caption As String, _
                   Optional ByVal toolTipText As String = Nothing, Optional ByVal shortCut As Shortcut = Shortcut.None, _
                   Optional ByVal image As Object = Nothing, _
                   Optional ByVal enabled As Boolean = True, _
                   Optional ByVal visible As Boolean = True, _
                   Optional ByVal checkBox As Boolean = False, _
                   Optional ByVal checked As Boolean = False, _
                   Optional ByVal optionSet As String = "", _
                   Optional ByVal firstInGroup As Boolean = False)


      ' Length equals the next free index because slot 0 is unused: before the first Add the
      ' length is 1, so that entry lands at index 1.
      Dim i As Integer = MenuKeys.Length

      ' All arrays grow together so that one index keeps describing one entry.
      ReDim Preserve MenuKeys(i)
      ReDim Preserve MenuCaptions(i)
      ReDim Preserve MenuToolTip(i)
      ReDim Preserve MenuShortCut(i)
      ReDim Preserve MenuImage(i)
      ReDim Preserve MenuFirstInGroup(i)
      ReDim Preserve MenuEnabled(i)
      ReDim Preserve MenuVisible(i)
      ReDim Preserve MenuCheckBox(i)
      ReDim Preserve MenuChecked(i)
      ReDim Preserve MenuOptionSet(i)

      MenuKeys(i) = key
      MenuCaptions(i) = caption
      MenuToolTip(i) = toolTipText
      MenuShortCut(i) = shortCut
      MenuImage(i) = image
      MenuEnabled(i) = enabled
      MenuFirstInGroup(i) = firstInGroup
      MenuVisible(i) = visible
      MenuCheckBox(i) = checkBox
      MenuChecked(i) = checked
      MenuOptionSet(i) = optionSet

    End Sub

    ''' <summary>
    ''' Toggles the captions of the tools listed in MenuCaptionKeys on this toolbar. One call
    ''' applies the stored captions, the next removes every ampersand from them, so "&amp;File"
    ''' shows as "File".
    ''' </summary>
    Public Sub Alt()

      If Not AltOn Then

        For Each AltKey In MenuCaptionKeys
          TBM.Toolbars(MenuKey).Tools.Item(AltKey).Sharedprops.Caption = MenuCaptionsOn(AltKey)
        Next

        AltOn = True

      Else

        For Each AltKey In MenuCaptionKeys
          TBM.Toolbars(MenuKey).Tools.Item(AltKey).Sharedprops.Caption = MenuCaptionsOn(AltKey).ToString.Replace("&", "")
        Next

        AltOn = False

      End If

    End Sub

    ''' <summary>
    ''' Places an instance of a tool already registered in the manager's Tools on this toolbar. Any
    ''' library error, such as an unknown key, is rewrapped with the key in the message.
    ''' </summary>
    Public Sub AddExistingTool(ByVal Key As String, Optional ByVal firstInGroup As Boolean = False)
      Try

        TBM.Toolbars(MenuKey).Tools.AddTool(Key)

        With TBM.Toolbars(MenuKey).Tools(Key)
          .InstanceProps.IsFirstInGroup = firstInGroup
        End With
      Catch ex As Exception
        Throw New IGHelperToolBarException("An error occured while trying to add existing tool with key : """ & Key & """!", ex)
      End Try
    End Sub

    ''' <summary>
    ''' Turns each recorded entry, in Add order, into a tool. An entry with children becomes a
    ''' PopupMenuTool, a checkbox entry a StateButtonTool, and any other entry a ButtonTool. Each
    ''' tool is added to TBM.Tools and then placed on its parent popup, or on the toolbar when its
    ''' key has no dot. The parent is looked up in TBM.Tools, so a parent must be added before its
    ''' children; otherwise the lookup fails and the error is rewrapped.
    ''' </summary>
    Public Sub Render()

      Try


        Dim isParent As Boolean = False
        Dim key As String = ""
        Dim caption As String = ""

        For i = 1 To MenuKeys.Length - 1

          key = MenuKeys(i)
          caption = MenuCaptions(i)

          If Debugger.IsAttached Then Debug.Print(key)

          ' A key counts as a parent when any key starts with it followed by a dot, ignoring case.
          ' For example, "File" is a parent once "File.Open" exists.
          isParent = HasChilds(key)

          If isParent Then

            ' Popups get enabled state, visibility and image but no shortcut.
            Dim pop = New PopupMenuTool(key)

            pop.SharedProps.Enabled = MenuEnabled(i)
            pop.SharedProps.Visible = MenuVisible(i)
            pop.SharedProps.AppearancesSmall.Appearance.Image = MenuImage(i)

            TBM.Tools.Add(pop)

            If key.IndexOf(".") > -1 Then
              pop.SharedProps.Caption = caption
              ' The parent is the key up to its last dot, so "File.Export.Pdf" gives
              ' "File.Export". That key must already be a PopupMenuTool, or CType fails.
              Dim parentKey As String = key.Substring(0, key.LastIndexOf("."))
              CType(TBM.Tools(parentKey), PopupMenuTool).Tools.AddTool(key)
              CType(TBM.Tools(parentKey), PopupMenuTool).Tools(key).InstanceProps.IsFirstInGroup = MenuFirstInGroup(i)
            Else
              pop.SharedProps.Caption = caption
              TBM.Toolbars(MenuKey).Tools.AddTool(key)
              TBM.Toolbars(MenuKey).Tools(key).InstanceProps.IsFirstInGroup = MenuFirstInGroup(i)
            End If

          Else
            ' Declared as Object so the members of both StateButtonTool and ButtonTool are reached
            ' late-bound.
            Dim Button As Object
            If MenuCheckBox(i) Then
              Button = New StateButtonTool(key)
              Button.MenuDisplayStyle = StateButtonMenuDisplayStyle.DisplayToolImage
              Button.Checked = MenuChecked(i)
              ' The named option set is created on first use. For later entries with the same name
              ' Add throws, the error is ignored, and the button joins the existing set, so all
              ' entries with one name share one set.
              If MenuOptionSet(i).ToString.Length > 0 Then
                Try
                  TBM.OptionSets.Add(True, MenuOptionSet(i))
                Catch ex As Exception

                End Try
                Button.OptionSet = TBM.OptionSets(MenuOptionSet(i).ToString)
              End If
            Else
              Button = New ButtonTool(key)
            End If

            Button.SharedProps.Caption = caption
            Button.SharedProps.Shortcut = MenuShortCut(i)
            Button.SharedProps.Enabled = MenuEnabled(i)
            Button.SharedProps.Visible = MenuVisible(i)
            Button.SharedProps.AppearancesSmall.Appearance.Image = MenuImage(i)


            TBM.Tools.Add(Button)

            If key.IndexOf(".") > -1 Then
              Dim parentKey As String = key.Substring(0, key.LastIndexOf("."))
              CType(TBM.Tools(parentKey), PopupMenuTool).Tools.AddTool(key)
              CType(TBM.Tools(parentKey), PopupMenuTool).Tools(key).InstanceProps.IsFirstInGroup = MenuFirstInGroup(i)
            Else
              TBM.Toolbars(MenuKey).Tools.AddTool(key)
              TBM.Toolbars(MenuKey).Tools(key).InstanceProps.IsFirstInGroup = MenuFirstInGroup(i)
            End If

          End If

        Next

        ' Lets the form process pending messages once all tools are built.
        Application.DoEvents()

      Catch ex As Exception
        ' Breaks under a debugger before rewrapping, so the original error can be inspected where
        ' it happened.
        If Debugger.IsAttached Then
          Debugger.Break()
        End If
        Throw New IGHelperToolBarException("An error occured while rendering toolbar """ & MenuKey & """!", ex)
      End Try

    End Sub

    ''' <summary>
    ''' Stops at the first match and otherwise returns the default False. The dot is required, so
    ''' "Files.Open" is not a child of "File".
    ''' </summary>
    Private Function HasChilds(ByVal key As String) As Boolean
      For i = 1 To MenuKeys.Length - 1
        If MenuKeys(i).ToLower.IndexOf(key.ToLower & ".") = 0 Then
          HasChilds = True
          Exit Function
        End If
      Next
    End Function

    ''' <summary>
    ''' Default property, so toolbar("File") returns that popup. The type is checked first, so a key
    ''' naming a button raises an IGHelperToolBarException with no inner exception instead of an
    ''' invalid cast.
    ''' </summary>
    Default Public ReadOnly Property PopUp(ByVal key As String) As Infragistics.Win.UltraWinToolbars.PopupMenuTool
      Get

        If TypeOf TBM.Tools(key) Is Infragistics.Win.UltraWinToolbars.PopupMenuTool Then
          Try
            Return CType(TBM.Tools(key), Infragistics.Win.UltraWinToolbars.PopupMenuTool)
          Catch ex As Exception
            Throw New IGHelperToolBarException("An error occured while returning object with key :""" & key & """!", ex)
          End Try
        Else
          Throw New IGHelperToolBarException("Key """ & key & """ does not identify a PopUpMenu!", Nothing)
        End If

      End Get
    End Property

    ''' <summary>
    ''' Same checked cast as PopUp, for ButtonTool.
    ''' </summary>
    Public ReadOnly Property Button(ByVal key As String) As Infragistics.Win.UltraWinToolbars.ButtonTool
      Get
        If TypeOf TBM.Tools(key) Is Infragistics.Win.UltraWinToolbars.ButtonTool Then
          Try
            Return CType(TBM.Tools(key), Infragistics.Win.UltraWinToolbars.ButtonTool)
          Catch ex As Exception
            Throw New IGHelperToolBarException("An error occured while returning object with key :""" & key & """!", ex)
          End Try
        Else
          Throw New IGHelperToolBarException("Key """ & key & """ does not identify a ButtonTool!", Nothing)
        End If
      End Get
    End Property

    ''' <summary>
    ''' Same checked cast as PopUp, for checkbox entries, which Render builds as StateButtonTool.
    ''' </summary>
    Public ReadOnly Property StateButton(ByVal key As String) As Infragistics.Win.UltraWinToolbars.StateButtonTool
      Get
        If TypeOf TBM.Tools(key) Is Infragistics.Win.UltraWinToolbars.StateButtonTool Then
          Try
            Return CType(TBM.Tools(key), Infragistics.Win.UltraWinToolbars.StateButtonTool)
          Catch ex As Exception
            Throw New IGHelperToolBarException("An error occured while returning object with key :""" & key & """!", ex)
          End Try
        Else
          Throw New IGHelperToolBarException("Key """ & key & """ does not identify a StateButtonTool!", Nothing)
        End If
      End Get
    End Property

    ''' <summary>
    ''' Returns the tool with no type check, for callers that need only the common ToolBase members.
    ''' </summary>
    Public ReadOnly Property Tool(ByVal key As String) As Infragistics.Win.UltraWinToolbars.ToolBase
      Get
        Try
          Return TBM.Tools(key)
        Catch ex As Exception
          Throw New IGHelperToolBarException("An error occured while returning object with key :""" & key & """!", ex)
        End Try
      End Get
    End Property


  End Class


  Public Class Grid

    ''' <summary>
    ''' Adds the row through the grid's first band rather than through the data source, copying each
    ''' value by column name. The band therefore needs a column for every column of dataRow's table.
    ''' UpdateData then commits the new row to the bound source.
    ''' </summary>
    Public Shared Sub UIAddDataRow(ByRef grid As Infragistics.Win.UltraWinGrid.UltraGrid, ByVal dataRow As DataRow)

      Try
        Dim newRow As UltraGridRow = grid.DisplayLayout.Bands(0).AddNew
        For Each col As DataColumn In dataRow.Table.Columns
          newRow.Cells(col.ColumnName).Value = dataRow(col.ColumnName)
        Next
        grid.UpdateData()
      Catch ex As Exception
        Throw New IGHelperGridException(String.Format("An error occured while trying to add a datarow to grid through UI"), ex)
      End Try

    End Sub

    ''' <summary>
    ''' Keeps only rows where the text appears in any visible column of band 0. String columns add a
    ''' LIKE '%text%' term, numeric columns are converted to text and added only when filter is
    ''' numeric, and DateTime columns are always converted and added. Terms are joined with OR. For
    ''' filter "12" with visible Name (String) and Qty (Int32) columns, this gives [Name] LIKE
    ''' '%12%' OR CONVERT([Qty], 'System.String') LIKE '%12%', each term ending in a carriage
    ''' return. If no column yields a term, the expression is empty and every row shows.
    ''' </summary>
    Public Shared Sub Filter(ByRef grid As UltraGrid, ByVal filter As String)

      Try
        Dim likeFilter As String = filter
        ' Doubling quotes keeps the text inside the quoted literal: O'Neil becomes O''Neil.
        If likeFilter IsNot Nothing Then likeFilter = likeFilter.Replace("'", "''")
        ' Brackets make LIKE treat these characters literally, so 50% becomes 50[%] and matches
        ' the text "50%" rather than anything starting with 50.
        If likeFilter IsNot Nothing Then likeFilter = System.Text.RegularExpressions.Regex.Replace(likeFilter, "[\[\]*%]", "[$0]")

        If TypeOf grid.DataSource Is DataSet Then

          Dim source As DataTable = grid.DataSource.Tables(0)
          Dim filterExpression As String = ""

          For Each col As DataColumn In source.Columns
            ' Only visible columns are searched. The column's ColumnName is used as the band
            ' column key and, in brackets, as the name in the expression.
            If Not grid.DisplayLayout.Bands(0).Columns(col.ColumnName).Hidden Then
              Select Case col.DataType.ToString
                Case "System.String"
                  filterExpression += IIf(Len(filterExpression) = 0, "", " OR ") & "[" & col.ColumnName & "]" & " LIKE '%" & likeFilter & "%'" & vbCr
                Case "System.Int32", "System.Int64", "System.Decimal"
                  If IsNumeric(filter) Then
                    filterExpression += IIf(Len(filterExpression) = 0, "", " OR ") & "CONVERT([" & col.ColumnName & "], 'System.String')" & " LIKE '%" & likeFilter & "%'" & vbCr
                  End If
                Case "System.DateTime"
                  filterExpression += IIf(Len(filterExpression) = 0, "", " OR ") & "CONVERT([" & col.ColumnName & "], 'System.String')" & " LIKE '%" & likeFilter & "%'" & vbCr
              End Select
            End If
          Next

          ' Filters the DataView that the grid's parent binding context gives for the first band,
          ' which is the view the grid displays.
          Dim cm As CurrencyManager = grid.Parent.BindingContext(grid.DataSource, grid.DisplayLayout.Bands(0).Key)
          Dim dv As DataView = cm.List()

          ' Selection is cleared first so that rows hidden by the new filter are not left
          ' selected.
          ClearSelected(grid)

          dv.RowFilter = filterExpression

          ' Makes the first row that passes the filter the active row.
          If grid.Rows.Count > 0 Then grid.Rows(0).Activated = True

        ElseIf TypeOf grid.DataSource Is DataTable Then

          Dim source As DataTable = grid.DataSource
          Dim filterExpression As String = ""

          For Each col As DataColumn In source.Columns
            If Not grid.DisplayLayout.Bands(0).Columns(col.ColumnName).Hidden Then
              Select Case col.DataType.ToString
                Case "System.String"
                  filterExpression += IIf(Len(filterExpression) = 0, "", " OR ") & "[" & col.ColumnName & "]" & " LIKE '%" & likeFilter & "%'" & vbCr
                Case "System.Int32", "System.Int64", "System.Decimal"
                  If IsNumeric(filter) Then
                    filterExpression += IIf(Len(filterExpression) = 0, "", " OR ") & "CONVERT([" & col.ColumnName & "], 'System.String')" & " LIKE '%" & likeFilter & "%'" & vbCr
                  End If
                Case "System.DateTime"
                  filterExpression += IIf(Len(filterExpression) = 0, "", " OR ") & "CONVERT([" & col.ColumnName & "], 'System.String')" & " LIKE '%" & likeFilter & "%'" & vbCr
              End Select
            End If
          Next

          ClearSelected(grid)

          ' A grid bound to a DataTable shows its DefaultView, so a RowFilter set there filters
          ' the grid.
          grid.DataSource.DefaultView.RowFilter = filterExpression

          If grid.Rows.Count > 0 Then grid.Rows(0).Activated = True

        Else
          ' The catch below wraps this exception again, so callers receive it as the inner
          ' exception of the general filter error.
          Throw New IGHelperGridException("Error while trying to filter grid! Not a supported datasource!", Nothing)
        End If
      Catch ex As Exception
        Throw New IGHelperGridException(String.Format("An error occured while trying to filter grid """ & grid.Name & """ with filterstatement """ & filter & """"), ex)
      End Try

    End Sub

    ''' <summary>
    ''' Copies source rows into table through DataTable.ImportRow, either every row the grid
    ''' currently lists or only the selected ones. Rows excluded by a RowFilter are not in grid.Rows
    ''' and are not copied.
    ''' </summary>
    Public Shared Sub GetSourceTableRows(ByRef grid As UltraGrid, ByRef table As SqlTable, Optional ByVal onlySelected As Boolean = False)

      If TypeOf grid.DataSource Is DataTable Then
        If Not onlySelected Then
          ' Each grid row is mapped to its source row through ListObject, as for selected
          ' rows, so the grid's order and filtering do not matter.
          For Each row As UltraGridRow In grid.Rows
            table.ImportRow(CType(row.ListObject, DataRowView).Row)
          Next
        Else
          For Each row As UltraGridRow In grid.Selected.Rows
            table.ImportRow(CType(row.ListObject, DataRowView).Row)
          Next
        End If
      Else
        Throw New IGHelperGridException("Datasource of grid need to be a DataTable!", Nothing)
      End If

    End Sub

    ''' <summary>
    ''' Adds a hidden Int32 RowID column to the bound DataTable and numbers the rows 0, 1, 2 in the
    ''' order the grid shows them at that moment. A second call throws, because the table already
    ''' has a column named RowID.
    ''' </summary>
    Public Shared Sub CreateOrgRowIDColumn(ByRef grid As UltraGrid)
      If TypeOf grid.DataSource Is DataTable Then
        Dim col As New DataColumn
        col.ColumnName = "RowID"
        col.DataType = GetType(Int32)
        CType(grid.DataSource, DataTable).Columns.Add(col)
        grid.DisplayLayout.Bands(0).Columns("RowID").Hidden = True
        Dim i As Integer = -1
        For Each row As UltraGridRow In grid.Rows
          i += 1
          row.Cells("RowID").Value = i
        Next
      Else
        Throw New IGHelperGridException("Datasource of grid need to be a DataTable!", Nothing)
      End If
    End Sub

    Public Shared Sub ClearSelected(ByRef grid As UltraGrid)
      ' Runs from the end so the remaining indexes stay valid while rows leave the Selected
      ' collection.
      For i As Integer = grid.Selected.Rows.Count - 1 To 0 Step -1
        grid.Selected.Rows(i).Selected = False
      Next
    End Sub

    Public Shared Sub HideColums(ByRef band As UltraGridBand, ByVal columns As String)
      ' Commas at both ends make each key match whole. With "ID,Name", column "ID" matches ",ID,"
      ' but "UserID" does not. Matching is case-sensitive, and spaces after commas become part of
      ' a name.
      columns = "," & columns & ","
      With band
        For Each col As UltraGridColumn In band.Columns
          If columns.IndexOf("," & col.Key & ",") > -1 Then col.Hidden = True
        Next
      End With
    End Sub

    ''' <summary>
    ''' Hides every column of the band; pairs with the list overload of ShowColums to show only a
    ''' chosen set.
    ''' </summary>
    Public Shared Sub HideColums(ByRef band As UltraGridBand)
      With band
        For Each col As UltraGridColumn In band.Columns
          col.Hidden = True
        Next
      End With
    End Sub

    ''' <summary>
    ''' Unhides the listed columns and orders them by their place in the list. The leading comma
    ''' makes the first element empty, so the first name has i = 1 and gets VisiblePosition 0:
    ''' "Name,Price" gives Name 0 and Price 1. Decimal columns are right-aligned whether listed or
    ''' not. Any exception, such as a name not in the band, ends the routine without raising, and an
    ''' attached debugger breaks.
    ''' </summary>
    Public Shared Sub ShowColums(ByRef band As UltraGridBand, ByVal columns As String)

      Try


        columns = "," & columns & ","

        Dim cols() As String = columns.Split(",")

        Dim i As Integer

        For i = 0 To cols.Length - 1
          If cols(i).Length > 0 Then
            band.Columns.Item(cols(i)).Header.VisiblePosition = i - 1
          End If
        Next
        With band
          For Each col As UltraGridColumn In band.Columns
            If col.DataType Is GetType(Decimal) Then col.CellAppearance.TextHAlign = HAlign.Right
            If columns.IndexOf("," & col.Key & ",") > -1 Then col.Hidden = False
          Next
        End With
      Catch ex As Exception
        If Debugger.IsAttached Then
          Debugger.Break()
        End If
      End Try


    End Sub

    Public Shared Sub ShowColums(ByRef band As UltraGridBand)
      With band
        For Each col As UltraGridColumn In band.Columns
          col.Hidden = False
        Next
      End With
    End Sub

    ''' <summary>
    ''' Returns the cell's top-left point inside its borders, shifted by grid.Location into the
    ''' coordinates of the grid's parent. When cell is Nothing or not drawn, no Return runs and the
    ''' result is Point (0, 0).
    ''' </summary>
    Public Shared Function GetCellPosition(ByVal grid As UltraGrid, ByVal cell As UltraGridCell) As System.Drawing.Point

      If Not cell Is Nothing Then
        Dim cellUI As CellUIElement = cell.GetUIElement(grid.ActiveRowScrollRegion, grid.ActiveColScrollRegion)
        If Not cellUI Is Nothing Then
          Return New System.Drawing.Point(cellUI.RectInsideBorders.Location.X + grid.Location.X, cellUI.RectInsideBorders.Location.Y + grid.Location.Y)
        Else
          'cell was located in a scrollable part of the grid but scrolled out of view
        End If
      End If

    End Function

    ''' <summary>
    ''' Returns the cell's size inside its borders, or an empty Size in the same cases where
    ''' GetCellPosition gives (0, 0).
    ''' </summary>
    Public Shared Function GetCellSize(ByVal grid As UltraGrid, ByVal cell As UltraGridCell) As Size

      If Not cell Is Nothing Then
        Dim cellUI As CellUIElement = cell.GetUIElement(grid.ActiveRowScrollRegion, grid.ActiveColScrollRegion)
        If Not cellUI Is Nothing Then
          Return New System.Drawing.Size(cellUI.RectInsideBorders.Width, cellUI.RectInsideBorders.Height)
        Else
          'cell was located in a scrollable part of the grid but scrolled out of view
        End If
      End If

    End Function

    ''' <summary>
    ''' Places a caller-supplied control over the cell, fills it with the cell's text and gives it
    ''' focus. The editor is late-bound and must offer Text, SetBounds, Visible, BringToFront and
    ''' Focus. It must share the grid's parent for the coordinates to line up, and a cell out of
    ''' view gives bounds 0, 0, 0, 0.
    ''' </summary>
    Public Shared Sub SetEditorInCell(ByRef form As Form, _
                                      ByVal grid As UltraGrid, _
                                      ByRef cell As UltraGridCell, _
                                      ByVal customEditor As Object)

      Dim p As Point = GetCellPosition(grid, cell)
      Dim s As Size = GetCellSize(grid, cell)
      If cell.Value.ToString.Length > 0 Then
        customEditor.Text = cell.Value
      Else
        customEditor.Text = ""
      End If
      customEditor.SetBounds(p.X, p.Y, s.Width, s.Height)
      customEditor.Visible = True
      customEditor.BringToFront()
      customEditor.Focus()

    End Sub

    ''' <summary>
    ''' Adds every non-DBNull value of the column across grid.Rows, converting each to Decimal. Any
    ''' failure, such as a missing column or a non-numeric value, returns 0 rather than the partial
    ''' sum.
    ''' </summary>
    Public Shared Function SumGridColumn(ByVal grid As UltraGrid, ByVal ColumnName As String) As Decimal

      Try
        Dim nSUM As Decimal: nSUM = 0

        For Each GridRow As Infragistics.Win.UltraWinGrid.UltraGridRow In grid.Rows
          If Not GridRow.Cells(ColumnName).Value Is System.DBNull.Value Then nSUM += GridRow.Cells(ColumnName).Value
        Next

        Return nSUM

      Catch ex As Exception
        If Debugger.IsAttached Then
          Debugger.Break()
        End If
      End Try

      Return 0

    End Function

    Public Class IGHelperGridException
      Inherits System.Exception

      Public Sub New(ByVal message As String, InnerException As Exception)
        MyBase.New(message, InnerException)
      End Sub

    End Class

  End Class

  Public Class Controls
    ''' <summary>
    ''' Sets TextRenderingMode on UltraLabels placed directly on the form. Only parent.Controls is
    ''' walked, so labels inside panels or other containers are not changed.
    ''' </summary>
    Public Shared Sub SetGDIMode(ByRef parent As Form, ByVal mode As TextRenderingMode)
      For Each ctrl As Object In parent.Controls
        If TypeOf ctrl Is UltraLabel Then ctrl.TextRenderingMode = mode
      Next
    End Sub
    Public Class IGHelperControlsdException
      Inherits System.Exception

      Public Sub New(ByVal message As String, InnerException As Exception)
        MyBase.New(message, InnerException)
      End Sub

    End Class

  End Class

End Class
