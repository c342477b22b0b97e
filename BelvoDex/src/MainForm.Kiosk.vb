' Implements the kiosk side of the main form: editing the kiosk button panel through a context
' menu, the kiosk settings and logotype, and leaving kiosk mode. Every button edit goes through
' each button's Template row: copy reads it, paste writes it and calls UpdateFromTemplate, and the
' other edits change the button and call UpdateToTemplate. myButtonCopyTable and myButtonIsCutted
' act as a one-slot clipboard shared by copy, cut, paste and the menu's Opening handler. The
' context menu is attached to the buttons only in ReceiptControl_KioskChangeButtons, and
' ReceiptControl_KioskCloseChangeButtons saves the panel and reloads its table. Setup,
' change-buttons and close actions are gated by KioskUnlock.
Imports BelvoDex.Plugins
Imports BelvoDex.Core
Imports System.IO
Imports baxi_dotnet
Imports iPhoneLib

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents, IPluginHost

    ''' <summary>
    ''' Finds the kiosk button whose Command.Function equals functionName. When there is no panel,
    ''' no match or an exception, it returns a new button built from Nothing instead of Nothing, so
    ''' callers can read properties of the result without a null check.
    ''' </summary>
    Private Function KioskGetButton(ByVal functionName As String) As CashTouchUltraButton
        Try
            If myKioskButtonsPanel Is Nothing Then
                Return New CashTouchUltraButton(Nothing)
            End If

            For Each B As CashTouchUltraButton In myKioskButtonsPanel.Buttons
                If B.Command.Function = functionName Then
                    Return B
                End If
            Next
            Return New CashTouchUltraButton(Nothing)
        Catch ex As Exception
            Return New CashTouchUltraButton(Nothing)
        End Try
    End Function

    ''' <summary>
    ''' System buttons are recognised by comparing the function string with enum names. The same
    ''' KioskPayment and KioskCancelReceipt test is used in the Opening handler to disable this
    ''' item, and here it also blocks removal if the item is reached another way.
    ''' </summary>
    Private Sub KioskRemoveButtonToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KioskRemoveButtonToolStripMenuItem.Click
        Try
            Dim B As CashTouchUltraButton = DirectCast(sender.Owner, ContextMenuStrip).SourceControl
            If B.Command.Function.ToString = CashButtonPanel.Functions.KioskPayment.ToString Or B.Command.Function.ToString = CashButtonPanel.Functions.KioskCancelReceipt.ToString Or B.Command.Function.ToString = CashButtonPanel.Functions.NotAssigned.ToString Then
                MsgBox("Den här knappen är en systemknapp och kan inte tas bort!", MsgBoxStyle.Exclamation, "Ta bort knapp")
            Else
                ' ResetButton turns the slot back into an empty one. The button is then enabled
                ' again so the emptied slot can still be right-clicked while editing.
                myKioskButtonsPanel.ResetButton(B)

                B.Enabled = True
                Logg(String.Format("Tagit bort kiosk knapp {0}", B.Caption), "BelvoDex")
            End If
        Catch ex As Exception
            ErrorHandler(ex, "KioskCloseToolStripMenuItem_Click")
        End Try
    End Sub

    Private Sub KioskChangeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KioskChangeToolStripMenuItem.Click
        Try
            ' The right-clicked button comes from the menu's SourceControl, which is why these
            ' handlers only work when the menu is attached to a button.
            Dim B As CashTouchUltraButton = DirectCast(sender.Owner, ContextMenuStrip).SourceControl
            Dim F As New ButtonPropertiesDialog(B, myKioskButtonsPanel)
            F.ShowDialog(Me)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub KioskPictureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KioskPictureToolStripMenuItem.Click
        Try
            Dim myButton As CashTouchUltraButton = DirectCast(sender.Owner, ContextMenuStrip).SourceControl
            ' The menu item's text records whether the button has a picture. The Opening handler
            ' sets it from Appearance.ImageBackground before this handler runs, so the text
            ' decides between removing and adding.
            If KioskPictureToolStripMenuItem.Text = "Ta bort bild" Then
                ' ta bort bild 
                With myButton
                    .Appearance.Image = Nothing
                    ' Both bitmaps are disposed before their references are cleared. Photo and
                    ' ImageBackground are separate instances, so each must be freed on its own.
                    If .Appearance.ImageBackground IsNot Nothing Then .Appearance.ImageBackground.Dispose()
                    If .Photo IsNot Nothing Then .Photo.Dispose()
                    .Appearance.ImageBackground = Nothing
                    ' Without an image the button shows its Caption as text again.
                    .Text = .Caption
                    myButton.ImageFileName = ""
                    myButton.Photo = Nothing
                    .UpdateToTemplate()
                End With
                KioskPictureToolStripMenuItem.Text = "Lägg till bild..."
            Else
                ' Lägg till bild                
                Dim F As New OpenFileDialog
                With F
                    .Filter = "Bilder (*.png;*.jpg;*.gif;*.tif;*.bmp)|*.png;*.jpg;*.gif;*.tif;*.bmp|Alla filer (*.*)|*.*"
                    .DefaultExt = "png"
                    .Title = "Lägg till bild på knappen"
                    .FileName = ""
                    .InitialDirectory = ImagePath
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        With myButton
                            ' The file is loaded twice, giving Photo and ImageBackground separate
                            ' Bitmap instances. Each is an in-memory copy, so the file is not
                            ' kept open.
                            If .Photo IsNot Nothing Then .Photo.Dispose()
                            .Photo = KioskLoadImage(F.FileName)
                            .ImageFileName = F.FileName
                            With .Appearance
                                If .ImageBackground IsNot Nothing Then .ImageBackground.Dispose()
                                .ImageBackground = KioskLoadImage(F.FileName)
                                ' kolla om bilden är stor - isåfall sträck ut den lite 
                                If .ImageBackground.Width > myButton.Width * 4 Then
                                    .ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
                                Else
                                    .ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Centered
                                End If
                            End With
                            ' ImageSize takes the loaded bitmap's size, and the text is cleared so
                            ' only the picture shows.
                            .ImageSize = .Appearance.ImageBackground.Size
                            .Text = ""
                            myButton.UpdateToTemplate()
                        End With
                        ' The chosen folder is kept in ImagePath and becomes the dialog's starting
                        ' folder next time.
                        ImagePath = System.IO.Path.GetDirectoryName(F.FileName)
                    End If
                End With
            End If

        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub KioskContextMenuStrip_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles KioskContextMenuStrip.Opening
        Try
            ' disable everything 
            NyttToolStripMenuItem.Enabled = False
            KioskNewToolStripMenuItem.Visible = False
            KioskNewArticleToolStripMenuItem.Enabled = False
            KioskNewLayerToolStripMenuItem1.Enabled = False
            KioskChangeToolStripMenuItem.Enabled = False
            KioskCopyToolStripMenuItem.Enabled = False
            KioskCutToolStripMenuItem.Enabled = False
            KioskPasteToolStripMenuItem.Enabled = False
            KioskPictureToolStripMenuItem.Enabled = False
            KioskRemoveButtonToolStripMenuItem.Enabled = False

            ' change context dependant on right-clicked item type 
            Dim B As CashTouchUltraButton = DirectCast(sender, ContextMenuStrip).SourceControl

            ' A button whose function contains "NotAssigned" is an empty slot. Filled slots get
            ' the change, copy, cut, remove and picture items, while empty slots get new article
            ' and paste.
            If Not B.Command.Function.Contains("NotAssigned") Then

                KioskChangeToolStripMenuItem.Enabled = True
                KioskCopyToolStripMenuItem.Enabled = True
                ' Payment and cancel-receipt buttons can be copied and edited but never cut or
                ' removed.
                If B.Command.Function.ToString = CashButtonPanel.Functions.KioskPayment.ToString Or B.Command.Function.ToString = CashButtonPanel.Functions.KioskCancelReceipt.ToString Then
                    KioskCutToolStripMenuItem.Enabled = False
                    KioskRemoveButtonToolStripMenuItem.Enabled = False
                Else
                    KioskCutToolStripMenuItem.Enabled = True
                    KioskRemoveButtonToolStripMenuItem.Enabled = True
                End If
                KioskPasteToolStripMenuItem.Enabled = False
                KioskPictureToolStripMenuItem.Enabled = True
                If B.Appearance.ImageBackground IsNot Nothing Then
                    KioskPictureToolStripMenuItem.Text = "Ta bort bild"
                Else
                    KioskPictureToolStripMenuItem.Text = "Lägg till bild..."
                End If

            Else

                NyttToolStripMenuItem.Enabled = True
                KioskNewToolStripMenuItem.Enabled = True
                KioskNewArticleToolStripMenuItem.Enabled = True
                KioskNewArticleToolStripMenuItem.Text = "Ny vara"
                ' Paste is offered only on an empty slot and only while the clipboard table
                ' exists. Pasting after a cut sets it to Nothing, so the item stays off until the
                ' next copy or cut.
                If myButtonCopyTable IsNot Nothing Then
                    KioskPasteToolStripMenuItem.Enabled = True
                Else
                    KioskPasteToolStripMenuItem.Enabled = False
                End If

            End If

        Catch ex As Exception
            ErrorHandler(ex, "KioskContextMenuStrip_Opening")
        End Try
    End Sub

    Private Sub KioskAddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NyttToolStripMenuItem.Click
        Try
            Dim B As CashTouchUltraButton = DirectCast(sender.Owner, ContextMenuStrip).SourceControl
            With New SearchArticlesDialog(False)
                .Text = "Välj vara att knyta till den här knappen"

                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The article the user picked is looked up in ArticlesTable by its ID; for ID
                    ' 5 the filter is "ID=5". If no row matches, the button is left as it was.
                    Dim DR() As DataRow = DirectCast(ArticlesTable, DataTable).Select(String.Format("ID={0}", .ID))
                    If DR.Length > 0 Then
                        ' WizardButtonAppearance is created once and its colours are set again on
                        ' every call. The same Appearance object is assigned to each button filled
                        ' this way.
                        If WizardButtonAppearance Is Nothing Then
                            WizardButtonAppearance = New Infragistics.Win.Appearance
                        End If
                        With WizardButtonAppearance
                            .BackColor = Color.FromArgb(249, 224, 199)
                            .BackColor2 = Color.FromArgb(233, 149, 66)
                            .ForeColor = Color.FromArgb(214, 45, 14)
                        End With

                        With B
                            .Appearance = WizardButtonAppearance
                            .Text = DR(0)("Description")
                            .Caption = .Text
                            .Font = New Font(.Font.Name, 12, Drawing.FontStyle.Regular)
                            .Type = CashTouchUltraButton.ButtonType.KioskNormal
                            ' The article number is preferred. Number 1234 gives
                            ' GetArticleByNumber with Argument1 "'1234'" in quotes. With an empty
                            ' number it falls back to GetArticleByID with the bare ID, such as
                            ' "5".
                            If DR(0)("Number").ToString.Length > 0 Then
                                .Command.Function = CashButtonPanel.Functions.GetArticleByNumber.ToString
                                .Command.Argument1 = String.Format("'{0}'", DR(0)("Number"))
                            Else
                                .Command.Function = CashButtonPanel.Functions.GetArticleByID.ToString
                                .Command.Argument1 = DR(0)("ID").ToString
                            End If
                            .Command.Argument2 = ""
                            .UpdateToTemplate()
                        End With

                    End If
                End If
            End With

        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub KioskCopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KioskCopyToolStripMenuItem.Click
        Try
            Dim B As CashTouchUltraButton = DirectCast(sender.Owner, ContextMenuStrip).SourceControl
            KioskCopyButton(B)
            ' A copy clears the cut flag, so the clipboard is kept after a paste and the same
            ' button can be pasted many times.
            myButtonIsCutted = False
            Logg(String.Format("Kopierat knapp {0}", B.Caption), "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "KioskCopyToolStripMenuItem_Click")
        End Try
    End Sub

    Private Sub KioskCopyButton(ByRef button As CashTouchUltraButton)
        Try
            ' Each copy replaces the clipboard with a new SqlTable on KioskButtonsTable and adds
            ' one row to it. Paste reads that first row.
            myButtonCopyTable = New SqlTable(ConnectionString, "KioskButtonsTable", True, "*", "", "", True)

            Dim B As CashTouchUltraButton = button
            ' copy to myButtonCopyTable 
            Dim DR As DataRow = myButtonCopyTable.NewRow
            For Each C As DataColumn In B.Template.Table.Columns
                Select Case C.ColumnName
                    ' Identity and placement columns are skipped, so only content and look are
                    ' copied and a paste keeps the target slot's ID, name, size, position and
                    ' layer.
                    Case "ID", "Name", "Size", "Position", "LayerID", "LayerParentID"
                    Case Else
                        DR(C.ColumnName) = button.Template.Item(C.ColumnName)
                End Select
            Next
            myButtonCopyTable.Rows.Add(DR)
        Catch ex As Exception
            ErrorHandler(ex, "KioskCopyButton")
        End Try

    End Sub

    Private Sub KioskCutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KioskCutToolStripMenuItem.Click
        Try
            Dim B As CashTouchUltraButton = DirectCast(sender.Owner, ContextMenuStrip).SourceControl
            ' After the source is captured its slot is reset, and the cut flag makes the next
            ' paste clear the clipboard.
            ButtonCopy(B)
            myKioskButtonsPanel.ResetButton(B)
            myButtonIsCutted = True
            Logg(String.Format("Klippt ut knapp {0}", B.Caption), "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "KioskCutToolStripMenuItem_Click")
        End Try
    End Sub

    Private Sub KioskPasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KioskPasteToolStripMenuItem.Click
        Try
            Dim B As CashTouchUltraButton = DirectCast(sender.Owner, ContextMenuStrip).SourceControl
            ' Writes the clipboard values into the target's Template row, skipping the same
            ' identity and placement columns, then UpdateFromTemplate applies the row to the
            ' button.
            For Each C As DataColumn In B.Template.Table.Columns
                Select Case C.ColumnName
                    Case "ID", "Name", "Size", "Position", "LayerID", "LayerParentID"
                    Case Else
                        B.Template.Item(C.ColumnName) = myButtonCopyTable.Rows(0)(C.ColumnName)
                End Select
            Next
            B.UpdateFromTemplate()
            ' A cut can be pasted only once: after a paste following a cut, the clipboard and the
            ' flag are cleared.
            If myButtonIsCutted Then
                myButtonCopyTable = Nothing
                myButtonIsCutted = False
            End If
            Logg(String.Format("Klistrat in knapp {0}", B.Caption), "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "KioskPasteToolStripMenuItem_Click")
        End Try
    End Sub

    Private Sub KioskNewLayerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KioskNewLayerToolStripMenuItem1.Click
    End Sub

    Private Sub ReceiptControl_KioskChangeButtons() Handles ReceiptControl.KioskChangeButtons
        Try
            ' When unlock is refused, the menu item's Checked state is set back to True and the
            ' buttons are left unchanged.
            If Not KioskUnlock() Then
                ReceiptControl.KioskChangeButtonsToolStripMenuItem.Checked = True
                Exit Sub
            End If

            For Each B As CashTouchUltraButton In myKioskButtonsPanel.Buttons
                ' myCashButtonsFunctionID maps the function string to the enum. Empty slots get a
                ' white background so they stand out while editing.
                If myCashButtonsFunctionID(B.Command.Function) = CashButtonPanel.Functions.NotAssigned Then
                    B.Appearance.BackColor = Color.White
                    B.Appearance.BackColor2 = ButtonAppearance.BackColor2
                End If
                B.Enabled = True
                B.Visible = True
                ' Attaching KioskContextMenuStrip here is what makes the copy, cut, paste and
                ' picture handlers reachable.
                B.ContextMenuStrip = KioskContextMenuStrip
            Next
        Catch ex As Exception
            ErrorHandler(ex, "KioskChangeButtons")
        End Try
    End Sub

    Private Sub ReceiptControl_KioskCloseChangeButtons() Handles ReceiptControl.KioskCloseChangeButtons
        Try
            ' Changes are saved first, then KioskButtonsTable is loaded again and handed to the
            ' panel, so the panel goes on with the stored data.
            myKioskButtonsPanel.Save()

            myKioskButtonsTable = New SqlTable(ConnectionString, "KioskButtonsTable", True, "*", "", "", False)
            myKioskButtonsPanel.ButtonTable = myKioskButtonsTable

            KioskSetButtonState(True)

        Catch ex As Exception
            ErrorHandler(ex, "KioskCloseChangeButtons")
        End Try
    End Sub

    Private Sub ReceiptControl_KioskSetupEvent() Handles ReceiptControl.KioskSetupEvent
        Try
            If Not KioskUnlock() Then
                Exit Sub
            End If

            ' The dialog is created once and reused, so its SetLogotype, ResetLogotype and
            ' UseGiftcard events keep reaching the handlers below.
            If kioskSettingsDialog Is Nothing Then
                kioskSettingsDialog = New KioskSettingsDialog
            End If
            kioskSettingsDialog.LogotypeSize = ReceiptControl.Panel3.Size
            If kioskSettingsDialog.ShowDialog(Me) Then
                ' The idle time comes from the registry, default 60 seconds. For 60, the timer
                ' gets 60000 ms as both its first delay and its period.
                Dim IdleSeconds As Integer = CInt(BelvoDex.Core.Tools.GetRegistryValue("IdleSeconds", 60, "Kiosk", "BelvoDex"))
                KioskIdleTimer.Change(1000 * (IdleSeconds), 1000 * IdleSeconds)
            End If

        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub ReceiptControl_KioskToolstripOpeningEvent() Handles ReceiptControl.KioskToolstripOpeningEvent
        Try
            ReceiptControl.KioskPictureToolStripMenuItem.Visible = False
            ReceiptControl.KioskSetupToolStripMenuItem.Enabled = True
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub KioskResetLogotype_Event() Handles kioskSettingsDialog.ResetLogotype
        Try
            ReceiptControl.Panel3.BackgroundImage = Nothing
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub KioskSetLogotype_Event(ByVal fileName As String) Handles kioskSettingsDialog.SetLogotype
        Try
            ' The new image is assigned before the old one is disposed, so the panel never holds a
            ' disposed image.
            Dim oldImage As Image = ReceiptControl.Panel3.BackgroundImage
            ReceiptControl.Panel3.BackgroundImage = KioskLoadImage(fileName)
            If oldImage IsNot Nothing Then oldImage.Dispose()
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Image.FromFile keeps the file in use while the loaded image lives. The image is copied into
    ''' a new Bitmap and the original is disposed by Using, so callers get an image that does not
    ''' depend on the file.
    ''' </summary>
    Private Function KioskLoadImage(ByVal fileName As String) As Image
        Using img As Image = Image.FromFile(fileName)
            Return New Bitmap(img)
        End Using
    End Function

    Private Sub KioskUseGiftcard_Event(ByVal active As Boolean) Handles kioskSettingsDialog.UseGiftcard
        Try
            ' Switching gift cards on or off swaps the payment button on layer 0 between
            ' KioskPayment and KioskShowPayment. The loop saves the panel and stops at the first
            ' matching button, so at most one button changes.
            If active Then
                'sätt till betalknapp och visa knapparna
                For Each B As CashTouchUltraButton In myKioskButtonsPanel.Buttons
                    If myCashButtonsFunctionID(B.Command.Function) = CashButtonPanel.Functions.KioskPayment And B.LayerId = 0 Then
                        B.Command.Function = "KioskShowPayment"
                        B.UpdateToTemplate()
                        myKioskButtonsPanel.Save()
                        Exit For
                    End If
                Next
            Else
                For Each B As CashTouchUltraButton In myKioskButtonsPanel.Buttons
                    If myCashButtonsFunctionID(B.Command.Function) = CashButtonPanel.Functions.KioskShowPayment And B.LayerId = 0 Then
                        B.Command.Function = "KioskPayment"
                        B.UpdateToTemplate()
                        myKioskButtonsPanel.Save()
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub ReceiptControl_KioskCloseEvent() Handles ReceiptControl.KioskCloseEvent
        Try
            ' Leaving kiosk mode requires the same unlock as setup and button editing.
            If Not KioskUnlock() Then
                Exit Sub
            End If

            ReceiptControl.KioskMode = False
            homeUserControl.BackColor = Color.Transparent
            ReceiptControl.Visible = False
            myKioskUserControl.Visible = False

            ' Pending window messages are handled so the kiosk controls are hidden before the
            ' toolbars, status bar and sizable border return.
            Application.DoEvents()

            UltraToolbarsManager1.Visible = True
            UltraStatusBar1.Visible = True
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable


            ' The kiosk button panel is swapped for the ordinary cash panel, which is brought to
            ' the front.
            myKioskButtonsPanel.Visible = False

            With myCashButtonsPanel
                .Visible = True
                .BringToFront()
            End With

            ' A new receipt and a refresh of the button states come before the receipt control is
            ' shown again.
            NewReceipt(True)
            SetButtonState()
            ReceiptControl.Visible = True

            ' The kiosk idle timer is stopped with Infinite for both due time and period, and the
            ' idle shutdown timer starts in its place.
            KioskIdleTimer.Change(System.Threading.Timeout.Infinite, System.Threading.Timeout.Infinite)
            ShutDownTimer.Change(IdleShutdownMilliseconds, IdleShutdownMilliseconds)
        Catch ex As Exception
            ErrorHandler(ex, "KioskCloseEvent")
        End Try
    End Sub

    Private Function KioskUnlock() As Boolean
        Try
            ' Ta reda om vi använder lösenordskyddat läge
            If BelvoDex.Core.Tools.GetRegistryValue("UsePassword", False, "Kiosk", "BelvoDex") = False Then
                Return True
            End If
            Dim kpd As New KioskPasswordDialog
            If kpd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' After an error the function falls through without Return and so yields the Boolean
            ' default False, meaning the action stays locked.
            ErrorHandler(ex, "")
        End Try
    End Function


    ' /////////////////////////////////// KIOSK



End Class
