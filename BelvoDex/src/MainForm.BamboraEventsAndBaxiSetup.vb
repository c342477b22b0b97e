' Handles the card terminals for the sales form. Bambora terminal events update status labels,
' remove the card payment row on decline or cancel, and on authorization write the card details
' into CashPayTable, update stock, save, open the cash drawer and print receipts. Settlement
' reports are rewritten and printed. For Baxi, InitilizeBaxi builds the settings tab from registry
' values and must run first, because the Activate handler reacts to that tab; activation creates
' BaxiCtrl, wires its events and calls OpenBaxi. CancelBaxi and BaxiReversal then drive the open
' terminal through the shared BaxiState and myBaxiTerminal fields.
Imports BBS.BAXI
Imports System.Web.Script.Serialization
Imports BelvoDex.Core

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Private Variables"

#End Region


#Region "Namespace variables"

#End Region


#Region "Bambora"

    ''' <summary>
    ''' Gets the settlement print string, removes some ESC sequences and turns others into literal
    ''' "ChrW(27)X" marker text. It then splits the text into rows, draws each row onto a receipt
    ''' document with a font chosen by those markers, adds a footer and prints.
    ''' </summary>
    Private Sub BamboraTerminalSettled(sender As Object, e As Bambora.Core.SettlementSuccessEventArgs) Handles BamboraTerminal.Settled
        Try

            Dim terminal As Bambora.Core = CType(sender, Bambora.Core)

            Dim r As Pos.StarReceiptDocument = New Pos.StarReceiptDocument(ReceiptPictureBox, "Dagsavslut Bambora")
            With r
                ' Printer settings change only when the checkbox is on and an entry after index 0
                ' is selected. In that case both the wrapper and the print document take the page
                ' height from the chosen printer's paper size; otherwise the document keeps its
                ' defaults.
                If ReceiptPrinterCheckBox.Checked And ReceiptPrinterComboBox.SelectedIndex > 0 Then
                    .PrintDocument.Document.PrinterSettings.PrinterName = ReceiptPrinterComboBox.Text
                    .PageHeight = .PrintDocument.Document.DefaultPageSettings.PaperSize.Height
                    .PrintDocument.PageHeight = .PrintDocument.Document.DefaultPageSettings.PaperSize.Height
                End If

                .FontName = "Arial"
                .FontSize = 8

                .PosTop += .SpaceBetweenRows

                Dim s As String
                s = e.PrintString

                ' These sequences are removed outright, so their control bytes never reach the
                ' drawn text.
                s = s.Replace(ChrW(27) + "!", "")
                s = s.Replace(ChrW(27) + "P", "")
                s = s.Replace(ChrW(27) + "&", "")
                s = s.Replace(ChrW(27) + "q" + "*", "")

                s = s.Replace(ChrW(27) + "p", "")

                ' Terminal ID
                s = s.Replace(ChrW(27) + "S", "ChrW(27)S")

                ' Butikk
                s = s.Replace((ChrW(27) + "@" + "BAM"), """")
                ' The longer ESC @ BAM form is replaced before plain ESC @. In the other order the
                ' shorter match would strip only the ESC @ and leave "BAM" in the text.
                s = s.Replace((ChrW(27) + "@"), """")

                ' Inloggad dag
                s = s.Replace(ChrW(27) + "A", """")

                ' ESC B and ESC R become plain marker text because the row loop below searches for
                ' these markers after the split. ESC S is also marked, but no branch tests for it.
                s = s.Replace(ChrW(27) + "B", "ChrW(27)B")
                ' Avslutad dg 1
                s = s.Replace(ChrW(27) + "R", "ChrW(27)R")


                ' Extra rad "Avslutad dg 2"
                s = s.Replace(ChrW(27) + "'", """")
                ' Pandlån
                s = s.Replace(ChrW(27) + "$", """")
                ' Several sequences were first mapped to a double quote, and here every double
                ' quote is deleted. Those sequences vanish, and so does any quote character that
                ' was part of the terminal's own text.
                s = s.Replace("""", "")

                ' Splits on LF only. If the terminal sends CRLF, each row keeps its trailing CR.
                Dim PrintRows() As String = s.Split(ControlChars.Lf)


                For Each prnText As String In PrintRows
                    ' The heading row is drawn bold at size 14, and the size goes back to 8 for
                    ' later rows. This branch and the shared advance below move it down two row
                    ' spaces.
                    If prnText.Contains("DAGSAVSLUT") Then
                        ' Typ DAGSAVSLUT fet

                        .FontSize = 14
                        .DrawText(prnText.TrimStart, 0, .PosTop, FontStyle.Bold, False)
                        .FontSize = 8
                        .PosTop += .SpaceBetweenRows

                    ElseIf prnText.Contains("ChrW(27)B") Then


                        Dim d As String
                        Dim t As String


                        ' d is the text before the B marker, with any R marker removed. For a row
                        ' such as "ChrW(27)RSUMMA 3ChrW(27)B 450,00", d is "SUMMA 3" and t becomes
                        ' " 450,00".
                        d = prnText.Substring(0, prnText.IndexOf("ChrW(27)B")).Replace("ChrW(27)R", "")
                        Dim k As String = d.Substring(0, 3)
                        ' The first three letters pick the label. KÖP keeps whatever follows its
                        ' three letters, while RET and SUM skip five characters, the length of
                        ' RETUR and SUMMA. Any other prefix leaves k empty, so no middle column is
                        ' drawn. In the example above k becomes " 3" and d becomes "SUMMA".
                        Select Case k
                            Case "KÖP"
                                k = d.Substring(3)
                                d = "KÖP"
                            Case "RET"
                                k = d.Substring(5)
                                d = "RETUR"
                            Case "SUM"
                                k = d.Substring(5)
                                d = "SUMMA"
                            Case Else
                                k = ""
                        End Select


                        ' Slutordning
                        t = prnText.Substring(prnText.IndexOf("ChrW(27)B")).Replace("ChrW(27)B", "")

                        ' rad 1:
                        .DrawText(d.TrimStart, 0, .PosTop, IIf(prnText.Contains("ChrW(27)R"), FontStyle.Bold, FontStyle.Regular), False, False, True)

                        ' Label, middle text at x 35 and amount at the page width share one
                        ' PosTop, so the three parts form one line. Rows carrying the R marker are
                        ' drawn bold in all three parts.
                        If k.Length > 0 Then .DrawText(k.TrimStart, 35, .PosTop, IIf(prnText.Contains("ChrW(27)R"), FontStyle.Bold, FontStyle.Regular), True, False, True)

                        .DrawText((t.TrimStart), .PageWith, .PosTop, IIf(prnText.Contains("ChrW(27)R"), FontStyle.Bold, FontStyle.Regular), True, False, True)

                        ' Bold rows get one extra row space in addition to the advance at the end
                        ' of the loop.
                        If prnText.Contains("ChrW(27)R") Then .PosTop += .SpaceBetweenRows

                    ElseIf prnText.Contains("ChrW(27)R") Then
                        ' A row with only the R marker is drawn bold without the marker and gets
                        ' the same extra spacing as the bold two-column rows.
                        .DrawText(prnText.Replace("ChrW(27)R", "").TrimStart, 0, .PosTop, FontStyle.Bold, False, False, True)
                        .PosTop += .SpaceBetweenRows

                    Else
                        .DrawText(prnText.TrimStart, 0, .PosTop, FontStyle.Regular, False, False, True)
                    End If
                    ' Each row advances once here, whichever branch drew it.
                    .PosTop += .SpaceBetweenRows

                Next

                ' Tom rad
                .DrawText(" ", 0, .PosTop, FontStyle.Regular, False, False, True)
                .PosTop += .SpaceBetweenRows

                ' The footer is drawn at size 7 with translated text after one blank spacer row.
                .FontSize = 7
                .DrawText(Translate("Print_WeUseBelvoDex"), 0, .PosTop, FontStyle.Regular, False, False, True)

                ' Printing happens only after every row is drawn. If any step above throws,
                ' nothing is printed and the error goes to ErrorHandler.
                .PrintDocument.Print()
            End With

        Catch ex As Exception
            ErrorHandler(ex, "")

        End Try


    End Sub


    ''' <summary>
    ''' Maps the terminal status to a Swedish message for the settings label and the payment
    ''' control. Idle and NotPresent share one message, and Connected shows "bambora", the same text
    ''' BamboraDisplayIdle restores. Other statuses leave s empty, so the labels keep their old
    ''' text, but the log line is still written.
    ''' </summary>
    Private Sub BamboraTerminalStatusChanged(sender As Object, e As EventArgs) Handles BamboraTerminal.StatusChanged
        Try
            Dim s As String = String.Empty

            Select Case BamboraTerminal.Status
                Case Bambora.Core.TerminalStatusEnum.CardActive
                    s = "Genomför kortköp..."
                Case Bambora.Core.TerminalStatusEnum.Connected
                    s = "bambora"
                Case Bambora.Core.TerminalStatusEnum.Connecting
                    s = "Ansluter till kortterminal..."
                Case Bambora.Core.TerminalStatusEnum.Error
                    s = "Kommunikationsfel - kortterminal."
                Case Bambora.Core.TerminalStatusEnum.Idle
                    s = "Kortterminal ej ansluten."
                Case Bambora.Core.TerminalStatusEnum.NotPresent
                    s = "Kortterminal ej ansluten."
                Case Bambora.Core.TerminalStatusEnum.Settlement
                    s = "Genomför dagsavslut..."
                Case Bambora.Core.TerminalStatusEnum.Refund
                    s = "Genomför återköp..."
            End Select
            If Not String.IsNullOrEmpty(s) Then
                mySettingsSamportUserControl.TerminalStatusLabel.Text = s
                Me.XentaUserControl.StatusLabel.Text = s
            End If

            DebugLogg("Bambora: " + s)
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Rolls back the card payment. It removes the card row, recalculates the paid amount in SEK,
    ''' clears myUseCardTerminal and re-enables the payment buttons. A declined slip prints only
    ''' when the trimmed customer receipt text is longer than 100 characters.
    ''' </summary>
    Private Sub BamboraTerminalDeclined(sender As Object, e As Bambora.Core.AuthorizeFailureEventArgs) Handles BamboraTerminal.Declined
        Try
            RemovePaymentRow(Globals.PayType.Card)
            ReCalcPayedAmount("SEK")
            Me.XentaUserControl.StatusLabel.Text = "Medges ej"
            myUseCardTerminal = False

            EnableButtonsForCreditcardPayment(True, False)

            If e.PurchaseTransaction IsNot Nothing Then
                If e.PurchaseTransaction.ReceiptCustomer.Trim.Length > 100 Then
                    BamboraPrintCreditCardDeclined(e)
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same rollback as the decline handler, but the status label is left as the terminal last set
    ''' it.
    ''' </summary>
    Private Sub BamboraTerminalCancelled(sender As Object, e As Bambora.Core.AuthorizeFailureEventArgs) Handles BamboraTerminal.Cancelled
        Try
            RemovePaymentRow(Globals.PayType.Card)
            ReCalcPayedAmount("SEK")
            myUseCardTerminal = False
            EnableButtonsForCreditcardPayment(True, False)

            If e.PurchaseTransaction IsNot Nothing Then
                If e.PurchaseTransaction.ReceiptCustomer.Trim.Length > 100 Then
                    BamboraPrintCreditCardDeclined(e)
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The sign of myPayedCardAmount picks the request. Zero cancels the current transaction, a
    ''' positive amount authorizes a purchase, and a negative amount sends a refund with the sign
    ''' flipped, so -150 is refunded as 150. If no argument is passed, the Char default is Chr(0).
    ''' </summary>
    Private Sub BamboraAuthorize(Optional EntryOptionForManual As Char = Nothing)
        Try
            If myPayedCardAmount = 0 Then
                DebugLogg("CancelTransaction")
                BamboraTerminal.CancelTransaction()
            Else
                DebugLogg(String.Format("PurchaseTransaction - Amount={0}", myPayedCardAmount))

                Dim l As New List(Of Tuple(Of String, String))
                ' Custom data is filled only for one fixed client organisation number together
                ' with the WWATCH2 license app. Every other case sends an empty list.
                If ClientOrgNumberTextBox.Text = "556165-9565" And Globals.LicenseInfo.IsAppPresent("WWATCH2") Then
                    Dim customData As New List(Of Tuple(Of String, String))
                    ' The Meeting value is the meeting number followed by the meeting date in
                    ' yyMMdd form, run through ConvertToOcrNumber.
                    customData.Add(New Tuple(Of String, String)("Meeting", ConvertToOcrNumber(String.Format("{0}{1:yyMMdd}", wwMeetingNumber, wwMeetingDate))))
                    customData.Add(New Tuple(Of String, String)("MeetingResultId", wwMeetingID.ToString))
                    customData.Add(New Tuple(Of String, String)("CoachNumber", wwCoachNumber.ToString))
                    customData.Add(New Tuple(Of String, String)("MeetingNumber", CStr(wwMeetingNumber)))
                    customData.Add(New Tuple(Of String, String)("MeetingDate", CStr(wwMeetingDate)))
                    l = customData
                End If

                If myPayedCardAmount > 0 Then
                    BamboraTerminal.AuthorizeTransaction(New Bambora.Core.PurchaseTransaction() With {.Amount = myPayedCardAmount, .CurrencyCode = myCurrency, .CustomData = l, .EnableDialog = "1"c, .EntryOption = EntryOptionForManual})
                Else
                    BamboraTerminal.RefundTransaction(New Bambora.Core.PurchaseTransaction() With {.Amount = myPayedCardAmount * -1, .CurrencyCode = myCurrency, .CustomData = l, .EnableDialog = "1"c, .EntryOption = EntryOptionForManual})
                End If
                ' Set after either request is sent; the cancel path leaves the flag unchanged.
                myUseCardTerminal = True
            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Logs the terminal text and copies it to the payment control, the main status label and, in
    ''' kiosk mode, the kiosk label. BamboraDisplayIdle also calls this to reset the text to
    ''' "bambora".
    ''' </summary>
    Private Sub BamboraDialogMessage(text As String) Handles BamboraTerminal.DialogMessage
        Try
            Logg("Bambora: " + text, "BelvoDex")
            With Me.XentaUserControl
                .StatusLabel.Text = text
            End With
            TerminalStatusLabel.Text = Me.XentaUserControl.StatusLabel.Text
            If ReceiptControl.KioskMode Then myKioskUserControl.Label1.Text = Me.XentaUserControl.StatusLabel.Text

        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The transaction is serialized to JSON into XentaSlipInfo before SaveReceipt, and the card
    ''' columns are updated only after that save. Stock update, final save, cash drawer and printing
    ''' then run as a chain in which each step must succeed before the next.
    ''' </summary>
    Private Sub BamoraTerminalAuthorized(sender As Object, e As Bambora.Core.AuthorizeSuccessEventArgs) Handles BamboraTerminal.Authorized
        Try
            Dim objds As New Web.Script.Serialization.JavaScriptSerializer()
            XentaSlipInfo = objds.Serialize(e.PurchaseTransaction)

            SaveReceipt(Globals.ReceiptStatus.Normal)

            BamboraTerminal.LastTransaction = e.PurchaseTransaction

            Dim PurchaseCypherText As String = ""
            Dim AuthCode As String = ""
            Dim AppLabel As String = ""
            Dim TVR As String = ""

            Try
                ' EMV entries are read by position: 1 becomes the PSN text, 0 AuthCode, 3 AppLabel
                ' and 2 TVR. Any failure here, such as a list with fewer entries, is swallowed,
                ' and values read so far are kept.
                If e.PurchaseTransaction.EMVData IsNot Nothing Then PurchaseCypherText = String.Format("PSN: {0}", BamboraTrimEMVData(e.PurchaseTransaction.EMVData(1).ToString))
                If e.PurchaseTransaction.EMVData IsNot Nothing Then AuthCode = BamboraTrimEMVData(e.PurchaseTransaction.EMVData(0).ToString)
                If e.PurchaseTransaction.EMVData IsNot Nothing Then AppLabel = BamboraTrimEMVData(e.PurchaseTransaction.EMVData(3).ToString)
                If e.PurchaseTransaction.EMVData IsNot Nothing Then TVR = BamboraTrimEMVData(e.PurchaseTransaction.EMVData(2).ToString)
            Catch
            End Try
            ' Updates the card row (PayType 2) of the current CashID. Argument {6} fills both
            ' CardAmount and CardTotal, and the amount's decimal comma becomes a dot so the SQL
            ' literal parses, for example "149,60" becomes "149.60". Store number and purchase
            ' type are written as empty strings, and text values go through BamboraSqlText.
            Dim sql1 As String = String.Format("UPDATE CashPayTable SET CardAcquirer='{1}',CardStoreNumber='{2}', CardTermId='{3}', CardCreatedDateTime='{4}', CardPurchaseType='{5}', CardAmount={6}, CardVat=0, CardTotal={6}, CardMaskedNumber='{7}', CardType='{8}', CardPaymentInfo='{9}', CardRRN='{10}', CardAID='{11}', CardTVR='{12}', CardTSI='{13}', CardVerificationMethod={14}, CardMerchantId='{15}', CardTransactionId='{16}' WHERE PayType=2 AND CashID={0}" _
            , Globals.CashID, BamboraSqlText(BamboraTerminal.AcquirerID), "", BamboraSqlText(BamboraTerminal.TerminalID), BamboraSqlText(e.PurchaseTransaction.AuthorizeCompleted), "", e.PurchaseTransaction.Amount.ToString.Replace(",", "."), BamboraSqlText(e.PurchaseTransaction.MaskedPAN), BamboraSqlText(e.PurchaseTransaction.ProductName), BamboraSqlText(PurchaseCypherText), BamboraSqlText(e.PurchaseTransaction.RetrievalReference), BamboraSqlText(AuthCode), BamboraSqlText(AppLabel), BamboraSqlText(TVR), CInt(e.PurchaseTransaction.VerificationMethodText), BamboraSqlText(BamboraTerminal.MerchantID), BamboraSqlText(e.PurchaseTransaction.SamportReference))
            RunSqlQuery(sql1)

            ' If stock update, save, printer status or receipt data fails, the chain stops
            ' quietly: no drawer, no print and no NewReceipt.
            If UpdateStock(Globals.CashID) Then
                If SaveAfterPayment(True) Then
                    If ReceiptPrinterStatus() Then

                        If GetReceiptData(False, False) Then
                            ' When a drawer is connected, it opens either always or only if some
                            ' pay row is cash. Exit For makes it open at most once.
                            If ReceiptPrinterCashBoxIsConnectedCheckBox.Checked Then
                                If OpenCashDrawerAlwaysCheckBox.Checked Then
                                    OpenCashDrawer()
                                Else
                                    For Each row As DataRow In PayTable.Rows
                                        If row("PayType") = Globals.PayType.Cash Then
                                            OpenCashDrawer()
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If

                            ' A merchant copy is printed when a signature is required or for a
                            ' refund (negative card amount). The customer copy always follows, and
                            ' NewReceipt then starts the next sale.
                            If e.PurchaseTransaction.VerificationMethodText = Bambora.Core.VerificationMethodEnum.SignatureRequired Then
                                PrintOneReceipt(Globals.CashID, True, True, True, True, False, False, False, True, False, e.PurchaseTransaction.ReceiptMerchant, False, Nothing)
                            ElseIf myPayedCardAmount < 0 Then
                                PrintOneReceipt(Globals.CashID, True, True, True, True, False, False, False, True, False, e.PurchaseTransaction.ReceiptMerchant, False, Nothing)
                            End If
                            PrintOneReceipt(Globals.CashID, True, True, True, True, False, False, False, True, False, e.PurchaseTransaction.ReceiptCustomer, False, Nothing)
                            NewReceipt(True)
                        End If

                    End If

                End If

            End If
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, for example a'b
    ''' becomes a''b. Convert.ToString turns Nothing into an empty string.
    ''' </summary>
    Private Function BamboraSqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns the text after the first space with its last character dropped, so "X 1234;" gives
    ''' "1234". Nothing gives an empty string, and text without a space comes back unchanged. A
    ''' string ending in its only space leaves an empty remainder, the Substring throws, and the
    ''' original is returned after ErrorHandler.
    ''' </summary>
    Private Function BamboraTrimEMVData(ByVal inString As String) As String
        Try
            Dim ipos As Integer
            If inString Is Nothing Then Return ""
            If Not inString.Contains(" ") Then Return inString
            ipos = inString.IndexOf(" ") + 1

            Dim temp As String = inString.Substring(ipos)
            temp = temp.Substring(0, temp.Length - 1)
            Return temp
        Catch ex As Exception
            ErrorHandler(ex, "")

            Return inString
        End Try
    End Function

    ''' <summary>
    ''' Waits five seconds on the calling thread, then uses Invoke to run BamboraDialogMessage on
    ''' the form's thread, which resets the status text to "bambora".
    ''' </summary>
    Private Sub BamboraDisplayIdle()
        Try
            Threading.Thread.Sleep(5000)
            Me.Invoke(New Action(Of String)(AddressOf BamboraDialogMessage), "bambora")
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub

#End Region

#Region "Initilize Baxi"
    ''' <summary>
    ''' Runs only with the NETS license and only while no Baxi terminal exists. It builds the
    ''' properties object with a log path from the registry, a property grid bound to it, and the
    ''' settings control placed on the "baxi" tab.
    ''' </summary>
    Private Sub InitilizeBaxi()
        Try
            If Not LicenseInfo.IsAppPresent("NETS") Then Exit Sub
            If myBaxiTerminal IsNot Nothing Then
                ' Allready initializerad
                Exit Sub
            End If

            myBaxiProperties = New BaxiProperties
            myBaxiProperties.LogfilePath = CType(GetRegistryValue("Path", MyDocumentsLoggPath, "Log", "BelvoDex"), String)
            myBaxiPropertyGrid = New PropertyGrid
            myBaxiPropertyGrid.SelectedObject = myBaxiProperties
            myBaxiSettingsUserControl = New BaxiSettingsUserControl(myBaxiProperties)
            SettingsUltraTabControl.Tabs("baxi").TabPage.Controls.Add(myBaxiSettingsUserControl)

            Dim ComboBox As Windows.Forms.ComboBox
            ComboBox = myBaxiSettingsUserControl.ComPortComboBox
            GetComPorts(ComboBox, Nothing, Nothing)
            myBaxiSettingsUserControl.ComPortComboBox = ComboBox

            With myBaxiSettingsUserControl.ComPortComboBox
                .Enabled = True
                ' The registry holds only the port number, defaulting to 1, so "COM" is prefixed.
                ' The first combo entry containing that text is selected.
                Dim ComPort As String = String.Format("COM{0}", GetRegistryValue("ComPort", 1, "Baxi", "BelvoDex"))
                If ComPort.Length > 0 Then
                    For i As Integer = 0 To .Items.Count - 1
                        If .Items(i).ToString.Contains(ComPort) Then
                            .SelectedIndex = i
                            Exit For
                        End If
                    Next
                End If
                ' If no entry matched but ports exist, the first port is selected.
                If .Items.Count > 0 And .SelectedIndex = -1 Then
                    .SelectedIndex = 0
                End If
            End With
            myBaxiSettingsUserControl.ActivateCheckBox.Checked = CBool(GetRegistryValue("Activate", False, "Baxi", "BelvoDex"))
            myBaxiSettingsUserControl.PrintSlip2CheckBox.Checked = CBool(GetRegistryValue("ExtraPrintSlip", True, "Baxi", "BelvoDex"))

            ' Creates a 3000 ms timer and leaves it stopped.
            myBaxiDisplayTimer = New System.Timers.Timer(3000)
            myBaxiDisplayTimer.Enabled = False

        Catch ex As Exception
            ErrorHandler(ex, "InitilizeBaxi()")
        End Try
    End Sub

    ''' <summary>
    ''' Enabling replaces any existing terminal with a new BaxiCtrl, wires its seven events, opens
    ''' it and enables the Baxi menu. Disabling shows "no terminal" in green, disables the menu and
    ''' closes the terminal. The choice is stored in the registry in both cases.
    ''' </summary>
    Private Sub myBaxiSettingsUserControl_Activate(enabled As Boolean) Handles myBaxiSettingsUserControl.Activate
        Try
            If enabled Then

                If myBaxiTerminal IsNot Nothing Then ' Kanske inte , men bra ifall man nu deaktiverat och aktiverat utan att starta om.
                    myBaxiTerminal.Close()
                    myBaxiTerminal = Nothing
                End If
                myBaxiTerminal = New BaxiCtrl
                With myBaxiTerminal
                    AddHandler .OnDisplayText, AddressOf OnDisplayText
                    AddHandler .OnError, AddressOf OnError
                    AddHandler .OnLocalMode, AddressOf OnLocalMode
                    AddHandler .OnPrintText, AddressOf OnPrintText
                    AddHandler .OnStdRsp, AddressOf OnStdRsp
                    AddHandler .OnTerminalReady, AddressOf OnTerminalReady
                    AddHandler .OnTLDReceived, AddressOf OnTLDReceived

                End With

                OpenBaxi()
                myBaxiMenu.SharedProps.Enabled = True

            Else
                With Me.XentaUserControl
                    .StatusLabel.Text = "Ingen kortterminal ansluten"
                    .Theeme = XentaUserControl.ColorTheeme.Green
                End With

                myBaxiMenu.SharedProps.Enabled = False

                myBaxiTerminal.Close()
                myBaxiTerminal = Nothing

            End If
            SetRegistryValue("Activate", enabled, "Baxi", "BelvoDex")
        Catch ex As Exception
            ErrorHandler(ex, "myBaxiSettingsUserControl.Activate")
        End Try
    End Sub

#End Region

#Region "Open Baxi"
    ''' <summary>
    ''' BaxiState is set to Opening before any property is copied, so handlers see that state while
    ''' Open runs. The COM port comes from the registry, not from the properties object, and every
    ''' other setting comes from myBaxiProperties.
    ''' </summary>
    Private Sub OpenBaxi()
        Try
            BaxiState = BaxiStates.Opening
            With myBaxiTerminal
                .BaudRate = myBaxiProperties.BaudRate
                .ComPort = CInt(GetRegistryValue("ComPort", 1, "Baxi", "BelvoDex"))
                .PowerCycleCheck = myBaxiProperties.PowerCycleCheck
                .TidSupervision = myBaxiProperties.TidSupervision
                .TraceLevel = CInt(myBaxiProperties.TraceLevel)

                .LogFilePath = myBaxiProperties.LogfilePath
                .LogFilePrefix = myBaxiProperties.LogfilePrefix
                .HostIpAddress = myBaxiProperties.HostIpAddress
                .HostPort = myBaxiProperties.HostPort
                .VendorInfoExtended = myBaxiProperties.VendorInfoExtended
                .CutterSupport = myBaxiProperties.CutterSupport
                .PrinterWidth = myBaxiProperties.PrinterWidth
                .DisplayWidth = myBaxiProperties.DisplayWidth
                .IndicateEotTransaction = myBaxiProperties.IndicateEotTransaction
                .AutoGetCustomerInfo = myBaxiProperties.AutoGetCustomerInfo
                .TerminalReady = myBaxiProperties.TerminalReady
                .UseDisplayTextID = myBaxiProperties.UseDisplayTextID
                .UseExtendedLocalMode = myBaxiProperties.UseExtendedLocalMode

                DebugLogg("OpenBaxi")
                .Open()
                DebugLogg("OpenBaxi.State=" + CType(BaxiState, String))
            End With
        Catch ex As System.Runtime.InteropServices.COMException
            ' Failed to open COM3.  Windows error -2147024853 ( The parameter is incorrect )
            With Me.XentaUserControl
                ' A COM failure shows the registry port number in red on the payment control, so
                ' the user sees which port failed.
                .StatusLabel.Text = String.Format("KAN INTE ÖPPNA COM{0}", GetRegistryValue("ComPort", 1, "Baxi", "BelvoDex"))
                .Theeme = XentaUserControl.ColorTheeme.Red
            End With
            DebugLogg("OpenBaxi.ComExeption " + ex.Message)
            ErrorHandler(ex, "OpenBaxi.ComException")
        Catch ex As Exception
            ErrorHandler(ex, "OpenBaxi")
        End Try
    End Sub

#End Region

#Region "CancelBaxi"
    Private Sub CancelBaxi()
        Try
            ' A Purchase state becomes PurchaseCancel. Any other state, Reversal included, becomes
            ' RefundCancel.
            BaxiState = CType(IIf(BaxiState = BaxiStates.Purchase, BaxiStates.PurchaseCancel, BaxiStates.RefundCancel), BaxiStates)
            Dim myAdminArgs As New BBS.BAXI.AdministrationArgs()
            With myAdminArgs
                .AdmCode = 12594
            End With
            myBaxiTerminal.Administration(myAdminArgs)
        Catch ex As Exception
            ErrorHandler(ex, "CancelBaxi")
        End Try
    End Sub
#End Region

#Region "BaxiReversal"

    ''' <summary>
    ''' Reverses the last card purchase using the CashTable row of myBaxiLastCashID. With no such
    ''' row, a dialog suggests a return purchase instead. Only a Yes answer sets BaxiState to
    ''' Reversal and sends the amount, so declining leaves the state as it was.
    ''' </summary>
    Private Sub BaxiReversal()
        Try
            ' Makulering av senaste kortköp.
            DebugLogg("Baxi.Reversal")
            ' The status panel is turned on here and turned off in Finally, which also runs on
            ' both early Exit Sub paths.
            StatusbarDataPanel(True)

            Dim myTransferAmountArgs As BBS.BAXI.TransferAmountArgs

            Dim CashTable As SqlTable
            CashTable = New SqlTable(ConnectionString, "CashTable", True, "*", String.Format("ID={0}", myBaxiLastCashID), "", False)
            If CashTable.Rows.Count = 0 Then
                Dim MessageDialog As New InformationDialog
                MessageDialog.TextLabel.Text = "Makukulering av senaste kortköp kan inte göras. Gör ett returköp."
                MessageDialog.ShowDialog(Me)
                Exit Sub
            End If

            Dim dialog As New YesNoCancelDialog
            With dialog
                .TextLabel.Text = "Vill du makulera senaste kortköpet?"
                .Height = 218
                If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
            End With
            BaxiState = BaxiStates.Reversal

            myTransferAmountArgs = New BBS.BAXI.TransferAmountArgs()
            With myTransferAmountArgs
                ' The amount is sent in hundredths, so 149.60 is sent as 14960.
                .Amount1 = CInt(Math.Round(CDec(CashTable.Rows(0)("CardAmount")) * 100))
                .Amount2 = 0
                .Amount3 = 0
                .ArticleDetails = ""
                .AuthCode = ""
                .HostData = ""
                .OperID = myBaxiOperatorId
                .PaymentConditionCode = ""
                .Type1 = 50
                .Type2 = 48
                .Type3 = 48
            End With
            myBaxiTerminal.TransferAmount(myTransferAmountArgs)
        Catch ex As Exception
            ErrorHandler(ex, "BaxiReversal")
        Finally
            StatusbarDataPanel(False)
        End Try
    End Sub

#End Region



End Class
