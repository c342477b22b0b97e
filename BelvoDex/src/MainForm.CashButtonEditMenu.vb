' Handles the right-click menu for the cash-register touch buttons while button design mode is on.
' The Opening handler uses the clicked button's command function to pick which items are enabled
' and visible. The click handlers then change that button and store it, either through
' myCashButtonsPanel.SaveButton or with SQL run directly against CashButtonsTable. Copy and cut
' fill the shared myButtonCopyTable and set myButtonIsCutted, and paste reads both. Tab-button
' edits are spread to other layers by UpdateAllTabButtons, which matches rows by Position.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinToolbars
Imports BelvoDex.Core
Imports BelvoDex.Data
Imports BelvoDex.Plugins


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents, IPluginHost





    ''' <summary>
    ''' Opens the button wizard for the clicked button. On OK it logs the change, saves the button,
    ''' and for tab buttons offers to push the change to every tab button.
    ''' </summary>
    Private Sub ButtonChangePopUpToolStripMenuItem_Click(sender As ToolStripMenuItem, e As EventArgs) Handles ButtonChangePopUpToolStripMenuItem.Click


        Try

            ' sender.Owner is the context menu, and SourceControl is the control that was
            ' right-clicked. The Opening handler enables this item only when that control is a
            ' CashTouchUltraButton, so the cast holds when the click comes from the menu.
            Dim myButton As CashTouchUltraButton = DirectCast(sender.Owner, ContextMenuStrip).SourceControl


            ' The article view is reloaded only when it is empty, so a table that is already
            ' filled is reused for later edits.
            If Globals.ArticlesTableView.Rows.Count = 0 Then
                Globals.ArticlesTableView = New SqlTable(Globals.ConnectionString, "ArticlesTableView", Globals.ArticleGridSqlString, False)
            End If
            ' The setting read for FilterTimer.Article picks what the wizard gets: Nothing when it
            ' is true, otherwise the cached article table. IIf evaluates both branches, so
            ' ArticlesTableView is read in either case.
            Dim myButtonWizard = New ButtonWizardDialog(myButton, myCashButtonsPanel, CType(IIf(GetRegistryValue("FilterTimer.Article", True, "Settings", "BelvoDex"), Nothing, Globals.ArticlesTableView), DataTable))

            If myButtonWizard.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Logg(String.Format("Ändrat knapp {0}", myButton.Caption), "BelvoDex")

                ' The button is saved before the prompt, so the edit is stored even if the user
                ' declines to spread it to the other tabs.
                myCashButtonsPanel.SaveButton(myButton)

                ' Function holds the command name as text, so it is compared with the enum
                ' member's name.
                If myButton.Command.Function = CashButtonPanel.Functions.ShowTabLayer.ToString Then
                    ' DefaultButton2 makes No the default answer.
                    If MsgBox("Vill du uppdatera de här ändringarna på samtliga tab flikar som har den här knappen?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Ändra knappar") = MsgBoxResult.Yes Then
                        UpdateAllTabButtons(myButton)
                    End If
                End If


            End If
        Catch ex As Exception
            ErrorHandler(ex, "ButtonChangePopUpToolStripMenuItem_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Cancels the menu unless design mode is checked. Otherwise it starts with every clipboard
    ''' item disabled and enables only those that fit the clicked button's command.
    ''' </summary>
    Private Sub ButtonContextMenuStrip_Opening(sender As Object, e As CancelEventArgs) Handles ButtonContextMenuStrip.Opening

        Try

            If myDesignStateButtonTool.Checked Then
                ' The visibility of the Shift-only items follows the Shift flag. The macro item
                ' may still be enabled further down for assigned buttons.
                With ButtonMacroToolStripMenuItem
                    .Enabled = False
                    .Visible = myShiftIsPressed
                End With

                With CreateTabToolStripMenuItem
                    .Enabled = True
                    .Visible = myShiftIsPressed
                End With

                With SkapaNyaKnapparToolStripMenuItem
                    .Enabled = True
                    .Visible = myShiftIsPressed
                End With


                ' The flag is cleared on every opening, so the Shift-only items show for this
                ' opening only.
                myShiftIsPressed = False
                ButtonCopyToolStripMenuItem.Enabled = False
                ButtonCutToolStripMenuItem.Enabled = False
                ButtonPasteToolStripMenuItem.Enabled = False
                ButtonRemovePopUpToolStripMenuItem.Enabled = False
                ' On the panel behind the buttons (a layer with none yet) only the Shift items apply.
                ButtonChangePopUpToolStripMenuItem.Enabled = TypeOf DirectCast(sender, ContextMenuStrip).SourceControl Is CashTouchUltraButton
                ' Leaving here skips the background items below when the click was not on a
                ' button.
                If Not ButtonChangePopUpToolStripMenuItem.Enabled Then Exit Sub
                Dim myButton As CashTouchUltraButton = DirectCast(sender, ContextMenuStrip).SourceControl
                ' Payment buttons named Button29 get only macro and copy, so cut, paste and remove
                ' stay disabled. In the default 5 by 6 grid built by
                ' CreateNewButtonsToolStripMenuItem_Click, the payment button is Button29.
                If (myButton.Command.Function = CashButtonPanel.Functions.PaymentDialog.ToString Or myButton.Command.Function = CashButtonPanel.Functions.Payment.ToString) And myButton.Name = "Button29" Then
                    ButtonMacroToolStripMenuItem.Enabled = True
                    ButtonCopyToolStripMenuItem.Enabled = True
                ElseIf myButton.Command.Function = CashButtonPanel.Functions.NotAssigned.ToString Then
                    ' An unassigned button only accepts paste, and only when something has been
                    ' copied or cut.
                    ButtonPasteToolStripMenuItem.Enabled = CType(IIf(myButtonCopyTable IsNot Nothing, True, False), Boolean)
                Else
                    ButtonMacroToolStripMenuItem.Enabled = True
                    ' ShowLayer buttons can be cut but not copied.
                    If myButton.Command.Function = "ShowLayer" Then
                        ButtonCopyToolStripMenuItem.Enabled = False
                    Else
                        ButtonCopyToolStripMenuItem.Enabled = True
                    End If
                    ButtonCutToolStripMenuItem.Enabled = True
                    ButtonPasteToolStripMenuItem.Enabled = False
                    ButtonRemovePopUpToolStripMenuItem.Enabled = True
                End If


                BackgroundRemoveToolStripMenuItem.Enabled = True
                BackgroundStripMenuItem.Visible = True
            Else
                ' Outside design mode the menu does not open at all.
                e.Cancel = True
            End If
        Catch ex As Exception
            ErrorHandler(ex, "ButtonContextMenuStrip_Opening")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces every stored button with a fresh grid on layer 0. Each cell is an unassigned
    ''' button, except the next-to-last cell, which becomes the payment button.
    ''' </summary>
    Private Sub CreateNewButtonsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SkapaNyaKnapparToolStripMenuItem.Click


        Try
            If MsgBox("Vill du radera samtliga befintliga knappar och börja om med ett nytt tomt knapplager?", vbYesNo, "Nya knappar") <> vbYes Then Exit Sub

            Dim myInputColDefault = "5"
            Dim myInputRowDefault = "6"
            ' InputBox returns an empty string on Cancel. IsNumeric then fails, so the method ends
            ' without a message.
            Dim myInputCols = InputBox("Ange hur många knappar i bredd du vill ha (max 10).", "Antal knappar", myInputColDefault)
            Dim myInputRows As String
            If IsNumeric(myInputCols) Then
                ' The width must be between 1 and 10.
                If CDbl(myInputCols) > 10 Or CDbl(myInputCols) < 1 Then
                    MsgBox("Max antal är 10 stycken!", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Nya knappar")
                Else
                    myInputRows = InputBox("Ange hur många knappar i höjd du vill ha (max 10).", "Antal knappar", myInputRowDefault)
                    If IsNumeric(myInputRows) Then
                        If CDbl(myInputRows) > 10 Or CDbl(myInputRows) < 1 Then
                            MsgBox("Max antal är 10 stycken!", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Nya knappar")
                        Else
                            ' This is the second confirmation, and here No is the default.
                            If MsgBox("Är du helt säker på att du vill radera alla knappar och börja om?", vbYesNo Or MsgBoxStyle.DefaultButton2, "Nya knappar") <> vbYes Then Exit Sub

                            ' This is the total number of grid cells. For example, 5 columns and 6
                            ' rows give 30.
                            Dim myButtonCount = CInt(CDbl(myInputCols) * CDbl(myInputRows))

                            Dim myCols = CInt(myInputCols)

                            Dim myRows = CInt(myInputRows)
                            Dim mySQL As String = ""
                            Dim myColCount = 1


                            Dim myRowCount = 1


                            ' All INSERTs are joined into one batch string. Position is written as
                            ' "row,col", and LayerSize holds the whole grid as "rows,cols".
                            For i = 1 To myButtonCount
                                ' At cell count-1 the payment row is written with Size '1,2'
                                ' instead of '1,1', and the loop exits, so no row is inserted for
                                ' the last cell. For 5 by 6 this gives Button29 at 6,4 and no
                                ' Button30. A 1 by 1 grid never reaches this branch and gets a
                                ' single unassigned button.
                                If i = myButtonCount - 1 Then
                                    ' Every generated row uses LayerID 0 and LayerParentID -1.
                                    mySQL += "INSERT INTO [CashButtonsTable] ([LayerID],[LayerParentID],[Type],[Enabled],[Name],[Text],[Description],[Position],[Size],[LayerSize],[Font],[ForeColor],[Backcolor],[Backcolor2],[Command],[CreatedBy],[CreatedDateTime],[ModifiedBy],[ModifiedDateTime])" &
                                "VALUES(0,-1,1,1,'Button" & i & "','Betala','Visar de olika betalsätten','" & myRowCount & "," & myColCount & "','1,2','" & myRows & "," & myCols & "','MS Sans Serif,20,true','45,126,55','227,238,228','146,188,152','PaymentDialog()',HOST_NAME()+'\'+CURRENT_USER,GETDATE(),HOST_NAME()+'\'+CURRENT_USER,GETDATE()) "

                                    Exit For
                                Else
                                    mySQL += "INSERT INTO [CashButtonsTable] ([LayerID],[LayerParentID],[Type],[Enabled],[Name],[Text],[Description],[Position],[Size],[LayerSize],[Font],[ForeColor],[Backcolor],[Backcolor2],[Command],[CreatedBy],[CreatedDateTime],[ModifiedBy],[ModifiedDateTime])" &
                                "VALUES(0,-1,1,1,'Button" & i & "','','','" & myRowCount & "," & myColCount & "','1,1','" & myRows & "," & myCols & "','MS Sans Serif,13,False','218,218,218','218,218,218','218,218,218','NotAssigned()',HOST_NAME()+'\'+CURRENT_USER,GETDATE(),HOST_NAME()+'\'+CURRENT_USER,GETDATE()) "
                                End If
                                ' The column counter wraps to 1 and the row counter grows once it
                                ' passes the width. With 5 columns, i=5 is at 1,5 and i=6 is at
                                ' 2,1.
                                myColCount += 1
                                If myColCount > myCols Then
                                    myColCount = 1
                                    myRowCount += 1
                                End If
                            Next
                            Dim mySQLData = New SQLData(ConnectionString)
                            ' The truncate and the insert batch are two separate calls, so the
                            ' table is already empty by the time the inserts run.
                            mySQLData.RunQuery("TRUNCATE TABLE CashButtonsTable", False, True, 0)
                            mySQLData.RunQuery(mySQL, False, True, 0)
                            ' The open panel is not rebuilt here, and the message tells the user
                            ' to press F5 to reload it.
                            MsgBox("Allt är klart. Glöm inte att trycka F5 när du gått ur läget för att ändra knappar så att alla nya knappar hämtas om.", MsgBoxStyle.OkOnly, "Nya knappar")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "CreateNewButtonsToolStripMenuItem_Click")
        End Try
    End Sub


    ''' <summary>
    ''' After confirmation, turns the clicked button into a tab button that shows the active layer.
    ''' It then writes that state to the database and spreads the tab appearance.
    ''' </summary>
    Private Sub CreateTabToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateTabToolStripMenuItem.Click


        Try
            If MsgBox("Vill du göra om den här knappen till en flik knapp som går mot det här knapplagret?" & ControlChars.CrLf & "Det slår i så fall igenom på alla befintliga knapplager.", MsgBoxStyle.YesNo, "Flik") <> vbYes Then Exit Sub

            Dim myButton As CashTouchUltraButton = DirectCast(sender.Owner, ContextMenuStrip).SourceControl

            ' Argument1 carries the target layer ID, which UpdateAllTabButtons writes back into
            ' the Command text.
            myButton.Command.Argument1 = CStr(myCashButtonsPanel.ActiveLayerID)


            Dim mySQLData = New SQLData(ConnectionString)
            ' The WHERE clause matches Position only, not the layer. Every layer's button at this
            ' position therefore gets the same text, font, colors and ShowTabLayer command, as the
            ' prompt announces. Text quotes are doubled, the font is stored as "name,size,bold"
            ' and colors as "R,G,B".
            mySQLData.RunQuery("UPDATE CashButtonsTable SET Text='" & myButton.Text.Replace("'", "''") & "'," & "Font='" & myButton.Font.Name & "," & myButton.Font.Size & "," & myButton.Font.Bold & "'," & "ForeColor='" & myButton.Appearance.ForeColor.R & "," & myButton.Appearance.ForeColor.G & "," & myButton.Appearance.ForeColor.B & "'," & "BackColor='" & myButton.Appearance.BackColor.R & "," & myButton.Appearance.BackColor.G & "," & myButton.Appearance.BackColor.B & "'," & "BackColor2='" & myButton.Appearance.BackColor2.R & "," & myButton.Appearance.BackColor2.G & "," & myButton.Appearance.BackColor2.B & "'," & "Command='ShowTabLayer(" & myCashButtonsPanel.ActiveLayerID & ")'" & " WHERE Position='" & myButton.Position.ToString & "'", False, True, 0)
            UpdateAllTabButtons(myButton)
        Catch ex As Exception
            ErrorHandler(ex, "CreateNewButtonsToolStripMenuItem_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Builds one batch of UPDATEs: first for the given button, then for every other tab position
    ''' found in the table. Each statement is keyed by Position, so all layers end up with identical
    ''' tab buttons at each position.
    ''' </summary>
    Private Sub UpdateAllTabButtons(button As CashTouchUltraButton)


        Try

            Dim mySQLData = New SQLData(ConnectionString)

            ' Only rows whose Command starts with ShowTabLayer( are loaded.
            Dim myDataTable As New SqlTable(ConnectionString, "CashButtonsTable", True, "*", "Command LIKE 'ShowTabLayer(%'", "", False)
            ' A separate panel is used only to turn the loaded rows into button objects for the
            ' loop below.
            Dim myPanel As New CashButtonPanel With {.ButtonTable = myDataTable}
            Dim mySQL As String = ""
            ' Each statement ends with "' " so the Contains check below can find an exact WHERE
            ' clause for a position.
            mySQL += "UPDATE CashButtonsTable SET Text='" & button.Text.Replace("'", "''") & "'," & "Font='" & button.Font.Name & "," & button.Font.Size & "," & button.Font.Bold & "'," & "ForeColor='" & button.Appearance.ForeColor.R & "," & button.Appearance.ForeColor.G & "," & button.Appearance.ForeColor.B & "'," & "BackColor='" & button.Appearance.BackColor.R & "," & button.Appearance.BackColor.G & "," & button.Appearance.BackColor.B & "'," & "BackColor2='" & button.Appearance.BackColor2.R & "," & button.Appearance.BackColor2.G & "," & button.Appearance.BackColor2.B & "'," & "Command='ShowTabLayer(" & button.Command.Argument1 & ")'" & " WHERE Position='" & button.Position.ToString & "' "

            For Each myButton As CashTouchUltraButton In myPanel.Buttons
                If myButton.Command.Function = CashButtonPanel.Functions.ShowTabLayer.ToString Then
                    ' The edited button's position and positions already in the batch are skipped.
                    ' Each position gets one UPDATE, taken from the first row read for it.
                    If myButton.Position <> button.Position And Not mySQL.Contains(" WHERE Position='" & myButton.Position.ToString & "' ") Then
                        mySQL += "UPDATE CashButtonsTable SET Text='" & myButton.Text.Replace("'", "''") & "'," & "Font='" & myButton.Font.Name & "," & myButton.Font.Size & "," & myButton.Font.Bold & "'," & "ForeColor='" & myButton.Appearance.ForeColor.R & "," & myButton.Appearance.ForeColor.G & "," & myButton.Appearance.ForeColor.B & "'," & "BackColor='" & myButton.Appearance.BackColor.R & "," & myButton.Appearance.BackColor.G & "," & myButton.Appearance.BackColor.B & "'," & "BackColor2='" & myButton.Appearance.BackColor2.R & "," & myButton.Appearance.BackColor2.G & "," & myButton.Appearance.BackColor2.B & "'," & "Command='ShowTabLayer(" & myButton.Command.Argument1 & ")'" & " WHERE Position='" & myButton.Position.ToString & "' "

                    End If
                End If
            Next
            If mySQL.Length > 0 Then mySQLData.RunQuery(mySQL, False, True, 0)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub


    Private Sub ButtonCopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ButtonCopyToolStripMenuItem.Click


        Try
            Dim myButton As CashTouchUltraButton = DirectCast(sender.Owner, ContextMenuStrip).SourceControl

            ButtonCopy(myButton)
            ' A copy leaves the clipboard in place, so it can be pasted more than once.
            myButtonIsCutted = False
            Logg(String.Format("Kopierat knapp {0}", myButton.Caption), "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "ButtonCopyToolStripMenuItem_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Fills myButtonCopyTable with a new table for CashButtonsTable. It then adds a row holding
    ''' the button's template values, except the columns that tie the row to a specific button or
    ''' place.
    ''' </summary>
    Private Sub ButtonCopy(ByRef button As CashTouchUltraButton)



        Try

            myButtonCopyTable = New SqlTable(ConnectionString, "CashButtonsTable", True, "*", "", "", True)

            Dim myButton = button
            Dim myRow As DataRow = myButtonCopyTable.NewRow()
            For Each myColumn As DataColumn In myButton.Template.Table.Columns
                Select Case myColumn.ColumnName
                    ' ID, name, size, position and layer columns are left out, so a paste keeps
                    ' the target's identity and placement and changes only its content and look.
                    Case "ID", "Name", "Size", "Position", "LayerID", "LayerParentID"
                    Case Else
                        myRow(myColumn.ColumnName) = button.Template(myColumn.ColumnName)
                End Select

            Next

            myButtonCopyTable.Rows.Add(myRow)
            myButton = Nothing
        Catch ex As Exception
            ErrorHandler(ex, "ButtonCopy")
        End Try


    End Sub

    ''' <summary>
    ''' Copies the button, resets it to an empty button and saves that reset state. The cut flag
    ''' makes the next paste consume the clipboard.
    ''' </summary>
    Private Sub ButtonCutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ButtonCutToolStripMenuItem.Click


        Try
            Dim myButton As CashTouchUltraButton = DirectCast(sender.Owner, ContextMenuStrip).SourceControl

            ButtonCopy(myButton)
            ' ResetButton must run before SaveButton so the stored row reflects the cleared
            ' button.
            myCashButtonsPanel.ResetButton(myButton)
            myButtonIsCutted = True
            Logg(String.Format("Klippt ut knapp {0}", myButton.Caption), "BelvoDex")
            myCashButtonsPanel.SaveButton(myButton)
        Catch ex As Exception
            ErrorHandler(ex, "ButtonCutToolStripMenuItem_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Writes the copied row's values into the target's template, skipping the same columns as
    ''' ButtonCopy. It then refreshes the button from the template and saves it. myButton and
    ''' myButtonTemp refer to the same button.
    ''' </summary>
    Private Sub ButtonPasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ButtonPasteToolStripMenuItem.Click


        Try

            Dim myButtonTemp As CashTouchUltraButton = DirectCast(sender.Owner, ContextMenuStrip).SourceControl
            Dim myButton = myButtonTemp
            For Each myColumn As DataColumn In myButton.Template.Table.Columns
                Select Case myColumn.ColumnName
                    Case "ID", "Name", "Size", "Position", "LayerID", "LayerParentID"
                    Case Else
                        myButtonTemp.Template(myColumn.ColumnName) = myButtonCopyTable.Rows(0)(myColumn.ColumnName)
                End Select

            Next
            ' UpdateFromTemplate applies the changed template values to the visible button before
            ' it is saved.
            myButton.UpdateFromTemplate()
            myButton = Nothing
            ' After a cut the clipboard is cleared, so the next opening disables paste and a cut
            ' button is pasted only once.
            If myButtonIsCutted Then
                myButtonCopyTable = Nothing
                myButtonIsCutted = False
            End If
            Logg(String.Format("Klistrat in knapp {0}", myButtonTemp.Caption), "BelvoDex")
            myCashButtonsPanel.SaveButton(myButtonTemp)
        Catch ex As Exception
            ErrorHandler(ex, "ButtonPasteToolStripMenuItem_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Edits a button's macro in ButtonMacroDialog. When no macro is stored yet, the text is built
    ''' from the current command. On OK the button is turned into a macro button and saved.
    ''' </summary>
    Private Sub ButtonMacroToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ButtonMacroToolStripMenuItem.Click

        Try
            Dim myButton As CashTouchUltraButton = DirectCast(sender.Owner, ContextMenuStrip).SourceControl

            Dim myDialog = New ButtonMacroDialog()
            With myDialog
                ' Stored macro code has "#" after every ")". The markers are removed for editing
                ' and added again when saving.
                If myButton.MacroCode IsNot Nothing Then
                    .MacroCode = myButton.MacroCode.Replace(")#", ")")
                Else
                    ' Without stored macro code, the editor text is built from Function and
                    ' Argument1.
                    If myButton.Command.Argument1.Length > 0 Then
                        Dim myMacroArg As String = myButton.Command.Argument1
                        If myButton.Command.Function = CashButtonPanel.Functions.Macro.ToString Then
                            ' For Macro commands, one leading quote, then one trailing quote, then
                            ' one trailing "#" are removed. Then ")#" becomes ")" and single
                            ' quotes become double. For example, 'F('x')#' becomes F("x").
                            myMacroArg = IIf(myMacroArg.StartsWith("'"), myMacroArg.Substring(1), myMacroArg)
                            myMacroArg = IIf(myMacroArg.EndsWith("'"), myMacroArg.Substring(0, myMacroArg.Length - 1), myMacroArg)
                            myMacroArg = IIf(myMacroArg.EndsWith("#"), myMacroArg.Substring(0, myMacroArg.Length - 1), myMacroArg)

                            .MacroCode = myMacroArg.Replace(")#", ")").Replace("'", """")

                        Else
                            ' Other commands become a call such as Func("a"), made from Function
                            ' and an argument of 'a'.
                            .MacroCode = myButton.Command.Function & "(" & myMacroArg.Replace(")#", ")").Replace("'", """") & ")"
                        End If

                    Else
                        .MacroCode = myButton.Command.Function & "()"
                    End If
                End If

            End With


            If myDialog.ShowDialog(Me) = DialogResult.OK Then
                With myButton
                    .Type = CashButtonType.Macro
                    ' Every ")" gets a "#" after it, including nested ones. For example, A(B(1))
                    ' is stored as A(B(1)#)#, and the Replace near the top of this method reverses
                    ' that.
                    .MacroCode = myDialog.MacroCode.Replace(")", ")#")
                    With .Command
                        ' The command takes the dialog's macro name, and both arguments are
                        ' cleared because the call now lives in MacroCode.
                        .Function = myDialog.MacroName
                        .Argument1 = ""
                        .Argument2 = ""
                    End With

                    ' UpdateToTemplate copies the new properties into the template row that
                    ' SaveButton stores.
                    .UpdateToTemplate()

                End With
                myCashButtonsPanel.SaveButton(myButton)

            End If
        Catch ex As Exception
            ErrorHandler(ex, "ButtonContextMenuStrip_Opening")
        End Try

    End Sub


End Class
