' Helpers behind the main form's sale screen: they build the navigation buttons for variant button
' layers, find receipt rows in RowsTable, clear the receipt grid selection, and feed scale
' readings into the weighed row. They also start article-group sales, open and log the cash
' drawer, switch the receipt to euro, toggle price-question mode, and add or edit free-text lines.
' Several methods share form state: RowsTable and CashTable hold the receipt, StathmosWeightBuffer
' keeps partial scale frames between reads, and StathmosWeightRowID names the row that gets the
' weight. A scale reading arrives through WeightReaded and is moved to the UI thread. It then
' updates the row through GetCashRow, CalcRow and SumTotalsAndRecalcPayedAmount.
Imports System.IO.Ports

Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports BelvoDex.Core
Imports BelvoDex.Pos
Imports BelvoDex.Plugins
Imports baxi_dotnet

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents
    Implements BelvoDex.Plugins.IPluginHost

    ''' <summary>
    ''' Appends three command buttons (close, back and next) to the given button table for one layer
    ''' of a 6-by-5 layer grid. Each row gets the same LayerID and LayerParentID, so the buttons
    ''' show together with that layer's other buttons.
    ''' </summary>
    Private Sub AddVariantButtons(myCashButtonsTable As DataTable, layerId As Integer, layerParentId As Integer, hasMorePage As Boolean)
        Try
            ' Add CLOSE button to cash buttons
            Dim row As DataRow = myCashButtonsTable.NewRow()
            ' Every row in this table needs the same set of columns filled, so each button sets
            ' all of them, including an empty Description.
            row("LayerID") = layerId
            row("LayerParentID") = layerParentId
            row("Type") = CashButtonType.Command
            row("Enabled") = True
            row("Name") = String.Format("Close{0}", layerId)
            row("Text") = "Stäng"
            row("Description") = ""
            ' Position "6,5" is the corner cell of the "6,5" layer size; back and next take "6,3"
            ' and "6,4" in the same column.
            row("Position") = "6,5"
            row("Size") = "1,1"
            row("LayerSize") = "6,5"
            row("Font") = "MS Sans Serif,13,False"
            row("Forecolor") = "255,255,255"
            ' The close button always uses this fixed red, while back and next take their colours
            ' from Globals.ButtonAppearance.
            row("BackColor") = "178,34,34"
            row("BackColor2") = "178,34,34"
            ' The command is stored as text and run later by whatever executes cash button
            ' commands, so this string must match the name of an existing command.
            row("Command") = "CloseVariantPanelDynamicsNav2015()"

            myCashButtonsTable.Rows.Add(row)

            ' Add BACK button to cash buttons
            row = myCashButtonsTable.NewRow()
            row("LayerID") = layerId
            row("LayerParentID") = layerParentId
            row("Type") = CashButtonType.Command
            ' On the first layer there is no earlier layer to go back to, so the button is
            ' disabled there.
            row("Enabled") = IIf(layerId > 0, True, False)
            row("Name") = String.Format("ButtonBack{0}", layerId)
            row("Text") = " << "
            row("Description") = ""
            row("Position") = "6,3"
            row("Size") = "1,1"
            row("LayerSize") = "6,5"
            row("Font") = "MS Sans Serif,20,False"
            ' Colours are stored as "R,G,B" text built from the shared button appearance, for
            ' example "255,255,255" for white.
            row("Forecolor") = String.Format("{0},{1},{2}", Globals.ButtonAppearance.ForeColor.R, Globals.ButtonAppearance.ForeColor.G, Globals.ButtonAppearance.ForeColor.B)
            row("BackColor") = String.Format("{0},{1},{2}", Globals.ButtonAppearance.BackColor.R, Globals.ButtonAppearance.BackColor.G, Globals.ButtonAppearance.BackColor.B)
            row("BackColor2") = String.Format("{0},{1},{2}", Globals.ButtonAppearance.BackColor2.R, Globals.ButtonAppearance.BackColor2.G, Globals.ButtonAppearance.BackColor2.B)
            ' Layer 0 points back to -1, and any other layer points to the one before it; layerId
            ' 2, for example, gives "ShowLayer(1)".
            If layerId = 0 Then
                row("Command") = "ShowLayer(-1)"
            Else
                row("Command") = String.Format("ShowLayer({0})", layerId - 1)
            End If

            myCashButtonsTable.Rows.Add(row)

            ' Add NEXT button to button
            row = myCashButtonsTable.NewRow()
            row("LayerID") = layerId
            row("LayerParentID") = layerParentId
            row("Type") = CashButtonType.Command
            ' The next button can be pressed only when the caller reports another page of
            ' variants.
            row("Enabled") = hasMorePage
            ' The name carries the number of the target layer, not of this one, so on layer 0 this
            ' button is named "ButtonForward1".
            row("Name") = String.Format("ButtonForward{0}", layerId + 1)
            row("Text") = " >> "
            row("Description") = ""
            row("Position") = "6,4"
            row("Size") = "1,1"
            row("LayerSize") = "6,5"
            row("Font") = "MS Sans Serif,20,False"
            row("Forecolor") = String.Format("{0},{1},{2}", Globals.ButtonAppearance.ForeColor.R, Globals.ButtonAppearance.ForeColor.G, Globals.ButtonAppearance.ForeColor.B)
            row("BackColor") = String.Format("{0},{1},{2}", Globals.ButtonAppearance.BackColor.R, Globals.ButtonAppearance.BackColor.G, Globals.ButtonAppearance.BackColor.B)
            row("BackColor2") = String.Format("{0},{1},{2}", Globals.ButtonAppearance.BackColor2.R, Globals.ButtonAppearance.BackColor2.G, Globals.ButtonAppearance.BackColor2.B)
            row("Command") = String.Format("ShowLayer({0})", layerId + 1)

            myCashButtonsTable.Rows.Add(row)
        Catch ex As Exception

            ' Any failure while building rows goes to the caller, which is left with the rows
            ' added before the failure.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Finds a receipt row in RowsTable by matching one column against id. The filter quotes id
    ''' only when it is a String, so numbers compare as numbers and text as text. With several
    ''' matches, the last row in the array returned by Select is used; with none, the result is
    ''' Nothing.
    ''' </summary>
    Private Function GetCashRow(id As Object, Optional selectColumn As String = "RowID") As DataRow
        Tools.WriteConsole("ID: " & id.ToString & " Column: " & selectColumn)

        Try
            ' For example, id 12 with the default column gives the filter "RowID=12", and id "A1"
            ' with column "Number" gives "Number='A1'".
            Dim rows() As DataRow = RowsTable.Select(selectColumn & "=" &
                                                     IIf(TypeOf id Is String, "'", "") &
                                                     id.ToString &
                                                     IIf(TypeOf id Is String, "'", ""))


            If rows.Length > 0 Then
                Return rows(rows.Length - 1)
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' A bad filter or a failing lookup is reported and turned into Nothing, so callers
            ' only need a Nothing check.
            Globals.ErrorHandler(ex, "GetCashRow")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Clears both the selection and the active row in both receipt grids, so no row stays
    ''' highlighted or takes part in later actions on the active row.
    ''' </summary>
    Private Sub DeSelectAllRecieptGridRows()
        Try
            For Each currentRow As UltraGridRow In ReceiptControl.UltraGrid1.Rows
                currentRow.Selected = False
                currentRow.Activated = False
            Next
            For Each currentRow As UltraGridRow In ReceiptControl.UltraGrid2.Rows
                currentRow.Selected = False
                currentRow.Activated = False
            Next
            ' Lets the grids repaint the cleared state before the caller goes on.
            Application.DoEvents()
        Catch ex As Exception
            Globals.ErrorHandler(ex, "DeSelectAllRecieptGridRows")
        End Try

    End Sub



    ''' <summary>
    ''' The scale user control asks the form to open or close the weight reader, so the port is held
    ''' only while that control wants readings.
    ''' </summary>
    Private Sub myStathmosUserControl_Activate(openSerialPort As Boolean) Handles myStathmosUserControl.Activate
        Try
            If openSerialPort Then
                StathmosWeighthReader.Open()
            Else
                StathmosWeighthReader.Close()
            End If
        Catch ex As Exception
            Globals.ErrorHandler(ex, "Mainform.myStathmosUserControl.Activate")
        End Try

    End Sub

    ''' <summary>
    ''' The reader raises this event with raw text. Invoke runs the handling on the form's UI thread
    ''' and waits for it, so the buffer and the controls are only changed there.
    ''' </summary>
    Private Sub StathmosWeighthReader_WeightReaded(data As String) Handles StathmosWeighthReader.WeightReaded
        Try
            Me.Invoke(Sub() StathmosShowInfoInUI(data))
        Catch ex As Exception
            Globals.ErrorHandler(ex, "Mainform.StathmosWeighthReader.WeightReaded")
        End Try

    End Sub

    ''' <summary>
    ''' Adds incoming scale text to StathmosWeightBuffer until a CR ends a frame, then handles that
    ''' frame. A weight frame sets the quantity of the row named by StathmosWeightRowID and
    ''' recalculates the receipt. Any other frame is shown in the scale label.
    ''' </summary>
    Private Sub StathmosShowInfoInUI(info As String)
        Dim remainder As String = ""
        Try
            StathmosWeightBuffer &= info
            ' The logged buffer has its line breaks removed so each entry stays on one log line;
            ' the buffer itself is not changed here.
            Globals.DebugLogg(String.Format("Stathmos Buffer: {0}", StathmosWeightBuffer.Replace(Chr(13), "").Replace(Chr(13) & Chr(10), "").Replace(Chr(10), "")))
            ' After a CR the handled frame is cleared, and any text that arrived after it in the
            ' same chunk is kept for the next frame.
            If StathmosWeightBuffer.Contains(Chr(13)) Then
                ' For example, the buffer "w  1.250kg 0" + CR + LF + "w  1" gives the remainder "w
                ' 1", and the frame keeps the text up to and including the CR.
                remainder = StathmosWeightBuffer.Substring(StathmosWeightBuffer.IndexOf(Chr(13)) + 1).TrimStart(Chr(10))
                StathmosWeightBuffer = StathmosWeightBuffer.Substring(0, StathmosWeightBuffer.IndexOf(Chr(13)) + 1)
                ' Only frames that start with "w" carry a weight; every other frame goes to the
                ' else branch as plain text.
                If StathmosWeightBuffer.Substring(0, 1) = "w" Then
                    myStathmosUserControl.StathmosWeightLabel.Text = StathmosWeightBuffer
                    ' A frame starting with "w" holds the weight from index 2 up to "kg" and a
                    ' status code after it. For example, "w  1.250kg 0" gives weight text "1.250"
                    ' and status 0. A frame without "kg" throws here, and the catch below drops
                    ' the frame.
                    Dim weightString As String = StathmosWeightBuffer.Substring(2, StathmosWeightBuffer.IndexOf("kg") - 2).Trim
                    ' The weight text uses a dot as decimal separator, so "1.250" parses as 1.25
                    ' whatever the current culture is.
                    Dim weight As Decimal = Decimal.Parse(weightString, Globalization.CultureInfo.InvariantCulture)
                    Dim statusString As String = StathmosWeightBuffer.Substring(StathmosWeightBuffer.IndexOf("kg") + 2).Trim
                    ' A status that is not a whole number throws here, and the catch below drops
                    ' the frame.
                    Dim statusCode As Integer = CInt(statusString)
                    Globals.DebugLogg(String.Format("Stathmos Status: {0} Weight: {1}", statusCode, weight))

                    ' With the CheckForErrorCode setting turned off, the status is forced to 0, so
                    ' only a non-zero weight decides whether the reading is used.
                    If Tools.GetRegistryValue("CheckForErrorCode", True, "Stathmos", "BelvoDex") = False Then statusCode = 0
                    ' A good reading sets the quantity of the weighed row to the weight, for
                    ' example 1.25. A zero weight or a non-zero status sets it to 0 instead, so
                    ' the row never keeps an old weight after a failed weighing.
                    If statusCode = 0 And weight <> 0 Then
                        Dim row As DataRow = GetCashRow(StathmosWeightRowID)
                        If row IsNot Nothing Then
                            CalcRow(row, weight, Nothing, Nothing)
                        End If
                    Else
                        Dim row As DataRow = GetCashRow(StathmosWeightRowID)
                        If row IsNot Nothing Then
                            CalcRow(row, 0, Nothing, Nothing)
                        End If

                        ' The error dialog closes by itself after two seconds, and it is modal
                        ' while shown.
                        Dim errorDialog As New wwCardInfo
                        With errorDialog
                            .Label1.Text = "Kan inte väga varan!"
                            .Label1.ForeColor = Color.Red
                            .ShowInSeconds = 2
                            .ShowDialog(Me)
                        End With
                    End If
                    ' The totals are recalculated after both good and failed readings, because the
                    ' row quantity has changed either way.
                    SumTotalsAndRecalcPayedAmount(True)
                    DisplayCurrentGridRow()
                Else
                    ' Text frames have their line breaks removed and their double spaces shortened
                    ' before they are put at the front of the label text, so the newest message
                    ' shows first.
                    StathmosWeightBuffer = StathmosWeightBuffer.Replace(Chr(13), "")
                    StathmosWeightBuffer = StathmosWeightBuffer.Replace(Chr(10), "")
                    StathmosWeightBuffer = StathmosWeightBuffer.Replace(Chr(13) & Chr(10), "")
                    StathmosWeightBuffer = StathmosWeightBuffer.Replace("  ", " ")
                    myStathmosUserControl.StathmosWeightLabel.Text = StathmosWeightBuffer & myStathmosUserControl.StathmosWeightLabel.Text

                End If

                ' The text received after the CR starts the next frame.
                StathmosWeightBuffer = remainder
            End If
        Catch ex As Exception
            ' If remainder was already split off, it is kept; otherwise it is still empty here and
            ' the whole buffer is dropped.
            StathmosWeightBuffer = remainder
            Globals.DebugLogg(String.Format("Stathmos Exception {0}", ex.Message))
        End Try
    End Sub


    ''' <summary>
    ''' Starts a sale against an article group found by its ID. It shows the amount and quantity
    ''' control in group mode with a quantity of 1 and no amount, so the cashier enters the price.
    ''' </summary>
    Private Sub GetArticleGroupByID(id As Integer)
        Tools.WriteConsole(id)

        Try
            ' When one of these integrations is licensed, sales must be made against articles from
            ' the business system, so group sales are refused with a message and nothing else
            ' happens.
            If Globals.LicenseInfo.IsAppPresent("VBS") Or Globals.LicenseInfo.IsAppPresent("NAV2015") Then
                MsgBox("Du kan inte sälja mot varugrupp med den här integrationen! - Ta bort knappen och sälj enbart mot varor som hämtats från affärssystemet.", MsgBoxStyle.Exclamation, "Sälja mot varugrupp")
                Return
            ElseIf Globals.LicenseInfo.IsAppPresent("VISMAADMIN") Then
                MsgBox("Med integration till Visma Administration kan du inte sälja mot en varugrupp. All försäljning måste ske mot en artikel där Visma vet hur den skall konteras." &
                       vbNewLine & vbNewLine &
                       "Lägg upp en artikel i Visma för den här knappen, kör synkronisering med BelvoDex Sync Center så att din nya artikel och vara kommer in i kassan (Tryck Uppdatera i varufliken) och byt ut den här knappen mot den nya varan.", MsgBoxStyle.Information, "Sälja mot varugrupp")
                Return
            ElseIf Globals.LicenseInfo.IsAppPresent("FORTNOX") Then
                MsgBox("Med integration till Fortnox kan du inte sälja mot en varugrupp. All försäljning måste ske mot en artikel där Fortnox vet hur den skall konteras." &
                       vbNewLine & vbNewLine &
                       "Lägg upp en artikel i Visma för den här knappen, kör synkronisering med BelvoDex Sync Center så att din nya artikel och vara kommer in i kassan (Tryck Uppdatera i varufliken) och byt ut den här knappen mot den nya varan.", MsgBoxStyle.Information, "Sälja mot varugrupp")
                Return
            End If

            ' The group table is loaded once, on first use, and then shared through Globals by
            ' both group lookups.
            If Globals.ArticleGroupsTable Is Nothing Then
                Globals.ArticleGroupsTable = New BelvoDex.Core.SqlTable(Globals.ConnectionString, "ArticleGroupsTable", True, "*", "", "Description", False)
            End If
            Dim rows() As DataRow = Globals.ArticleGroupsTable.Select(String.Format("ID={0}", id))
            If rows.Length > 0 Then
                Dim currentArticleGroupRow As DataRow = rows(0)
                With myAmountAndQuantityUserControl
                    .State = AmountAndQuantityUserControl2.States.Group
                    .GroupID = currentArticleGroupRow("ID")
                    .TextLabel.Text = currentArticleGroupRow("Description").ToString
                    .Count = 1
                    .Amount = 0
                    .Unit = ""
                    .Visible = True
                    .ShowAmountPage()
                    .BringToFront()
                End With
                Application.DoEvents()
            Else
                ' An unknown ID usually means the button points at a group that no longer exists,
                ' so the message asks for the button to be recreated.
                MsgBox("Varugruppen kunde inte hittas, ta bort knappen och lägg till den på nytt!", MsgBoxStyle.Critical, "Varugrupp")
            End If


        Catch ex As Exception
            Globals.ErrorHandler(ex, "GetArticleGroup")
        End Try
    End Sub

    ''' <summary>
    ''' Works like GetArticleGroupByID, but takes text that may be a group number, an ID or a
    ''' description, and tries them in that order.
    ''' </summary>
    Private Sub GetArticleGroupByNumber(number As String)
        Tools.WriteConsole(number)

        Try
            If Globals.LicenseInfo.IsAppPresent("VBS") Or Globals.LicenseInfo.IsAppPresent("NAV2015") Then
                MsgBox("Du kan inte sälja mot varugrupp med den här integrationen! - Ta bort knappen och sälj enbart mot varor som hämtats från affärssystemet.", MsgBoxStyle.Exclamation, "Sälja mot varugrupp")
                Return
            ElseIf Globals.LicenseInfo.IsAppPresent("VISMAADMIN") Then
                MsgBox("Med integration till Visma Administration kan du inte sälja mot en varugrupp. All försäljning måste ske mot en artikel där Visma vet hur den skall konteras." &
                       vbNewLine & vbNewLine &
                       "Lägg upp en artikel i Visma för den här knappen, kör synkronisering med BelvoDex Sync Center så att din nya artikel och vara kommer in i kassan (Tryck Uppdatera i varufliken) och byt ut den här knappen mot den nya varan.", MsgBoxStyle.Information, "Sälja mot varugrupp")
                Return
            ElseIf Globals.LicenseInfo.IsAppPresent("FORTNOX") Then
                MsgBox("Med integration till Fortnox kan du inte sälja mot en varugrupp. All försäljning måste ske mot en artikel där Fortnox vet hur den skall konteras." &
                       vbNewLine & vbNewLine &
                       "Lägg upp en artikel i Visma för den här knappen, kör synkronisering med BelvoDex Sync Center så att din nya artikel och vara kommer in i kassan (Tryck Uppdatera i varufliken) och byt ut den här knappen mot den nya varan.", MsgBoxStyle.Information, "Sälja mot varugrupp")
                Return
            End If

            ' Apostrophes are removed because the text is placed inside quoted filter values
            ' below, where an apostrophe would end the value.
            number = number.Replace("'", "")
            If Globals.ArticleGroupsTable Is Nothing Then
                Globals.ArticleGroupsTable = New BelvoDex.Core.SqlTable(Globals.ConnectionString, "ArticleGroupsTable", True, "*", "", "Description", False)
            End If
            Dim rows() As DataRow = Globals.ArticleGroupsTable.Select(String.Format("Number='{0}'", number))
            ' For example, "12" is first looked up as Number='12', then as ID=12 because it is
            ' numeric, and last as Description='12'. A non-numeric text such as "Frukt" skips the
            ' ID step.
            If rows.Length = 0 And IsNumeric(number) Then rows = Globals.ArticleGroupsTable.Select(String.Format("ID={0}", number))
            If rows.Length = 0 Then rows = Globals.ArticleGroupsTable.Select(String.Format("Description='{0}'", number))
            ' When several groups match, the first row returned by Select is used.
            If rows.Length > 0 Then
                Dim currentArticleGroupRow As DataRow = rows(0)
                With myAmountAndQuantityUserControl
                    .State = AmountAndQuantityUserControl2.States.Group
                    .GroupID = currentArticleGroupRow("ID")
                    .TextLabel.Text = currentArticleGroupRow("Description").ToString
                    .Count = 1
                    .Amount = 0
                    .Unit = ""
                    .Visible = True
                    .ShowAmountPage()
                    .BringToFront()
                End With
                Application.DoEvents()
            Else
                MsgBox(String.Format("Varugruppen med nummer {0} kunde inte hittas!", number), MsgBoxStyle.Critical, "Varugrupp")
            End If


        Catch ex As Exception
            Globals.ErrorHandler(ex, "GetArticleGroup")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the cash drawer and then always adds a row to CashDrawerTable with the cashier, the
    ''' time, the user and the cash ID. The row is written even when the drawer could not be
    ''' reached.
    ''' </summary>
    Private Sub OpenCashDrawer()
        Tools.WriteConsole("")

        Try
            Try
                ' A configured COM port means the drawer is driven directly over that port; with
                ' no port set, the drawer is opened through the Star printer named in the receipt
                ' printer box.
                Dim comPort As String = Tools.GetRegistryValue("ComPort", "", "CashDrawer", "BelvoDex")
                If comPort.Length > 0 Then
                    Dim barCodeSerialPort As New BelvoDex.Pos.BarCodeReaderSerialPort()
                    With barCodeSerialPort
                        .PortName = comPort
                        .Open()
                        ' A single character 7 (BEL) is written as the drawer trigger, and the
                        ' port is closed again right away.
                        .Write(ChrW(7))
                        .Close()
                    End With
                    Globals.Logg("Öppnar kassalådan på " & comPort, "BelvoDex")
                Else
                    Dim starTSP100 As New StarTSP100(ReceiptPrinterComboBox.Text, "")
                    Try
                        starTSP100.OpenCashDrawer()
                        Globals.Logg("Öppnar kassalådan med StarIO.dll", "BelvoDex")
                    Catch ex As Exception
                        ' The inner exception is logged when there is one, because it can hold
                        ' more detail than the outer message.
                        If ex.InnerException IsNot Nothing Then
                            Globals.DebugLogg(ex.Message & " - " & ex.InnerException.ToString)
                        Else
                            Globals.DebugLogg(ex.Message)
                        End If

                    End Try
                End If
            Catch ex As Exception
                ' Ignore this
            End Try

            ' A new table object is created for each opening; it adds one row and saves it.
            Dim CashDrawerTable As New BelvoDex.Core.SqlTable(Globals.ConnectionString, "CashDrawerTable", True, "*", "", "", True)
            Dim NewRow As DataRow = CashDrawerTable.NewRow
            NewRow("CashierID") = CashierIDUltraNumericEditor.Value
            NewRow("CreatedDateTime") = Now
            ' The user name is taken from myUserRow, so a signed-in user is needed here; otherwise
            ' the outer catch reports the error and no row is saved.
            NewRow("UserName") = myUserRow("Name").ToString
            NewRow("CashID") = Globals.CashID
            CashDrawerTable.Rows.Add(NewRow)
            CashDrawerTable.Save(False)

        Catch ex As Exception
            Globals.ErrorHandler(ex, "OpenCashDrawer")
        End Try

    End Sub

    ''' <summary>
    ''' Switches the receipt between euro and the local currency, according to the euro button. Grid
    ''' columns are swapped between the VAT-inclusive and the currency columns, and the header row's
    ''' currency and rate are updated. Then every row and the totals are recalculated.
    ''' </summary>
    Private Sub SwitchToEuro()

        Try
            ' With an empty CashTable there is no header row to hold the currency, so nothing is
            ' changed.
            If CashTable.Rows.Count = 0 Then Return

            With ReceiptControl.UltraGrid1.DisplayLayout.Bands(0)
                .Columns("PriceInclVat").Hidden = IIf(EuroStateButtonTool.Checked, True, False)
                .Columns("TotalInclVat").Hidden = IIf(EuroStateButtonTool.Checked, True, False)
                .Columns("CurrencyPrice").Hidden = IIf(EuroStateButtonTool.Checked, False, True)
                .Columns("CurrencyTotal").Hidden = IIf(EuroStateButtonTool.Checked, False, True)

                ' The total label gets " €" only in euro mode.
                .Summaries("TotalLabel").DisplayFormat = "Totalt" & IIf(EuroStateButtonTool.Checked, " €", "")
            End With
            ' The currency and rate are stored on the first CashTable row before CalcAllRows, so
            ' the row calculations use the new rate.
            CashTable.Rows(0)("Currency") = IIf(EuroStateButtonTool.Checked, "EUR", myCurrency)
            CashTable.Rows(0)("CurrencyExchange") = Globals.GetCurrencyRow(CashTable.Rows(0)("Currency").ToString)("Exchange")
            CalcAllRows()
            SumTotalsAndRecalcPayedAmount(True)
        Catch ex As Exception
            Globals.ErrorHandler(ex, "SwitchToEuro")
        End Try

    End Sub

    ''' <summary>
    ''' Follows the price-question button. When the button is off, the status text, the chosen
    ''' article and the overlay are cleared and the welcome screen is shown. When it is on, a
    ''' half-transparent overlay is placed over the main left panel. Button states are refreshed in
    ''' both cases.
    ''' </summary>
    Private Sub PriceQuestion()

        Try
            If Not PriceModeStateButtonTool.Checked Then
                SetStatusText(Nothing)
                ' An article ID of -1 means that no article is chosen.
                myRowArticleID = -1
                DisplayWelcome()
                AlphaPanel1.Visible = False
            Else
                With AlphaPanel1
                    .Parent = SplitContainerMain.Panel1
                    .SetAlpha(150)
                End With
            End If
            SetButtonState()
        Catch ex As Exception
            Globals.ErrorHandler(ex, "PriceQuestion")
        End Try

    End Sub

    ''' <summary>
    ''' Adds or edits free text on the receipt. With the NAV2015, VBS or VISMAADMIN licence, the
    ''' text becomes a new row of its own. Otherwise the text is added to the description of the
    ''' current row, after the article title.
    ''' </summary>
    Private Sub AddTextLine()
        Tools.WriteConsole("")

        Dim row As DataRow
        Try
            If Globals.LicenseInfo.IsAppPresent("NAV2015") Or Globals.LicenseInfo.IsAppPresent("VBS") Or Globals.LicenseInfo.IsAppPresent("VISMAADMIN") Then
                Dim FreeTextDialog As New FreeTextDialog
                With FreeTextDialog
                    .FreeTextUltraTextEditor.AcceptsReturn = False
                    .FreeTextUltraTextEditor.AcceptsTab = False
                    If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        ' Line breaks become spaces, and the text is padded and cut to exactly 255
                        ' characters, then trimmed. A 300-character text keeps its first 255
                        ' characters, and a short one keeps its length.
                        AddRow(-1, "", .FreeTextUltraTextEditor.Text.Replace(Chr(13) & Chr(10), " ").PadRight(255).Substring(0, 255).Trim, 0D, 0D, 0D, 0D, 0, "", False, 0, 0D, 8, 0, False, Nothing, False, False, 0, "")
                    End If
                End With
            Else
                ' Editing needs a current row; if myRowID matches no row, nothing happens.
                row = GetCashRow(myRowID)
                If row IsNot Nothing Then
                    Dim FreeTextDialog As New FreeTextDialog
                    ' The description holds the article title before the first CR and the free
                    ' text after it. Everything after the first CR is loaded into the editor.
                    Dim split() As String = row("Description").ToString.Split(New Char() {Chr(13)}, 2)
                    With FreeTextDialog
                        ' The dialog title shows the article title, and the editor starts with the
                        ' free text saved earlier, if there is any.
                        .Text = split(0)
                        If split.Length > 1 Then .FreeTextUltraTextEditor.Text = split(1).Trim
                        .FreeTextUltraTextEditor.AlwaysInEditMode = True
                        If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            ' The description is rebuilt as the title, a space, CRLF and the new
                            ' text, so the next edit finds the title before the first CR again.
                            Dim text As String = String.Format("{0} {1}{2}", split(0).Trim, Chr(13) & Chr(10), .FreeTextUltraTextEditor.Text)
                            row.BeginEdit()
                            ' Text longer than 255 characters is cut to its first 254 characters,
                            ' so the description stays under 255.
                            If text.Length > 255 Then
                                row("Description") = text.Substring(0, 254)
                            Else
                                row("Description") = text
                            End If
                            row.EndEdit()
                            ' The status line shows the description without its CRLF so it stays
                            ' on one line.
                            SetRowStatusInfo(row("Description").ToString.Replace(Chr(13) + Chr(10), ""), row("Quantity"), row("Unit"), row("Number"))

                            ' A row in Order state is moved to Reciept state once its text is
                            ' edited.
                            If row("State") = RowStates.Order Then row("State") = RowStates.Reciept
                        End If
                    End With
                End If
            End If

        Catch ex As Exception
            Globals.ErrorHandler(ex, "AddTextLine")
        End Try
    End Sub


    ''' <summary>
    ''' Builds the status text "quantity unit av number - description". The number of decimals shown
    ''' follows the number of characters after the first comma in the quantity's default text.
    ''' </summary>
    Private Sub SetRowStatusInfo(desciption As String, quantity As Decimal, unit As String, number As String)
        Try
            ' For example, a quantity whose text is "1,250" has 5 characters with the comma at
            ' index 1, so 5 - 2 = 3 and the format "0.000" is used.
            Dim quantitylength As Integer = quantity.ToString.Length - (quantity.ToString.IndexOf(",") + 1)
            Dim quantityFormat As String = ""
            Select Case quantitylength
                Case 0
                    quantityFormat = String.Format("{0:0.}", quantity)
                Case 1
                    quantityFormat = String.Format("{0:0.0}", quantity)
                Case 2
                    quantityFormat = String.Format("{0:0.00}", quantity)
                Case 3
                    quantityFormat = String.Format("{0:0.000}", quantity)
                Case 4
                    quantityFormat = String.Format("{0:0.0000}", quantity)
                Case 5
                    quantityFormat = String.Format("{0:0.00000}", quantity)
                ' Counts above five fall back to two decimals.
                Case Else
                    quantityFormat = String.Format("{0:0.00}", quantity)
            End Select

            SetStatusText(String.Format("{0} {1} av {2} - {3}", quantityFormat, unit, number, desciption))
        Catch ex As Exception
            ' Errors are not reported to the user here; they only stop in the debugger when one is
            ' attached.
            If Debugger.IsAttached Then Debugger.Break()
        End Try

    End Sub


    ''' <summary>
    ''' Sends the receipt total to the customer display only when the total is not zero.
    ''' </summary>
    Private Sub ShowSumOnDisplay()
        Try
            If ReceiptTotal(False) = 0 Then Return
            DisplayTotal()
        Catch ex As Exception
            Globals.ErrorHandler(ex, "ShowSumOnDisplay")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the value of the first key=value part of a semicolon-separated connection string
    ''' that starts with find. For example, "Server=a;Database=b" with find "Database" gives "b".
    ''' </summary>
    Private Function GetDataFromConnectionString(connectionString As String, find As String) As String
        Dim split() As String = connectionString.Split(";"c)
        For i = 0 To split.Length - 1
            If split(i).StartsWith(find) Then
                ' Only the "find=" text is removed, so the value is kept as written, spaces
                ' included.
                Return split(i).Replace(find & "=", "")
            End If
        Next

        ' If no part starts with find, the result is Nothing, and callers must check for it.
        Return Nothing
    End Function
End Class
