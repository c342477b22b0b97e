' Imports spreadsheet data into the cash-button and article tables as the last step of an import
' wizard, and reports each phase through myEventList. The Excel helpers open an OLE DB connection
' to a workbook, read the first sheet name from the schema, and load command results into a
' DataTable. Both import routines read rows already held in mySourceTable, and the article import
' maps columns using captions in the first row of TargetUltraGrid. Rows that fail during the
' article import are collected in mySourceErrorTable, which the error button can save as an Excel
' file. Each status change is followed by Application.DoEvents so the list repaints while the work
' runs on the UI thread.
Imports BelvoDex.Core
Imports System.IO
Imports BelvoDex.Common
Imports BelvoDex.Integration
Imports BelvoDex.Design.Wizard

Partial Public Class ImportGuideDialog
  Inherits System.Windows.Forms.Form

#Region " Articles "

  ''' <summary>
  ''' Replaces the contents of CashButtonsTable by mark and sweep. Every existing row is stamped
  ''' with the start time, the source rows are appended, and then rows holding that stamp are
  ''' deleted. Columns are copied by position from index 1 upward, so the source and target tables
  ''' must line up column for column, and column 0 is never written.
  ''' </summary>
  Private Sub ExcelImportButtons()
    ' Captured once so the UPDATE and both DELETE statements format exactly the same value and
    ' match the same rows.
    Dim myStartDateTime As DateTime = DateTime.Now
    Dim myOldCount As Integer
    Dim myNewCount As Integer
    Dim I As Integer
    Dim mySQLString As String
    Dim mySQLData As SQLData
    Dim myCashButtonsTable As SqlTable

    Try
      Cursor = Cursors.WaitCursor
      myOldCount = 0
      myNewCount = 0
      I = 0

      ' No work happens between Active and Done here. The steps are toggled only so the event list
      ' shows the same sequence as the article import.
      myEventList.SetEventStatus("OpenDatabase", Design.EventList.Status.Active)
      Application.DoEvents()
      myEventList.SetEventStatus("OpenDatabase", Design.EventList.Status.Done)
      Application.DoEvents()

      myEventList.SetEventStatus("PrepareDatabase", Design.EventList.Status.Active)
      Application.DoEvents()

      ' Marks every row that exists before the import, which is what the later DELETE uses to find
      ' the old buttons.
      mySQLString = String.Format("UPDATE CashButtonsTable SET ModifiedDateTime='{0}'", myStartDateTime)
      mySQLData = New SQLData(ConnectionString)
      mySQLData.RunQuery(mySQLString, False, True)

      myEventList.SetEventStatus("PrepareDatabase", Design.EventList.Status.Done)
      Application.DoEvents()

      ' Loaded after the stamping UPDATE, so the in-memory copy already holds the stamped rows
      ' when new ones are added.
      myCashButtonsTable = New SqlTable(ConnectionString, "CashButtonsTable", True, , , , True)

      ' Every pre-existing row is stamped and later swept, so this count is reported as the number
      ' of buttons removed.
      myOldCount = myCashButtonsTable.Rows.Count
      myNewCount = mySourceTable.Rows.Count
      myEventList.SetEventStatus("InsertButtons", Design.EventList.Status.Active)
      Application.DoEvents()
      For Each mySourceRow As DataRow In mySourceTable.Rows
        Dim WriteRow As Boolean = True
        If DataSourceFirstRowHasColumnNamesCheckBox.Checked And I = 0 Then
          WriteRow = False
        End If
        If WriteRow Then
          Dim myRow As DataRow = myCashButtonsTable.NewRow
          For J As Int32 = 1 To mySourceTable.Columns.Count - 1
            myRow(J) = mySourceRow(J)
          Next
          myCashButtonsTable.Rows.Add(myRow)
        End If
        I = I + 1
      Next
      ' One save for all added rows. If it throws, the sweep is skipped and the Catch block runs
      ' instead.
      myCashButtonsTable.Save(True)
      ' The header row was counted in Rows.Count. For example, 11 source rows with a header report
      ' 10 imported buttons.
      If DataSourceFirstRowHasColumnNamesCheckBox.Checked Then myNewCount = myNewCount - 1
      ' With no rows imported, a single space is passed so the status line shows no count.
      myEventList.SetEventStatus("InsertButtons", Design.EventList.Status.Done, IIf(myNewCount > 0, myNewCount.ToString + " knappar importerade", " "))
      Application.DoEvents()

      myEventList.SetEventStatus("RemoveButtons", Design.EventList.Status.Active)
      Application.DoEvents()

      ' Deletes only rows still carrying the start stamp. Rows added by the copy loop stay unless
      ' a copied column gave them that same ModifiedDateTime text.
      mySQLString = String.Format("DELETE FROM CashButtonsTable WHERE ModifiedDateTime='{0}'", myStartDateTime)
      mySQLData.RunQuery(mySQLString, False, True)
      myEventList.SetEventStatus("RemoveButtons", Design.EventList.Status.Done, IIf(myOldCount > 0, myOldCount.ToString + " knappar borttagna", " "))
      Application.DoEvents()

      myEventList.SetEventStatus("CloseDatabase", Design.EventList.Status.Active)
      Application.DoEvents()
      myEventList.SetEventStatus("CloseDatabase", Design.EventList.Status.Done)
      Application.DoEvents()

      myEventList.ProgressIcon = Design.EventList.Status.Done
      Application.DoEvents()


    Catch ex As Exception
      ' After the error is reported, a second cleanup statement runs. It deletes rows whose
      ' ModifiedDateTime differs from the stamp, and any failure in it is swallowed so the Finally
      ' block still runs.
      ErrorHandler(ex)
      Try
        Dim mySQL As String = String.Format("DELETE FROM CashButtonsTable WHERE ModifiedDateTime<>'{0}'", myStartDateTime)
        Dim mySQLD As SQLData = New SQLData(ConnectionString)
        mySQLD.RunQuery(mySQL, False, True)
      Catch ex2 As Exception
      End Try
    Finally

      ' Runs on success and on failure, so the wizard always ends with the Close button active as
      ' the default.
      EventListWizardPage.HasFinishButton = True
      WizardTemplate1.btnFinish.Text = "&Stäng"
      Me.AcceptButton = WizardTemplate1.btnFinish
      Application.DoEvents()
      Cursor = Cursors.Default
    End Try
  End Sub

#Region " Excel "

  ''' <summary>
  ''' SelectedIndex 1 selects the ACE 12.0 provider and any other index selects Jet 4.0 with Excel
  ''' 8.0. IMEX=1 reads mixed-type columns as text. HDR=No keeps the first row as data, which is why
  ''' the importers skip row 0 themselves when the header checkbox is set. The caller owns the open
  ''' connection and must close it. On failure the error is reported and rethrown.
  ''' </summary>
  Private Function ExcelOpenConnection(ByVal fileName As String) As System.Data.OleDb.OleDbConnection
    Try
      Dim DataSource As String = IIf(DataSourceExcelVersionComboBox.SelectedIndex = 1, "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & fileName & ";Extended Properties=" & Chr(34) & "Excel 12.0;IMEX=1;HDR=No;" & Chr(34) & "", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fileName & ";Extended Properties=" & Chr(34) & "Excel 8.0;IMEX=1;HDR=No;" & Chr(34) & "")
      Dim ExcelConnection As New OleDb.OleDbConnection(DataSource)
      ExcelConnection.Open()
      Return ExcelConnection
    Catch ex As Exception
      ErrorHandler(ex, "ImportDialog_OpenExcelConnection")
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Returns the first table name in the OLE DB schema with single quotes stripped, so a quoted
  ''' name such as 'Price list$' becomes Price list$. Any failure, including a workbook with no
  ''' tables, returns an empty string instead of throwing.
  ''' </summary>
  Private Function ExcelGetSheetName(ByRef connection As System.Data.OleDb.OleDbConnection) As String
    Try
      Dim dt As DataTable
      dt = connection.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, Nothing)
      Return dt.Rows(0)("TABLE_NAME").ToString.Replace("'", "")
    Catch
      Return ""
    End Try
  End Function

  ''' <summary>
  ''' Uses filter as the full command text on the given connection and loads the reader into a table
  ''' named newTableName. On error it reports the problem and returns an empty table with that name,
  ''' so callers see zero rows rather than an exception.
  ''' </summary>
  Private Function ExcelGetTable(ByRef connection As System.Data.OleDb.OleDbConnection, ByVal newTableName As String, ByVal filter As String) As DataTable
    Try
      Dim oCMD As OleDb.OleDbCommand
      oCMD = New OleDb.OleDbCommand(filter, connection)
      Dim dr As OleDb.OleDbDataReader
      dr = oCMD.ExecuteReader()
      Dim dt As New DataTable(newTableName)
      dt.Load(dr)
      Return dt
    Catch ex As Exception
      ErrorHandler(ex, "ImportDialog_ExcelGetTable")
      Return New DataTable(newTableName)
    End Try
  End Function

#End Region

#End Region

  ''' <summary>
  ''' Inserts or updates articles from mySourceTable. Units and groups are created as needed, and an
  ''' existing article is matched by its number. Each row is saved on its own, so a failing row is
  ''' copied to the error table and the loop continues with the next row.
  ''' </summary>
  Private Sub ExcelImportArticles()
    Dim ExcelConnection As System.Data.OleDb.OleDbConnection = Nothing
    Try
      Cursor = Cursors.WaitCursor
      'Columns 
      mySourceErrorTable = mySourceTable.Clone
      ' An index of -1 means the field has no mapped column. Each field below is written only when
      ' its index is 0 or greater.
      Dim NumberIndex As Integer = -1
      Dim DescriptionIndex As Integer = -1
      Dim UnitIndex As Integer = -1
      Dim CostIndex As Integer = -1
      Dim SellIndex As Integer = -1
      Dim BarCodeIndex As Integer = -1
      Dim GroupIndex As Integer = -1
      Dim InStockIndex As Integer = -1
      Dim ActiveIndex As Integer = -1
      Dim BongHotIndex As Integer = -1
      Dim HotValueIndex As Integer = -1
      Dim NeverDiscountThisArticleIndex As Integer = -1
      Dim AdvertisementIndex As Integer = -1
      For I As Integer = 1 To TargetUltraGrid.Rows(0).Cells.Count - 1
        If TargetUltraGrid.Rows(0).Cells(I).Value = "Varunummer" Then NumberIndex = I - 1
        If TargetUltraGrid.Rows(0).Cells(I).Value = "Benämning" Then DescriptionIndex = I - 1
        If TargetUltraGrid.Rows(0).Cells(I).Value = "Enhet" Then UnitIndex = I - 1
        If TargetUltraGrid.Rows(0).Cells(I).Value = "Inköpspris exkl moms" Then CostIndex = I - 1
        If TargetUltraGrid.Rows(0).Cells(I).Value = "Försäljningspris inkl moms" Then SellIndex = I - 1
        If TargetUltraGrid.Rows(0).Cells(I).Value = "Streckkod" Then BarCodeIndex = I - 1
        If TargetUltraGrid.Rows(0).Cells(I).Value = "Varugrupp" Then GroupIndex = I - 1
        If TargetUltraGrid.Rows(0).Cells(I).Value = "Antal i lager" Then InStockIndex = I - 1
        If TargetUltraGrid.Rows(0).Cells(I).Value = "Aktiv" Then ActiveIndex = I - 1
        If TargetUltraGrid.Rows(0).Cells(I).Value = "Varmbong" Then BongHotIndex = I - 1
        If TargetUltraGrid.Rows(0).Cells(I).Value = "Tillagas" Then HotValueIndex = I - 1
        If TargetUltraGrid.Rows(0).Cells(I).Value = "Ingen rabatt" Then NeverDiscountThisArticleIndex = I - 1
        If TargetUltraGrid.Rows(0).Cells(I).Value = "Reklamtext" Then AdvertisementIndex = I - 1
      Next

      '' Open connection.
      myEventList.SetEventStatus("OpenDatabase", Design.EventList.Status.Active)
      Application.DoEvents()

      ' The sheet name is read but not used here. Rows are taken from mySourceTable, and this
      ' connection is only opened and then closed at the end.
      ExcelConnection = ExcelOpenConnection(DataSourceFileNameTextBox.Text)
      Dim sheetName As String = ExcelGetSheetName(ExcelConnection)

      myEventList.SetEventStatus("OpenDatabase", Design.EventList.Status.Done)
      Application.DoEvents()

      '' Prepare data tables
      myEventList.SetEventStatus("PrepareDatabase", Design.EventList.Status.Active)
      Application.DoEvents()

      ' The lookups below use DataTable.Select on these in-memory copies. A unit, group or article
      ' added for one source row is therefore found by later rows in the same file.
      Dim ArticleUnitsTable As New SqlTable(ConnectionString, "ArticleUnitsTable", True)
      Dim ArticleGroupsTable As New SqlTable(ConnectionString, "ArticleGroupsTable", True)
      Dim ArticleTable As New SqlTable(ConnectionString, "ArticlesTable", True)

      myEventList.SetEventStatus("PrepareDatabase", Design.EventList.Status.Done)
      Application.DoEvents()

      Dim EnterNo As Integer = 0

      myEventList.SetEventStatus("UpdateArticles", Design.EventList.Status.Active)
      Application.DoEvents()
      myEventList.SetEventStatus("InsertArticles", Design.EventList.Status.Active)
      Application.DoEvents()

      Dim UpdateNumber As Integer = 0
      Dim InsertNumber As Integer = 0
      ' Stays 1 unless a Standard group has to be created because the group column is unmapped and
      ' no groups exist.
      Dim DefaultGroupIDInt As Integer = 1

      EnterNo = 0
      For Each mySourceRow As DataRow In mySourceTable.Rows
        Dim WriteRow As Boolean = True
        ' EnterNo counts every source row, so the header check applies only to the first row.
        If DataSourceFirstRowHasColumnNamesCheckBox.Checked And EnterNo = 0 Then
          WriteRow = False
        End If
        If WriteRow Then

          ' Reset for each row, so a row with an empty group cell falls back to group ID 1.
          Dim ArticleGroupIDInt As Integer = 1
          '' Units
          Dim ImportedProductGroupRows As DataRow() = Nothing
          If UnitIndex >= 0 Then

            ' Single quotes are doubled for the Select filter syntax. An empty unit cell never
            ' creates a unit row.
            ImportedProductGroupRows = ArticleUnitsTable.Select("Description='" & mySourceRow(UnitIndex).ToString.Replace("'", "''") & "'")

            If ImportedProductGroupRows.Length = 0 And mySourceRow(UnitIndex).ToString.Length > 0 Then

              Dim myArticleUnitRow As DataRow = ArticleUnitsTable.NewRow
              myArticleUnitRow("Description") = mySourceRow(UnitIndex).ToString
              myArticleUnitRow("CreatedBy") = System.Environment.MachineName & "\" & System.Environment.UserName
              myArticleUnitRow("CreatedDateTime") = Now
              ArticleUnitsTable.Rows.Add(myArticleUnitRow)
              ArticleUnitsTable.Save(True)

            End If

          End If

          '' Product groups
          If GroupIndex >= 0 Then
            ' The same stripped text is used for the lookup and as the stored description. For
            ' example, "Bröd & Bullar" is stored and matched as "Bröd  Bullar".
            Dim myGroupStr As String = mySourceRow(GroupIndex).ToString.Replace("'", "").Replace("&", "")
            ImportedProductGroupRows = ArticleGroupsTable.Select("Description='" & myGroupStr & "'")
            If ImportedProductGroupRows.Length > 0 Then
              ' Column 0 of the first matching group row is taken as the group ID.
              If Not ImportedProductGroupRows(0) Is System.DBNull.Value Then ArticleGroupIDInt = CInt(ImportedProductGroupRows(0)(0))
            ElseIf mySourceRow(GroupIndex).ToString.Length > 0 Then
              Dim myArticleGroupRow As DataRow = ArticleGroupsTable.NewRow
              ' New groups get fixed defaults: VatID 1, sales account 3051 and cost account 4010.
              myArticleGroupRow("Number") = ""
              myArticleGroupRow("Description") = myGroupStr
              myArticleGroupRow("VatID") = 1
              myArticleGroupRow("SalesAccountNumber") = 3051
              myArticleGroupRow("CostAccountNumber") = 4010
              myArticleGroupRow("NotifyMessage") = ""
              ArticleGroupsTable.Rows.Add(myArticleGroupRow)
              ArticleGroupsTable.Save(True)
              ' The new group's ID is read from ArticleGroupsTable.ID right after the save.
              ArticleGroupIDInt = ArticleGroupsTable.ID
            End If
          Else
            ' With no group column, a "Standard" group is created only when no groups exist, and
            ' rows then use its ID. Otherwise every row keeps group ID 1.
            If ArticleGroupsTable.Rows.Count = 0 Then
              Dim myArticleGroupRow As DataRow = ArticleGroupsTable.NewRow
              myArticleGroupRow("Number") = ""
              myArticleGroupRow("Description") = "Standard"
              myArticleGroupRow("VatID") = 1
              myArticleGroupRow("SalesAccountNumber") = 3051
              myArticleGroupRow("CostAccountNumber") = 4010
              myArticleGroupRow("NotifyMessage") = ""
              ArticleGroupsTable.Rows.Add(myArticleGroupRow)
              ArticleGroupsTable.Save(True)
              DefaultGroupIDInt = ArticleGroupsTable.ID
            End If
          End If

          Dim NewArticle As Boolean = False
          Dim DataRow As DataRow

          If NumberIndex >= 0 Then
            ' Matches on the first 20 characters of the number, with quotes doubled. A match is
            ' updated in place because it already belongs to ArticleTable. Otherwise a new row is
            ' prepared.
            ImportedProductGroupRows = ArticleTable.Select("Number='" & Strings.Left(mySourceRow(NumberIndex).ToString, 20).Replace("'", "''") & "'")
            If ImportedProductGroupRows.Length > 0 Then
              DataRow = ImportedProductGroupRows(0)
              Try
                ' Any failure setting Active is ignored so the row can still be imported.
                DataRow("Active") = True
              Catch ex As Exception
              End Try
              DataRow("ModifiedDateTime") = Now
              DataRow("ModifiedBy") = System.Environment.MachineName & "\" & System.Environment.UserName
            Else
              DataRow = ArticleTable.NewRow
              Try
                DataRow("Active") = True
              Catch ex As Exception
              End Try
              DataRow("CreatedDateTime") = Now
              DataRow("CreatedBy") = System.Environment.MachineName & "\" & System.Environment.UserName
              NewArticle = True
            End If
          Else
            DataRow = ArticleTable.NewRow
            Try
              DataRow("Active") = True
            Catch ex As Exception
            End Try
            DataRow("CreatedDateTime") = Now
            DataRow("CreatedBy") = System.Environment.MachineName & "\" & System.Environment.UserName
            NewArticle = True
          End If

          Try

            ' Padding to 20 and then cutting keeps the Substring call from throwing on short
            ' values. "ABC" stays "ABC", and a 25-character value keeps its first 20 characters.
            ' Existing articles keep their stored number.
            If NumberIndex >= 0 And NewArticle Then
              DataRow("Number") = mySourceRow(NumberIndex).ToString.PadRight(20).Substring(0, 20).Trim
            ElseIf NewArticle Then
              DataRow("Number") = ""
            End If

            If BarCodeIndex >= 0 Then
              ' Cut to 50 characters the same way as the number.
              DataRow("BarCode") = mySourceRow(BarCodeIndex).ToString.PadRight(50).Substring(0, 50).Trim
            ElseIf NewArticle Then
              DataRow("BarCode") = ""
            End If

            If DescriptionIndex >= 0 Then
              DataRow("Description") = mySourceRow(DescriptionIndex).ToString.PadRight(50).Substring(0, 50).Trim
            ElseIf NewArticle Then
              DataRow("Description") = ""
            End If

            If CostIndex >= 0 Then
              ' Copied without conversion. A value the column rejects throws, and the row goes to
              ' the error table.
              DataRow("PurchasePrice") = mySourceRow(CostIndex)
            ElseIf NewArticle Then
              DataRow("PurchasePrice") = 0
            End If

            If GroupIndex >= 0 Then
              DataRow("ArticleGroupID") = ArticleGroupIDInt
            ElseIf DataRow("ArticleGroupID") Is System.DBNull.Value Or NewArticle Then
              DataRow("ArticleGroupID") = DefaultGroupIDInt
            End If

            If UnitIndex >= 0 Then
              DataRow("UnitCode") = mySourceRow(UnitIndex).ToString
            ElseIf (DataRow("UnitCode") Is System.DBNull.Value) Or NewArticle Then
              DataRow("UnitCode") = ""
            End If

            If SellIndex >= 0 Then
              ' The file gives prices including VAT. The price excluding VAT is the included price
              ' times 1 - SubtractProcent/100, read from the VatTable row for the group's VatID.
              ' With SubtractProcent 20, an included price of 125 gives 100. If the group or VAT
              ' row is not found, the factor stays 0.8. VatTable is queried once for every row
              ' that has a sell price.
              Dim IncVatPercent As Decimal = 0.8D
              If Not DataRow("ArticleGroupID") Is System.DBNull.Value Then
                Dim ImportedProductGroupRows2 As DataRow() = ArticleGroupsTable.Select("ID=" & DataRow("ArticleGroupID").ToString)
                If ImportedProductGroupRows2.Length > 0 Then
                  Dim tblVat As SqlTable
                  tblVat = New SqlTable(ConnectionString, "VatTable", True, , String.Format("ID={0}", ImportedProductGroupRows2(0)("VatID").ToString))
                  If tblVat.Rows.Count > 0 Then
                    IncVatPercent = 1 - (tblVat.Rows(0)("SubtractProcent") / 100)
                  End If
                End If
              End If
              DataRow("SellPriceInclVat") = mySourceRow(SellIndex)
              DataRow("SellPrice") = DataRow("SellPriceInclVat") * IncVatPercent
            ElseIf NewArticle Then
              DataRow("SellPriceInclVat") = 0
              DataRow("SellPrice") = 0

            End If

            ' These flags are written only for articles with a non-empty number. When the number
            ' column is unmapped, new articles get Number "" and these columns are left unset.
            If DataRow("Number").ToString.Trim.Length > 0 Then
              If ActiveIndex >= 0 Then
                Try
                  ' A DBNull cell leaves the stored value unchanged, for Active and for each flag
                  ' below.
                  If Not mySourceRow(ActiveIndex) Is System.DBNull.Value Then DataRow("Active") = mySourceRow(ActiveIndex)
                Catch
                End Try
              ElseIf NewArticle Then
                Try
                  DataRow("Active") = True
                Catch
                End Try
              End If


              If BongHotIndex >= 0 Then
                If Not mySourceRow(BongHotIndex) Is System.DBNull.Value Then DataRow("BongHot") = mySourceRow(BongHotIndex)
              ElseIf NewArticle Then
                DataRow("BongHot") = False
              End If

              If HotValueIndex >= 0 Then
                If Not mySourceRow(HotValueIndex) Is System.DBNull.Value Then DataRow("HotValue") = mySourceRow(HotValueIndex)
              ElseIf NewArticle Then
                ' New articles default to HotValue 1, and the other flags default to False.
                DataRow("HotValue") = 1
              End If

              If NeverDiscountThisArticleIndex >= 0 Then
                If Not mySourceRow(NeverDiscountThisArticleIndex) Is System.DBNull.Value Then DataRow("NeverDiscountThisArticle") = mySourceRow(NeverDiscountThisArticleIndex)
              ElseIf NewArticle Then
                DataRow("NeverDiscountThisArticle") = False
              End If


              If AdvertisementIndex >= 0 Then
                If Not mySourceRow(AdvertisementIndex) Is System.DBNull.Value Then DataRow("Advertisement") = mySourceRow(AdvertisementIndex)
              ElseIf NewArticle Then
                DataRow("Advertisement") = False
              End If

            End If

            DataRow("ModifiedBy") = System.Environment.MachineName & "\" & System.Environment.UserName
            DataRow("ModifiedDateTime") = Now

            ' Written only when mapped. The UPDATE after the loop turns any NULL stock value into
            ' 0.
            If InStockIndex >= 0 Then
              DataRow("InStock") = mySourceRow(InStockIndex)
            End If

            If NewArticle Then
              InsertNumber = InsertNumber + 1
              myEventList.SetEventStatus("InsertArticles", Design.EventList.Status.Active, InsertNumber.ToString + " rader", 50)
              Application.DoEvents()
              ' A new row joins the table only here, after all its fields are set. An updated row
              ' is already part of the table.
              ArticleTable.Rows.Add(DataRow)
            Else
              UpdateNumber = UpdateNumber + 1
              myEventList.SetEventStatus("UpdateArticles", Design.EventList.Status.Active, UpdateNumber.ToString + " rader", 50)
              Application.DoEvents()
            End If

            ' Saving after each row keeps a failure limited to that row. The Catch copies the
            ' source row to the error table and the loop goes on.
            ArticleTable.Save(True)
          Catch ex As Exception
            mySourceErrorTable.ImportRow(mySourceRow)
          End Try

        End If
        EnterNo += 1
      Next

      ArticleTable.Save(True)
      Globals.GetArticlesTable()

      Dim mySQLD As SQLData
      mySQLD = New SQLData(ConnectionString)
      ' Gives 0 stock to every article still holding NULL, such as new articles when no stock
      ' column is mapped.
      mySQLD.RunQuery("UPDATE ArticlesTable SET InStock=0 WHERE InStock IS NULL", False, True)


      ' The error count decides the status icons, the header text, and which button becomes the
      ' default.
      Dim ErrorRowCount As Integer = mySourceErrorTable.Rows.Count

      myEventList.SetEventStatus("UpdateArticles", Design.EventList.Status.Done, IIf(UpdateNumber > 0, UpdateNumber.ToString + " rader överförda", " "))
      Application.DoEvents()
      myEventList.SetEventStatus("InsertArticles", Design.EventList.Status.Done, IIf(InsertNumber > 0, InsertNumber.ToString + " rader överförda", " "))
      Application.DoEvents()

      If ErrorRowCount = 0 Then
        myEventList.SetEventStatus("Errors", Design.EventList.Status.Done)
        Application.DoEvents()
      Else
        myEventList.SetEventStatus("Errors", Design.EventList.Status.Errors, ErrorRowCount.ToString + " rader innehåller fel")
        Application.DoEvents()
      End If

      myEventList.SetEventStatus("CloseDatabase", Design.EventList.Status.Active)
      Application.DoEvents()
      ' Closed here and again in Finally. Closing an OleDbConnection that is already closed does
      ' nothing.
      ExcelConnection.Close()
      myEventList.SetEventStatus("CloseDatabase", Design.EventList.Status.Done)
      Application.DoEvents()

      If ErrorRowCount = 0 Then
        myEventList.ProgressIcon = Design.EventList.Status.Done
      Else
        myEventList.ProgressIcon = Design.EventList.Status.Errors
      End If
      Application.DoEvents()

      With EventListWizardPage
        .HeaderCaption = IIf(ErrorRowCount > 0, "Felaktigheter har hittats in dina rader!", "Dina val har verkställts med lyckat resultat")
        .SubHeaderCaption = IIf(ErrorRowCount > 0, "Tryck Nästa för att visa raderna", "")
      End With 'EventListWizardPage

      EventListWizardPage.HasFinishButton = True
      WizardTemplate1.btnFinish.Text = "&Stäng"
      If ErrorRowCount = 0 Then
        Me.AcceptButton = WizardTemplate1.btnFinish
      Else
        ' With errors, Next leads on to the rows that failed. Otherwise Close becomes the default.
        EventListWizardPage.HasNextButton = True
        Me.AcceptButton = WizardTemplate1.btnNext
      End If

    Catch ex As Exception
      ErrorHandler(ex, "ImportDialog_ExcelImportArticles")
      Throw ex
    Finally
      ' Makes sure the workbook connection is also closed when the import throws.
      If ExcelConnection IsNot Nothing Then ExcelConnection.Close()
      Cursor = Cursors.Default
    End Try
  End Sub

#Region " Error "

  ''' <summary>
  ''' Exports ErrorUltraGrid from row 0, column 0 into a new workbook with one sheet named "Blad1",
  ''' saves it to the chosen path, and opens it with its associated program. A FileNotFoundException
  ''' from Process.Start is ignored, so the save still completes without an error.
  ''' </summary>
  Private Sub ErrorSaveFileNameButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ErrorSaveFileNameButton.Click
    Try
      With TemplateSaveFileDialog
        ' Starts in the same folder as the source-file dialog.
        .InitialDirectory = DataSourceOpenFileDialog.InitialDirectory
        .FileName = "BelvoDex felrapport.xls"
        .Filter = "Microsoft Excel (*.xls)|*.xls"
        .DefaultExt = "xls"
        .Title = "Spara som"
      End With 'TemplateSaveFileDialog
      If TemplateSaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then

        Dim excelExporter As New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter()

        Dim workbook As New Infragistics.Documents.Excel.Workbook()
        Dim worksheet As Infragistics.Documents.Excel.Worksheet = workbook.Worksheets.Add("Blad1")

        excelExporter.Export(ErrorUltraGrid, worksheet, 0, 0)

        workbook.Save(TemplateSaveFileDialog.FileName, Nothing)
        Try
          System.Diagnostics.Process.Start(TemplateSaveFileDialog.FileName)
        Catch ex As IO.FileNotFoundException
        End Try

      End If
    Catch ex As Exception
      ErrorHandler(ex, "ImportDialog_ErrorSaveFileNameButton.Click")
      Throw ex
    End Try
  End Sub

#End Region

End Class
