' Exports data in two ways from the wizard dialog: a chosen database table goes to a spreadsheet
' workbook through a grid, and journaled sales receipts go to an SIE type 4 file. ActionComboBox
' decides which option panel is shown and whether the wizard offers Next or Finish, and the
' file-name buttons set a target path and enable Finish. Export binds a SqlTable to
' ErrorUltraGrid, then passes the grid to the Infragistics exporter. CreateFileByDate opens the
' shared FileWriter and calls WriteFileHeader and then WriteAccounts before writing #VER blocks.
' It then closes the writer and can email the file. FileWriter, ObservationAccountNumber and
' mySieFileName are form fields shared by these methods, so the header and account writers only
' work after the writer has been opened.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports System.IO
Imports BelvoDex.Core

Partial Public Class ImportGuideDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses how CreateFileByDate splits receipts into #VER blocks: Period writes one block for
    ''' the whole range and Day writes one per business day.
    ''' </summary>
    Public Enum Grouping As Integer
        Period = 0
        Day = 1
        Verification = 2
    End Enum

    ''' <summary>
    ''' Styles the grid whenever its layout is initialized. In import mode the first row of
    ''' mySourceTable supplies the column captions, so that table needs at least one row with as
    ''' many items as the grid has columns.
    ''' </summary>
    Private Sub ErrorUltraGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ErrorUltraGrid.InitializeLayout
        Try
            With ErrorUltraGrid
                .Text = ""
                .UseOsThemes = DefaultableBoolean.False
                .UseAppStyling = False
                ' ExtendLastColumn stretches the last column to fill whatever width the other
                ' columns leave.
                .DisplayLayout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
                .DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
                .DisplayLayout.ViewStyleBand = ViewStyleBand.OutlookGroupBy
                .DisplayLayout.Override.CellClickAction = CellClickAction.EditAndSelectText
                .DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
                .DisplayLayout.Override.CellPadding = 2
                ' Grouping is switched off even though the view style is OutlookGroupBy, so users
                ' cannot drag columns into group-by rows.
                .DisplayLayout.Override.AllowGroupBy = DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle

                'Om datat ska exporteras
                If myIsInExportMode Then
                    With .DisplayLayout.Bands(0)
                        If ExportTableComboBox.SelectedIndex = 0 Then 'artiklar
                        ElseIf ExportTableComboBox.SelectedIndex = 1 Then 'grupper
                        End If
                    End With
                Else
                    With .DisplayLayout.Bands(0)
                        For i = 0 To .Columns.Count - 1
                            ' Column i takes its caption from cell i of the source's first row,
                            ' which treats that row as the header line of the imported data.
                            .Columns(i).Header.Caption = mySourceTable.Rows(0).Item(i).ToString
                        Next
                    End With
                End If
            End With
        Catch ex As Exception
            ' Errors are reported and swallowed here, so a failure partway leaves the grid only
            ' partly styled.
            Globals.ErrorHandler(ex, "ImportDialog_ErrorGrid.InitilizeLayout")
        End Try
    End Sub

    ''' <summary>
    ''' Picks the workbook path. Only an OK result stores the path and enables Finish; cancelling
    ''' leaves the earlier path and button state as they were.
    ''' </summary>
    Private Sub ExportFileNameButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportFileNameButton.Click
        Try

            myFileSaveDialog = New SaveFileDialog

            With myFileSaveDialog
                ' Filter index 1 is .xls and index 2 is .xlsx. DefaultExt adds .xls when the user
                ' types a name without an extension.
                .Filter = "Microsoft Excel 97-2003 (*.xls)|*.xls|Microsoft Excel 2007 (*.xlsx)|*.xlsx"
                .DefaultExt = "xls"
                .Title = "Spara som"
                .FileName = ""

                .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                ' RestoreDirectory puts the process's current directory back after the dialog
                ' closes, so later relative paths are unaffected.
                .RestoreDirectory = True
            End With

            Dim result As DialogResult = myFileSaveDialog.ShowDialog()

            If result = Windows.Forms.DialogResult.OK Then
                ExportFileNameTextBox.Text = myFileSaveDialog.FileName
                DataSourceWizardPage.HasFinishButton = True
                ' Making Finish the AcceptButton lets Enter complete the wizard right after a file
                ' is chosen.
                Me.AcceptButton = WizardTemplate1.btnFinish
                With WizardTemplate1
                    .btnFinish.Focus()
                End With
            End If

        Catch ex As Exception
            Globals.ErrorHandler(ex, "ImportDialog_ExportFileNameButton.Click")
            ' Reports the error and then rethrows it, so the exception also reaches the code that
            ' raised the click.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads the table chosen in ExportTableComboBox (0 articles, 1 article groups, 2 cash buttons)
    ''' into ErrorUltraGrid, writes the grid to the sheet "Blad1" and saves it as fileName. It then
    ''' opens the file in its associated program. Any other index leaves DataSource as Nothing, and
    ''' that value is still assigned to the grid.
    ''' </summary>
    Private Sub Export(ByVal fileName As String)
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim DataSource As DataTable = Nothing
            Select Case ExportTableComboBox.SelectedIndex
                Case 0 'Artikel
                    Dim testsql As String = "SELECT * FROM " & _
   "(SELECT     ArticlesTable.*, ArticleGroupsTable.*, VatTable.* " & _
   "FROM       VatTable LEFT OUTER JOIN " & _
   "ArticleGroupsTable ON VatTable.ID = ArticleGroupsTable.VatID RIGHT OUTER JOIN " & _
   "ArticlesTable ON ArticleGroupsTable.ID = ArticlesTable.ArticleGroupID " & _
   ") AS ArticleTableView " & _
   "ORDER BY ArticlesTable.Number ASC "
                    ' The view name and the query passed to SqlTable decide which rows and columns
                    ' the grid, and therefore the sheet, will contain.
                    DataSource = New SqlTable(ConnectionString, "ArticlesTableView", Globals.ArticleGridSqlString, False)
                Case 1 'Artikelgrupper
                    Dim BestPriceSqlQuery As String = "SELECT ArticleGroupsTable.*, VatTable.* " & _
   "FROM   VatTable RIGHT OUTER JOIN ArticleGroupsTable " & _
   "       ArticleGroupsTable ON VatTable.ID = ArticleGroupsTable.VatID " & _
   "ORDER BY ArticleGroupsTable.Number ASC"
                    DataSource = New SqlTable(ConnectionString, "ArticleGroupsTableView", BestPriceSqlQuery, False)
                Case 2 'Snabbval
                    DataSource = New SqlTable(ConnectionString, "CashButtonsTableView", "SELECT * FROM CashButtonsTable ORDER BY ID", False)
            End Select
            ' The flag is true only while DataSource is assigned, because that assignment raises
            ' InitializeLayout and the handler must skip the import-mode header captions.
            myIsInExportMode = True
            ErrorUltraGrid.DataSource = DataSource
            myIsInExportMode = False
            ' Save errors are reported and swallowed in this inner block, so the method still goes
            ' on to try to open the file.
            Try
                Dim Wb As New Workbook
                Dim Ws As Worksheet = Wb.Worksheets.Add("Blad1")
                Dim Uge As New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
                ' The exporter writes the grid's rows starting at the sheet's top-left cell, row 0
                ' and column 0.
                Uge.Export(ErrorUltraGrid, Ws, 0, 0)
                Wb.Save(fileName, Nothing)
            Catch ex As Exception
                Globals.ErrorHandler(ex, "ImportDialog_Export")
            End Try

            Try
                ' Process.Start on a document path opens it with its associated program. A missing
                ' file or a missing file association is silently ignored.
                System.Diagnostics.Process.Start(fileName)
            Catch objException As System.IO.FileNotFoundException
            Catch objException As System.ComponentModel.Win32Exception
            End Try
        Catch ex As Exception
            Globals.ErrorHandler(ex, "ImportDialog.Export")
            ' Only errors that reach this outer handler show a message to the user.
            MsgBox("Ett fel uppstod vid exporten. Ett meddelande kommer att skickas till supporten om felet.", MsgBoxStyle.Critical, "Export")
        Finally
            ' The cursor is restored in Finally, so it returns to normal on every path.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shows exactly one of three panels for the chosen action: 0 import, 1 table export, 2 SIE
    ''' export. All three are placed at the same location and width, so they overlay one another.
    ''' Hiding all three first keeps a panel from an earlier choice from staying visible.
    ''' </summary>
    Private Sub ActionComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActionComboBox.SelectedIndexChanged
        Try
            DataSourceGroupBox.Visible = False
            ExportGroupBox.Visible = False
            SieGroupBox.Visible = False

            Select Case ActionComboBox.SelectedIndex
                Case 0 'Importera
                    With DataSourceGroupBox
                        .Location = New Point(16, 78)
                        .Width = 685
                    End With
                    DataSourceNextLabel.Text = "Tryck Nästa när du är klar för att välja mål och koppla dina fält"
                    DataSourceWizardPage.HasFinishButton = False
                    ' Next is only ever set to true here, so an import with no existing file keeps
                    ' whatever Next state it had before.
                    If System.IO.File.Exists(DataSourceFileNameTextBox.Text) Then DataSourceWizardPage.HasNextButton = True
                    DataSourceGroupBox.Visible = True
                Case 1 'Exportera
                    With ExportGroupBox
                        .Location = New Point(16, 78)
                        .Width = 685
                    End With
                    DataSourceNextLabel.Text = "Ange tabell och vad du vill spara filen som och tryck på Slutför"
                    ' Both export actions end on this page with Finish, so Next is hidden.
                    DataSourceWizardPage.HasNextButton = False
                    ExportGroupBox.Visible = True
                Case 2 'Exportera
                    With SieGroupBox
                        .Location = New Point(16, 78)
                        .Width = 685
                    End With

                    DataSourceNextLabel.Text = "Välj hur du vill exportera din SIE fil och tryck på Slutför"

                    DataSourceWizardPage.HasNextButton = False
                    ' Finish appears when the SIE file exists or the name box holds more than 10
                    ' characters. Any name built by SieFromDateTimePicker_ValueChanged passes this
                    ' test, because its date part " yyyy-MM-dd - yyyy-MM-dd.si" alone is 27
                    ' characters.
                    If System.IO.File.Exists(SieFileNameTextBox.Text) Or SieFileNameTextBox.TextLength > 10 Then DataSourceWizardPage.HasFinishButton = True
                    SieGroupBox.Visible = True
            End Select
        Catch ex As Exception
            Globals.ErrorHandler(ex, "ImportDialog_ActionComboBox.SelectedIndecChange")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Picks the SIE target. The previous name is offered, and its folder is used as the start
    ''' folder only when mySieFileName holds a drive path (contains ":\") whose folder exists;
    ''' otherwise the Documents folder is used.
    ''' </summary>
    Private Sub SieFileNameButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SieFileNameButton.Click
        Try

            myFileSaveDialog = New SaveFileDialog

            With myFileSaveDialog
                .Filter = "SIE4 Verifikationsfil (*.si;*.se)|*.si;*.se"
                .DefaultExt = "si"
                .Title = "Spara som"
                .FileName = Path.GetFileName(mySieFileName)
                If mySieFileName.Contains(":\") Then
                    If Directory.Exists(Path.GetDirectoryName(mySieFileName)) Then
                        .InitialDirectory = Path.GetDirectoryName(mySieFileName)
                    Else
                        .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                    End If
                Else
                    .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                End If
                .RestoreDirectory = True
            End With

            Dim result As DialogResult = myFileSaveDialog.ShowDialog()

            If result = Windows.Forms.DialogResult.OK Then
                mySieFileName = myFileSaveDialog.FileName
                ' Calls the date handler directly to rebuild the displayed name from the new path
                ' and the current date range.
                SieFromDateTimePicker_ValueChanged(Nothing, Nothing)
                DataSourceWizardPage.HasFinishButton = True
                Me.AcceptButton = WizardTemplate1.btnFinish
                With WizardTemplate1
                    .btnFinish.Focus()
                End With
            End If

        Catch ex As Exception
            Globals.ErrorHandler(ex, "ImportDialog_SieFileNameButton.Click")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes the SIE file for receipts between fromDate and toDate and returns a Swedish message
    ''' for the user on every path instead of throwing. The order is: query, settings, open the
    ''' writer, header, accounts, verification blocks, close, and then the optional email. Errors
    ''' rethrown from the helper writers reach the outer Catch, which closes the writer.
    ''' </summary>
    Private Function CreateFileByDate(ByVal filePath As String, ByVal fromDate As Date, ByVal toDate As Date, ByVal exportGrouping As Grouping) As String
        Try
            Dim ProfitUnit As String = ""

            Dim SubAccountName As String
            Dim VerName As String
            Dim Verifikat As String
            Dim SieTrans As String

            Dim sie As BelvoDex.Common.Sie = New BelvoDex.Common.Sie
            ' A business day runs from 06:00 up to 06:00 the next morning, so toDate gets one extra
            ' day to take in that last night. With fromDate D and toDate T, the window is D 06:00
            ' up to T+1 06:00. Only journaled receipts (State <= 0 with a JournalNumber) are counted.
            Dim ExportTable As DataView = sie.GetSalesAccounts2(ConnectionString, String.Format("CreatedDateTime>='{0:yyyy-MM-dd 06:00}' AND CreatedDateTime<'{1:yyyy-MM-dd 06:00}' AND State<=0 AND JournalNumber IS NOT NULL", fromDate, toDate.AddDays(1)))

            ' Returns before the writer is opened, so no file is created when there is nothing to
            ' export.
            If ExportTable.Count = 0 Then
                Return "Det finns inga journalförda kvitton i vald period att exportera!"
            End If

            ' ProfitUnit becomes "1", a tab and the unit, and is later wrapped in braces on the
            ' day-grouped #TRANS lines. For example, unit 10 gives "{1<TAB>10}". If SettingsTable
            ' has no rows, ObservationAccountNumber keeps whatever value it already had.
            If SettingsTable.Rows.Count > 0 Then
                Try
                    ' A missing column or a conversion error is ignored here and simply leaves
                    ' ProfitUnit empty.
                    If SettingsTable.Rows(0).Item("ProfitUnit") IsNot DBNull.Value Then
                        ProfitUnit = "1" & vbTab & SettingsTable.Rows(0).Item("ProfitUnit")
                    End If
                Catch ex As Exception

                End Try

                ' When the setting is empty it is filled with 1399 and saved, and
                ' ObservationAccountNumber is set to 1399 as well.
                If SettingsTable.Rows(0).Item("DiffAccountNumber") IsNot DBNull.Value Then
                    ObservationAccountNumber = SettingsTable.Rows(0).Item("DiffAccountNumber")
                Else
                    SettingsTable.Rows(0).Item("DiffAccountNumber") = 1399
                    ObservationAccountNumber = 1399
                    SettingsTable.Save(False)
                End If
            End If

            SubAccountName = ""
            VerName = ""

            Try
                ' Code page 437 matches the "#FORMAT PC8" record the header declares. Passing
                ' False overwrites any existing file. If the file cannot be opened, a message is
                ' returned before anything is written.
                FileWriter = New StreamWriter(filePath, False, System.Text.Encoding.GetEncoding(437))
            Catch ex As Exception
                Return String.Format("Ett fel uppstod när vi försökte skriva till filen {0}{1}{1}Troligen innehåller filnamnet ogiltiga tecken eller så är filen öppen i ett annat program.", _
                    filePath, vbCrLf)
            End Try

            WriteFileHeader()

            ' WriteAccounts writes ObservationAccountNumber into rows of this view that have no
            ' account. Period grouping reuses this view, so its #TRANS rows get the substitute
            ' account. Day grouping queries again per day and sets the substitute per row.
            WriteAccounts(ExportTable)


            ' A single-day range is forced to Period, which writes one #VER named "Kassakvitton D
            ' - D". This also changes which grouping text the email reports.
            If toDate = fromDate Then exportGrouping = Grouping.Period

            Select Case exportGrouping
                Case Grouping.Day
                    Dim d As Date = fromDate
                    ' Steps through each business day from fromDate to toDate inclusive. Each day
                    ' gets its own 06:00-06:00 window and its own #VER, and days without rows
                    ' write nothing.
                    While d < toDate.AddDays(1)
                        ' Each pass queries one business day, from d at 06:00 to d+1 at 06:00. For
                        ' a three-day range, d takes fromDate, fromDate+1 and fromDate+2, and the
                        ' loop stops at toDate+1.
                        ExportTable = sie.GetSalesAccounts2(ConnectionString, String.Format("CreatedDateTime>='{0:yyyy-MM-dd 06:00}' AND CreatedDateTime<'{1:yyyy-MM-dd 06:00}' AND State<=0 AND JournalNumber IS NOT NULL", d, d.AddDays(1)))
                        If ExportTable.Count > 0 Then

                            Verifikat = String.Empty
                            ' The verification text takes JournalNumber from the day's first row
                            ' only.
                            VerName = "Journalnr " & ExportTable(0).Item("JournalNumber")
                            ' #VER fields: two empty quoted fields for series and number, the date
                            ' as yyyyMMdd, and the quoted text, followed by "{" to open the
                            ' transaction list.
                            Verifikat = Verifikat & "#VER" & Chr(9) & Chr(34) & Chr(34) & Chr(9) & Chr(34) & Chr(34) & Chr(9) & String.Format("{0:yyyyMMdd}", d) & Chr(9) & Chr(34) & VerName & Chr(34) & Chr(13) & Chr(10) & _
                                                                    "{" & Chr(13) & Chr(10)

                            For Each Row As DataRowView In ExportTable
                                If Row.Item("AccountNumber") Is DBNull.Value Then Row.Item("AccountNumber") = ObservationAccountNumber
                                ' The amount gets two decimals, a decimal comma becomes a point,
                                ' and the result is padded to at least 9 characters. In a comma
                                ' culture, 1234.5 becomes "1234,50", then "1234.50", then "
                                ' 1234.50". Longer values are not cut.
                                SieTrans = Chr(9) & "#TRANS" & Chr(9) & Row.Item("AccountNumber") & Chr(9) & _
                                "{" & ProfitUnit & "}" & Chr(9) & String.Format("{0:0.00}", Row.Item("Amount")).Replace(",", ".").PadLeft(9) & Chr(13) & Chr(10)

                                Verifikat = Verifikat & SieTrans
                            Next

                            FileWriter.Write(Verifikat)
                            FileWriter.Write("}" & vbCrLf)

                        End If
                        d = d.AddDays(1)
                    End While
                Case Grouping.Period
                    ' The Period block is dated toDate and covers the whole range in one
                    ' verification.
                    VerName = String.Format("Kassakvitton {0:yyyyMMdd} - {1:yyyyMMdd}", fromDate, toDate)

                    Verifikat = String.Empty
                    Verifikat = Verifikat & "#VER" & Chr(9) & Chr(34) & Chr(34) & Chr(9) & Chr(34) & Chr(34) & Chr(9) & String.Format("{0:yyyyMMdd}", toDate) & Chr(9) & Chr(34) & VerName & Chr(34) & Chr(13) & Chr(10) & _
                                                    "{" & Chr(13) & Chr(10)

                    For Each Row As DataRowView In ExportTable
                        ' Period lines use an empty object list "{}", so ProfitUnit is not applied
                        ' to them.
                        SieTrans = Chr(9) & "#TRANS" & Chr(9) & Row.Item("AccountNumber") & Chr(9) & _
                        "{}" & Chr(9) & String.Format("{0:0.00}", Row.Item("Amount")).Replace(",", ".").PadLeft(9) & Chr(13) & Chr(10)

                        Verifikat = Verifikat & SieTrans
                    Next

                    FileWriter.Write(Verifikat)
                    FileWriter.Write("}" & vbCrLf)

                Case Grouping.Verification
            End Select
            ' The writer is closed before the email step so that File.ReadAllBytes reads the
            ' complete, flushed file.
            FileWriter.Close()
            ' Email is attempted only when the box is non-empty and contains "@"; otherwise only
            ' the file-created message is returned.
            If SieEmailTextBox.TextLength > 0 And SieEmailTextBox.Text.Contains("@") Then
                Dim DateMsg As String = "Filen är grupperad per dag och Z-journal nummer och ger dig ett verifikat per dag."
                ' The message depends on exportGrouping after the single-day override, so a
                ' one-day Day export is described as period grouping.
                If exportGrouping = Grouping.Period Then DateMsg = "Filen är inte grupperad per dag och Z-journal nummer utan ger dig ett verifikat för hela perioden."
                Try
                    Dim wsEmailGateway As BelvoDex.wsEmailGateway.EmailGateway = New BelvoDex.wsEmailGateway.EmailGateway
                    ' The subject uses the client's OrgNumber and the two picker values as yyMMdd,
                    ' not the fromDate and toDate parameters. The file is attached under its own
                    ' file name, and Send's Boolean result selects the reply.
                    Dim returnValue As Boolean = wsEmailGateway.Send( _
                        "YOUR-EMAIL-GATEWAY-KEY", _
                        SieEmailTextBox.Text, _
                        String.Format("SIE fil för {0} ({1:yyMMdd}-{2:yyMMdd})", ClientTable.Rows(0).Item("OrgNumber"), SieFromDateTimePicker.Value, SieToDateTimePicker.Value), _
                        String.Format("<html><body><span style='font-family:Verdana; font-size:9pt;'>Hej,<p>Här är den SIE fil du skapat från BelvoDex Kassa med försäljningen du haft. Filen importerar du, eller den person som bokför, i ditt ekonomisystem.</p><p>{0}</p><br/>Med vänlig hälsning<br />BelvoDex Teamet</p></span></body></html>", DateMsg), _
                        File.ReadAllBytes(filePath), _
                        Path.GetFileName(filePath))
                    If returnValue Then
                        Return "SIE filen har skickat med epost."
                    Else
                        Return "Fel uppstod när vi försökte skicka filen med e-post!"
                    End If
                Catch ex As Exception
                    ' The failure message names SieFileNameTextBox's text, the displayed name, as
                    ' the file to send by hand.
                    Return "Fel uppstod när vi försökte skicka filen med epost till " & SieEmailTextBox.Text & vbCrLf & "Skicka filen " & SieFileNameTextBox.Text & " manuellt."
                End Try
            Else
                Return "SIE filen " & SieFileNameTextBox.Text & " har skapats. Importera filen i ditt ekonomisystem."
            End If

        Catch ex As Exception
            ' Closes the writer if it is open, so a failure partway does not leave the file
            ' locked.
            If FileWriter IsNot Nothing Then FileWriter.Close()
            Globals.ErrorHandler(ex, "ImportDialog_Sie_CreateFileByDate")
            Return "Fel uppstod, kontakta supporten för assistans!"
        End Try
    End Function

    ''' <summary>
    ''' Writes the SIE identification records, each ending in LF only. "20" is put in front of the
    ''' version's Major part, so Major 5, Minor 1 and Build 7 give "205.1.7". #GEN carries today's
    ''' date. The first row of ClientTable must exist, and any failure is wrapped and rethrown to
    ''' CreateFileByDate.
    ''' </summary>
    Private Sub WriteFileHeader()
        Try
            With FileWriter
                .Write("#FLAGGA" & Chr(9) & "0" & Chr(10))
                .Write("#PROGRAM" & Chr(9) & Chr(34) & "BelvoDex Kassa" & Chr(34) & Chr(9) & _
                   String.Format("""20{0}.{1}.{2}""", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build) & Chr(10))
                .Write("#FORMAT" & Chr(9) & "PC8" & Chr(10))
                .Write("#GEN" & Chr(9) & Now.ToString("yyyyMMdd") & Chr(9) & Chr(34) & "Kassa" & Chr(34) & Chr(10))
                .Write("#SIETYP" & Chr(9) & "4" & Chr(10))
                .Write("#FNAMN" & Chr(9) & Chr(34) & ClientTable.Rows(0).Item("Name") & Chr(34) & Chr(10))
                .Write("#ORGNR" & Chr(9) & Chr(34) & ClientTable.Rows(0).Item("OrgNumber") & Chr(34) & Chr(10))
            End With
        Catch ex As Exception
            Globals.ErrorHandler(ex, "ImportDialog_Sie_WriteFileHeader")
            Throw New Exception("An error occured while writing SIE-fileheader!", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one #KONTO line per row of the view, so duplicate account numbers in the view give
    ''' duplicate #KONTO lines. Failures are wrapped and rethrown to the caller.
    ''' </summary>
    Private Sub WriteAccounts(ByVal accountsView As DataView)
        Try
            For Each row As DataRowView In accountsView
                If row("AccountNumber") Is DBNull.Value Then row("AccountNumber") = ObservationAccountNumber
                FileWriter.Write("#KONTO" & Chr(9) & row("AccountNumber") & Chr(9) & Chr(34) & row("AccountName") & Chr(34) & Chr(13) & Chr(10))
            Next
        Catch ex As Exception
            Globals.ErrorHandler(ex, "ImportDialog_Sie_WriteAccounts")
            Throw New Exception("An error occured while writing SIE-accounts!", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one #VER per run of rows with the same CashID, so the rows must come grouped by
    ''' CashID in rising order. The sum of each block's amounts is kept in balance. If it is not
    ''' zero when the block ends, a #TRANS to ObservationAccountNumber with the negated sum is
    ''' added, and the block is recorded in UnbalancedVerificationsID and
    ''' UnbalancedVerificationBlocks. For example, 100.00 and -99.50 leave 0.50, so a line of -0.50
    ''' is added.
    ''' </summary>
    Private Sub WriteVerifications(ByVal accountsView As DataView, Optional ByVal verText As String = "")
        Try
            Dim lastID As String = "0"
            Dim verifikat As String = String.Empty
            Dim balance As Decimal = Decimal.Zero

            Dim isFirst As Boolean = True

            For Each row As DataRowView In accountsView
                ' A greater CashID means a new receipt: the open block is finished and a new one
                ' is started before this row's line is added.
                If row("CashID") > lastID Then

                    ' lastID "0" means no block is open yet, so the first row only opens a block.
                    If lastID > "0" Then
                        If Not balance = Decimal.Zero Then
                            verifikat = verifikat & vbTab & "#TRANS" & vbTab & _
                            ObservationAccountNumber & vbTab & "{}" & vbTab & _
                            String.Format("{0:0.00}", (balance * -1)).Replace(",", ".").PadLeft(9) & vbCrLf

                            UnbalancedVerificationsID.Add(lastID)
                            ' The recorded block text includes the balancing line and the closing
                            ' "}" but no line break.
                            UnbalancedVerificationBlocks += verifikat & "}"
                        End If

                        FileWriter.Write(verifikat)
                        FileWriter.Write("}" & vbCrLf)
                    End If

                    verifikat = String.Empty
                    balance = Decimal.Zero

                    ' The verification text is "Journalnr N" when JournalNumber is above zero and
                    ' verText otherwise. Its date comes from the row's Date column.
                    verifikat = verifikat & "#VER" & vbTab & Chr(34) & Chr(34) & vbTab & Chr(34) & Chr(34) & vbTab & _
                    CDate(row("Date")).ToString("yyyyMMdd") & vbTab & Chr(34) & _
                    IIf(row("JournalNumber") > 0, "Journalnr " & row("JournalNumber"), verText) & Chr(34) & vbCrLf & _
                    "{" & vbCrLf

                    lastID = row("CashID")

                End If

                verifikat = verifikat & vbTab & "#TRANS" & vbTab & row.Item("AccountNumber") & vbTab & ("{}" & vbTab) & String.Format("{0:0.00}", row.Item("Amount")).Replace(",", ".").PadLeft(9) & vbCrLf
                balance += row("Amount")
            Next

            ' The last block is still open after the loop, so it gets the same balancing and
            ' writing here.
            If Not balance = Decimal.Zero Then
                verifikat = verifikat & vbTab & "#TRANS" & vbTab & _
                ObservationAccountNumber & vbTab & "{}" & vbTab & _
                String.Format("{0:0.00}", (balance * -1)).Replace(",", ".").PadLeft(9) & vbCrLf

                UnbalancedVerificationsID.Add(lastID)
                UnbalancedVerificationBlocks += verifikat & "}"
            End If

            FileWriter.Write(verifikat)
            FileWriter.Write("}" & vbCrLf)

        Catch ex As Exception
            Globals.ErrorHandler(ex, "ImportDialog_Sie_WriteVerifications")
            Throw New Exception("An error occured while writing SIE-verifications!", ex)

        End Try
    End Sub

    ''' <summary>
    ''' Handles both date pickers. It removes every ".si" from mySieFileName and appends "
    ''' yyyy-MM-dd - yyyy-MM-dd.si" for the two dates, so "kassa.si" becomes "kassa &lt;from&gt; -
    ''' &lt;to&gt;.si". Any error leaves the text unchanged.
    ''' </summary>
    Private Sub SieFromDateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SieFromDateTimePicker.ValueChanged, SieToDateTimePicker.ValueChanged
        Try
            SieFileNameTextBox.Text = String.Format("{0} {1:yyyy-MM-dd} - {2:yyyy-MM-dd}.si", mySieFileName.Replace(".si", ""), SieFromDateTimePicker.Value, SieToDateTimePicker.Value)
        Catch ex As Exception

        End Try
    End Sub
End Class
