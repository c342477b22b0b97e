' Uploads unsynced cash receipts, with their line items and payments, to a web service, and also
' drives a manual sync that can fetch articles first. ZalneRiaSendReceipts2 does the upload. It is
' reached directly from the UI, from a background task started by ZalneRiaSendReceipts3, and
' through wwSendReciptsTimer, which it stops while it runs and restarts for one-minute periods
' when it finishes. The shared lock lets only one upload pass run at a time. A receipt is marked
' synced in CashTable only after the service accepts it, so unaccepted receipts still match the
' filter on the next pass.
Imports System.ComponentModel
Imports System.Net.Mail
Imports System.Threading
Imports System.Xml.Serialization
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports BelvoDex.Core
Imports BelvoDex.Design.Wizard
Imports BelvoDex.Plugins
Imports BelvoDex.Data
Imports BelvoDex.Integration
Imports BelvoDex.Common

Partial Public Class MainForm

    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents
    Implements IPluginHost

    ''' <summary>
    ''' Shared by every caller of ZalneRiaSendReceipts2, so a timer, background or manual run waits
    ''' for any pass already in progress instead of sending the same receipts twice.
    ''' </summary>
    Private ReadOnly wwSendReceiptsLock As New Object()

    ''' <summary>
    ''' Sends each matching receipt as a CashReceipt built from CashTable, CashRowsTable and
    ''' CashPayTable. inThread is True when called off the UI thread, which skips the status bar
    ''' panel calls at the start and in Finally.
    ''' </summary>
    Private Sub ZalneRiaSendReceipts2(ByVal inThread As Boolean)
        SyncLock wwSendReceiptsLock
        Try
            If Not inThread Then StatusbarDataPanel(True)

            ' Stops the timer so it cannot fire again during a long pass. The Finally block
            ' restarts it however this method exits, including the early Exit Sub below.
            wwSendReciptsTimer?.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)

            ' Without the WWATCH2 app in the license, nothing is sent, but Finally still re-arms
            ' the timer.
            If Not Globals.LicenseInfo.IsAppPresent("WWATCH2") Then Exit Sub

            ' Only this one organisation number sends receipts. For any other client the pass does
            ' nothing apart from the timer and status handling.
            If Globals.ClientTable.Rows(0)("OrgNumber") = "556165-9565" Then
                Globals.Logg("Skickar information till molnTally", "BelvoDex")

                ' AND binds tighter than OR, so the filter selects rows in State 0 or State 6 that
                ' have no SyncDateTime and have all four meeting fields. ID DESC sends the newest
                ' receipts first.
                Dim CashTable As New BelvoDex.Core.SqlTable(Globals.ConnectionString, "CashTable", True, "*", "State=0 AND SyncDateTime IS NULL AND MeetingId IS NOT NULL AND MeetingNumber IS NOT NULL AND MeetingDate IS NOT NULL AND MeetingCoachNumber IS NOT NULL OR State=6 AND SyncDateTime IS NULL AND MeetingId IS NOT NULL AND MeetingNumber IS NOT NULL AND MeetingDate IS NOT NULL AND MeetingCoachNumber IS NOT NULL", "ID DESC", False)

                Globals.DebugLogg(String.Format("ZalneRiaSendReceipts Receipt Count={0}", CashTable.Rows.Count))

                ' Set once before the loop, so it applies to every SaveReceipt2 call in this pass.
                Globals.wwWebService.Timeout = 30000
                For Each CRow As DataRow In CashTable.Rows
                    If CRow("SyncBy") Is DBNull.Value Then CRow("SyncBy") = String.Format("{0}\{1}", Environment.MachineName.ToString(), Environment.UserName)
                    ' This timestamp only goes into the uploaded objects. The database column is
                    ' written by the UPDATE after a successful send, with a fresh DateTime.Now.
                    CRow("SyncDateTime") = Date.Now

                    ' Nulls are replaced with "" or 0 so that copying them into the typed Cash
                    ' properties below does not fail on DBNull.
                    If CRow("ControlBoxCodeCopy") Is DBNull.Value Then CRow("ControlBoxCodeCopy") = ""

                    If CRow("JournalNumber") Is DBNull.Value Then CRow("JournalNumber") = 0
                    ' Child tables are loaded separately for each receipt by its ID. Payments and
                    ' line items are only used when the receipt is actually sent.
                    Dim CashPayTable As New BelvoDex.Core.SqlTable(Globals.ConnectionString, "CashPayTable", True, "*", String.Format("CashID={0}", CRow("ID")), "", False)
                    Dim CashRowsTable As New BelvoDex.Core.SqlTable(Globals.ConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0}", CRow("ID")), "", False)

                    Globals.DebugLogg(String.Format("ZalneRiaSendReceipts {1} Rows.Count={0}", CashRowsTable.Rows.Count, CRow("ID")))
                    Globals.DebugLogg(String.Format("ZalneRiaSendReceipts {1} Payments.Count={0}", CashPayTable.Rows.Count, CRow("ID")))

                    ' A receipt with a non-zero total but no payment rows is only logged here and
                    ' is not sent in this pass. The SyncDateTime UPDATE is skipped for it as well.
                    If CRow("Total") <> 0 And CashPayTable.Rows.Count = 0 Then
                        Dim Total As Decimal = 0
                        Dim ID As Long = CRow("ID")
                        Globals.DebugLogg(String.Format("ZalneRiaSendReceipts {0} Payment correction done", CRow("ID")))
                    Else

                        Dim Cash As New BelvoDex.wsZalneRia.Cash
                        With Cash
                            .OrginID = CRow("ID")
                            .MeetingId = CRow("MeetingId")
                            .MeetingNumber = CRow("MeetingNumber")
                            .MeetingDate = CRow("MeetingDate")
                            .CoachNumber = CRow("MeetingCoachNumber")
                            ' Meeting is the meeting number followed by the meeting date as
                            ' yyMMdd, passed through ConvertToOcrNumber. For meeting number 12 the
                            ' input is "12" plus six date digits. Rows and payments reuse this
                            ' value.
                            .Meeting = Globals.ConvertToOcrNumber(String.Format("{0}{1:yyMMdd}", CRow("MeetingNumber"), CRow("MeetingDate")))
                            .Number = CRow("Number")
                            .JournalNumber = CRow("JournalNumber")
                            .CashierID = CRow("CashierID")
                            .Refund = CRow("Refund")
                            .IncludingVAT = CRow("IncludingVAT")
                            .ValueExclVAT = CRow("ValueExclVAT")
                            .VAT = CRow("VAT")
                            .RoundOff = CRow("RoundOff")
                            .Total = CRow("Total")
                            .CashAmount = CRow("CashAmount")
                            .CardAmount = CRow("CardAmount")
                            .InvoiceAmount = CRow("InvoiceAmount")
                            .AutoGiroAmount = CRow("AutogiroAmount")
                            .CouponAmount = CRow("CouponAmount")
                            .GiftCardAmount = CRow("GiftCardAmount")
                            .CardCashBackAmount = CRow("CardCashBackAmount")
                            .BackToCustomerAmount = CRow("BackToCustomerAmount")
                            .Quantity = CRow("Quantity")
                            .DiscountAmount = CRow("DiscountAmount")
                            .ControlBoxID = CRow("ControlBoxID")
                            .ControlBoxCode = CRow("ControlBoxCode")
                            .ControlBoxCodeCopy = CRow("ControlBoxCodeCopy")
                            .UserID = CRow("UserID")
                            .UserName = CRow("UserName")
                            .Correction = CRow("Correction")
                            .State = CRow("State")
                            .SlipInfo = CRow("SlipInfo")
                            .SyncBy = CRow("SyncBy")
                            .SyncDateTime = CRow("SyncDateTime")
                            .CreatedBy = CRow("CreatedBy")
                            .CreatedDate = CRow("CreatedDate")
                            .CreatedDateTime = CRow("CreatedDateTime")
                            ' ModifiedDateTime is optional. When it is null the property keeps its
                            ' default instead of receiving DBNull.
                            If Not CRow("ModifiedDateTime") Is DBNull.Value Then .ModifiedDateTime = CRow("ModifiedDateTime")
                        End With

                        ' Each line item copies MeetingId and Meeting from the parent Cash, so
                        ' every row sent carries the same meeting keys as its receipt.
                        Dim Rows As New List(Of BelvoDex.wsZalneRia.CashRows)
                        For Each CrRow As DataRow In CashRowsTable.Rows
                            Dim CashRows As New BelvoDex.wsZalneRia.CashRows
                            With CashRows
                                .OrginID = CrRow("ID")
                                .MeetingId = Cash.MeetingId
                                .Meeting = Cash.Meeting
                                .RowID = CrRow("RowID")
                                .Quantity = CrRow("Quantity")
                                .Number = CrRow("Number")
                                .Description = CrRow("Description")
                                .PriceInclVat = CrRow("PriceInclVat")
                                .TotalInclVat = CrRow("TotalInclVat")
                                .Price = CrRow("Price")
                                .Discount = CrRow("Discount")
                                .Vat = CrRow("Vat")
                                .Total = CrRow("Total")
                                .SellPrice = CrRow("SellPrice")
                                .PurchasePrice = CrRow("PurchasePrice")
                                .CurrencyPrice = CrRow("CurrencyPrice")
                                .CurrencyTotal = CrRow("CurrencyTotal")
                                .VatID = CrRow("VatID")
                                .VatAddProcent = CrRow("VatAddProcent")
                                .VatSubtractProcent = CrRow("VatSubtractProcent")
                                .VatAccountNumber = CrRow("VatAccountNumber")
                                .SalesAccountNumber = CrRow("SalesAccountNumber")
                                .CostAccountNumber = CrRow("CostAccountNumber")
                                .IncludeInStatitics = CrRow("IncludeInStatitics")
                                ' The null counters are set to 0 in the DataRow itself before
                                ' being copied, because assigning DBNull to a numeric property
                                ' throws InvalidCastException.
                                If CrRow("CombiDiscount") Is DBNull.Value Then CrRow("CombiDiscount") = 0
                                .CombiDiscount = CrRow("CombiDiscount")
                                If CrRow("RegularCount") Is DBNull.Value Then CrRow("RegularCount") = 0
                                .RegularCount = CrRow("RegularCount")
                                If CrRow("CampainCount") Is DBNull.Value Then CrRow("CampainCount") = 0
                                .CampainCount = CrRow("CampainCount")
                                If CrRow("FreeCount") Is DBNull.Value Then CrRow("FreeCount") = 0
                                .FreeCount = CrRow("FreeCount")
                                .SyncBy = Cash.SyncBy
                                .SyncDateTime = Cash.SyncDateTime
                                .CreatedBy = CrRow("CreatedBy")
                                .CreatedDateTime = CrRow("CreatedDateTime")
                                ' MemberCardNumber is only set when present. Rows without a member
                                ' card leave it at its default.
                                If Not CrRow("MemberCardNumber") Is DBNull.Value Then .MemberCardNumber = CrRow("MemberCardNumber")
                            End With
                            Rows.Add(CashRows)
                        Next


                        Dim Payments As New List(Of BelvoDex.wsZalneRia.CashPayments)
                        For Each CPRows As DataRow In CashPayTable.Rows
                            ' Every card column gets a non-null default first, even for non-card
                            ' payments, so that the reads below cannot receive DBNull. A missing
                            ' CardCreatedDateTime becomes a fixed placeholder timestamp.
                            If CPRows("CardAcquirer") Is DBNull.Value Then CPRows("CardAcquirer") = ""
                            If CPRows("CardStoreNumber") Is DBNull.Value Then CPRows("CardStoreNumber") = ""
                            If CPRows("CardTermId") Is DBNull.Value Then CPRows("CardTermId") = ""
                            If CPRows("CardCreatedDateTime") Is DBNull.Value Then CPRows("CardCreatedDateTime") = "1900-01-01 00:01"
                            If CPRows("CardPurchaseType") Is DBNull.Value Then CPRows("CardPurchaseType") = ""
                            If CPRows("CardAmount") Is DBNull.Value Then CPRows("CardAmount") = 0
                            If CPRows("CardVat") Is DBNull.Value Then CPRows("CardVat") = 0
                            If CPRows("CardTotal") Is DBNull.Value Then CPRows("CardTotal") = 0
                            If CPRows("CardMaskedNumber") Is DBNull.Value Then CPRows("CardMaskedNumber") = ""
                            If CPRows("CardType") Is DBNull.Value Then CPRows("CardType") = ""
                            If CPRows("CardPaymentInfo") Is DBNull.Value Then CPRows("CardPaymentInfo") = ""
                            If CPRows("CardRRN") Is DBNull.Value Then CPRows("CardRRN") = ""
                            If CPRows("CardAID") Is DBNull.Value Then CPRows("CardAID") = ""
                            If CPRows("CardTVR") Is DBNull.Value Then CPRows("CardTVR") = ""
                            If CPRows("CardTSI") Is DBNull.Value Then CPRows("CardTSI") = ""
                            If CPRows("CardVerificationMethod") Is DBNull.Value Then CPRows("CardVerificationMethod") = 0
                            If CPRows("CardMerchantId") Is DBNull.Value Then CPRows("CardMerchantId") = 0
                            If CPRows("CardTransactionId") Is DBNull.Value Then CPRows("CardTransactionId") = ""

                            Dim CashPayments As New BelvoDex.wsZalneRia.CashPayments
                            With CashPayments
                                .OrginID = CPRows("ID")
                                .MeetingId = Cash.MeetingId
                                .Meeting = Cash.Meeting
                                .PayType = CPRows("PayType")
                                .Payway = CPRows("PayWay")
                                .Amount = CPRows("Amount")
                                .AccountNumber = CPRows("AccountNumber")
                                .Currency = CPRows("Currency")
                                .CurrencyExchange = CPRows("CurrencyExchange")
                                .CurrencyAmount = CPRows("CurrencyAmount")
                                ' Card details are copied only for card payments. Other pay types
                                ' send just the common amount and currency fields.
                                If CPRows("PayType") = Globals.PayType.Card Then
                                    .CardAcquirer = CPRows("CardAcquirer")
                                    .CardStoreNumber = CPRows("CardStoreNumber")
                                    .CardTermId = CPRows("CardTermId")
                                    .CardCreatedDateTime = CPRows("CardCreatedDateTime")
                                    .CardPurchaseType = CPRows("CardPurchaseType")
                                    .CardAmount = CPRows("CardAmount")
                                    .CardVat = CPRows("CardVat")
                                    .CardTotal = CPRows("CardTotal")
                                    .CardMaskedNumber = CPRows("CardMaskedNumber")
                                    .CardType = CPRows("CardType")
                                    .CardPaymentInfo = CPRows("CardPaymentInfo")
                                    .CardRRN = CPRows("CardRRN")
                                    .CardAID = CPRows("CardAID")
                                    .CardTVR = CPRows("CardTVR")
                                    .CardTSI = CPRows("CardTSI")
                                    .CardVerificationMethod = CPRows("CardVerificationMethod")
                                    .CardMerchantId = CPRows("CardMerchantId")
                                    .CardTransactionId = CPRows("CardTransactionId")
                                Else
                                    ' Non-card payments get the same placeholder timestamp as a
                                    ' missing card time, so CardCreatedDateTime always holds a
                                    ' value.
                                    .CardCreatedDateTime = "1900-01-01 00:01"
                                End If
                                .SyncBy = Cash.SyncBy
                                .SyncDateTime = Cash.SyncDateTime
                                .CreatedBy = CPRows("CreatedBy")
                                .CreatedDateTime = CPRows("CreatedDateTime")
                            End With
                            Payments.Add(CashPayments)
                        Next

                        ' The receipt, its line items and its payments go to the service together
                        ' in one call as arrays.
                        Dim CashReceipt As New BelvoDex.wsZalneRia.CashReceipt With {.Cash = Cash, .Rows = Rows.ToArray(), .Payments = Payments.ToArray()}
                        Globals.DebugLogg(String.Format("ZalneRiaSendReceipts {0} Send receipt", CRow("ID")))
                        ' Only a True result marks the receipt as synced. If the service returns
                        ' False, nothing is written and the receipt still matches the filter on
                        ' the next pass.
                        If Globals.wwWebService.SaveReceipt2("<RECEIPTS-SERVICE-KEY>", CashReceipt) Then
                            Globals.DebugLogg(String.Format("ZalneRiaSendReceipts {0} Receipt sent", CRow("ID")))
                            RunSqlQuery(String.Format("UPDATE CashTable SET SyncDateTime='{1:yyyy-MM-dd HH:mm:sss}', SyncBy='{2}' WHERE ID={0}", CRow("ID"), DateTime.Now, String.Format("{0}\{1}", Environment.MachineName.ToString(), Environment.UserName).Replace("'", "''")))
                        End If

                    End If


                Next
            End If
        Catch ex As Exception
            ' An exception from any receipt leaves the loop, so the receipts after it in this pass
            ' wait for the next run.
            ErrorHandler(ex, "ZalneRiaSendReceipts2")
        Finally
            ' Re-arms the timer with a one-minute due time and period. This runs after every exit
            ' path, including the license and organisation checks.
            Me.wwSendReciptsTimer?.Change(60000, 60000)
            ' Pairs with the StatusbarDataPanel(True) call at the start, and likewise is skipped
            ' when the method runs off the UI thread.
            If Not inThread Then StatusbarDataPanel(False)
        End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Runs an upload pass on a thread-pool thread with inThread True, so the status bar panel is
    ''' not touched from that thread. It returns without waiting for the task to finish.
    ''' </summary>
    Private Sub ZalneRiaSendReceipts3()
        Try
            ' This only starts the send. Exceptions inside the task are caught by
            ' ZalneRiaSendReceipts2 itself, so the empty Catch only covers starting the task.
            Task.Run(Sub() ZalneRiaSendReceipts2(True))

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Handles both the date combo's ValueChanged and the meeting number editor's Leave, so
    ''' changing either one reloads the statistics through GetStatistics.
    ''' </summary>
    Private Sub wwStatisticsDateUltraCalendarCombo_ValueChanged(sender As Object, e As EventArgs) Handles wwStatisticsDateUltraCalendarCombo.ValueChanged, wwStatisticsMeetingNumberUltraNumericEditor.Leave
        Try
            GetStatistics()

        Catch ex As Exception
            ErrorHandler(ex, "wwStatisticsDateUltraCalendarCombo.ValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Manual sync. Without force, it asks for confirmation and fetches the latest articles, then
    ''' uploads receipts. With force, it skips the prompt and the article fetch and only uploads
    ''' receipts.
    ''' </summary>
    Private Sub ZalneRiaSync(Optional ByVal force As Boolean = False)
        Try
            ' The wait cursor is reset in Finally, so it is also cleared on every early Exit Sub
            ' below.
            Cursor = Cursors.WaitCursor

            SetStatusText("Hämtar varor och knappar...")

            ' The organisation number is read from the text box here, while ZalneRiaSendReceipts2
            ' checks ClientTable, so both must hold the permitted number for receipts to be sent.
            If ClientOrgNumberTextBox.Text <> "556165-9565" Then
                MsgBox("Det här företaget kan inte hämta och synkronisera varor och knappar!", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Synkronisera")
                SetStatusText(Nothing)
                Exit Sub
            End If

            Dim LastUtcDateTimeForArticles As DateTime
            Dim LastUtcDateTimeGetArticles As DateTime
            ' Compares the service's latest article publish time with the time of the last fetch
            ' stored in the registry under a key built from the organisation number. A fixed
            ' fallback is used when no value is stored.
            LastUtcDateTimeForArticles = Globals.wwWebService.GetArticlesLatestUtcDateTime("<ARTICLES-SERVICE-KEY>")
            LastUtcDateTimeGetArticles = BelvoDex.Core.Tools.GetRegistryValue("LastUtcTimeForArticles", "2013-05-24", String.Format("WW{0}", ClientTable.Rows(0)("OrgNumber")), "BelvoDex")

            If Not force Then
                ' The prompt shows both timestamps on separate lines. Any answer other than Yes
                ' cancels the whole sync, including the receipt upload.
                If MsgBox(String.Format("Leaderservice har lagt ut varor och knappar {1:yyyy-MM-dd HH:mm}{0}Senaste hämtning du har gjort är från {2:yyyy-MM-dd HH:mm}{0}{0}Vill du fortsätta att hämta alla varor och knappar?", vbCrLf, LastUtcDateTimeForArticles, LastUtcDateTimeGetArticles), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Synkronisera") <> MsgBoxResult.Yes Then
                    SetStatusText(Nothing)
                    Exit Sub
                End If

                ' The article fetch runs before the receipts are sent, and only in the non-forced
                ' path.
                ZalneRiaLatestArticles(True)
            End If

            SetStatusText("Skickar kvitton...")
            ' Runs on the UI thread with the status panel shown. Because of the shared lock, this
            ' waits if a timer or background pass is already running.
            ZalneRiaSendReceipts2(False)

            ' This message appears even if the upload failed, because ZalneRiaSendReceipts2
            ' handles its own exceptions and does not rethrow them.
            MsgBox("Synronisering av kvitton och hämtning av varor och knappar är slutförd.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Synkronisera")
            SetStatusText(Nothing)

        Catch ex As Exception
            ' Catches failures from the article time lookup, the registry read or the article
            ' fetch.
            ErrorHandler(ex, "")
        Finally
            ' Restores the cursor on success, on an exception and on either early exit.
            Cursor = Cursors.Default
        End Try
    End Sub


End Class
