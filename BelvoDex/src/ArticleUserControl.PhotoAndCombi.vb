' Handles the article editor's photo, barcode context menu, purchase-price visibility and the
' combination-discount tab, where other articles are linked to the current article through
' CombiArticlesTable. A photo is chosen in SelectPicture, which shows it, marks the form changed
' and stamps the article's image time in ArticlesTable. Linked articles are added either from a
' search dialog or by scanning barcodes in a modal dialog whose CombiAddByBarCode event is handled
' here. Both add paths reject duplicates, save one row, reload CombiFilterGrid, re-run
' CombiFilterGrid_SelectionChanged to refresh button states and raise CombiArticles_HasChanged;
' removal repeats the same reload steps after a DELETE. The combi checkbox hides the ordinary
' article fields, and license flags force some of them hidden.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports BelvoDex.Apps
Imports BelvoDex.Core
Imports BelvoDex.Data
Imports BelvoDex.Design
Imports BelvoDex.Pos
Imports System.IO

Partial Public Class ArticleUserControl
    Inherits System.Windows.Forms.UserControl

#Region " Properties "
    ''' <summary>
    ''' Visar/gömmer inköpspris
    ''' </summary>
    Private Sub HidePurchasePriceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HidePurchasePriceToolStripMenuItem.Click
        Try
            ' The menu item's checked state drives both the editor and the PurchasePrice column in
            ' the grid's first band, so the two views stay in step, and the state is stored in the
            ' registry under Settings/BelvoDex.
            PurchasePriceNumericEditor.Visible = Not HidePurchasePriceToolStripMenuItem.Checked
            FilterGrid.Grid.DisplayLayout.Bands(0).Columns("PurchasePrice").Hidden = HidePurchasePriceToolStripMenuItem.Checked
            SetRegistryValue("HidePurchasePrice", HidePurchasePriceToolStripMenuItem.Checked, "Settings", "BelvoDex")
            Logg($"Dolt/visat inköpspris på varufliken - Synlig:{HidePurchasePriceToolStripMenuItem.Checked}", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

#End Region

    
    ''' <summary>
    ''' Runs each time the barcode menu opens, so the items follow the current license and text. The
    ''' EAN13 items appear only when the EAN13 app is licensed, and Cut and Copy are enabled only
    ''' when the barcode box has text; an empty box disables both.
    ''' </summary>
    Private Sub BarCodeContextMenuStrip_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles BarCodeContextMenuStrip.Opening
        Try
            Dim Ean13LicenseExists = LicenseInfo.IsAppPresent("EAN13")
            Me.BarCodeLine1ToolStripMenuItem.Visible = Ean13LicenseExists
            Me.CreateEAN13CodeToolStripMenuItem.Visible = Ean13LicenseExists
            Me.Ean13SettingsToolStripMenuItem.Visible = Ean13LicenseExists
            Me.BarCodeCutToolStripMenuItem.Enabled = BarCodeTextEditor.TextLength() <> 0
            Me.BarCodeCopyToolStripMenuItem.Enabled = BarCodeTextEditor.TextLength() <> 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared picture picker with the add title; SelectPicture does all the work.
    ''' </summary>
    Private Sub ImageUltraButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageUltraButton.Click

        Try
            SelectPicture("Lägg till bild på vara")
        Catch ex As Exception
            ErrorHandler(ex, "ArticleUserControl.ImageUltraButton.Click")
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user choose an image file, checks its size under the PINCHOS license, shows it in
    ''' PhotoUltraPictureBox and records the file name and full path in myImageFileName and
    ''' myImagePath. Cancelling the dialog or refusing the size leaves the current picture and these
    ''' fields untouched.
    ''' </summary>
    Private Sub SelectPicture(title As String)
        Try
            Dim OpenFileDialog1 As New System.Windows.Forms.OpenFileDialog
            With OpenFileDialog1
                ' With the PINCHOS license only JPEG files are offered, with no all-files entry;
                ' otherwise the common image types plus all files are listed, with png as the
                ' default extension.
                If LicenseInfo.IsAppPresent("PINCHOS") Then
                    .Filter = "Bilder (*.jpg;*.jpeg)|*.jpg;*.jpeg"
                    .DefaultExt = "jpg"
                Else
                    .Filter = "Bilder (*.png;*.jpg;*.jpeg;*.gif;*.bmp;*.tif;*.tiff)|*.png;*.jpg;*.jpeg;*.gif;*.bmp;*.tif;*.tiff|Alla filer (*.*)|*.*"
                    .DefaultExt = "png"
                End If
                .Title = title
                .FileName = ""
                ' The start folder is the in-memory ImagePath, replaced by the folder stored in
                ' the registry only when that value is non-empty and the folder still exists.
                .InitialDirectory = ImagePath
                Dim rvImagePath As String = GetRegistryValue("ImagePath", "", "Settings", "BelvoDex")
                If rvImagePath.ToString.Length > 0 Then
                    If Directory.Exists(rvImagePath) Then
                        .InitialDirectory = rvImagePath
                    End If
                End If
                If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' The chosen folder is written to the registry right after OK and before the
                    ' size check, so even a refused file updates the remembered folder.
                    SetRegistryValue("ImagePath", System.IO.Path.GetDirectoryName(.FileName), "Settings", "BelvoDex")

                    If LicenseInfo.IsAppPresent("PINCHOS") Then
                        Dim fi = My.Computer.FileSystem.GetFileInfo(.FileName)
                        ' Size bands in bytes under PINCHOS: above 629145 and below 786432 asks
                        ' for confirmation, above 786432 is refused, and anything else, including
                        ' exactly 786432, passes without a prompt. Example: a 700 KB file is
                        ' 716800 bytes, so the prompt shows 700Kb and the picture is used only on
                        ' Yes.
                        If fi.Length < 786432 And fi.Length > 629145 Then
                            ' Yes falls through the empty branch and goes on to load the picture;
                            ' No leaves the method before anything is changed.
                            If MsgBox($"Bilden är {fi.Length / 1024}Kb och får max vara 768Kb (0.75Mb) vilket är på gränsen. Vill du fortsätta med att använda den här bilden?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, title) = MsgBoxResult.Yes Then
                            Else
                                Exit Sub
                            End If
                        ElseIf fi.Length > 786432 Then
                            MsgBox("Bilden får inte vara större än 768Kb (0.75Mb)", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, title)
                            Exit Sub
                        End If
                    End If

                    ImagePath = System.IO.Path.GetDirectoryName(.FileName)

                    With PhotoUltraPictureBox
                        ' The previous image is disposed only after the new one is assigned, so
                        ' the picture box never holds a disposed image; Image.FromFile keeps the
                        ' file open for as long as the image lives.
                        Dim oldImage = TryCast(.Image, Image)
                        .Image = Image.FromFile(OpenFileDialog1.FileName)
                        If oldImage IsNot Nothing Then oldImage.Dispose()
                        .Visible = True
                    End With
                    ' The add button and the picture box are shown alternately; the remove handler
                    ' reverses this pair.
                    ImageUltraButton.Visible = False
                    myImageFileName = .FileName

                    FormHasChanged()

                    myImagePath = IO.Path.GetFullPath(.FileName)
                    ' The image timestamp is written straight to ArticlesTable for the current ID,
                    ' apart from the form's own save.
                    RunSqlQuery($"UPDATE ArticlesTable SET ImageModifiedDateTime='{Date.Now}' WHERE ID={ID}")

                End If
            End With
        Catch ex As Exception
            ErrorHandler(ex, "ArticleUserControl.SelectPicture")
        End Try
    End Sub

    ''' <summary>
    ''' Reuses SelectPicture with a different dialog title; the old image is replaced and disposed
    ''' there.
    ''' </summary>
    Private Sub ImageChangeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageChangeToolStripMenuItem.Click
        Try
            SelectPicture("Ändra bild på vara")
        Catch ex As Exception
            ErrorHandler(ex, "ArticleUserControl.ImageChangeToolStripMenuItem.Click")
        End Try
    End Sub

    Private Sub ImageRemoveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageRemoveToolStripMenuItem.Click
        Try
            With PhotoUltraPictureBox
                Dim oldImage = TryCast(.Image, Image)
                ' The box is cleared before the old image is disposed so nothing paints a disposed
                ' image.
                .Image = Nothing
                If oldImage IsNot Nothing Then oldImage.Dispose()
                .Visible = False
            End With
            ImageUltraButton.Visible = True
            ' The file name becomes the literal text "nothing" rather than Nothing, and the form
            ' is then marked as changed.
            myImageFileName = "nothing"
            FormHasChanged()
        Catch ex As Exception
            ErrorHandler(ex, "ArticleUserControl.ImageRemoveToolStripMenuItem.Click")
        End Try
    End Sub

    Private Sub ImageCopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageCopyToolStripMenuItem.Click
        Try
            ' Copies the image currently shown in the picture box to the clipboard.
            My.Computer.Clipboard.SetImage(PhotoUltraPictureBox.Image)
        Catch ex As Exception
            ErrorHandler(ex, "ArticleUserControl.ImageCopyToolStripMenuItem.Click")
        End Try
    End Sub

    Private Sub PhotoUltraPictureBox_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PhotoUltraPictureBox.MouseHover
        Try
            With PhotoUltraPictureBox
                ' Hovering gives the picture box a rounded light border as a highlight; MouseLeave
                ' removes it again.
                .BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
                .Appearance.BorderColor = Color.FromArgb(213, 223, 229)
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PhotoUltraPictureBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PhotoUltraPictureBox.MouseLeave
        Try
            With PhotoUltraPictureBox
                .BorderStyle = Infragistics.Win.UIElementBorderStyle.None
            End With
        Catch ex As Exception
        End Try
    End Sub

#Region "KombinationsRabatt"
    Private Sub UltraTabControl1_ActiveTabChanging(sender As Object, e As Infragistics.Win.UltraWinTabControl.ActiveTabChangingEventArgs) Handles UltraTabControl1.ActiveTabChanging
        Try
            If e.Tab.Key = "Combi" And Not myCombiHasInitilizeGrid Then
            End If
        Catch ex As Exception
            ErrorHandler(ex, "ArticlesUserControl.ActiveTabChanging")
        End Try
    End Sub

    ''' <summary>
    ''' Hides every column in the first band, then shows only Description and Number at visible
    ''' positions 1 and 2, sorted by Description. Row height, vertical centering and the active and
    ''' selected row looks come from the shared GridActiveRowAppearance and
    ''' GridSelectedRowAppearance.
    ''' </summary>
    Private Sub CombiFilterGrid_InitializeLayout(ByRef grid As Infragistics.Win.UltraWinGrid.UltraGrid) Handles CombiFilterGrid.InitializeLayout
        WriteConsole("")
        Try
            grid.DisplayLayout.Override.MinRowHeight = 20
            grid.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            grid.DisplayLayout.Override.ActiveRowAppearance = GridActiveRowAppearance
            grid.DisplayLayout.Override.SelectedRowAppearance = GridSelectedRowAppearance
            With grid.DisplayLayout.Bands(0)
                For i = 0 To .Columns.Count - 1
                    .Columns(i).Hidden = True
                Next
                Dim VisiblePosition = 1
                With .Columns("Description")
                    .Hidden = False
                    .Header.Caption = "Benämning"
                    .Header.VisiblePosition = VisiblePosition
                    .SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
                    .Width = 180
                End With
                ' The second argument is the descending flag, so False sorts ascending to match
                ' the indicator set above.
                .SortedColumns.Add(.Columns("Description"), False)
                With .Columns("Number")
                    .Hidden = False
                    .Header.Caption = "Nummer"
                    .Header.VisiblePosition = VisiblePosition + 1
                    VisiblePosition += 1
                End With
            End With
        Catch ex As Exception
            ErrorHandler(ex, "CombiFilterGrid.InitializeLayout")
        End Try
    End Sub

    Private Sub AddByBarCodeButton_Click(sender As Object, e As EventArgs) Handles AddByBarCodeButton.Click
        ' wasOpen is read before the Try so Finally knows whether to reopen the port; a Nothing
        ' port leaves it False and the port is neither closed nor reopened.
        Dim wasOpen As Boolean
        If myMainFormBarCodeReaderSerialPort IsNot Nothing Then
            wasOpen = myMainFormBarCodeReaderSerialPort.IsOpen
        End If
        Try
            If wasOpen Then
                ' The main form's scanner port is closed while the dialog is open, so the dialog
                ' can read the scanner itself when UseBarCodeScanner is True.
                myMainFormBarCodeReaderSerialPort.Close()
            End If
            ' The dialog is held in a WithEvents field so its CombiAddByBarCode event reaches the
            ' handler below while ShowDialog blocks here.
            myCombiAddByBarCodeDialog = New CombiAddByBarCodeDialog()
            With myCombiAddByBarCodeDialog
                .UseBarCodeScanner = wasOpen
                .ShowDialog(Me)
            End With
        Catch ex As Exception
            ErrorHandler(ex, "ArticleUserControl.AddByBarCodeButton.Click")
        Finally
            ' Finally disposes the dialog and restores the port even when ShowDialog throws.
            If myCombiAddByBarCodeDialog IsNot Nothing Then
                myCombiAddByBarCodeDialog.Dispose()
            End If
            If wasOpen Then
                myMainFormBarCodeReaderSerialPort.Open()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs once per scanned barcode while the scan dialog is open and reports each outcome in the
    ''' dialog's InfoLabel: green for added, red for a duplicate or an unknown barcode.
    ''' </summary>
    Private Sub myCombiAddByBarCodeDialog_CombiAddByBarCode(ByVal barCode As String) Handles myCombiAddByBarCodeDialog.CombiAddByBarCode
        'Kärnan i den här metoden hämtas ut en rad ur ArticlesTable som matchar streckkoden.
        'Med den raden som grund hittar en ny rad som skall läggas till eller en konstatering att
        'artikeln redan finns i tabellen CombiArticlesTable.
        Try
            ' Single quotes in the barcode are doubled so the value stays one SQL string literal;
            ' for example 12'3 becomes BarCode='12''3'. When several articles share the barcode,
            ' only the first returned row is used.
            Dim aT As New BelvoDex.Core.SqlTable(ConnectionString,
                                                  "ArticlesTable",
                                                  True,
                                                  "*",
                                                  $"BarCode='{Replace(barCode, "'", "''")}'",
                                                  "",
                                                  False)
            If aT.Rows.Count > 0 Then
                'En artikel hittades utifrån angiven streckkod. Ett uppslag görs i tabellen CombiArticlesTable.
                'Där kolupmnen ArticlesCombiID pekar på artikeln vi skall addera kombiartikeln till.
                Dim cA = New Core.SqlTable(ConnectionString,
                                                      "CombiArticlesTable",
                                                      True,
                                                      "*",
                                                      $"ArticlesCombiID={ID} AND ArticleID={aT.Rows(0)("ID")}",
                                                      "",
                                                      False)
                'Nu kontrolleras om den funna artikeln som skall kopplas på, redan finns där.
                If cA.Rows.Count = 0 Then
                    'Artikeln finns inte redan så den skall läggas till i CombiArticlesTable
                    Dim rW = cA.NewRow()
                    ' The link row stores the combi article's ID, the scanned article's ID and its
                    ' number; Save(False) writes it before the grid is reloaded.
                    rW("ArticlesCombiID") = ID
                    rW("ArticleID") = aT.Rows(0)("ID")
                    rW("ArticleNumber") = aT.Rows(0)("Number")
                    cA.Rows.Add(rW)
                    cA.Save(False)

                    'Datamaterialet i CombiArticlesTable har ändrat och därmed kan den kopplade
                    'grid:en ladda om sig.
                    CombiFilterGrid.RunFilter($"ArticlesCombiID={ID}", True, False)
                    ' Called with Nothing only to recompute the button states after the reload;
                    ' the handler does not read the row argument.
                    CombiFilterGrid_SelectionChanged(Nothing)
                    RaiseEvent CombiArticles_HasChanged()
                    With myCombiAddByBarCodeDialog.InfoLabel
                        'Presentera för operatören att artikeln lades till och visa även informationstext
                        'om att enheten kan anvädnas vidare för att lägga till nya artiklar (scanna nya
                        'streckkoder) genom att dra dem och att uppladdningen avslutas genom att klicka
                        'på knappen Stäng.
                        .Text = $"Steckkoden {barCode} har lagts till.{vbNewLine}{vbNewLine}" &
                                "Dra nästa streckkod eller tryck Stäng" & VbNewLine &
                                "för att avsluta inmatningen."
                        .ForeColor = Color.Green
                    End With
                    ' This handler runs on the UI thread inside the modal dialog's loop, so
                    ' DoEvents lets the label repaint before the next scan arrives.
                    Application.DoEvents()
                Else
                    'Den funna artikeln finns redan i CombiArticlesTable och kan bara läggas till en gång.
                    'Operatören informeras om att dubbletter inte är tillåtna.
                    With myCombiAddByBarCodeDialog.InfoLabel
                        .Text = $"Steckkoden {barCode} är redan tillagd!"
                        .ForeColor = Color.Red
                    End With
                    Application.DoEvents()
                End If
            Else
                'Ingen artikel med angiven streckkod hittades. Därför presenteras åtgärden och ingen rad
                'alls läggs till.
                With myCombiAddByBarCodeDialog.InfoLabel
                    .Text = $"Steckkoden {barCode} hittades inte!"
                    .ForeColor = Color.Red
                End With
                Application.DoEvents()
            End If
        Catch ex As Exception
            ErrorHandler(ex, $"ArticleUserControl.myCombiAddByBarCodeDialog.CombiAddByBarCode {barCode}")
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same add path as the barcode handler, but the article comes from
    ''' SearchArticlesDialog, whose ID and Number fill the link row. An existing pair of
    ''' ArticlesCombiID and ArticleID is reported in an InformationDialog and nothing is saved.
    ''' </summary>
    Private Sub AddCombiButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddCombiButton.Click
        Try
            Dim d As New SearchArticlesDialog(True)
            If d.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim CA As New Core.SqlTable(ConnectionString,
                                                          "CombiArticlesTable",
                                                          True,
                                                          "*",
                                                          $"ArticlesCombiID={ID} AND ArticleID={d.ID}",
                                                          "",
                                                          False)
                ' The lookup filter returns existing rows for exactly this pair, so an empty
                ' result means the article is not linked yet.
                If CA.Rows.Count = 0 Then
                    Dim rW = CA.NewRow()
                    rW("ArticlesCombiID") = ID
                    rW("ArticleID") = d.ID
                    rW("ArticleNumber") = d.Number
                    CA.Rows.Add(rW)
                    CA.Save(False)
                    'Datamaterialet har ändrat och därmed kan den kopplade
                    'grid:en ladda om sig.
                    CombiFilterGrid.RunFilter($"ArticlesCombiID={ID}", True, False)
                    CombiFilterGrid_SelectionChanged(Nothing)
                    RaiseEvent CombiArticles_HasChanged()
                Else
                    With New InformationDialog
                        .Text = "Dublett!"
                        .TextLabel.Text = "Varan finns redan på den här kombinationsrabatten!"
                        .Height = 240
                        .ShowDialog(Me)
                    End With
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "ArticleUserControl.AddCombiButton.Click")
        End Try
    End Sub

    Private Sub RemoveCombiButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveCombiButton.Click
        Try
            ' Deletes the link of the first selected grid row by its CombiID cell after a Yes/No
            ' confirmation, then reloads the grid, refreshes the buttons and raises
            ' CombiArticles_HasChanged like the add paths.
            Dim row = CombiFilterGrid.Grid.Selected.Rows(0)
            If row IsNot Nothing Then
                If MsgBox("Vill du ta bort den kopplade varan?", MsgBoxStyle.YesNo, "Ta bort") = MsgBoxResult.Yes Then
                    With New SQLData(ConnectionString)
                        .RunQuery($"DELETE FROM CombiArticlesTable WHERE ID={row.Cells("CombiID").Value}", False, True, 0)
                    End With
                    CombiFilterGrid.RunFilter($"ArticlesCombiID={ID}", True, False)
                    CombiFilterGrid_SelectionChanged(Nothing)
                    RaiseEvent CombiArticles_HasChanged()
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "ArticleUserControl.RemoveCombiButton.Click")
        End Try
    End Sub

    Private Sub CombiFilterGrid_SelectionChanged(ByRef row As System.Data.DataRow) Handles CombiFilterGrid.SelectionChanged
        Try
            ' Button states depend on the combi settings, not on the row argument. Both add
            ' buttons are enabled only when the discount amount is nonzero, the quantity is
            ' positive, both dates are set and the article has an ID; removing also needs a
            ' selected row. Example: amount 10, quantity 2, both dates set and ID 0 disables both
            ' add buttons, since a link row needs the combi article's ID.
            If CombiDiscountAmountUltraNumericEditor.Value <> 0 And CombiQuantityUltraNumericEditor.Value > 0 And Not CombiStartDateUltraDateTimeEditor.Value = Nothing And Not CombiEndDateUltraDateTimeEditor.Value = Nothing Then
                AddByBarCodeButton.Enabled = ID <> 0
                AddCombiButton.Enabled = ID <> 0
                RemoveCombiButton.Enabled = CombiFilterGrid.Grid.Selected.Rows.Count <> 0
            Else
                AddByBarCodeButton.Enabled = False
                AddCombiButton.Enabled = False
                RemoveCombiButton.Enabled = False
            End If
        Catch ex As Exception
            ErrorHandler(ex, "ArticleUserControl.CombiFilterGrid.SelectionChanged")
        End Try
    End Sub

    Private Sub CombiFilterGrid_Load(sender As Object, e As EventArgs) Handles CombiFilterGrid.Load
    End Sub

    ''' <summary>
    ''' Checking the combi box hides the ordinary article fields, while license flags force some
    ''' fields hidden in both states. Example: with NAV2015 licensed, the barcode, stock quantity,
    ''' stock place and purchase fields stay hidden either way, and StockQuantityLinkLabel is shown
    ''' only under NAV2015, whatever the checkbox says.
    ''' </summary>
    Private Sub CombiUltraCheckEditor_CheckedChanged(sender As Object, e As EventArgs) Handles CombiUltraCheckEditor.CheckedChanged
        Try
            ' The number fields toggle with the checkbox only under NAV2015 or VBS; otherwise
            ' their visibility is left as it was.
            If LicenseInfo.IsAppPresent("NAV2015") Or LicenseInfo.IsAppPresent("VBS") Then
                NumberLabel.Visible = Not CombiUltraCheckEditor.Checked
                NumberTextBox.Visible = Not CombiUltraCheckEditor.Checked
            End If
            BarCodeLabel.Visible = IIf(LicenseInfo.IsAppPresent("NAV2015"), False, Not CombiUltraCheckEditor.Checked)
            BarCodeTextEditor.Visible = IIf(LicenseInfo.IsAppPresent("NAV2015"), False, Not CombiUltraCheckEditor.Checked)
            GroupLabel.Visible = Not CombiUltraCheckEditor.Checked
            GroupUltraComboEditor.Visible = Not CombiUltraCheckEditor.Checked
            UnitLabel.Visible = Not CombiUltraCheckEditor.Checked
            UnitUltraComboEditor.Visible = Not CombiUltraCheckEditor.Checked
            StockLabel.Visible = IIf(LicenseInfo.IsAppPresent("VBS"), False, Not CombiUltraCheckEditor.Checked)
            StockQuantityUltraNumericEditor.Visible = IIf(LicenseInfo.IsAppPresent("NAV2015") Or LicenseInfo.IsAppPresent("VBS"), False, Not CombiUltraCheckEditor.Checked)
            StockQuantityLinkLabel.Visible = LicenseInfo.IsAppPresent("NAV2015")
            PlaceInStockLabel.Visible = IIf(LicenseInfo.IsAppPresent("NAV2015") Or LicenseInfo.IsAppPresent("VBS"), False, Not CombiUltraCheckEditor.Checked)
            PlaceInStockUltraTextEditor.Visible = IIf(LicenseInfo.IsAppPresent("NAV2015") Or LicenseInfo.IsAppPresent("VBS"), False, Not CombiUltraCheckEditor.Checked)
            PurchaseLabel.Visible = IIf(LicenseInfo.IsAppPresent("NAV2015") Or LicenseInfo.IsAppPresent("VBS"), False, Not CombiUltraCheckEditor.Checked)
            ' The purchase price also stays hidden while the hide-purchase-price menu item is
            ' checked, matching HidePurchasePriceToolStripMenuItem_Click.
            PurchasePriceNumericEditor.Visible = IIf(LicenseInfo.IsAppPresent("NAV2015") Or LicenseInfo.IsAppPresent("VBS") Or HidePurchasePriceToolStripMenuItem.Checked, False, Not CombiUltraCheckEditor.Checked)
            SellPriceLabel.Visible = Not CombiUltraCheckEditor.Checked
            SellPriceInclNumericEditor.Visible = Not CombiUltraCheckEditor.Checked
        Catch ex As Exception
            ErrorHandler(ex, "ArticleUserControl.CombiUltraCheckEditor.CheckedChanged")
        End Try
    End Sub

#End Region

#Region "Snabböversiktens statuseventhändelse"
    Private Sub FilterGrid_StatusMessage(message As String) Handles FilterGrid.StatusMessage
        Try
            ' Re-raises the overview grid's status text as this control's own StatusMessage event
            ' so that listeners of this control receive it.
            RaiseEvent StatusMessage(message)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

#End Region

End Class
