' Handles two touch-button panels on the main form: one adds an article variant to the receipt,
' the other runs a self-service kiosk sale. KioskInitilize builds the kiosk panel from
' KioskButtonsTable and starts a threading timer that calls KioskIdle every IdleSeconds. It then
' opens a fresh receipt. Each kiosk button click restarts that timer and dispatches on the
' function ID mapped from the button's command name: adding articles, switching layers,
' cancelling, or paying by card terminal, gift card or SwishSendRequest. KioskSetButtonState then
' decides which kiosk buttons show, based on whether the receipt has rows (myRowID). Kiosk
' settings are read again from the registry section "Kiosk" each time they are needed.
Imports System.IO
Imports Infragistics.Win
Imports BelvoDex.Core

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The command's function name is turned into a function ID through myCashButtonsFunctionID,
    ''' and only the three variant-panel functions below do anything here.
    ''' </summary>
    Private Sub myVariantButtonPanel_CashButtonClick(ByRef button As CashTouchUltraButton, ByVal mouseButton As System.Windows.Forms.MouseButtons) Handles myVariantButtonsPanel.CashButtonClick
        Try
            Select Case myCashButtonsFunctionID.Item(button.Command.Function)
                Case CashButtonPanel.Functions.GetVariantDynamicsNav2015
                    ' Argument2 holds the article number and Argument1 the variant code, with "#"
                    ' turned into "," first (e.g. "S#M" becomes "S,M"). Single quotes are doubled
                    ' so both values stay inside the quoted SQL literals.
                    Dim varTable As New SqlTable(ConnectionString, "ArticleVariantTable", True, "*", String.Format("ArticleNumber='{0}' AND Code='{1}'", Replace(button.Command.Argument2, "'", "''"), Replace(button.Command.Argument1.Replace("#", ","), "'", "''")), "", False)
                    If varTable.Rows.Count > 0 Then
                        ' The parent article is found in the in-memory ArticlesTable by the
                        ' variant row's ArticleNumber. Only the first row of each lookup is used,
                        ' and if either lookup is empty nothing is added and the panel stays open.
                        Dim rows2() As System.Data.DataRow = ArticlesTable.Select(String.Format("Number='{0}'", varTable.Rows(0)("ArticleNumber").ToString.Replace("'", "''")))

                        If rows2.Length > 0 Then
                            Dim articleID As Integer = rows2(0)("ID")
                            Dim articleNumber As String = rows2(0)("Number")
                            ' Two-line receipt text, e.g. "Shirt" + line break + " - S,M Small",
                            ' made of article description, variant code and variant description.
                            Dim articleDescription As String = rows2(0)("Description") & vbCrLf & " - " & varTable.Rows(0)("Code") & " " & varTable.Rows(0)("Description")
                            Dim price As Decimal = rows2(0)("SellPriceInclVat")
                            Dim purchasePrice As Decimal = rows2(0)("PurchasePrice")

                            ' The row is added with fixed values: amount 1, no attendant, no
                            ' discount, not editable, and suggested VAT rule 8 with percent 0. The
                            ' article's own VatID is passed separately to AddRow.
                            Dim amount As Decimal = 1
                            Dim vp As Decimal = 0
                            Dim articleGroupID As Integer = rows2(0)("ArticleGroupID")
                            Dim variantID As String = ""
                            Dim containsZeroSellPrice As Boolean = False
                            Dim attendantID As Integer = 0
                            Dim discountPercent As Decimal = 0
                            Dim suggestedVatRuleID As Integer = 8
                            Dim suggestedVatPercent As Integer = 0
                            Dim editable As Boolean = False

                            ' The last argument tags the receipt row as "VARIANT:" followed by the
                            ' variant code.
                            Dim row As System.Data.DataRow = AddRow(articleID, articleNumber, articleDescription, price, purchasePrice, amount, vp, articleGroupID, variantID, containsZeroSellPrice, attendantID, discountPercent, suggestedVatRuleID, suggestedVatPercent, editable, Nothing, False, False, rows2(0)("VatID"), "VARIANT:" & varTable.Rows(0)("Code"))
                            ' Totals are recomputed before the variant panel closes and the normal
                            ' cash panel comes back with refreshed button states.
                            CalcAllRows()
                            myVariantButtonsPanel.Visible = False
                            myCashButtonsPanel.BringToFront()
                            SetButtonState()
                        End If
                    End If

                ' Argument1 names the layer (page) of variant buttons to show.
                Case CashButtonPanel.Functions.ShowLayer
                    myVariantButtonsPanel.ShowLayer(button.Command.Argument1)

                ' Closes the variant panel without adding anything.
                Case CashButtonPanel.Functions.CloseVariantPanelDynamicsNav2015
                    myVariantButtonsPanel.Visible = False
                    myCashButtonsPanel.BringToFront()
            End Select

        Catch ex As Exception
            ErrorHandler(ex, String.Format("myVariantButtonsPanel.CashButtonClick {0} {1}", button.Caption, button.Command.Argument1.ToString, button.Command.Argument2.ToString))
        Finally
            ' Runs on success and on error, so the receipt control always gets focus back with its
            ' horizontal scrollbar hidden.
            ReceiptControl.ReceiptSplitContainer.Panel2.HorizontalScroll.Visible = False
            ReceiptControl.Focus()
        End Try
    End Sub

#Region "Kiosk"


    ''' <summary>
    ''' Can run again on an existing form: any previous kiosk control and panel are removed and
    ''' disposed before new ones are built. The build sits in an inner Try, so a load failure is
    ''' logged as "Load KioskButtons" and the template setup still runs. If the button table was
    ''' never loaded, NewRow throws into the outer catch.
    ''' </summary>
    Private Sub KioskInitilize()
        Try
            DebugLogg("Get kiosk buttons")
            Try
                ' Infinite due time and period stop ShutDownTimer from firing while the kiosk
                ' runs.
                ShutDownTimer.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)
                If myKioskUserControl IsNot Nothing Then
                    ' Failures while tearing down the old kiosk controls are ignored so the
                    ' rebuild continues.
                    Try
                        Controls.Remove(myKioskUserControl)
                        myKioskButtonsPanel.Dispose()
                        myKioskButtonsPanel = Nothing
                        myKioskUserControl.Dispose()
                        myKioskUserControl = Nothing
                    Catch ex As Exception
                    End Try
                End If

                ' The AutoResetEvent is only the timer's state object; KioskIdle takes no argument
                ' and never uses it.
                Dim AutoEvent As New Threading.AutoResetEvent(False)
                Dim StateTimer As New Threading.TimerCallback(AddressOf KioskIdle)

                ' IdleSeconds defaults to 60, giving a due time and period of 60 * 1000 = 60000
                ' ms. The old timer is disposed first so only one idle timer calls KioskIdle.
                Dim Seconds As Integer = Tools.GetRegistryValue("IdleSeconds", 60, "Kiosk", "BelvoDex")
                If KioskIdleTimer IsNot Nothing Then
                    KioskIdleTimer.Dispose()
                End If
                ' Threading.Timer callbacks run on a thread-pool thread; KioskIdle marshals itself
                ' onto the UI thread.
                KioskIdleTimer = New Threading.Timer(StateTimer, AutoEvent, Seconds * 1000, Seconds * 1000)

                myKioskUserControl = New KioskUserControl
                myKioskButtonsPanel = New CashButtonPanel

                myKioskUserControl.SplitContainer1.Panel2.Controls.Add(myKioskButtonsPanel)

                With myKioskUserControl
                    ' Label1 gets the registry Infotext here and is set to an empty string again
                    ' further down.
                    .Label1.Text = CType(Tools.GetRegistryValue("Infotext", "Välj den den vara eller varor du vill handla och tryck på betala när du är klar.", "Kiosk", "BelvoDex"), String)

                    .ForeColor = Color.FromArgb(72, 72, 72)

                End With

                myKioskButtonsPanel.Dock = DockStyle.Fill

                ' Loads every row of KioskButtonsTable; these rows describe the kiosk buttons.
                myKioskButtonsTable = New SqlTable(ConnectionString, "KioskButtonsTable", True, "*", "", "", False)

                ' With Theeme2011, a button row whose ForeColor, BackColor and BackColor2 all
                ' equal "202,222,247" is recoloured with the current ButtonAppearance colours. The
                ' colours are stored as "R,G,B" strings, e.g. (72,72,72) becomes "72,72,72".
                If Theeme2011 Then
                    For Each row As DataRow In myKioskButtonsTable.Rows
                        If row("ForeColor") = "202,222,247" And row("BackColor") = "202,222,247" And row("BackColor2") = "202,222,247" Then
                            row("Forecolor") = String.Format("{0},{1},{2}", ButtonAppearance.ForeColor.R, ButtonAppearance.ForeColor.G, ButtonAppearance.ForeColor.B)
                            row("BackColor") = String.Format("{0},{1},{2}", ButtonAppearance.BackColor.R, ButtonAppearance.BackColor.G, ButtonAppearance.BackColor.B)
                            row("BackColor2") = String.Format("{0},{1},{2}", ButtonAppearance.BackColor2.R, ButtonAppearance.BackColor2.G, ButtonAppearance.BackColor2.B)
                        End If
                    Next
                End If

                ' Assigned after the recolouring loop, so the panel receives the adjusted rows.
                myKioskButtonsPanel.ButtonTable = myKioskButtonsTable

                homeUserControl.BackColor = Color.White

                ' The kiosk control fills the home control's button area, and the receipt control
                ' fills its own container.
                homeUserControl.HomeButtonsUltraPanel.ClientArea.Controls.Add(myKioskUserControl)
                myKioskUserControl.Dock = DockStyle.Fill
                ReceiptControl.Dock = DockStyle.Fill

                myKioskUserControl.Label1.Text = ""

                ' Puts the receipt control into kiosk mode, the same control whose
                ' KioskChangeButtonsToolStripMenuItem later decides whether clicks act.
                ReceiptControl.KioskMode = True

                myKioskUserControl.BackColor = Color.White
                myKioskButtonsPanel.BackColor = Color.White

                ' With a debugger attached the form is fixed at 1248 x 1024.
                If Diagnostics.Debugger.IsAttached Then
                    Me.Size = New Size() With {
                               .Width = 1248,
                               .Height = 1024
                    }
                End If

            Catch ex As Exception
                ErrorHandler(ex, "Load KioskButtons")
            End Try

            DebugLogg("Set custom buttons")
            Dim row2 As DataRow
            ' Template for new custom buttons: type 1, size "1,1", empty text and command
            ' "NotAssigned()". KioskSetButtonState hides and disables buttons with that command
            ' until one is assigned. Font is stored as "Name,Size,False".
            row2 = myKioskButtonsTable.NewRow
            row2("Type") = 1
            row2("Size") = "1,1"
            row2("Enabled") = True
            row2("Text") = ""
            row2("Description") = ""
            row2("Font") = String.Format("{0},{1},False", ButtonAppearance.FontData.Name, ButtonAppearance.FontData.SizeInPoints)
            row2("Forecolor") = String.Format("{0},{1},{2}", ButtonAppearance.ForeColor.R, ButtonAppearance.ForeColor.G, ButtonAppearance.ForeColor.B)
            row2("BackColor") = String.Format("{0},{1},{2}", ButtonAppearance.BackColor.R, ButtonAppearance.BackColor.G, ButtonAppearance.BackColor.B)
            row2("BackColor2") = String.Format("{0},{1},{2}", ButtonAppearance.BackColor2.R, ButtonAppearance.BackColor2.G, ButtonAppearance.BackColor2.B)
            row2("Command") = "NotAssigned()"
            row2("MacroCode") = ""
            row2("ImageFileName") = ""
            row2("Photo") = Nothing
            myKioskButtonsPanel.CustomButtonTemplate = row2

            ' Navigation template: type 0, same size, font and colours, but no Text, Description
            ' or Command values are set.
            row2 = myKioskButtonsTable.NewRow
            row2("Type") = 0
            row2("Size") = "1,1"
            row2("Font") = String.Format("{0},{1},False", ButtonAppearance.FontData.Name, ButtonAppearance.FontData.SizeInPoints)
            row2("Enabled") = True
            row2("Forecolor") = String.Format("{0},{1},{2}", ButtonAppearance.ForeColor.R, ButtonAppearance.ForeColor.G, ButtonAppearance.ForeColor.B)
            row2("BackColor") = String.Format("{0},{1},{2}", ButtonAppearance.BackColor.R, ButtonAppearance.BackColor.G, ButtonAppearance.BackColor.B)
            row2("BackColor2") = String.Format("{0},{1},{2}", ButtonAppearance.BackColor2.R, ButtonAppearance.BackColor2.G, ButtonAppearance.BackColor2.B)
            row2("MacroCode") = ""
            row2("ImageFileName") = ""
            row2("Photo") = Nothing
            myKioskButtonsPanel.NavigationTemplate = row2
        Catch ex As Exception
            ErrorHandler(ex, "KioskInitilize")
        Finally
            ' In Finally, so the kiosk always starts with an empty receipt even when the build
            ' failed.
            NewReceipt(True)
        End Try
    End Sub

    ''' <summary>
    ''' Handles every kiosk button click. Each click counts as activity and pushes back the idle
    ''' reset before anything else happens.
    ''' </summary>
    Private Sub myKioskButtonPanel_CashButtonClick(ByRef button As CashTouchUltraButton, ByVal mouseButton As System.Windows.Forms.MouseButtons) Handles myKioskButtonsPanel.CashButtonClick
        Dim KioskMouse As Boolean = True

        Try
            ' Reloads IdleSeconds and restarts the countdown. An idle clear happens only after a
            ' full IdleSeconds period with no clicks.
            Dim Seconds As Integer = Tools.GetRegistryValue("IdleSeconds", 60, "Kiosk", "BelvoDex")
            KioskIdleTimer.Change(Seconds * 1000, Seconds * 1000)

            DebugLogg(String.Format("KioskButton {0}", button.Command.Function))

            ' The sum-display timer is pushed back to 5000 ms so it does not fire right after a
            ' touch.
            If myShowSumOnDisplayTimer IsNot Nothing Then
                myShowSumOnDisplayTimer.Change(5000, 5000)
            End If

            ' And binds tighter than Or, so this reads (edit mode checked And left click) Or right
            ' click. Any right click returns, and left clicks return only while buttons are being
            ' edited.
            If ReceiptControl.KioskChangeButtonsToolStripMenuItem.Checked And mouseButton = Windows.Forms.MouseButtons.Left Or mouseButton = Windows.Forms.MouseButtons.Right Then
                Return
            End If

            Select Case myCashButtonsFunctionID.Item(button.Command.Function)
                    'Kiosk
                Case CashButtonPanel.Functions.KioskCancelPayment
                    ' Layer 0 is the start layer; cancel, idle clear and finished payments all
                    ' return to it.
                    myKioskButtonsPanel.ShowLayer(0)

                Case CashButtonPanel.Functions.KioskShowPayment
                    ' Switches the kiosk panel to layer 100000, the layer holding the payment
                    ' buttons.
                    myKioskButtonsPanel.ShowLayer(100000)

                ' The kiosk panel is hidden while the modal gift card dialog is open. The
                ' kioskGiftcardDialog field stays set meanwhile, so KioskIdle can close the
                ' dialog.
                Case CashButtonPanel.Functions.KioskGiftcardPayment
                    ReceiptControl.Focus()
                    myKioskButtonsPanel.Visible = False
                    kioskGiftcardDialog = New KioskGiftcardDialog()

                    ' Amount still owed, e.g. total 250 with 100 already paid by card and 0 by
                    ' gift card gives 150.
                    kioskGiftcardDialog.ReciptAmount = ReceiptTotal(False) - myPayedCardAmount - myPayedGiftCardAmount
                    kioskGiftcardDialog.Width = myKioskButtonsPanel.Width
                    kioskGiftcardDialog.Location = Me.PointToScreen(Me.Location)
                    ' Location is overridden by Left and Top: the left edge sits at half the form
                    ' width, and the bottom edge at the form's vertical middle.
                    kioskGiftcardDialog.Left = CInt(Me.Width / 2)
                    kioskGiftcardDialog.Top = CInt((Me.Height / 2) - kioskGiftcardDialog.Height)

                    ' hitta knappen Avbryt köp och kopiera utseende och fixa till texten...
                    For Each bt As CashTouchUltraButton In myKioskButtonsPanel.Buttons
                        ' Gives the dialog's error button the cancel-receipt button's background
                        ' image, and clears its text when an image exists.
                        If myCashButtonsFunctionID.Item(bt.Command.Function) = CashButtonPanel.Functions.KioskCancelReceipt Then
                            If bt.Appearance.ImageBackground IsNot Nothing Then
                                kioskGiftcardDialog.ErrorUltraButton.Appearance.ImageBackground = bt.Appearance.ImageBackground
                                kioskGiftcardDialog.ErrorUltraButton.Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
                                kioskGiftcardDialog.ErrorUltraButton.Text = ""
                            End If
                        End If
                    Next

                    If kioskGiftcardDialog.ShowDialog(Me) = DialogResult.OK Then
                        If kioskGiftcardDialog.CardNo.Trim.Length > 0 Then
                            ' The card number is registered with the amount negated (150 becomes
                            ' -150). The same amount is then recorded as a gift card payment and
                            ' the paid amounts are recomputed in SEK.
                            Dim row As DataRow = Globals.MagneticCard_Add(kioskGiftcardDialog.CardNo.Trim, kioskGiftcardDialog.AmountToCreditCard * -1)
                            SetPayedAmount(Globals.PayType.GiftCard, "Presentkort", kioskGiftcardDialog.AmountToCreditCard, myCurrency, kioskGiftcardDialog.CardNo.TrimEnd)

                            ReCalcPayedAmount("SEK")
                            ' The receipt is printed only when gift cards cover the total exactly.
                            ' For example, 100 paid against a total of 150 leaves the sale open
                            ' for another payment method.
                            If myPayedGiftCardAmount = ReceiptTotal(False) Then
                                myKioskButtonsPanel.ShowLayer(0)
                                KioskSetButtonState(True)

                                EnableButtonsForCreditcardPayment(True, False)
                                EnableButtonsForCreditcardPayment(False, True)
                                myKioskUserControl.Label1.Text = "Ditt kvitto skrivs ut..."

                                ' Lets pending messages run so the label text paints before
                                ' Receipt runs.
                                Application.DoEvents()

                                ' A new receipt is opened only when Receipt returns True;
                                ' otherwise the paid sale stays on screen.
                                If Receipt() Then
                                    NewReceipt(True)
                                End If
                            End If

                        End If
                    End If
                    ' Runs whatever the dialog returned, so the panel reappears and KioskIdle no
                    ' longer sees an open dialog.
                    myKioskButtonsPanel.Visible = True
                    kioskGiftcardDialog = Nothing

                ' With a card terminal, setInCard and sendAmounts are sent in that order and no
                ' receipt is printed here. Without a terminal, the receipt is printed straight
                ' away.
                Case CashButtonPanel.Functions.KioskPayment
                    Logg("Kioskknapp: Betala", "BelvoDex")
                    CalcAllRows()
                    ' UseGiftcard (default False) sends the panel back to layer 0 before paying.
                    If CType(Tools.GetRegistryValue("UseGiftcard", False, "Kiosk", "BelvoDex"), Boolean) Then
                        myKioskButtonsPanel.ShowLayer(0)
                    End If

                    ' Both terminal calls go through Bpti_Function, each with a fresh parameter
                    ' object carrying just the command.
                    If bptiTerminal IsNot Nothing Then

                        Application.DoEvents()

                        Dim paramenters As New Bpti_FunctionParamenters
                        paramenters.Command = Bpti_FunctionParamenters.Commands.setInCard
                        Bpti_Function(paramenters)

                        paramenters = New Bpti_FunctionParamenters
                        paramenters.Command = Bpti_FunctionParamenters.Commands.sendAmounts
                        Bpti_Function(paramenters)

                    Else
                        KioskSetButtonState(True)
                        myKioskUserControl.Label1.Text = "Ditt kvitto skrivs ut..."

                        Application.DoEvents()

                        If Receipt() Then
                            NewReceipt(True)
                        End If

                        KioskSetButtonState(True)

                    End If

                ' The panel is hidden for the duration of SwishSendRequest and shown again once it
                ' returns.
                Case CashButtonPanel.Functions.KioskSwishPayment
                    Logg("Kioskknapp: Betala", "BelvoDex")
                    CalcAllRows()
                    myKioskButtonsPanel.ShowLayer(0)

                    myKioskButtonsPanel.Hide()
                    SwishSendRequest()
                    myKioskButtonsPanel.Show()


                ' Drops the current sale by opening a new receipt, then resets the layer and
                ' button states.
                Case CashButtonPanel.Functions.KioskCancelReceipt
                    Logg("Kioskknapp: Avbryt", "BelvoDex")

                    myKioskButtonsPanel.ShowLayer(0)
                    NewReceipt(True)
                    KioskSetButtonState(True)

                ' After adding the article, totals and paid amount are recomputed and the buttons
                ' refreshed, which can reveal the pay and cancel buttons.
                Case CashButtonPanel.Functions.GetArticleByID
                    Logg("Kassaknapp: Sök vara på ID", "BelvoDex")
                    GetArticleByID(button.Command.Argument1)

                    SumTotalsAndRecalcPayedAmount(True)
                    KioskSetButtonState(True)

                Case CashButtonPanel.Functions.GetArticleByNumber
                    Logg("Kassaknapp: Sök vara på nummer", "BelvoDex")
                    ' Apostrophes are removed from the article number rather than escaped.
                    GetArticleByNumber(button.Command.Argument1.Replace("'", ""))

                    SumTotalsAndRecalcPayedAmount(True)
                    KioskSetButtonState(True)

            End Select

        Catch ex As Exception
            ErrorHandler(ex, "myKioskButtonsPanel.KioskButtonClick " & button.Caption & " " & button.Command.Argument1.ToString)
        Finally
            ' Focus returns to the receipt control after every click, including failed ones.
            ReceiptControl.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Called on a thread pool thread every IdleSeconds and runs on the UI thread. The checks go in order: leave everything
    ''' while buttons are being edited, and leave a sale that already has a payment so a part-paid
    ''' receipt is never dropped. Otherwise clear an unpaid sale or an open gift card dialog, then
    ''' check the closing hour.
    ''' </summary>
    Private Sub KioskIdle()
        Try
            ' On the timer thread this posts itself to the UI thread and returns at once; the
            ' checks below run only on the UI thread.
            If Me.InvokeRequired Then
                Me.BeginInvoke(New MethodInvoker(AddressOf KioskIdle))
                Return
            End If

            If ReceiptControl.KioskChangeButtonsToolStripMenuItem.Checked Then
                Return
            End If

            If PayTable.Rows.Count > 0 Then
                Return
            End If

            ' The dialog is closed before the field is cleared, and the panel is made visible
            ' again in case the dialog had hidden it.
            If RowsTable.Rows.Count > 0 Or kioskGiftcardDialog IsNot Nothing Then
                If kioskGiftcardDialog IsNot Nothing Then
                    kioskGiftcardDialog.Close()
                    kioskGiftcardDialog = Nothing
                End If
                myKioskButtonsPanel.ShowLayer(0)
                myKioskButtonsPanel.Visible = True
                NewReceipt(True)
                KioskSetButtonState(True)
            End If

            ' Only the hour of CloseTime is compared. With a CloseTime at 21:00, every idle tick
            ' from 21:00 to 21:59 qualifies when CloseAutomatic is True.
            Dim kioskCloseTime As Date = Tools.GetRegistryValue("CloseTime", "2017-04-23 21:00", "Kiosk", "BelvoDex")
            Dim currentTime As Date = Date.Now

            If currentTime.Hour = kioskCloseTime.Hour And Tools.GetRegistryValue("CloseAutomatic", False, "Kiosk", "BelvoDex") Then
                Dim doZReport As Boolean = True
                ' LastZ holds the date of the last automatic Z report. It is empty before the
                ' first one, and when it parses to today's date the report is skipped, so at most
                ' one runs per day.
                Dim lastZ As String = CType(Tools.GetRegistryValue("LastZ", "", "Kiosk", "BelvoDex"), String)
                Logg(String.Format("Senaste Z rapporten uttagen {0}", lastZ), "BelvoDex")
                If lastZ.Length = 0 Then
                    doZReport = True
                Else
                    If CType(lastZ, Date).Date = Date.Now.Date Then
                        doZReport = False
                    End If
                End If

                If doZReport Then
                    Logg("Återställer Explorer och avslutar kioskläget", "BelvoDex")
                    ' Order: leave kiosk mode, print the Z report, store today's date in LastZ,
                    ' optionally back up, then end the process.
                    ReceiptControl_KioskCloseEvent()

                    Logg("Skriver ut Z rapport", "BelvoDex")
                    ZPrintSlip(ZX_ReportType.Z, ReceiptPrinterComboBox.Text, False)

                    Tools.SetRegistryValue("LastZ", Date.Now.Date.ToString, "Kiosk", "BelvoDex")

                    If CType(Tools.GetRegistryValue("AskIfBackup", True, "Cash", "BelvoDex"), Boolean) Then
                        Logg("Säkerhetskopierar", "BelvoDex")
                        Dim database As SqlDatabase = New SqlDatabase
                        ' The server name is the connection string's Data Source without its
                        ' instance suffix, e.g. "PC1\SQLEXPRESS" becomes "PC1".
                        Dim Server As String = GetDataFromConnectionString(ConnectionString, "Data Source").Replace("\SQLEXPRESS", "").Replace("\BELVODEX", "")

                        Dim BackupFolder As String = Tools.GetRegistryValue("BackupPath", MyDocumentsBackupPath, "Sql", "BelvoDex")

                        ' The backup file name is built from the first ClientTable row's Name,
                        ' passed through SafeFileName.
                        Dim backupFile As String = GetBackupFileName(BackupFolder, SafeFileName(ClientTable.Rows(0)("Name")), 0)
                        Dim zipFile As String = String.Format("{0}\{1}", BackupFolder, Path.GetFileName(backupFile))
                        ' Only a successful backup is stored as LastBackup and passed to
                        ' SendLastBackup.
                        If database.BackupToZipFile(ConnectionString, ClientTable.Rows(0)("Name"), backupFile, LicenseInfo.LicenseKey, LicenseInfo.Email, Server, "") Then
                            Tools.SetRegistryValue("LastBackup", backupFile, "Backup", "BelvoDex")
                            SendLastBackup()
                        End If
                    End If

                    ' End stops the whole process right after this log line, without closing the
                    ' form first.
                    Logg("Avslutar programmet per automatik enligt tidsinställning", "BelvoDex")
                    End
                End If
            End If

        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Buttons mapped to NotAssigned are always hidden and disabled; every other button is enabled,
    ''' with visibility set by enabled. The specific buttons are then adjusted for three cases:
    ''' enabled False, receipt with rows (myRowID &gt; 0), or empty receipt. KioskGetButton finds a
    ''' button by its function name.
    ''' </summary>
    Private Sub KioskSetButtonState(Optional enabled As Boolean = True)
        Tools.WriteConsole("")

        Try
            If myKioskButtonsPanel Is Nothing Then Return

            For Each bt As CashTouchUltraButton In myKioskButtonsPanel.Buttons
                Select Case myCashButtonsFunctionID.Item(bt.Command.Function)
                    Case CashButtonPanel.Functions.NotAssigned
                        With bt
                            .Appearance.BackColorDisabled = StandardAppearance.BackColor
                            .Appearance.BackColorDisabled2 = StandardAppearance.BackColor
                            .Appearance.BorderColor = ButtonAppearance.BackColor
                            .Appearance.BorderColor2 = ButtonAppearance.BackColor
                            .Enabled = False
                            .Visible = False
                            bt.ContextMenuStrip = Nothing
                        End With

                    Case Else
                        bt.Enabled = True
                        bt.Visible = enabled
                        bt.ContextMenuStrip = Nothing
                End Select
                ' The flat, borderless, non-hot-tracking style is reapplied to every button on
                ' each call.
                bt.UseOsThemes = DefaultableBoolean.False
                bt.ButtonStyle = UIElementButtonStyle.FlatBorderless
                bt.UseHotTracking = DefaultableBoolean.False
                bt.UseFlatMode = DefaultableBoolean.True

            Next

            ' When enabled is False, cancel stays visible while pay, swish and show-payment are
            ' disabled.
            If Not enabled Then
                KioskGetButton(CashButtonPanel.Functions.KioskCancelReceipt.ToString).Visible = True

                KioskGetButton(CashButtonPanel.Functions.KioskPayment.ToString).Enabled = False
                KioskGetButton(CashButtonPanel.Functions.KioskSwishPayment.ToString).Enabled = False
                KioskGetButton(CashButtonPanel.Functions.KioskShowPayment.ToString).Enabled = False
            ElseIf myRowID > 0 Then
                KioskGetButton(CashButtonPanel.Functions.KioskCancelReceipt.ToString).Enabled = True
            Else
                ' Empty receipt: cancel, pay and show-payment are hidden, and swish is disabled.
                KioskGetButton(CashButtonPanel.Functions.KioskCancelReceipt.ToString).Visible = False
                KioskGetButton(CashButtonPanel.Functions.KioskPayment.ToString).Visible = False
                KioskGetButton(CashButtonPanel.Functions.KioskSwishPayment.ToString).Enabled = False
                KioskGetButton(CashButtonPanel.Functions.KioskShowPayment.ToString).Visible = False
            End If

            ReceiptControl.Focus()
        Catch ex As Exception
            ErrorHandler(ex, "KioskSetButtonState")
        End Try
    End Sub

#End Region



End Class
