' Builds and prints the period, X or Z cash register report for the receipts chosen by a SQL
' filter. For a Z report it also hands a JSON copy to TransferInsertRow. One method reads receipt
' headers, receipt rows and per-account sales totals through SqlTable, SQLData and the Sie
' handler. It draws each line on the supplied print document and mirrors most of those lines into
' a TransferDayReport. Before reading, it patches NULL columns in the database and in the
' in-memory SettingsTable, so later comparisons see numbers. All errors go to one handler, which
' starts a new page when the page overflows and otherwise skips the failing statement.
Imports System.Math
Imports System.Security.Cryptography
Imports System.Web.Script.Serialization
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports BelvoDex.BookingForm
Imports BelvoDex.Common
Imports BelvoDex.Core
Imports BelvoDex.Design
Imports BelvoDex.Framework.UI.Images
Imports BelvoDex.Plugins
Imports BelvoDex.Pos
Imports BelvoDex.Sync.Dynamics.NAV
Imports BelvoDex.Sync.Dynamics.NAV.Accounts
Imports BelvoDex.Sync.Dynamics.NAV.Inventory
Imports BelvoDex.Sync.Visma
Imports BelvoDex.VismaNET
Imports edtFTPnetPRO
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports BelvoDex.Apps
Imports Infragistics.Win.Schedule

Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Prints one report on printerName through doc, whose Document and Dialog are set up here
    ''' before drawing. filter is pasted into SQL text as it stands. It is extended with AND clauses
    ''' for CashTable and reused unchanged against CashDrawerTable, so it must be a WHERE fragment
    ''' valid for both tables. reportType None gives a period report without the cashier, change
    ''' drawer and statutory sections. journalNumberForPrint is shown only on a Z report.
    ''' </summary>
    Private Sub ZPrintInfoWithResume(ByRef doc As PrintDocument, filter As String, printerName As String, reportType As ZX_ReportType, Optional journalNumberForPrint As Integer = 0)
        ' Every runtime error jumps to L0. A page overflow retries the same statement on a new
        ' page. Any other error is skipped with Resume Next, so the report still prints when a
        ' value cannot be compared or converted; the affected line is then missing or its total
        ' keeps its earlier value.
        On Error GoTo L0

        ' sqll runs the scalar COUNT and SUM queries for the order count and the statutory
        ' section. Each returned value is converted to the type of the variable it is assigned to.
        Dim sqll As SQLData = New SQLData(Globals.ConnectionString)
        ' State codes used by these filters: 0 or lower for counted sales, 1 for corrections, 4
        ' for correction receipts and 5 for invoiced receipts. ufilter feeds the sales accounts
        ' and most statutory counts; the other filters feed single report lines.
        Dim ufilter As String = String.Format("{0} AND State<={1}", filter, 0) 'normal, konverterad till faktura eller pausad, men ej noll-kvitton
        Dim filterCorrections As String = String.Format("{0} AND State={1}", filter, 1) 'rättningar, men ej noll-kvitton
        Dim sfilter As String = String.Format("{0} AND State={1}", filter, 5) 'fakturerade kvitton, men ej noll-kvitton
        Dim nfilter As String = String.Format("{0} AND Total<0 AND Refund=1", filter) 'returkvitton
        Dim filterCorrectionReceipts As String = String.Format("{0} AND State={1}", filter, 4)
        Dim filterCashDrawer As String = filter 'kassakliv
        Dim filterControlCodeCopy As String = String.Format("{0} AND ControlBoxCodeCopy IS NOT NULL", filter) 'kontrollkassans referenskoder

        'Vid första omstart efter uppdatering till 20.1.1.0 måste State row vara noll
        'om State i CashRowsTable är null.
        'Kostar 3,2 ms per Z-rapport.
        Dim t As DataTable = New SqlTable(Globals.ConnectionString, "CashRowsTable",
                                          "SELECT top 1 * FROM [dbo].[CashRowsTable] where [State] is null", False)
        ' One row with a NULL State is enough to run the update for the whole table; once no NULLs
        ' remain, the check costs only a one-row select. In SQL a NULL State fails State<=0 and
        ' every equality test, so without this such receipts would fall outside all the filters
        ' above.
        If t.Rows.Count = 1 Then
            Dim sql As SQLData = New SQLData(Globals.ConnectionString)
            sql.RunQuery("UPDATE CashRowsTable SET State=0 WHERE State IS NULL")
        End If

        'Förhindrar fel vid utskrift av Z-rapport i Valnonia
        Dim t2 As DataTable
        ' Only the VALNONIA app reads BonusAmount. Setting NULLs to zero first lets the comparison
        ' with 0 in the receipt-row loop work instead of failing on DBNull. Both cleanups run
        ' before any report data is read.
        If Globals.LicenseInfo.IsAppPresent("VALNONIA") Then
            t2 = New SqlTable(Globals.ConnectionString, "CashRowsTable",
                                  "SELECT top 1 * FROM [dbo].[CashRowsTable] where bonusamount is null", False)
            If t2.Rows.Count = 1 Then
                Dim sql As SQLData = New SQLData(Globals.ConnectionString)
                sql.RunQuery("UPDATE CashRowsTable SET BonusAmount=0 WHERE BonusAmount IS NULL")
            End If
        End If

        Dim acc As DataView
        ' The Sie handler is created on first use and kept in the form's SieHandler field, so
        ' later reports reuse the same instance. Its RowsTable is read further down, after
        ' GetSalesAccounts2 has run with ufilter.
        If SieHandler Is Nothing Then SieHandler = New Sie()
        ' acc has the columns AccountNumber, AccountName and Amount, as used below. It is walked
        ' three times: to split the payment totals, to print the account postings and to find the
        ' VAT amount for each rate.
        acc = SieHandler.GetSalesAccounts2(Globals.ConnectionString, ufilter)
        ' cash holds the receipt headers matching filter. Its first and last rows supply the
        ' cashier and the time span, so those lines depend on the order in which this table
        ' returns its rows. If no rows come back, those lines fail and the handler skips them.
        Dim cash As SqlTable = New SqlTable(ConnectionString, "CashTable", True, "*", filter)
        ' fd mirrors the printed lines as Left/Right text pairs with optional size and bold, plus
        ' a few header fields. It is serialized only for a Z report, so the lines added for other
        ' report types are discarded.
        Dim fd As TransferDayReport = New TransferDayReport()
        Dim colText As String = ""
        Dim colAmount As String = ""

        'Organisationsnummer
        fd.CorporateNo = ClientTable.Rows(0)("OrgNumber")

        With doc
            Globals.DebugLogg("PrintDocument.New")

            ' The document name depends on the report type and is reused as the preview window
            ' caption and as the bold title line.
            .Document.PrinterSettings.PrinterName = printerName
            Select Case reportType
                Case ZX_ReportType.None
                    .Document.DocumentName = "Periodrapport"
                Case ZX_ReportType.X
                    .Document.DocumentName = "Preliminär X rapport"
                Case ZX_ReportType.Z
                    .Document.DocumentName = "Z dagsavslut"
            End Select
            .Dialog.Text = .Document.DocumentName
            .Dialog.UseAntiAlias = True
            .Dialog.ClientSize = New Size(900, 800)
            .Dialog.MinimumSize = New Size(400, 400)
            .Dialog.PrintPreviewControl.Zoom = 1
            .FontName = "Arial"
            .FontSize = 8
            .Color = "black"
            .FontAttributes = FontStyle.Regular
            .PenWidth = 0.2
            .RightAlign = False
            ' FontSize is set to 14 only for the title line and set back to 8 right after it.
            .CPI = 1
            .FontSize = 14
            colText = doc.Document.DocumentName
            .DrawText(colText, 0, .LastEndPos, "", FontStyle.Bold)
            ' The title goes into fd with size 14 and bold, so the JSON copy keeps the same
            ' emphasis as the paper.
            fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Size = 14, .Bold = True})
            .FontSize = 8

            'Orgnr.
            colText = $"{ClientTable.Rows(0)("OrgName")} ({ClientTable.Rows(0)("OrgNumber")})"
            .DrawText(colText, 0, .LastEndPos)
            fd.Lines.Add(New TransferDayReportLine() With {.Left = colText})
            fd.Lines.Add(New TransferDayReportLine())

            ' Adding 2 to LastEndPos leaves a gap between blocks; the same step follows every
            ' section below.
            .LastEndPos += 2

            ' The cashier and journal number lines appear on X and Z reports only; a period report
            ' starts directly with the time span.
            If reportType <> ZX_ReportType.None Then
                'Kassa
                colText = "Kassa:"
                ' {0:0.} prints the cashier ID without decimals, so 3 prints as 3.
                colAmount = String.Format("{0:0.}", cash.Rows(0)("CashierID"))
                .DrawText(colText, 0, .LastEndPos)
                ' The amount is drawn at PageWidth with LastStartPos and the right-align flag,
                ' which puts it at the right edge on the label's line. Every label and amount pair
                ' below uses this pattern.
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount})
                fd.Cashier = colAmount

                If reportType = ZX_ReportType.Z Then
                    'Journalnr.
                    colText = "Journalnr:"
                    ' journalNumberForPrint defaults to 0, so a Z report called without it shows
                    ' journal 0.
                    colAmount = String.Format("{0:0}", journalNumberForPrint)
                    .DrawText(colText, 0, .LastEndPos, , FontStyle.Bold)
                    .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Bold, , , True)
                    fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount})
                    fd.No = journalNumberForPrint
                End If

                'Period textraden
                fd.Lines.Add(New TransferDayReportLine())

                .LastEndPos += 2
            End If

            'Från
            colText = "Från:"
            ' {0:d} {0:t} prints the short date and short time of the same value. Från takes the
            ' first cash row and Till the last.
            colAmount = String.Format("{0:d} {0:t}", cash.Rows(0)("ModifiedDateTime"))
            .DrawText(colText, 0, .LastEndPos)
            .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)
            fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount})
            fd.FromDateTime = colAmount

            'Till
            colText = "Till:"
            colAmount = String.Format("{0:d} {0:t}", cash.Rows(cash.Rows.Count - 1)("ModifiedDateTime"))
            .DrawText(colText, 0, .LastEndPos)
            .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)
            fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount})
            fd.ToDateTime = colAmount
            fd.Lines.Add(New TransferDayReportLine())

            .LastEndPos += 2

            ' One total per payment type. Most are assigned rather than added, so each expects at
            ' most one acc row per account; if two rows shared an account, the later row would
            ' win. ticketAmount and appIAmount instead add up the positive amounts from two
            ' accounts each.
            Dim credAmount As Decimal = 0
            Dim debAmount As Decimal = 0
            Dim pkAmount As Decimal = 0
            Dim swishAmount As Decimal = 0
            Dim sveaAmount As Decimal = 0
            Dim appKAmount As Decimal = 0
            Dim appIAmount As Decimal = 0
            Dim sveaEkonomiAmount As Decimal = 0
            Dim tipAmount As Decimal = 0
            Dim klarnaAmount As Decimal = 0
            Dim swishPaymentAmount As Decimal = 0
            Dim vippsAmount As Decimal = 0
            Dim ticketAmount As Decimal = 0
            Dim digitalGiftcardAmount As Decimal = 0

            'Hitta och summera kvitton per betalningsätt
            If SettingsTable.Rows(0)("SveaEkonomiAccountNumber") Is DBNull.Value _
          Then SettingsTable.Rows(0)("SveaEkonomiAccountNumber") = 1588
            ' Klarna and Swish too: a NULL account would throw in the comparison, and Resume Next would then book the row as theirs.
            If SettingsTable.Rows(0)("KlarnaAccountNumber") Is DBNull.Value Then SettingsTable.Rows(0)("KlarnaAccountNumber") = 0
            If SettingsTable.Rows(0)("SwishAccountNumber") Is DBNull.Value Then SettingsTable.Rows(0)("SwishAccountNumber") = 0


            ' SveaEkonomiAccountNumber has just been set to 1588 in memory when it was empty, so
            ' both branches compare against a number. The VALNONIA branch recognises more accounts
            ' than the other one. Tip, SeqrAccountNumber, the silent-order and Paynova accounts,
            ' and digital gift card sales are totalled only there.
            If Globals.LicenseInfo.IsAppPresent("VALNONIA") Then

                ' With 0, the comparison stays numeric and matches only an acc row whose account
                ' number is 0.
                If SettingsTable.Rows(0)("SilentOrderAccountNumber") Is DBNull.Value _
                       Then SettingsTable.Rows(0)("SilentOrderAccountNumber") = 0

                ' The nested Ifs form a first-match chain: each acc row goes to the first setting
                ' whose account number equals its own. If two settings share an account, the
                ' earlier test takes the amount. For example, a card account equal to
                ' KlarnaAccountNumber fills debAmount and leaves klarnaAmount at 0.
                For Each row As DataRowView In acc
                    ' The first six account numbers come from the combo editors on this form, so
                    ' the split follows whatever those editors hold at print time.
                    If row("AccountNumber") = CashPaymentAccountNumberUltraComboEditor.Value Then
                        credAmount = CDec(row("Amount"))
                    Else
                        If row("AccountNumber") = CardPaymentAccountNumberUltraComboEditor.Value Then
                            debAmount = CDec(row("Amount"))
                        Else
                            If row("AccountNumber") = GiftcardPurchaseUltraComboEditor.Value Then
                                pkAmount = CDec(row("Amount"))
                            Else
                                If row("AccountNumber") = InvoiceAccountUltraComboEditor.Value Then
                                    sveaAmount = CDec(row("Amount"))
                                Else
                                    If row("AccountNumber") = AutogiroAccountUltraComboEditor.Value Then
                                        swishAmount = CDec(row("Amount"))
                                    Else
                                        If row("AccountNumber") = CouponAccountUltraComboEditor.Value Then
                                            appKAmount = CDec(row("Amount"))
                                        Else
                                            ' In this branch SeqrAccountNumber feeds vippsAmount,
                                            ' which prints as Betalt Vipps.
                                            If row("AccountNumber") = SettingsTable.Rows(0)("SeqrAccountNumber") Then
                                                vippsAmount = CDec(row("Amount"))
                                            Else
                                                If row("AccountNumber") = SettingsTable.Rows(0)("SveaEkonomiAccountNumber") Then
                                                    sveaEkonomiAmount = CDec(row("Amount"))
                                                Else
                                                    ' Silent-order payments count only when positive,
                                                    ' and both the same-day and next-day accounts add
                                                    ' into ticketAmount. For example, 500 and 300 give
                                                    ' 800. A -200 row fails the test and falls through
                                                    ' to the later comparisons.
                                                    If (row("AccountNumber") = SettingsTable.Rows(0)("SilentOrderAccountNumber")) _
                                                             And (row("Amount") > 0) Then
                                                        ticketAmount += row("Amount")
                                                    Else
                                                        If (row("AccountNumber") =
                                                         SettingsTable.Rows(0)("SilentOrderNextDayAccountNumber")) _
                                                             And (row("Amount") > 0) Then
                                                            ticketAmount += row("Amount")
                                                        Else
                                                            ' Both invoice accounts follow the same rule as the
                                                            ' silent-order ones: only positive amounts are
                                                            ' added, and both add into appIAmount.
                                                            If (row("AccountNumber") =
                                                         SettingsTable.Rows(0)("PaynovaInvoiceAccountNumber")) _
                                                             And (row("Amount") > 0) Then
                                                                appIAmount += row("Amount")
                                                            Else
                                                                If (row("AccountNumber") =
                                                         SettingsTable.Rows(0)("PaynovaInvoiceNextDayAccountNumber")) _
                                                             And (row("Amount") > 0) Then
                                                                    appIAmount += row("Amount")
                                                                Else
                                                                    If row("AccountNumber") =
                                                         SettingsTable.Rows(0)("TipAccountNumber") Then
                                                                        ' tipAmount is only split out here. It prints on its
                                                                        ' own line with the sign flipped and is not part of
                                                                        ' the total of all payment types.
                                                                        tipAmount = CDec(row("Amount"))
                                                                    Else
                                                                        If row("AccountNumber") =
                                                         SettingsTable.Rows(0)("KlarnaAccountNumber") Then
                                                                            klarnaAmount = CDec(row("Amount"))
                                                                        Else
                                                                            If row("AccountNumber") =
                                                         SettingsTable.Rows(0)("SwishAccountNumber") Then
                                                                                swishPaymentAmount = CDec(row("Amount"))
                                                                            Else
                                                                                ' Digital gift card sales are recognised only in
                                                                                ' this branch, so the line for them cannot print
                                                                                ' without the VALNONIA licence.
                                                                                If row("AccountNumber") =
                                                         SettingsTable.Rows(0)("DigitalGiftcardSaleAccountNumber") _
                                                                                    Then
                                                                                    digitalGiftcardAmount = CDec(row("Amount"))
                                                                                End If 'Digital giftcard sale (digitalGiftcardAmount)
                                                                            End If 'Swish (swishPaymentAmount)
                                                                        End If 'Klarna (klarnaAmount)
                                                                    End If 'Tipsbelopp lämnade till restaurangen (tipAmount)
                                                                End If 'Här klassade vi betalning av faktura till app (appIAmount)
                                                            End If 'Här klassade vi betalning av faktura till app (appIAmount)
                                                        End If 'Här klassades betalning av förbetalda biljetter till app (ticketAmount)
                                                    End If 'Här klassades betalning av förbetalda biljetter till app (ticketAmount)
                                                End If 'Svea ekonomi (sveaEkonomiAmount)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next

            Else
                ' Without VALNONIA, the tip, vipps, ticket, app invoice and digital gift card
                ' totals stay 0, so their lines below never print.
                For Each row As DataRowView In acc
                    ' Same first-match order for the six editor accounts, then Klarna, Swish and
                    ' Svea Ekonomi. Here Svea Ekonomi is tested last, but in the VALNONIA branch
                    ' it comes before Klarna, so an account number shared by those settings lands
                    ' in different totals in the two branches.
                    If row("AccountNumber") = CashPaymentAccountNumberUltraComboEditor.Value Then
                        credAmount = CDec(row("Amount"))
                    Else
                        If row("AccountNumber") = CardPaymentAccountNumberUltraComboEditor.Value Then
                            debAmount = CDec(row("Amount"))
                        Else
                            If row("AccountNumber") = GiftcardPurchaseUltraComboEditor.Value Then
                                pkAmount = CDec(row("Amount"))
                            Else
                                If row("AccountNumber") = InvoiceAccountUltraComboEditor.Value Then
                                    sveaAmount = CDec(row("Amount"))
                                Else
                                    If row("AccountNumber") = AutogiroAccountUltraComboEditor.Value Then
                                        swishAmount = CDec(row("Amount"))
                                    Else
                                        If row("AccountNumber") = CouponAccountUltraComboEditor.Value Then
                                            appKAmount = CDec(row("Amount"))
                                        Else
                                            If row("AccountNumber") =
                                       SettingsTable.Rows(0)("KlarnaAccountNumber") Then
                                                klarnaAmount = CDec(row("Amount"))
                                            Else
                                                If row("AccountNumber") =
                                           SettingsTable.Rows(0)("SwishAccountNumber") Then
                                                    swishPaymentAmount = CDec(row("Amount"))
                                                Else
                                                    If row("AccountNumber") =
                                           SettingsTable.Rows(0)("SveaEkonomiAccountNumber") Then
                                                        sveaEkonomiAmount = CDec(row("Amount"))
                                                    End If 'Svea
                                                End If 'Swish
                                            End If 'Klarna
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' Tip prints with its sign flipped, so an acc amount of -150 prints as 150.00. In fd,
            ' Right gets the negated number itself rather than the formatted text.
            If tipAmount <> 0 Then
                .DrawText("Dricks:", 0, .LastEndPos, , FontStyle.Bold)
                .DrawText(String.Format("{0:0.00}", tipAmount * -1), .PageWidth, .LastStartPos, , FontStyle.Bold, , , True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = "Dricks:", .Right = tipAmount * -1})
                .LastEndPos += 2
            End If

            ' Each payment line prints only when its total is nonzero, so a payment type unused in
            ' the period leaves no line.
            If credAmount <> 0 Then
                .DrawText("Betalt kontant:", 0, .LastEndPos, , FontStyle.Regular)
                .DrawText(String.Format("{0:0.00}", credAmount), .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = "Betalt kontant:", .Right = String.Format("{0:0.00}", credAmount)})
            End If
            If debAmount <> 0 Then
                .DrawText("Betalt kort:", 0, .LastEndPos, , FontStyle.Regular)
                .DrawText(String.Format("{0:0.00}", debAmount), .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = "Betalt kort:", .Right = String.Format("{0:0.00}", debAmount)})
            End If
            If pkAmount <> 0 Then
                .DrawText("Betalt presentkort:", 0, .LastEndPos, , FontStyle.Regular)
                .DrawText(String.Format("{0:0.00}", pkAmount), .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = "Betalt presentkort:", .Right = String.Format("{0:0.00}", pkAmount)})
            End If
            If sveaAmount <> 0 Then
                ' The caption comes from GetRegistryValue, defaults to Faktura and is lowercased.
                ' The same call builds the fd label, so paper and JSON carry the same text.
                .DrawText($"Betalt {GetRegistryValue("InvoiceCaption", "Faktura").ToString.ToLower}:", 0, .LastEndPos, , FontStyle.Regular)
                .DrawText(String.Format("{0:0.00}", sveaAmount), .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)

                fd.Lines.Add(New TransferDayReportLine() With {
                 .Left = $"Betalt {GetRegistryValue("InvoiceCaption", "Faktura").ToString.ToLower}:",
                 .Right = String.Format("{0:0.00}", sveaAmount)})
            End If
            ' swishAmount holds the payments to the Autogiro editor's account. Its caption comes
            ' from the AutogiroCaption registry value, with Valfritt betalsätt as default.
            If swishAmount <> 0 Then
                .DrawText($"Betalt {GetRegistryValue("AutogiroCaption", "Valfritt betalsätt").ToString.ToLower}:", 0, .LastEndPos, , FontStyle.Regular)
                .DrawText(String.Format("{0:0.00}", swishAmount), .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)
                fd.Lines.Add(New TransferDayReportLine() With {
                 .Left = $"Betalt {GetRegistryValue("AutogiroCaption", "Valfritt betalsätt").ToString.ToLower}:",
                 .Right = String.Format("{0:0.00}", swishAmount)})
            End If
            If appKAmount <> 0 Then
                .DrawText($"Betalt {GetRegistryValue("CouponCaption", "Kupong").ToString.ToLower}:", 0, .LastEndPos, , FontStyle.Regular)
                .DrawText(String.Format("{0:0.00}", appKAmount), .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)
                fd.Lines.Add(New TransferDayReportLine() With {
                 .Left = $"Betalt {GetRegistryValue("CouponCaption", "Kupong").ToString.ToLower}:",
                 .Right = String.Format("{0:0.00}", appKAmount)})
            End If

            'IF betald med Svea then
            If sveaEkonomiAmount <> 0 Then
                .DrawText("Betalt Svea:", 0, .LastEndPos, , FontStyle.Regular)
                .DrawText(String.Format("{0:0.00}", sveaEkonomiAmount), .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)
                fd.Lines.Add(New TransferDayReportLine() With {
                 .Left = "Betalt Svea:",
                 .Right = String.Format("{0:0.00}", sveaEkonomiAmount)})
            End If

            ' ticketAmount is the sum of the positive silent-order payments, printed as card
            ' payments in the app.
            If ticketAmount <> 0 Then
                .DrawText("Betalt kort i app:", 0, .LastEndPos, , FontStyle.Regular)
                .DrawText(String.Format("{0:0.00}", ticketAmount), .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = "Betalt kort i app:", .Right = String.Format("{0:0.00}", ticketAmount)})
            End If


            If appIAmount <> 0 Then
                .DrawText("Betalt faktura i app:", 0, .LastEndPos, , FontStyle.Regular)
                .DrawText(String.Format("{0:0.00}", appIAmount), .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = "Betalt faktura i app:", .Right = String.Format("{0:0.00}", appIAmount)})
            End If

            If (klarnaAmount <> 0) Then
                .DrawText("Betalt Klarna:", 0, .LastEndPos, , FontStyle.Regular)
                .DrawText(String.Format("{0:0.00}", klarnaAmount), .PageWidth, .LastStartPos, , FontStyle.Regular, , ,
                   True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = "Betalt Klarna:", .Right = String.Format("{0:0.00}", klarnaAmount)})
            End If

            If (swishPaymentAmount <> 0) Then
                .DrawText("Betalt Swish:", 0, .LastEndPos, , FontStyle.Regular)
                .DrawText(String.Format("{0:0.00}", swishPaymentAmount), .PageWidth, .LastStartPos, , FontStyle.Regular, , ,
                   True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = "Betalt Swish:", .Right = String.Format("{0:0.00}", swishPaymentAmount)})
            End If


            ' vippsAmount is filled only in the VALNONIA branch, from SeqrAccountNumber.
            If (vippsAmount <> 0) Then
                .DrawText("Betalt Vipps:", 0, .LastEndPos, , FontStyle.Regular)
                .DrawText(String.Format("{0:0.00}", vippsAmount), .PageWidth, .LastStartPos, , FontStyle.Regular, , ,
                   True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = "Betalt Vipps:", .Right = String.Format("{0:0.00}", vippsAmount)})
            End If

            'digital presentkortsförsäljning
            If digitalGiftcardAmount <> 0 Then
                .DrawText("Betalt digitalt presentkort:", 0, .LastEndPos, , FontStyle.Regular)
                .DrawText(String.Format("{0:0.00}", digitalGiftcardAmount), .PageWidth, .LastStartPos, , FontStyle.Regular, , ,
                   True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = "Betalt digitalt presentkort:", .Right = String.Format("{0:0.00}", digitalGiftcardAmount)})
            End If

            'Summan av alla  inbetalningar
            .DrawText("Summa alla betalsätt:", 0, .LastEndPos, , FontStyle.Bold)
            ' The total adds twelve amounts and leaves out tipAmount and digitalGiftcardAmount.
            ' For example, cash 1000, card 2500 and swishPaymentAmount 300 print 3800.00.
            .DrawText(
             String.Format("{0:0.00}",
                           credAmount + debAmount + pkAmount + sveaAmount + swishAmount + appKAmount + sveaEkonomiAmount +
                           ticketAmount + klarnaAmount + appIAmount + swishPaymentAmount + vippsAmount), .PageWidth,
             .LastStartPos, , FontStyle.Bold, , , True)
            ' Formatting the already formatted string again with {0:0.00} leaves it unchanged, so
            ' fd gets the same text as the printout.
            fd.Lines.Add(New TransferDayReportLine() With {
                        .Left = "Summa alla betalsätt:",
                        .Right = String.Format(
                        "{0:0.00}",
                        String.Format(
                            "{0:0.00}",
                            credAmount + debAmount + pkAmount + sveaAmount + swishAmount + appKAmount +
                            sveaEkonomiAmount + ticketAmount + klarnaAmount + appIAmount + swishPaymentAmount + vippsAmount))})

            .LastEndPos += 2

            ' With CASHGUARD present, or when the setting is NULL, WeDontUseCashMoney is set to
            ' False in memory. The change drawer lines below then print on X and Z reports
            ' whatever the stored setting was.
            If Globals.LicenseInfo.IsAppPresent("CASHGUARD") Or SettingsTable.Rows(0)("WeDontUseCashMoney") Is DBNull.Value _
           Then SettingsTable.Rows(0)("WeDontUseCashMoney") = False

            If (reportType <> ZX_ReportType.None) _
           And Not SettingsTable.Rows(0)("WeDontUseCashMoney") Then
                Dim exchangeBox As Long
                ' The incoming change amount is read from the Exchange value under the Cash subkey
                ' of RegistryKeyName, giving 0 when the value is absent. Held as a Long, it keeps
                ' whole units only. The outgoing amount adds the cash payments, so 1000 and
                ' 2350.50 give 3350.50.
                exchangeBox = My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "Exchange", 0) 'Kvar i växel
                colText = "Ingående växelkassa:"
                colAmount = String.Format("{0:0.00}", exchangeBox)
                .DrawText(colText, 0, .LastEndPos)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount})

                colText = "Utgående växelkassa:"
                colAmount = String.Format("{0:0.00}", exchangeBox + credAmount)
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Bold)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Bold, , , True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount})

                fd.Lines.Add(New TransferDayReportLine())

                .LastEndPos += 2
            End If


            Dim idListSlipLine As String = ""
            For Each row As DataRow In cash.Rows
                idListSlipLine &= IIf(idListSlipLine.Length > 0, ",", "") & row("ID").ToString
            Next
            ' slipLine holds the receipt rows from the Sie handler. It feeds the per-user and
            ' per-group statistics and the price-change, bonus and deleted-row figures in the
            ' statutory section.
            Dim slipLine As DataTable = SieHandler.RowsTable

            'Försäljning per användare
            If SettingsTable.Rows(0)("PrintUserStatisticsOnReport") = True Then
                Dim totalSum As Decimal = 0
                Dim d As DataView = GetSalesPerUser(cash, slipLine)
                .DrawText("Försäljning per användare", 0, .LastEndPos, , FontStyle.Bold)
                For Each r As DataRowView In d
                    .DrawText(r("Name"), 0, .LastEndPos, , FontStyle.Regular)
                    .DrawText(String.Format("{0:0.00}", r("Amount")), .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)
                    totalSum += r("Amount")
                Next
                .DrawText("Totalt", 0, .LastEndPos, , FontStyle.Bold)
                .DrawText(String.Format("{0:0.00}", totalSum), .PageWidth, .LastStartPos, , FontStyle.Bold, , , True)
                .LastEndPos += 2
            End If

            'Antal ordrar
            If Globals.LicenseInfo.IsAppPresent("NAV2015") Or Globals.LicenseInfo.IsAppPresent("VISMAADMIN") Then
                Dim numberOfAppSalesOrders As Long
                ' Counts the invoiced receipts (State 5) in the period. The count is printed with
                ' the same two-decimal format as the amounts.
                numberOfAppSalesOrders = sqll.RunQuery("SELECT ISNULL(Count(Number),0) AS ReturnValue FROM CashTable WHERE " _
            & sfilter, True)
                .DrawText("Antal order", 0, .LastEndPos, , FontStyle.Regular)
                .DrawText(String.Format("{0:0.00}", numberOfAppSalesOrders), .PageWidth, .LastStartPos, , FontStyle.Regular, ,
                   , True)
                .LastEndPos += 2
            End If

            'Försäljning per varugrupp och användare
            If (SettingsTable.Rows(0)("PrintArticleGroupStatisticsOnReport") = True) Then
                ' With user statistics also on, the article group breakdown is split per user,
                ' using UserTable to resolve names. Otherwise a plain per-group view is built from
                ' slipLine alone.
                If SettingsTable.Rows(0)("PrintUserStatisticsOnReport") = True Then
                    Dim userTable As SqlTable = New SqlTable(Globals.ConnectionString, "UserTable")
                    Dim totalSumA As Decimal = 0

                    Dim d As DataView = GetSalesPerArticleGroupAndUser(cash, slipLine, userTable)

                    If Not d Is Nothing Then
                        If d.Count > 0 Then
                            .DrawText("Försäljning per varugrupp och användare", 0, .LastEndPos, , FontStyle.Bold)
                            ' Only the first row's Description is checked for a leading
                            ' parenthesis, which is enough to print the note once above the list.
                            If d(0)("Description").ToString.StartsWith("(") Then
                                .DrawText("Varor inom parantes finns inte längre i varulistan", 0, .LastEndPos, , FontStyle.Regular)
                            End If

                            For Each r As DataRowView In d
                                .DrawText($"{r("UserName")} - {r("Description")}", 0, .LastEndPos, , FontStyle.Regular)
                                .DrawText($"{String.Format("{0:0.00}", r("Amount"))}", .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)
                                ' totalSumA is summed while drawing, so the Totalt line equals the
                                ' sum of the printed rows.
                                totalSumA += r("Amount")
                            Next

                            .DrawText("Totalt", 0, .LastEndPos, , FontStyle.Bold)
                            .DrawText(String.Format("{0:0.00}", totalSumA), .PageWidth, .LastStartPos, , FontStyle.Bold, , , True)
                            .LastEndPos += 2

                        End If
                    End If

                Else
                    Dim totalSum As Decimal = 0

                    Dim d As DataView = GetSalesPerArticleGroup(slipLine)

                    If d IsNot Nothing Then
                        If d.Count > 0 Then
                            .DrawText("Försäljning per varugrupp", 0, .LastEndPos, , FontStyle.Bold)
                            If d(0)("Description").ToString.StartsWith("(") Then
                                .DrawText("Varor inom parantes finns inte längre i varulistan", 0, .LastEndPos, , FontStyle.Regular)
                            End If

                            For Each r As DataRowView In d
                                .DrawText(r("Description"), 0, .LastEndPos, , FontStyle.Regular)
                                .DrawText($"{String.Format("{0:0.00}", r("Amount"))}", .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)
                                totalSum += r("Amount")
                            Next

                            .DrawText("Totalt", 0, .LastEndPos, , FontStyle.Bold)
                            .DrawText(String.Format("{0:0.00}", totalSum), .PageWidth, .LastStartPos, , FontStyle.Bold, , , True)
                            .LastEndPos += 2

                        End If
                    End If

                End If

            End If

            ' The posting list is skipped when any of the six accounting integrations is licensed,
            ' and on X reports. Period and Z reports without those licences print every acc row as
            ' account number, name and amount.
            If Not Globals.LicenseInfo.IsAppPresent("EEKONOMI") And Not Globals.LicenseInfo.IsAppPresent("NAV2015") _
            And Not Globals.LicenseInfo.IsAppPresent("VBS") And Not Globals.LicenseInfo.IsAppPresent("VISMAADMIN") _
          And Not Globals.LicenseInfo.IsAppPresent("FORTNOX") _
         And Not Globals.LicenseInfo.IsAppPresent("VISMANET") Then '20.4.4.4
                If reportType <> ZX_ReportType.X Then
                    'Konto
                    'Summa
                    colText = "Kontering till redovisningen"
                    colAmount = ""
                    .DrawText(colText, 0, .LastEndPos, , FontStyle.Bold)
                    fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount})

                    For Each row As DataRowView In acc
                        colText = String.Format("{0} {1}", row("AccountNumber"), row("AccountName"))
                        colAmount = String.Format("{0:0.00}", row("Amount"))
                        .DrawText(colText, 0, .LastEndPos)
                        .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , , True)
                        fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount})
                    Next
                    fd.Lines.Add(New TransferDayReportLine())

                    .LastEndPos += 2
                End If
            End If

            ' The statutory block prints for X and Z reports only. Its figures come from three
            ' sources: the slipLine rows, the cash rows in memory and the scalar queries through
            ' sqll.
            If (reportType <> ZX_ReportType.None) Then
                .LastEndPos += 2

                Dim changeCount As Integer = 0
                Dim changeSum As Decimal = 0
                ' appHasTips only gates the bonus sum; BonusAmount NULLs were set to 0 at the
                ' start for this same licence.
                Dim appHasTips As Boolean = Globals.LicenseInfo.IsAppPresent("VALNONIA")
                Dim bonusSum As Decimal = 0
                Dim freeQuantity As Integer = 0
                Dim freeValue As Decimal = 0

                'Section 1
                For Each signableRow As DataRow In slipLine.Rows
                    ' A receipt row counts only when its receipt is among the cash rows and that
                    ' receipt's State equals ReceiptStatus.Normal. Rows of any other receipt are
                    ' ignored for price changes, bonus and deleted rows.
                    Dim fRows As DataRow() = cash.Select($"ID={signableRow("CashID")}")
                    If fRows.Length > 0 Then
                        If fRows(0)("State") = ReceiptStatus.Normal Then

                            ' Rows without an article are skipped for price changes but still
                            ' count toward bonus and deleted rows below.
                            If Not signableRow("ArticleID") Is DBNull.Value AndAlso signableRow("ArticleID") > 0 Then
                                'IF article number is not zero
                                If signableRow("Price") <> signableRow("SellPrice") And signableRow("Discount") = 0 _
                     And signableRow("State") <> 2 Then
                                    'IF price set in POS but discount zero
                                    'AND IF article state is not free
                                    changeCount += 1
                                    ' A price change is a row whose Price differs from SellPrice,
                                    ' with no discount and a row State other than 2. The
                                    ' difference is grossed up with VatAddProcent used as a
                                    ' fraction: SellPrice 80, Price 100 and VAT 0.25 give (80 -
                                    ' 100) × 1.25 = -25.
                                    changeSum += ((signableRow("SellPrice") - signableRow("Price")) *
                                                (1 + signableRow("VatAddProcent")))
                                End If
                            End If

                            If appHasTips Then
                                If signableRow("BonusAmount") <> 0 Then bonusSum += signableRow("BonusAmount")
                            End If

                            ' Rows with State 2 count once each, whatever their quantity, and are
                            ' valued at SellPrice plus VAT, so 40 at 0.12 adds 44.80. They print
                            ' as Raderade kvittorader.
                            If signableRow("State") = 2 Then
                                freeQuantity += 1
                                freeValue += signableRow("SellPrice") + (signableRow("SellPrice") * signableRow("VatAddProcent"))
                            End If
                        End If
                    End If
                Next

                Dim refundCount As Integer = 0
                Dim refundSum As Decimal = 0
                ' Returns are read from the cash rows. Each header with a negative Quantity adds
                ' its absolute quantity to the count and its absolute Total to the sum, so
                ' Quantity -2 and Total -300 add 2 and 300.
                For Each cashRow As DataRow In cash.Rows
                    If cashRow("Quantity") < 0 Then
                        refundCount += Math.Abs(cashRow("Quantity"))
                        refundSum += Abs(cashRow("Total"))
                    End If
                Next

                Dim quantityPaid As Long
                ' ISNULL turns an empty SUM into 0 so the conversion to Decimal succeeds; COUNT
                ' already returns 0 on no rows.
                quantityPaid = sqll.RunQuery("SELECT ISNULL(Count(Number),0) AS ReturnValue FROM CashTable WHERE " _
                       & ufilter, True)

                Dim numberOfSlips As Long
                ' Drawer openings are counted in CashDrawerTable using the unmodified filter.
                numberOfSlips = sqll.RunQuery("SELECT ISNULL(Count(ID),0) AS ReturnValue FROM CashDrawerTable WHERE " _
                         & filterCashDrawer, True)

                Dim injuryDroppedQuantity As Long
                injuryDroppedQuantity = sqll.RunQuery("SELECT ISNULL(Count(Number),0) AS ReturnValue FROM CashTable WHERE " _
                     & filterCorrections, True)

                Dim injuryDroppedValue As Decimal
                ' Interrupted receipts (State 1) are valued per receipt as ValueExclVAT + VAT +
                ' RoundOff.
                injuryDroppedValue = sqll.RunQuery("SELECT ISNULL(Sum(ValueExclVAT+VAT+RoundOff),0) AS ReturnValue FROM CashTable WHERE " _
                            & filterCorrections, True)

                Dim totalSales As Decimal

                totalSales = injuryDroppedValue

                'Section 3
                Dim cancelledReceiptCount As Long
                ' Receipt copies are the receipts in the period that have a ControlBoxCodeCopy
                ' value, whatever their State.
                cancelledReceiptCount = sqll.RunQuery("SELECT ISNULL(Count(Number),0) AS ReturnValue FROM CashTable WHERE " _
                       & filterControlCodeCopy, True)

                Dim cancelledReceiptSum As Decimal
                cancelledReceiptSum = sqll.RunQuery("SELECT ISNULL(Sum(Total),0) AS ReturnValue FROM CashTable WHERE " _
                      & filterControlCodeCopy, True)

                Dim itemsCount As Long

                ' Items sold is the sum of Quantity over counted receipts, so returns with a
                ' negative Quantity lower it.
                itemsCount = sqll.RunQuery("SELECT ISNULL(SUM(Quantity),0) AS ReturnValue FROM CashTable WHERE " _
                + ufilter, True)

                Dim itemsSum As Decimal
                itemsSum = sqll.RunQuery(
                 "SELECT ISNULL(Sum(Total),0) AS ReturnValue FROM CashTable WHERE " _
                 & ufilter, True)

                Dim quantityCorrectionReceipts As Long
                ' Correction receipts (State 4) give the Felslag line, with their count and summed
                ' Total.
                quantityCorrectionReceipts = sqll.RunQuery("SELECT Count(ID) AS CorrectionQuantity FROM CashTable WHERE " _
                + filterCorrectionReceipts, True)

                Dim valueCorrectionReceipts As Decimal
                valueCorrectionReceipts = sqll.RunQuery("SELECT ISNULL(Sum(Total),0) AS CorrectionValue FROM CashTable WHERE " _
                   + filterCorrectionReceipts, True)

                Dim discountValue As Decimal
                ' Discounts sum DiscountAmount over counted receipts only.
                discountValue = sqll.RunQuery(
                  "SELECT ISNULL(Sum(DiscountAmount),0) AS DiscountValue FROM CashTable WHERE " _
                   & ufilter, True)

                .LastEndPos += 2

                colText = "*** Enligt SKVFS 2014:9 ***"
                colAmount = ""
                .DrawTextMulti(colText, 0, .LastEndPos, .PageWidth, 0, , , , 7)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                .DrawTextMulti("Nedan information inklusive grand totaler är enbart information till Skatteverket vid en kontroll. Summorna nedan har inget med din bokföring att göra.", 0, .LastEndPos, .PageWidth, 0, , , , 7)

                colText = "a. " & ClientTable.Rows(0)("OrgNumber") & " - " & ClientTable.Rows(0)("Name")
                colAmount = ""
                .DrawText(colText, 0, .LastEndPos, , , , 7)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                colText = "b. Avser:"
                ' The statutory span uses CreatedDateTime, while the header above uses
                ' ModifiedDateTime, both from the first and last cash rows.
                colAmount = String.Format("{0:d} {0:t} - {1:d} {1:t}", cash.Rows(0)("CreatedDateTime"),
                                          cash.Rows(cash.Rows.Count - 1)("CreatedDateTime"))
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                ' On a Z report this block has two lines (running number and type) where an X
                ' report has one, so every later letter is one step further on Z: e to x on Z, d
                ' to w on X. The X type line is drawn but not added to fd.
                If reportType = ZX_ReportType.Z Then
                    colText = "c. Löpnummer:"
                    colAmount = journalNumberForPrint
                    .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                    .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                    fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                    colText = "d. Rapporttyp:"
                    colAmount = "Z"
                    .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                    .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                    fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})
                Else
                    .DrawText("c. Rapporttyp:", 0, .LastEndPos, , FontStyle.Regular, , 7)
                    .DrawText("X", .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                End If

                colText = IIf(reportType = ZX_ReportType.Z, "e. Kassabeteckning:", "d. Kassabeteckning:")
                colAmount = String.Format("{0:0.}", cash.Rows(0)("CashierID"))
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                colText = IIf(reportType = ZX_ReportType.Z, "f. Total försäljning:", "e. Total försäljning:")
                ' ##0.00 prints at least one integer digit and two decimals, so 0 prints as 0.00.
                colAmount = Format(itemsSum, "##0.00")
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                colText = IIf(reportType = ZX_ReportType.Z, "g. Försäljning på huvudgrupper:",
                              "f. Försäljning på huvudgrupper:")
                ' The lines marked (stöds ej) always print that fixed text, on both paper and in
                ' fd.
                colAmount = "(stöds ej)"
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                ' One line per VAT rate above zero. AddProcent is a percentage here and is divided
                ' by 100 for the % format, so 25 prints as 25.00%. The amount is taken from the
                ' acc row posted to that rate's account. With no such row, the literal text 0,00
                ' is printed.
                For Each vatRow As DataRow In VatTable.Rows
                    If vatRow("AddProcent") > 0 Then
                        colText = String.Format("{0}. Moms {1:#0.00%}:", IIf(reportType = ZX_ReportType.Z, "h", "g"),
                                                vatRow("AddProcent") / 100)
                        .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                        Dim itemFound As Boolean = False
                        For Each row As DataRowView In acc
                            If row("AccountNumber") = vatRow("AccountNumber") Then
                                colAmount = Format(row("Amount"), "##0.00")
                                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                                itemFound = True
                            End If
                        Next
                        If Not itemFound Then
                            colAmount = "0,00"
                            .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                        End If
                        fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})
                    End If
                Next

                colText = IIf(reportType = ZX_ReportType.Z, "j. Antal sålda varor:", "i. Antal sålda varor:")
                colAmount = String.Format("{0:0.}", itemsCount)
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                colText = IIf(reportType = ZX_ReportType.Z, "k. Antal sålda tjänster:", "j. Antal sålda tjänster:")
                colAmount = "(stöds ej)"
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                colText = IIf(reportType = ZX_ReportType.Z, "l. Antal kassakvitton:", "k. Antal kassakvitton:")
                ' quantityPaid counts the receipts with State 0 or below in the period, the same
                ' set used for total sales.
                colAmount = String.Format("{0:0.}", quantityPaid)
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                colText = IIf(reportType = ZX_ReportType.Z, "m. Antal lådöppningar:", "l. Antal lådöppningar:")
                colAmount = String.Format("{0:0.}", numberOfSlips)
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                colText = IIf(reportType = ZX_ReportType.Z, "n. Antal kvittokopior och belopp", "m. Antal kvittokopior och belopp") _
                & $" ({cancelledReceiptCount:0.}):"
                colAmount = String.Format("{0:0.00}", cancelledReceiptSum)
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                colText = IIf(reportType = ZX_ReportType.Z, "o. Antal registreringar i övningsläge och belopp",
                              "n. Antal registreringar i övningsläge och belopp") _
                & ":"
                colAmount = "(stöds ej)"
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                colText = IIf(reportType = ZX_ReportType.Z, "p. Antal returer och belopp", "o. Antal returer och belopp") _
                & $" ({refundCount:0.}):"
                ' refundCount and refundSum come from the cash loop above, so the line shows
                ' absolute values.
                colAmount = String.Format("{0:0.00}", refundSum)
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                colText = IIf(reportType = ZX_ReportType.Z, "q. Rabatter:", "p. Rabatter:")
                colAmount = String.Format("{0:0.00}", discountValue)
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                ' The bonus line appears only with VALNONIA and a nonzero bonus total.
                If appHasTips And bonusSum <> 0 Then
                    colText = IIf(reportType = ZX_ReportType.Z, "q. varav bonus tapas:", "p. varav bonus tapas:")
                    colAmount = String.Format("{0:0.00}", bonusSum)
                    .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                    .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                    fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})
                End If

                colText = IIf(reportType = ZX_ReportType.Z, "r. Prisändringar", "q. Prisändringar") _
                & $" ({changeCount:0.}):"
                ' changeSum keeps its sign, so price reductions print negative, as in the -25
                ' example above.
                colAmount = String.Format("{0:0.00}", changeSum)
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                colText = IIf(reportType = ZX_ReportType.Z, "s. Felslag", "r. Felslag") _
                & $" ({quantityCorrectionReceipts:0.}):"
                colAmount = String.Format("{0:0.00}", valueCorrectionReceipts)
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                colText = IIf(reportType = ZX_ReportType.Z, "t. Avbrutna kvitton", "s. Avbrutna kvitton") _
                & $" ({injuryDroppedQuantity:0.}):"
                ' Interrupted receipts print the State 1 count and value from the two queries
                ' above.
                colAmount = String.Format("{0:0.00}", injuryDroppedValue)
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                colText = IIf(reportType = ZX_ReportType.Z, "u. Raderade kvittorader", "t. Raderade kvittorader") _
                & $" ({freeQuantity:0.}):"
                ' freeQuantity and freeValue come from the State 2 rows counted in the receipt-row
                ' loop.
                colAmount = String.Format("{0:0.00}", freeValue)
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                'The use of quantity field has been changed 20.4.0

                Dim grandTotal As Decimal
                ' The grand totals ignore filter and cover every counted receipt in CashTable,
                ' with positive totals as sales and negative ones as returns.
                grandTotal = sqll.RunQuery("SELECT ISNULL(Sum(Total),0) AS ReturnValue FROM CashTable WHERE State<=0 AND Total>0", True) 'Skicka endast >= 20.4.5
                colText = IIf(reportType = ZX_ReportType.Z, "v. Grand total försäljning:", "u. Grand total försäljning:")
                colAmount = String.Format("{0:0.00}", grandTotal)
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                Dim returnSum As Decimal
                returnSum = sqll.RunQuery("SELECT ISNULL(Sum(Total),0) AS ReturnValue FROM CashTable WHERE State<=0 AND Total<0", True) 'Skicka endast >= 20.4.5
                colText = IIf(reportType = ZX_ReportType.Z, "w. Grand total retur:", "v. Grand total retur:")
                colAmount = String.Format("{0:0.00}", returnSum)
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

                colText = IIf(reportType = ZX_ReportType.Z, "x. Grand total netto:", "w. Grand total netto:")
                ' Net is the sum of the two grand totals, so 1250000 and -35000 print 1215000.00.
                colAmount = String.Format("{0:0.00}", grandTotal + returnSum)
                .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 7)
                .DrawText(colAmount, .PageWidth, .LastStartPos, , FontStyle.Regular, , 7, True)
                fd.Lines.Add(New TransferDayReportLine() With {.Left = colText, .Right = colAmount, .Size = 7})

            End If

            .LastEndPos += 2

            ' The footer text comes from the Print_PrintedByDateTime translation, filled with the
            ' current user's name and the present time.
            colText = String.Format(Translate("Print_PrintedByDateTime"), myUserRow("Name"), DateTime.Now) 'Utskrivet av {0} {1}
            colAmount = ""
            .DrawText(colText, 0, .LastEndPos, , FontStyle.Regular, , 6)
            fd.Lines.Add(New TransferDayReportLine() With {.Left = colText,
                    .Right = colAmount,
                    .Size = 6})

            ' Printing happens here, after all lines are drawn; everything after this point only
            ' concerns the JSON copy.
            .Print()
        End With
        Globals.DebugLogg("Dayslip printed")

        ' Only a Z report is stored. fd, or its WWATCH2 variant, is serialized to JSON and handed
        ' to TransferInsertRow as a ZReport transfer.
        If reportType = MainForm.ZX_ReportType.Z Then
            Dim ser As JavaScriptSerializer = New _
              JavaScriptSerializer()

            ' The limit is raised close to Int32.MaxValue so that a report with many lines stays
            ' within the serializer's length check.
            ser.MaxJsonLength = Int32.MaxValue - 3


            Dim rowsJson As String = ""
            If Globals.LicenseInfo.IsAppPresent("WWATCH2") Then
                ' With WWATCH2 the report is sent as wwTransferDayReport. The shared properties
                ' are copied from fd, and the meeting fields are then taken from the first cash
                ' row.
                Dim wwFd As New wwTransferDayReport()
                Globals.CopyPropertyValues(fd, wwFd)
                ' NULL meeting fields are replaced in the DataRow with 0, or with 2000-01-01 for
                ' the date, before they are read, so the assignments to wwFd get values they can
                ' convert.
                If cash.Rows(0)("MeetingCoachNumber") Is DBNull.Value _
                       Then cash.Rows(0)("MeetingCoachNumber") = 0

                If cash.Rows(0)("MeetingId") Is DBNull.Value _
                       Then cash.Rows(0)("MeetingId") = 0

                If cash.Rows(0)("MeetingNumber") Is DBNull.Value _
                       Then cash.Rows(0)("MeetingNumber") = 0

                If cash.Rows(0)("MeetingDate") Is DBNull.Value _
                       Then cash.Rows(0)("MeetingDate") = "2000-01-01"

                With wwFd
                    .CoachNumber = cash.Rows(0)("MeetingCoachNumber")
                    .MeetingId = cash.Rows(0)("MeetingId")
                    .MeetingNumber = cash.Rows(0)("MeetingNumber")
                    .MeetingDate = cash.Rows(0)("MeetingDate")

                End With
                rowsJson = ser.Serialize(wwFd)

            Else
                rowsJson = ser.Serialize(fd)
            End If

            ' The JSON string is the only output of this step; the printout is already done even
            ' if this call fails.
            TransferInsertRow(rowsJson, TransferTypes.ZReport)

        End If

        Exit Sub
L0:
        ' A page overflow is recognised by its message text. A new page is started, drawing
        ' restarts at position 1, and Resume repeats the failed statement so its line lands on the
        ' new page. Any other error continues with the next statement.
        If Err.Description.Contains("OutOfPageException") Then
            doc.NewPage()
            doc.LastEndPos = 1
            Resume
        End If
        Resume Next
    End Sub

End Class
