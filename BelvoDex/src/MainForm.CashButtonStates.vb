' Keeps the touch cash-register button panel on the main form in step with the current sale and
' with user edits. Context-menu handlers remove a button (resetting it, dropping any layer it
' opens and saving it) and set or clear the panel's background image, storing the choice in
' registry settings. EnableButtonsForCreditcardPayment locks the panel during a card payment but
' leaves payment buttons usable. SetButtonState enables, disables or hides buttons based on the
' receipt row and the active layer. Both rely on GetButton, which finds buttons by command
' function, and CashButtonLoadForLayer pulls from the database any layers a layer links to that
' are not loaded yet.
Imports System.IO
Imports BelvoDex.Core
Imports Infragistics.Win.UltraWinToolbars

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub ButtonRemovePopUpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ButtonRemovePopUpToolStripMenuItem.Click
        Try
            If MsgBox("Vill du ta bort den här knappen?", MsgBoxStyle.YesNo, "Ta bort") = MsgBoxResult.Yes Then
                ' The sender is the menu item; its Owner is the context menu, whose SourceControl
                ' is the button that was right-clicked.
                Dim but As CashTouchUltraButton = CType(sender.Owner, ContextMenuStrip).SourceControl
                ' Command.Function holds the enum member's name as text, so it is compared with
                ' ToString rather than with the enum value.
                If but.Command.Function = CashButtonPanel.Functions.ShowLayer.ToString Then
                    ' A layer number of 0 or less is not removed, since layer 0 is the base layer
                    ' reloaded below; only the button itself is reset.
                    If CInt(but.Command.Argument1) > 0 Then
                        Dim layer As Integer = but.Command.Argument1
                        myCashButtonsPanel.RemoveLayer(layer)
                        myCashButtonsPanel.ResetButton(but)
                        but.Enabled = True
                    Else
                        myCashButtonsPanel.ResetButton(but)
                        but.Enabled = True
                    End If
                ElseIf but.Command.Function = CashButtonPanel.Functions.ShowTabLayer.ToString Then
                    Dim butPnl As New CashButtonPanel
                    ' Reads the unassigned buttons so that the first one's font and colours can
                    ' serve as the blank look to copy.
                    Dim tblBut As New SqlTable(ConnectionString, "CashButtonsTable", True, "*", "Command='NotAssigned()'", "", False)
                    Dim Sql As New SQLData(ConnectionString)

                    ' Writes that blank look straight to the database for every row whose Position
                    ' matches this button, doubling single quotes so each value fits inside its
                    ' SQL literal.
                    Sql.RunQuery("UPDATE CashButtonsTable SET Text='',Font='" & tblBut.Rows(0).Item("Font").ToString.Replace("'", "''") & "'" & ",ForeColor='" & tblBut.Rows(0).Item("ForeColor").ToString.Replace("'", "''") & "'" & ",BackColor='" & tblBut.Rows(0).Item("BackColor").ToString.Replace("'", "''") & "'" & ",BackColor2='" & tblBut.Rows(0).Item("BackColor2").ToString.Replace("'", "''") & "'" & ",Photo=NULL" & ",Command='NotAssigned()' " & "WHERE Position='" & but.Position.ToString.Replace("'", "''") & "'", False, True, 0)

                    Dim layer As Integer = but.Command.Argument1
                    myCashButtonsPanel.RemoveLayer(layer)
                    myCashButtonsPanel.ResetButton(but)
                    but.Enabled = True
                    ' The direct UPDATE bypassed the panel's in-memory table, so the flag forces
                    ' the base table to be reloaded after the save.
                    reloadCashButtonsPanel = True
                Else
                    myCashButtonsPanel.ResetButton(but)
                    but.Enabled = True
                End If
                ' Every branch resets the button first, so the saved row is always the cleared
                ' one.
                myCashButtonsPanel.SaveButton(but)
                If reloadCashButtonsPanel Then
                    ' Only the base layer (LayerID=0) is reloaded, and the flag is cleared so
                    ' later removals skip the reload unless they set it again.
                    myCashButtonsTable = New SqlTable(ConnectionString, "CashButtonsTable", True, "*", "LayerID=0", "", False)
                    myCashButtonsPanel.ButtonTable = myCashButtonsTable
                    reloadCashButtonsPanel = False
                End If
                Logg(String.Format("Tagit bort knapp {0}", but.Caption), "BelvoDex")
            End If
        Catch ex As Exception
            ErrorHandler(ex, "ButtonRemovePopUpToolStripMenuItem_Click")
        End Try
    End Sub

    Private Sub BackgroundPickToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BackgroundPickToolStripMenuItem.Click
        Try
            ' The starting folder is ImagePath, replaced by the registry's last "ImagePath" value
            ' when that folder still exists; an empty value is ignored.
            Dim ofd As New OpenFileDialog
            With ofd
                .Filter = "Bilder (*.png;*.jpg;*.jpeg;*.gif;*.bmp;*.tif;*.tiff)|*.png;*.jpg;*.jpeg;*.gif;*.bmp;*.tif;*.tiff|Alla filer (*.*)|*.*"
                .DefaultExt = "png"
                .Title = "Välj bakgrundsbild för dina knappar på kassabilden"
                .FileName = ""
                .InitialDirectory = ImagePath
                Dim lastPath As String = GetRegistryValue("ImagePath", "", "Settings", "BelvoDex")
                If lastPath.ToString.Length > 0 Then
                    If Directory.Exists(lastPath) Then
                        .InitialDirectory = lastPath
                    End If
                End If
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The chosen file is stored under Settings\Mainform, and ImagePath moves to
                    ' its folder, which later layer loads also pass to AddLayerButtons.
                    SetRegistryValue("BackgroundImage", .FileName, "Settings\Mainform", "BelvoDex")
                    ImagePath = System.IO.Path.GetDirectoryName(.FileName)

                    ' The old image is kept until the new one is assigned and then disposed,
                    ' releasing the file that Image.FromFile holds open.
                    Dim oldImage As Image = homeUserControl.HomeButtonsUltraPanel.Appearance.ImageBackground
                    homeUserControl.HomeButtonsUltraPanel.Appearance.ImageBackground = Image.FromFile(.FileName)
                    If oldImage IsNot Nothing Then oldImage.Dispose()
                    ' Stretched scales the picture to fill the whole panel.
                    homeUserControl.HomeButtonsUltraPanel.Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
                End If
            End With
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    Private Sub BackgroundRemoveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BackgroundRemoveToolStripMenuItem.Click
        Try
            If MsgBox("Vill du ta bort bakgrundsbilden?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Bakgrundsbild") = MsgBoxResult.Yes Then
                ' An empty registry value marks that no background is chosen.
                SetRegistryValue("BackgroundImage", "", "Settings\Mainform", "BelvoDex")
                ' As when picking, the old image is disposed only after the panel stops
                ' referencing it.
                Dim oldImage As Image = homeUserControl.HomeButtonsUltraPanel.Appearance.ImageBackground
                homeUserControl.HomeButtonsUltraPanel.Appearance.ImageBackground = Nothing
                If oldImage IsNot Nothing Then oldImage.Dispose()
            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' With enabled True, every button gets its original colours back and is enabled. With False,
    ''' buttons turn transparent and disabled, except payment buttons and macros whose steps mention
    ''' Payment. manualCardPayment True drops those exceptions, so every button is disabled. Kiosk
    ''' mode hands the whole job to KioskSetButtonState.
    ''' </summary>
    Private Sub EnableButtonsForCreditcardPayment(Optional ByVal enabled As Boolean = True, Optional ByVal manualCardPayment As Boolean = False)
        Try
            If ReceiptControl.KioskMode Then
                KioskSetButtonState(enabled)
            Else
                For Each but As CashTouchUltraButton In myCashButtonsPanel.Buttons
                    ' The per-button Try means a failure on one button skips only that button
                    ' instead of stopping the loop.
                    Try
                        If enabled Then
                            but.Appearance.BackColor = but.BackColorOrgin
                            but.Appearance.BackColor2 = but.BackColor2Orgin
                            but.Enabled = True
                            Dim ft As Object = myCashButtonsFunctionID.Item(but.Command.Function)
                            If ft = CashButtonPanel.Functions.Payment OrElse ft = CashButtonPanel.Functions.PaymentDialog Then
                                ' The "Betala" label and white text are restored only when a
                                ' terminal object exists, matching the disabled branch, which
                                ' relabels only in that case.
                                If bptiTerminal IsNot Nothing Or myBaxiTerminal IsNot Nothing Or BamboraTerminal IsNot Nothing Then
                                    but.Text = "Betala"
                                    but.Appearance.ForeColor = Color.White
                                End If
                            End If

                        Else
                            ' setDefault stays True unless the button must remain usable during
                            ' payment.
                            Dim setDefault As Boolean = True
                            If Not manualCardPayment Then
                                Dim ft As Object = myCashButtonsFunctionID.Item(but.Command.Function)
                                If ft = CashButtonPanel.Functions.Macro Then
                                    'Kontrollera innehållet i macro funcktionen efter betalning
                                    Dim cmds() As String = but.MacroCode.Split("#"c)
                                    ' Steps are split on '#' with stray '}' removed. For
                                    ' "Discount(10)#Payment(Card)}" the steps are "Discount(10)"
                                    ' and "Payment(Card)", so the macro stays enabled; any step
                                    ' containing "Payment", including "PaymentDialog", does the
                                    ' same.
                                    Dim i As Integer = 0
                                    For i = 0 To cmds.Length - 1
                                        If cmds(i).Replace("}", "").Trim.Length > 0 Then
                                            Dim cmd = cmds(i).ToString.Replace("}", "").Trim
                                            If cmd.Contains("Payment") Then
                                                setDefault = False
                                            End If
                                        End If
                                    Next
                                ElseIf ft = CashButtonPanel.Functions.Payment OrElse ft = CashButtonPanel.Functions.PaymentDialog Then
                                    ' Payment buttons stay enabled; with a terminal present they
                                    ' become a red "Avbryt" button, otherwise they keep their
                                    ' normal look.
                                    setDefault = False
                                    If bptiTerminal IsNot Nothing Or myBaxiTerminal IsNot Nothing Or BamboraTerminal IsNot Nothing Then
                                        but.Text = "Avbryt"
                                        but.Appearance.BackColor = Color.Red
                                        but.Appearance.BackColor2 = Color.Red
                                        but.Appearance.ForeColor = Color.White
                                    End If
                                End If
                            End If
                            If setDefault Then
                                but.Appearance.BackColor = Color.Transparent
                                but.Appearance.BackColor2 = Color.Transparent
                                but.Enabled = False
                            End If
                        End If
                    Catch
                    End Try
                Next
                ' The receipt control follows the same flag, and DoEvents lets the new colours
                ' paint before the caller goes on.
                ReceiptControl.Enabled = enabled
                Application.DoEvents()
            End If
        Catch ex As Exception
            ErrorHandler(ex, "EnableButtonsForCreditcardPayment")
        End Try
    End Sub

    Private Sub SetButtonState()
        WriteConsole("")
        Try
            ' Parking needs a nonzero receipt total, and the pick list needs at least one receipt
            ' row.
            UltraToolbarsManager1.Tools("Park").SharedProps.Enabled = IIf(ReceiptTotal(False) <> 0, True, False)
            UltraToolbarsManager1.Tools("nordicEtail.PickList").SharedProps.Enabled = IIf(RowsTable.Rows.Count > 0, True, False)

            ' While price mode is checked, the row-dependent buttons get False;
            ' EnableButtonDisabled is always False, so neither outcome enables them in that mode.
            Dim EnableButtonsEnabled As Boolean = IIf(PriceModeStateButtonTool.Checked, False, True)
            Dim EnableButtonDisabled As Boolean = False

            ' Only buttons on the active layer are touched: unassigned ones are hidden and
            ' disabled, with borders set to the button background colour, and all others are shown
            ' and enabled.
            For Each but As CashTouchUltraButton In myCashButtonsPanel.Buttons
                If myCashButtonsFunctionID.Item(but.Command.Function) = CashButtonPanel.Functions.NotAssigned And but.LayerId = myCashButtonsPanel.ActiveLayerID Then
                    With but
                        .Appearance.BackColorDisabled = StandardAppearance.BackColor
                        .Appearance.BackColorDisabled2 = StandardAppearance.BackColor
                        .Appearance.BorderColor = ButtonAppearance.BackColor
                        .Appearance.BorderColor2 = ButtonAppearance.BackColor
                        .Enabled = EnableButtonDisabled
                        .Visible = EnableButtonDisabled
                    End With
                ElseIf but.LayerId = myCashButtonsPanel.ActiveLayerID Then
                    but.Enabled = True
                    but.Visible = True
                End If
            Next

            ' Each button uses one of two thresholds: ">0" needs a selected row, while ">=0" also
            ' accepts 0. With myRowID=0 and price mode off, Payment is disabled but PaymentDialog,
            ' Refund and ClearRow are enabled; any negative value disables them all.
            GetButton("CancelReceipt").Enabled = IIf(myRowID > 0, EnableButtonsEnabled, EnableButtonDisabled)
            GetButton("PriceAndQuantity").Enabled = IIf(myRowID > 0, EnableButtonsEnabled, EnableButtonDisabled)
            GetButton("PriceAndQuantityDialog").Enabled = IIf(myRowID >= 0, EnableButtonsEnabled, EnableButtonDisabled)
            GetButton("DiscountRowProcent").Enabled = IIf(myRowID > 0, EnableButtonsEnabled, EnableButtonDisabled)
            GetButton("DiscountDialog").Enabled = IIf(myRowID > 0, EnableButtonsEnabled, EnableButtonDisabled)
            GetButton("DescriptionAddText").Enabled = IIf(myRowID > 0, EnableButtonsEnabled, EnableButtonDisabled)
            GetButton("DescriptionAddTextDialog").Enabled = IIf(myRowID > 0, EnableButtonsEnabled, EnableButtonDisabled)
            GetButton("Refund").Enabled = IIf(myRowID >= 0, EnableButtonsEnabled, EnableButtonDisabled)
            GetButton("RefundDialog").Enabled = IIf(myRowID >= 0, EnableButtonsEnabled, EnableButtonDisabled)
            GetButton("ClearRow").Enabled = IIf(myRowID >= 0, EnableButtonsEnabled, EnableButtonDisabled)
            GetButton("Payment").Enabled = IIf(myRowID > 0, EnableButtonsEnabled, EnableButtonDisabled)
            GetButton("PaymentDialog").Enabled = IIf(myRowID >= 0, EnableButtonsEnabled, EnableButtonDisabled)

            ' The button is enabled only when the first CashTable row has a TableNumber above 0; a
            ' DBNull value or no rows disables it, and a missing CashTable leaves it as it was.
            If CashTable IsNot Nothing Then
                If CashTable.Rows.Count > 0 Then
                    If Not IsDBNull(CashTable.Rows(0).Item("TableNumber")) Then
                        GetButton("TableNoteSaveAndPrintBongs").Enabled = IIf(CashTable.Rows(0).Item("TableNumber") > 0, True, False)
                    Else
                        GetButton("TableNoteSaveAndPrintBongs").Enabled = False
                    End If
                Else
                    GetButton("TableNoteSaveAndPrintBongs").Enabled = False
                End If
            End If
            GetButton("TableNoteSetTakeAwayVat").Enabled = IIf(myRowID >= 0, EnableButtonsEnabled, EnableButtonDisabled)
            If LicenseInfo.IsAppPresent("PINCHOS") Then
                ' AndAlso skips CashTable.Rows(0) when RowsTable is empty. This line can only
                ' disable the button, never re-enable it.
                If RowsTable.Rows.Count > 0 AndAlso CashTable.Rows(0).Item("TableNumber") = 0 Then GetButton("TableNoteShowTableButtonLayer").Enabled = False
            End If
            ' MoveUp needs a row above the current one. MoveDown needs 1 ≤ myRowID < row count, so
            ' with 3 rows and myRowID 3 only MoveUp is enabled. MoveDown and InsertDivider ignore
            ' price mode.
            If RowsTable IsNot Nothing Then
                GetButton("TableNoteMoveUp").Enabled = IIf(myRowID > 1, EnableButtonsEnabled, EnableButtonDisabled)
                GetButton("TableNoteMoveDown").Enabled = IIf(myRowID >= 1 And RowsTable.Rows.Count > 1, IIf(myRowID < RowsTable.Rows.Count, True, False), EnableButtonDisabled)
                GetButton("TableNoteInsertDivider").Enabled = IIf(myRowID >= 1 And RowsTable.Rows.Count >= 1, True, EnableButtonDisabled)
            End If
            ' Merging needs myRowID above 1, meaning at least a second row.
            GetButton("MergeAllRows").Enabled = IIf(myRowID > 1, EnableButtonsEnabled, EnableButtonDisabled)

            GetButton("Registration").Enabled = IIf(myRowID >= 0, EnableButtonsEnabled, EnableButtonDisabled)

            ' Focus goes back to the receipt control after the state update.
            ReceiptControl.Focus()
        Catch exIO As InvalidOperationException
            ' InvalidOperationException gets its own handler only so the log label tells it apart.
            ErrorHandler(exIO, "SetButtonState - System.InvalidOperationException")
        Catch ex As Exception
            ErrorHandler(ex, "SetButtonState")
        End Try
    End Sub

    ''' <summary>
    ''' Searches the panel in order, so the first button with a matching function wins. Otherwise,
    ''' including when the panel is Nothing, it returns a new button that is not on the panel, so
    ''' callers can set properties without checking for Nothing.
    ''' </summary>
    Private Function GetButton(ByVal functionName As String) As CashTouchUltraButton
        Try
            If myCashButtonsPanel Is Nothing Then
                Return New CashTouchUltraButton(Nothing)
            End If

            For Each but As CashTouchUltraButton In myCashButtonsPanel.Buttons
                If but.Command.Function = functionName Then
                    Return but
                End If
            Next
            Return New CashTouchUltraButton(Nothing)
        Catch ex As Exception
            Return New CashTouchUltraButton(Nothing)
        End Try
    End Function

    Private Sub CheckCashButtons()
        Try
        Catch ex As Exception
            ErrorHandler(ex, "CheckCashButtons")
        End Try
    End Sub

    ''' <summary>
    ''' Collects the target numbers of this layer's ShowLayer(n) commands (ShowTabLayer does not
    ''' match), keeping only those with no rows in myCashButtonsTable. For example, ShowLayer(4) and
    ''' ShowLayer(7) with layer 4 already loaded give ids "7". Numbers outside the Int16 range throw
    ''' and end in the handler.
    ''' </summary>
    Private Sub CashButtonLoadForLayer(layerID As Integer)
        Try
            Dim ids As String = ""
            For Each row As DataRow In myCashButtonsTable.Rows
                If row("LayerID") = layerID Then
                    If row("Command").ToString.StartsWith("ShowLayer") Then
                        Dim nextLayerID As Integer = Convert.ToInt16(row("Command").ToString.Replace("ShowLayer(", "").Replace(")", ""))
                        Dim nextLayer() As DataRow = myCashButtonsTable.Select("LayerID=" & nextLayerID)
                        If nextLayer.Length = 0 Then
                            ids &= IIf(ids.Length > 0, ",", "") & nextLayerID
                        End If
                    End If
                End If
            Next

            If ids.Length > 0 Then
                ' All missing layers arrive in one query as a comma-separated IN list; a repeated
                ' id does no harm there.
                Dim layerTable As New SqlTable(ConnectionString, "CashButtonsTable", True, "*", String.Format("LayerID IN ({0})", ids), "", False)
                If layerTable.Rows.Count > 0 Then
                    ' Invoke runs AddLayerButtons on the form's own thread, whichever thread ran
                    ' the query.
                    Me.Invoke(New MethodInvoker(
                        Sub()
                            myCashButtonsPanel.AddLayerButtons(layerTable, ImagePath)
                        End Sub))
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub
End Class
