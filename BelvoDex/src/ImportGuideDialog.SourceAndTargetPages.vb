' Drives the import wizard from picking a template and an Excel workbook, through mapping source
' columns to target fields, to confirming and running the import. OnMoveNext prepares whichever
' page comes next. It loads the first sheet returned by ExcelGetSheetName into mySourceTable over
' an OLE DB connection. It binds a preview grid and lays one drop-down per source column over the
' grid's first row, then writes the summary and starts the article import on a new thread. Grid
' row 0 holds the target field chosen for each column, and the drop-down handlers keep it and the
' Next button in step. Picking or typing a new file clears mySourceTable, so the next move reloads
' the workbook.
Imports BelvoDex.Design
Imports BelvoDex.Design.Wizard
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinDock
Imports BelvoDex.Core
Imports BelvoDex.Data
Imports System.Data.OleDb
Imports BelvoDex.Plugins.Wiz

Partial Public Class ImportGuideDialog

    Inherits System.Windows.Forms.Form

#Region "Wizard_TemplatePage"

    ''' <summary>
    ''' Runs as the wizard moves forward and receives the page about to be shown; each branch
    ''' prepares only that page. Exceptions from any branch go to ErrorHandler and are rethrown,
    ''' while the Finally restores the normal cursor on every path.
    ''' </summary>
    Private Sub WizardTemplate1_OnMoveNext(ByVal NextWizPanel As WizardPage) Handles WizardTemplate1.OnMoveNext

        Try

            Me.Cursor = Cursors.WaitCursor

            If NextWizPanel Is TemplateOpenWizardPage Then

                ' Moving onto the template-open page is redirected with GotoPage(2), so that page
                ' is not stopped on through Next.
                WizardTemplate1.GotoPage(2)

            ElseIf NextWizPanel Is DataSourceWizardPage Then

                Me.ActionComboBox.Focus()

            ElseIf NextWizPanel Is TargetTableWizardPage Then

                ' This inner Try catches any failure while reading the workbook or building the
                ' mapping controls. It shows a message box and sends the wizard back to page 1
                ' rather than letting the outer handler rethrow.
                Try
                    ' A source type whose text contains "knappar" takes the button path, which
                    ' imports at once without column mapping; every other type goes on to the
                    ' mapping grid.
                    If DataSourceTypeComboBox.Text.Contains("knappar") Then

                        If DataSourceFileNameTextBox.Text.Length > 0 Then
                            If System.IO.File.Exists(DataSourceFileNameTextBox.Text) Then
                                ' The connection is closed in the Finally, so a failed sheet read
                                ' does not leave the workbook open.
                                Dim myConnection As OleDbConnection = ExcelOpenConnection(DataSourceFileNameTextBox.Text)
                                Try
                                    Dim sheetname As String = ExcelGetSheetName(myConnection)
                                    If sheetname.Length > 0 Then
                                        ' The sheet name is wrapped in square brackets so a name
                                        ' containing spaces still forms one table identifier in
                                        ' the query. If the name is empty, mySourceTable keeps its
                                        ' earlier value.
                                        mySourceTable = ExcelGetTable(myConnection, "SourceTable", "SELECT * FROM [" & sheetname & "]")
                                    End If
                                Finally
                                    myConnection.Close()
                                End Try
                                ' Jumps to page 4 and fills the event list with the steps before
                                ' ExcelImportButtons is called.
                                WizardTemplate1.GotoPage(4)

                                With Me.myEventList
                                    .AddEvent("Öppnar databas", "OpenDatabase")
                                    .AddEvent("Förbereder databas", "PrepareDatabase")
                                    .AddEvent("Importerar nya kassaknappar", "InsertButtons")
                                    .AddEvent("Tar bort alla gamla kassaknappar", "RemoveButtons")
                                    .AddEvent("Stänger databas", "CloseDatabase")
                                    .Visible = True
                                    .ProgressIcon = EventList.Status.Executing
                                End With

                                ' The refreshes and DoEvents make the list paint now, because
                                ' ExcelImportButtons then runs on the UI thread and the window may
                                ' not repaint until it returns.
                                Me.myEventList.Refresh()
                                Me.EventListWizardPage.Refresh()
                                Me.WizardTemplate1.Refresh()
                                Me.Refresh()

                                Me.EventListWizardPage.HasPreviousButton = False
                                System.Windows.Forms.Application.DoEvents()

                                ExcelImportButtons()
                            End If
                        End If

                    Else

                        ' The workbook is reread only while mySourceTable is Nothing. Choosing or
                        ' editing the file name clears it, so coming back to this page with the
                        ' same file keeps the existing grid and drop-downs.
                        If DataSourceFileNameTextBox.Text.Length > 0 And mySourceTable Is Nothing Then

                            If System.IO.File.Exists(DataSourceFileNameTextBox.Text) Then

                                Dim myConnection As OleDbConnection = ExcelOpenConnection(DataSourceFileNameTextBox.Text)
                                Try
                                    Dim sheetname As String = ExcelGetSheetName(myConnection)
                                    If sheetname.Length > 0 Then
                                        mySourceTable = ExcelGetTable(myConnection, "SourceTable", "SELECT * FROM [" & sheetname & "]")
                                    End If
                                Finally
                                    myConnection.Close()
                                End Try

                                ' Columns past myNoOfImportColumnsToShowInGrid are removed from
                                ' the end, so the grid and drop-downs cover only the leading
                                ' columns. With a limit of 5 and a 7-column sheet, RemoveAt(5)
                                ' runs twice and columns 0 to 4 remain.
                                While mySourceTable.Columns.Count > myNoOfImportColumnsToShowInGrid
                                    mySourceTable.Columns.RemoveAt(myNoOfImportColumnsToShowInGrid)
                                End While

                                ' Drop-downs from an earlier load are taken off the page and
                                ' disposed before new ones are built, so a reload does not stack
                                ' controls on top of each other.
                                For Each oldComboBox As ComboBox In myComboBoxCollection
                                    Me.TargetTableWizardPage.Controls.Remove(oldComboBox)
                                    oldComboBox.Dispose()
                                Next
                                myComboBoxCollection.Clear()
                                Dim myColumnCount As Integer

                                For myColumnCount = 0 To mySourceTable.Columns.Count - 1
                                    ' Each source column gets one drop-down, keyed in
                                    ' myComboBoxCollection by the column name so it can be found
                                    ' again when placed over the grid. Each starts with only the
                                    ' not-imported entry, and the full list is built when it
                                    ' opens.
                                    myColummComboBox = New ComboBox
                                    With myColummComboBox
                                        .Name = mySourceTable.Columns(myColumnCount).ColumnName.ToString
                                        myComboBoxCollection.Add(myColummComboBox, .Name)
                                        .DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList

                                        .Items.Add(myColumnNotToBeImportedText)

                                        ' AddHandler keeps every drop-down wired, because
                                        ' reassigning myColummComboBox in the next iteration moves
                                        ' its Handles wiring to the new instance.
                                        AddHandler myColummComboBox.DropDown, AddressOf myColummComboBox_DropDown
                                        AddHandler myColummComboBox.SelectedIndexChanged, AddressOf myColummComboBox_SelectedIndexChanged
                                    End With
                                Next

                                ' RowNo comes first, then one column per source column, so display
                                ' column i+1 always corresponds to source column i.
                                Dim myNewTable As New DataTable("DisplayTable")
                                With myNewTable
                                    .Columns.Add("RowNo", GetType(System.Int32))
                                    For myColumnCount = 0 To mySourceTable.Columns.Count - 1
                                        .Columns.Add(mySourceTable.Columns(myColumnCount).ColumnName.ToString)
                                    Next
                                End With

                                Dim myRowCount As Integer
                                ' Row 0 is the mapping row: each source column's cell holds the
                                ' chosen target field and starts as the not-imported text, while
                                ' RowNo stays empty. The loop runs from 1 to Count to skip RowNo.
                                Dim myNewRow As DataRow = myNewTable.NewRow
                                For myColumnCount = 1 To mySourceTable.Columns.Count
                                    myNewRow(myColumnCount) = myColumnNotToBeImportedText
                                Next
                                myNewTable.Rows.Add(myNewRow)
                                myRowCount = 1

                                ' This loop copies source rows as a preview, numbering RowNo from
                                ' 1. myRowCount already counts the mapping row as 1, so the loop
                                ' exits when it reaches 10, after 9 data rows.
                                For myRowIndex As Integer = 0 To mySourceTable.Rows.Count - 1
                                    myNewRow = myNewTable.NewRow
                                    myNewRow("RowNo") = myRowIndex + 1
                                    For myColumnIndex As Integer = 0 To mySourceTable.Columns.Count - 1
                                        myNewRow(myColumnIndex + 1) = mySourceTable.Rows(myRowIndex)(myColumnIndex)
                                    Next
                                    myNewTable.Rows.Add(myNewRow)
                                    myRowCount += 1
                                    If myRowCount = 10 Then
                                        Exit For
                                    End If
                                Next

                                ' Two trailing rows go into the first data column: an ellipsis,
                                ' then a total line built from the source row count minus one.
                                myNewRow = myNewTable.NewRow
                                myNewRow(1) = "..."
                                myNewTable.Rows.Add(myNewRow)
                                myNewRow = myNewTable.NewRow
                                ' For example, a sheet read as 51 rows shows "totalt 50 rader".
                                myNewRow(1) = "totalt " & (mySourceTable.Rows.Count - 1).ToString & " rader"
                                myNewTable.Rows.Add(myNewRow)

                                With Me.TargetUltraGrid
                                    ' Binding the table raises the grid's InitializeLayout and
                                    ' InitializeRow handlers below, which set the letter headers,
                                    ' widths and the shaded first cell.
                                    .DataSource = myNewTable
                                    .Selected.Rows.Clear()
                                    .Refresh()
                                End With

                                ' Drop-downs are added only after the grid is bound, because
                                ' TargetAddComboBox needs the drawn cell in grid row 0 to place
                                ' each one. Source column i goes over cell i+1 to skip RowNo.
                                For i As Integer = 0 To mySourceTable.Columns.Count - 1

                                    Me.TargetTableWizardPage.Controls.Add(myComboBoxCollection(mySourceTable.Columns(i).ColumnName))
                                    TargetAddComboBox(myComboBoxCollection(mySourceTable.Columns(i).ColumnName), (i + 1))

                                Next

                            End If

                        End If

                    End If

                Catch ex As Exception
                    MsgBox("Kan inte öppna din data källa!", MsgBoxStyle.Critical, "Data källa")
                    WizardTemplate1.GotoPage(1)
                End Try

            ElseIf NextWizPanel Is ConfirmWizardPage Then
                ' The two fonts are made once per dialog and kept, as the text box may still draw
                ' with them after this handler returns.
                Static normalFont As System.Drawing.Font = New System.Drawing.Font(ConfirmRichTextBox.Font, FontStyle.Regular)
                Static boldFont As System.Drawing.Font = New System.Drawing.Font(ConfirmRichTextBox.Font, FontStyle.Bold)
                Dim headingText As String
                Dim sourceAndTargetText As String
                Dim copyText As String
                Dim mySummary As String
                headingText = "Tryck Nästa för att utföra följande:"
                sourceAndTargetText = "Data källa: " & Chr(9) & DataSourceFileNameTextBox.Text & vbCrLf
                sourceAndTargetText = sourceAndTargetText & "Data typ: " & Chr(9) & Chr(9) & "Excel (Microsoft.Jet.OLEDB.4.0)" & vbCrLf & vbCrLf
                sourceAndTargetText = sourceAndTargetText & "Måltabell: " & Chr(9) & "Varor" & vbCrLf
                sourceAndTargetText = sourceAndTargetText & "Måltyp: " & Chr(9) & Chr(9) & "Microsoft SQL" & vbCrLf & vbCrLf
                ' The template line is added only when a save file name is given; the same test
                ' adds the save step to copyText below.
                sourceAndTargetText = sourceAndTargetText & IIf(TemplateSaveFileNameTextBox.Text.Length > 0, "Importmall: " & Chr(9) & TemplateSaveFileNameTextBox.Text, "")
                ' The row count shown here uses the same minus-one count as the preview grid's
                ' total line.
                copyText = "Kopiera " & (mySourceTable.Rows.Count - 1).ToString & " rader från " & System.IO.Path.GetFileName(DataSourceFileNameTextBox.Text) & " till tabell " & Me.TargetTableComboBox.Text
                copyText = copyText & IIf(TemplateSaveFileNameTextBox.Text.Length > 0, vbCrLf & "Spara importmall till " & TemplateSaveFileNameTextBox.Text, "")
                mySummary = headingText & vbCrLf & vbCrLf & sourceAndTargetText & vbCrLf & vbCrLf & copyText
                With Me.ConfirmRichTextBox
                    .SelectAll()
                    'Reset selection to normal text
                    .SelectionFont = normalFont
                    'Assign text to be displayed
                    .Text = mySummary

                    ' Once the new text is in place, the heading range is set bold and the copy
                    ' range bulleted. The selection is then collapsed to the start so nothing
                    ' shows as highlighted.
                    .SelectionStart = 0
                    .SelectionLength = headingText.Length
                    .SelectionFont = boldFont
                    ' copyText is the tail of mySummary and is located by its first word. The bold range
                    ' on headingText and the bullet range on copyText rely on the parts staying in this order.
                    .SelectionStart = mySummary.IndexOf("Kopiera")
                    .SelectionLength = copyText.Length
                    .BulletIndent = 30
                    .SelectionBullet = True
                    .SelectionStart = 0
                    .SelectionLength = 0
                End With

            ElseIf NextWizPanel Is EventListWizardPage Then

                ' Only the "Varor" target starts an import; for any other target text, this page
                ' gets no steps and no thread.
                If TargetTableComboBox.Text = "Varor" Then

                    With Me.myEventList
                        .AddEvent("Öppnar databas", "OpenDatabase")
                        .AddEvent("Förbereder databas", "PrepareDatabase")
                        .AddEvent("Uppdaterar befintliga varor", "UpdateArticles")
                        .AddEvent("Importerar nya varor", "InsertArticles")
                        .AddEvent("Bekräftar till databas", "Errors")
                        .AddEvent("Stänger databas", "CloseDatabase")
                        .ProgressIcon = EventList.Status.Executing
                    End With

                    Me.myEventList.Refresh()
                    Me.EventListWizardPage.Refresh()
                    Me.WizardTemplate1.Refresh()
                    Me.Refresh()

                    ' Going back is disabled before the import starts, so Back and Next cannot
                    ' start a second import while this one runs.
                    Me.EventListWizardPage.HasPreviousButton = False
                    System.Windows.Forms.Application.DoEvents()

                    Dim MyThread As System.Threading.Thread

                    ' Turning off the cross-thread check lets ExcelImportArticles touch form
                    ' controls from the new thread without raising the check's exception.
                    Control.CheckForIllegalCrossThreadCalls = False

                    ' ExcelImportArticles runs on its own thread so the UI keeps painting the
                    ' event list. This handler returns right after Start without waiting for the
                    ' import.
                    MyThread = New System.Threading.Thread(AddressOf Me.ExcelImportArticles)
                    MyThread.Start()

                End If

            ElseIf NextWizPanel Is ErrorWizardPage Then

                ' On the error page, the finish button is relabelled and focused, and the error
                ' grid is bound to mySourceErrorTable.
                With Me.WizardTemplate1.btnFinish
                    .Text = "&Stäng"
                    .Focus()
                End With

                Me.ErrorUltraGrid.DataSource = mySourceErrorTable

            End If

        Catch ex As Exception
            ErrorHandler(ex, "ImportDialog_Wizard_OnMoveNext")
            Throw ex
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Copies the chosen template path into its text box; cancelling the dialog leaves the box
    ''' unchanged.
    ''' </summary>
    Private Sub TemplateOpenFileNameButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TemplateOpenFileNameButton.Click

        Try
            If TemplateOpenFileDialog.ShowDialog() = DialogResult.OK Then
                TemplateOpenFileNameTextBox.Text = TemplateOpenFileDialog.FileName
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the opened template path into the save box, so an opened template is saved back to
    ''' the same file unless another save name is picked. The confirm page reads only the save box.
    ''' </summary>
    Private Sub TemplateOpenFileNameTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TemplateOpenFileNameTextBox.TextChanged

        TemplateSaveFileNameTextBox.Text = TemplateOpenFileNameTextBox.Text

    End Sub

    Private Sub TemplateSaveFileNameButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TemplateSaveFileNameButton.Click

        Try
            If TemplateSaveFileDialog.ShowDialog() = DialogResult.OK Then
                TemplateSaveFileNameTextBox.Text = TemplateSaveFileDialog.FileName
            End If
        Catch ex As Exception

            Throw ex

        End Try
    End Sub

#End Region

#Region "Wizard_DataSourcePage"

    ''' <summary>
    ''' The file picker opens in the user's Documents folder, or in the folder of the last imported
    ''' workbook when that registry value is non-empty and its folder still exists. A chosen file is
    ''' written back as that registry value and clears mySourceTable so the next move reloads it.
    ''' </summary>
    Private Sub DataSourceFileNameButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataSourceFileNameButton.Click

        Try
            Me.DataSourceOpenFileDialog.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
            If Not (BelvoDex.Core.Tools.GetRegistryValue("LastImportedExcelFile", "", "Import", "BelvoDex")) Is Nothing Then
                If BelvoDex.Core.Tools.GetRegistryValue("LastImportedExcelFile", "", "Import", "BelvoDex").ToString.Length > 0 Then
                    If IO.Directory.Exists(IO.Path.GetDirectoryName(BelvoDex.Core.Tools.GetRegistryValue("LastImportedExcelFile", "", "Import", "BelvoDex"))) Then
                        Me.DataSourceOpenFileDialog.InitialDirectory = IO.Path.GetDirectoryName(BelvoDex.Core.Tools.GetRegistryValue("LastImportedExcelFile", "", "Import", "BelvoDex"))
                    End If
                End If
            End If
            If DataSourceOpenFileDialog.ShowDialog() = DialogResult.OK Then
                Me.DataSourceFileNameTextBox.Text = DataSourceOpenFileDialog.FileName
                DataSourceOpenFileDialog.InitialDirectory = IO.Path.GetDirectoryName(DataSourceFileNameTextBox.Text)

                BelvoDex.Core.Tools.SetRegistryValue("LastImportedExcelFile", Me.DataSourceFileNameTextBox.Text, "Import", "BelvoDex")

                mySourceTable = Nothing
            End If


        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Private Sub DataSourceFileNameTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataSourceFileNameTextBox.TextChanged

        Try

            ' Next is enabled only while the path names an existing file, and it then becomes the
            ' button that Enter triggers.
            Me.DataSourceWizardPage.HasNextButton = System.IO.File.Exists(DataSourceFileNameTextBox.Text)
            If Me.DataSourceWizardPage.HasNextButton Then
                Me.AcceptButton = Me.WizardTemplate1.btnNext
                Me.WizardTemplate1.btnNext.Focus()
            End If
            ' Index 1 is chosen when "xlsx" occurs after the first character of the path,
            ' otherwise index 0; for example, C:\a.xlsx gives 1 and C:\a.xls gives 0.
            Me.DataSourceExcelVersionComboBox.SelectedIndex = IIf(DataSourceFileNameTextBox.Text.IndexOf("xlsx") > 0, 1, 0)
            ' Any edit to the path clears mySourceTable, so the target page rereads the file after
            ' every change.
            mySourceTable = Nothing
        Catch ex As Exception
            Throw ex
        End Try


    End Sub



#End Region


#Region "Wizard_TargetTablePage"

    ''' <summary>
    ''' Lays a drop-down over the given cell of grid row 0, so the mapping row looks like a row of
    ''' drop-down cells. It returns quietly when the cell or its drawn element is not available,
    ''' leaving that drop-down unplaced.
    ''' </summary>
    Private Sub TargetAddComboBox(ByRef comboBox As ComboBox, ByVal cellIndex As Integer)

        Try

            Dim myCell As Infragistics.Win.UltraWinGrid.UltraGridCell = Me.TargetUltraGrid.Rows(0).Cells(cellIndex)
            If myCell Is Nothing Then Exit Sub

            Dim myGridElement As Infragistics.Win.UIElement = Nothing
            Dim myGridCellElement As Infragistics.Win.UltraWinGrid.CellUIElement = Nothing
            myGridElement = myCell.GetUIElement(Me.TargetUltraGrid.ActiveRowScrollRegion, Me.TargetUltraGrid.ActiveColScrollRegion)
            If myGridElement Is Nothing Then Exit Sub
            myGridCellElement = myGridElement
            If myGridCellElement Is Nothing Then Exit Sub
            With comboBox
                ' Cell rectangles are relative to the grid, so the grid's own location is added to
                ' get page coordinates; the height gets 10 extra pixels.
                Dim myLeft As Integer = myGridCellElement.RectInsideBorders.Location.X + Me.TargetUltraGrid.Location.X
                Dim myTop As Integer = myGridCellElement.RectInsideBorders.Location.Y + Me.TargetUltraGrid.Location.Y
                Dim myWidth As Integer = myGridCellElement.RectInsideBorders.Width
                Dim myHeight As Integer = myGridCellElement.RectInsideBorders.Height
                .SetBounds(myLeft, myTop, myWidth, myHeight + 10)
                .Visible = True
                .BringToFront()
                ' Tag carries the cell index that the DropDown and SelectedIndexChanged handlers
                ' read back with CInt.
                .Tag = cellIndex.ToString
                ' Selecting index 0 picks the not-imported entry and raises SelectedIndexChanged,
                ' which writes that text into the cell.
                .SelectedIndex = 0
            End With
        Catch ex As Exception
            ErrorHandler(ex, "ImportDialog_TargetAddComboBox")
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' Rebuilds the list from myTargetDefinitionTable each time it opens. A field is hidden when
    ''' another mapping cell already holds it, unless it is this drop-down's own current value, and
    ''' the not-imported text is exempt from hiding. For example, if column B already maps to a
    ''' field, column C's list omits it but B's list still shows it.
    ''' </summary>
    Private Sub myColummComboBox_DropDown(ByVal sender As ComboBox, ByVal e As System.EventArgs) Handles myColummComboBox.DropDown

        Try

            Debug.WriteLine("myColummComboBox_DropDown")
            Dim cell As Infragistics.Win.UltraWinGrid.UltraGridCell = Me.TargetUltraGrid.Rows(0).Cells(CInt(sender.Tag))
            sender.Items.Clear()

            For Each myRow As DataRow In myTargetDefinitionTable.Rows
                Dim show As Boolean = True
                For columnCount As Integer = 1 To Me.TargetUltraGrid.Rows(0).Cells.Count - 1
                    If Me.TargetUltraGrid.Rows(0).Cells(columnCount).Value.ToString = myRow("FriendlyName") And myRow("FriendlyName") <> myColumnNotToBeImportedText Then
                        show = False
                    End If
                    If (cell.Value.ToString = myRow("FriendlyName")) Then
                        show = True
                    End If
                Next
                If show Then
                    sender.Items.Add(myRow("FriendlyName"))
                End If
            Next

            ' Clearing Items also cleared the selection, so the shown text is set back to the
            ' cell's current value.
            sender.Text = cell.Value.ToString

        Catch ex As Exception
            ErrorHandler(ex, "ImportDialog_ColumnComboBox.DropDown")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Writes the chosen field into the matching mapping cell. Next is then enabled only when at
    ''' least one column, counting from 1 to skip RowNo, holds something other than the not-imported
    ''' text.
    ''' </summary>
    Private Sub myColummComboBox_SelectedIndexChanged(ByVal sender As ComboBox, ByVal e As System.EventArgs) Handles myColummComboBox.SelectedIndexChanged

        Try

            Debug.WriteLine("myColummComboBox_SelectedIndexChanged")
            Dim cell As Infragistics.Win.UltraWinGrid.UltraGridCell = Me.TargetUltraGrid.Rows(0).Cells(CInt(sender.Tag))
            If cell Is Nothing Then Exit Sub
            cell.Value = sender.Text

            Me.TargetTableWizardPage.HasNextButton = False

            For columnCount As Integer = 1 To Me.TargetUltraGrid.Rows(0).Cells.Count - 1
                If Me.TargetUltraGrid.Rows(0).Cells(columnCount).Value.ToString <> myColumnNotToBeImportedText Then
                    Me.TargetTableWizardPage.HasNextButton = True
                End If
            Next

        Catch ex As Exception
            ErrorHandler(ex, "ImportDialog_ColumnComboBox.SelectedIndexChanged")
            Throw ex
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Styles the preview grid. RowNo gets an empty header and a fixed width of 27, and the other
    ''' columns share the remaining width equally by myNoOfImportColumnsToShowInGrid. For example, a
    ''' 532-pixel grid leaves 532 - 32 = 500, which gives 100 per column with a limit of 5.
    ''' </summary>
    Private Sub TargetUltraGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles TargetUltraGrid.InitializeLayout

        Dim myGrid As Infragistics.Win.UltraWinGrid.UltraGrid

        Try
            myGrid = Me.TargetUltraGrid
            With myGrid
                .BeginUpdate()
                .UseOsThemes = Infragistics.Win.DefaultableBoolean.False
                .UseFlatMode = Infragistics.Win.DefaultableBoolean.True
                .UseAppStyling = False
                .DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                .DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
                .DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Horizontal
                .DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
                .DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.[Select]
                .DisplayLayout.Override.CellPadding = 2
                .DisplayLayout.EmptyRowSettings.ShowEmptyRows = True
                .DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
                .DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.None
                .DisplayLayout.Override.ActiveRowAppearance.Reset()
                .DisplayLayout.Appearance.ForeColorDisabled = System.Drawing.Color.Black


                Dim myTotalWidth As Integer = myGrid.Width
                With myGrid.DisplayLayout.Bands(0)

                    Dim myColumn = .Columns("RowNo")
                    With myColumn
                        .Header.Caption = ""
                        .Width = 27
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        myTotalWidth -= (.Width + 5)
                    End With

                    ' Headers follow spreadsheet letters: columns 1 to 26 get A to Z. When the
                    ' counter passes z (123), it wraps to a and a prefix letter is added, so
                    ' column 27 is AA and column 53 is BA.
                    Dim myCharValue As Integer = 97
                    Dim myCharValue2 As Integer = 97
                    Dim myExtraTextValue As String = ""
                    For index As Integer = 1 To .Columns.Count - 1
                        .Columns(index).Header.Caption = myExtraTextValue & Chr(myCharValue).ToString.ToUpper
                        .Columns(index).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        myCharValue += 1
                        If myCharValue = 123 Then
                            myCharValue = 97
                            myExtraTextValue = Chr(myCharValue2).ToString.ToUpper
                            myCharValue2 += 1
                        End If
                    Next

                    ' Every column, RowNo included, enters edit mode and selects its text when
                    ' clicked.
                    For index As Integer = 0 To .Columns.Count - 1
                        .Columns(index).CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                    Next

                    For index As Integer = 1 To .Columns.Count - 1
                        .Columns(index).Width = CType(myTotalWidth / myNoOfImportColumnsToShowInGrid, Integer)
                    Next

                End With
                myGrid.EndUpdate()
            End With

        Catch ex As Exception
            ErrorHandler(ex, "ImportDialog_Grid.InitilizeLayout")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' The first cell of each row, the RowNo column, is shaded in the system control colour like a
    ''' row header.
    ''' </summary>
    Private Sub TargetUltraGrid_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles TargetUltraGrid.InitializeRow
        e.Row.Cells(0).Appearance.BackColor = System.Drawing.SystemColors.Control
    End Sub

    ''' <summary>
    ''' Finds the source column whose value in source row 0 equals the given text and returns that
    ''' column's name. It returns Nothing when no column matches, and "F1" when reading fails, for
    ''' example when the table has no rows.
    ''' </summary>
    Private Function GetSourceTableColumnName(ByVal columnName As String) As String

        Try
            Dim myCount As Integer
            For myCount = 0 To mySourceTable.Columns.Count - 1
                If mySourceTable.Rows(0)(myCount).ToString = columnName Then
                    GetSourceTableColumnName = mySourceTable.Columns(myCount).ColumnName
                    Exit Function
                End If
            Next
        Catch ex As Exception
            GetSourceTableColumnName = "F1"
        End Try
    End Function

    ''' <summary>
    ''' Returns the name of the source column at the given index, or "F1" on any failure such as an
    ''' out-of-range index.
    ''' </summary>
    Private Function GetExcelColumnName(ByVal columnIndex As Integer) As String

        Try
            Return mySourceTable.Columns(columnIndex).ColumnName.ToString
        Catch ex As Exception
            Return "F1"
        End Try

    End Function

    ''' <summary>
    ''' Returns the index of the source column with the given name. The result is 0 both for a match
    ''' on the first column and when no column matches or the lookup fails.
    ''' </summary>
    Private Function GetSourceTableColumnIndexFromExcelColumnName(ByVal columnFxxName As String) As Integer

        Try
            Dim myCount As Integer
            For myCount = 0 To mySourceTable.Columns.Count - 1
                If mySourceTable.Columns(myCount).ColumnName = columnFxxName Then
                    GetSourceTableColumnIndexFromExcelColumnName = myCount
                    Exit Function
                End If
            Next
        Catch ex As Exception
            GetSourceTableColumnIndexFromExcelColumnName = 0
        End Try

    End Function

    ''' <summary>
    ''' Returns the index of the source column whose row-0 value equals the given text. As above,
    ''' the result is 0 for a first-column match, for no match and for a failure.
    ''' </summary>
    Private Function GetSourceTableColumnIndexFromTableRowZero(ByVal columnName As String) As Integer

        Try
            Dim myCount As Integer
            For myCount = 0 To mySourceTable.Columns.Count - 1
                If mySourceTable.Rows(0)(myCount).ToString = columnName Then
                    GetSourceTableColumnIndexFromTableRowZero = myCount
                    Exit Function
                End If
            Next
        Catch ex As Exception
            GetSourceTableColumnIndexFromTableRowZero = 0
        End Try

    End Function

End Class
