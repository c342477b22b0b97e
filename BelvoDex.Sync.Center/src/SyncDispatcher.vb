Imports BelvoDex.Core

' The entry HiddenForm calls to run one target's sync: it points Globals.ConnectionString at the BelvoDex company the
' target's settings dialog chose (Integration\<target>\Client\ConnectionString) and runs the target's job.
Partial Public Class Sync

    ''' <summary>
    ''' The sync targets, by the names their settings use under Integration\.
    ''' </summary>
    Public Shared ReadOnly Targets As String() = {"Clock", "Visma eEkonomi", "Visma Administration", "Visma Business", "Dynamics NAV", "Fortnox"}

    Public Function Run(target As String) As Boolean
        ' Clears any cancel left from an earlier run; every job's loops throw "Cancelled by user"
        ' while Quiting is True, so without this reset a new run would stop at its first item.
        Quiting = False
        ' The company comes from the target's own Client key. If that key is absent the value is
        ' empty, and each job's SettingsMissing check then stops before anything is sent.
        Globals.ConnectionString = CStr(Tools.GetRegistryValue("ConnectionString", "", "Integration\" & target & "\Client", "BelvoDex"))
        Globals.Logg("Synkronisering mot " & target & " startar")
        ' Matching is on the exact target string. A name with no Case here, even one listed in
        ' Targets, ends in Case Else.
        Select Case target
            Case "Clock"
                Return SyncClock()
            Case "Visma eEkonomi"
                Return SyncVisma_eAccounting()
            Case "Visma Administration"
                Return SyncVismaAdministration()
            Case "Dynamics NAV"
                Return SyncDynamicsNav()
            Case "Fortnox"
                Return SyncFortnox()
            Case Else
                ' Unlike a job failure this path does not go through Failed, so it logs and
                ' reports but sends no error e-mail.
                Globals.Logg("Synkronisering mot " & target & " saknas i BelvoDex Sync Center.", EventLogEntryType.Error)
                RaiseEvent StatusEvent("Synkronisering mot " & target & " saknas", False)
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Turns each unsynced receipt (CashTable rows with no SyncDateTime and State 0, as the settings dialog counts them)
    ''' into a voucher in Visma eEkonomi, at most InvoiceCount receipts a run (0: all).
    ''' </summary>
    Private Function SyncVisma_eAccounting() As Boolean
        Try
            If SettingsMissing() Then Return False
            ' With receipt transfer switched off, the run counts as successful without contacting
            ' Visma eEkonomi at all, not even to refresh the token.
            If Not CBool(Tools.GetRegistryValue("TransferReceipts", False, "Integration\Visma eEkonomi", "BelvoDex")) Then
                RaiseEvent StatusEvent("Synkronisering klar", False)
                Return True
            End If

            Dim visma As New Visma_eAccounting
            ' Runs before the first API call below, so the fiscal-year and account requests use a
            ' current token.
            visma.CheckRefreshToken()

            RaiseEvent StatusEvent("Hämtar kontoplan", True)
            ' Both ends are inclusive: a year running from the first to the last day of a calendar
            ' year matches on either of those days. If no year matches, the job fails before any
            ' receipt is sent.
            Dim fiscalYear = visma.GetFiscalYears().FirstOrDefault(Function(y) CDate(y.StartDate) <= Today AndAlso Today <= CDate(y.EndDate))
            If fiscalYear Is Nothing Then Throw New Exception("Räkenskapsår för " & Today.ToShortDateString & " saknas i Visma eEkonomi")
            Dim accounts = visma.GetAccounts(fiscalYear)

            Dim settingsTable As New SqlTable(ConnectionString, "SettingsTable", True, "*", "", "", False)
            myArticlesTable = New SqlTable(ConnectionString, "ArticlesTable", True, "*", "", "", False)
            Dim cashTable As New SqlTable(ConnectionString, "CashTable", True, "*", "SyncDateTime IS NULL AND State=0", "ID", False)

            ' A count of 0 means no limit. With 10, the loop stops after the tenth receipt, and
            ' the rest wait for the next run in ID order.
            Dim count As Integer = CInt(Tools.GetRegistryValue("InvoiceCount", 0, "Integration\Visma eEkonomi", "BelvoDex"))
            ' The dialog's choice: a voucher per receipt, or a paid customer invoice ("invoice").
            Dim asInvoice As Boolean = CStr(Tools.GetRegistryValue("HowToTransferReceipts", "voucher", "Integration\Visma eEkonomi", "BelvoDex")) = "invoice"
            Dim done As Integer = 0
            For Each cashRow As DataRow In cashTable.Rows
                ' Throwing lands in the Catch below, so a cancel is reported through Failed like
                ' any other error.
                If Quiting Then Throw New Exception("Cancelled by user")
                If count > 0 AndAlso done >= count Then Exit For
                RaiseEvent StatusEvent(String.Format("Skickar kvitto {0}", cashRow("Number")), True)
                If asInvoice Then
                    Visma_eAccounting_AddAsInvoice(cashRow, visma)
                Else
                    Visma_eAccounting_AddAsVoucher(cashRow, settingsTable, visma, New List(Of Visma_eAccounting.Articles), accounts)
                End If
                done += 1
            Next

            Globals.Logg(String.Format("- Skickat {0} kvitton till Visma eEkonomi", done))
            RaiseEvent StatusEvent("Synkronisering klar", False)
            Return True
        Catch ex As Exception
            ' Failed logs, e-mails and reports the error, then returns False as this job's result.
            Return Failed("Visma eEkonomi", ex)
        End Try
    End Function

    ''' <summary>
    ''' The receipt as a customer invoice to the dialog's customer (CustomerNumber), its rows on the articles found as the
    ''' voucher finds them (else text rows), paid by Visma_eAccounting_InvoicePayment with each of its payments.
    ''' </summary>
    Private Sub Visma_eAccounting_AddAsInvoice(cashRow As DataRow, visma As Visma_eAccounting)
        Dim customerNumber As String = CStr(Tools.GetRegistryValue("CustomerNumber", "", "Integration\Visma eEkonomi", "BelvoDex"))
        Dim customer = visma.GetCustomers(customerNumber).FirstOrDefault
        If customer Is Nothing Then Throw New Exception(String.Format("Kund {0} för kassakvitton finns inte i Visma eEkonomi", customerNumber))
        Dim reference As String = "Kassakvitto " & cashRow("Number").ToString
        ' Invoice and due date are both the receipt's creation day, since the receipt was already
        ' paid at the till.
        Dim invoiceDate As String = String.Format("{0:yyyy-MM-dd}", cashRow("CreatedDate"))
        Dim invoice As New Visma_eAccounting.CustomerInvoice With {.CustomerId = customer.Id, .InvoiceDate = invoiceDate, .DueDate = invoiceDate, .OurReference = reference}
        For Each row As DataRow In New SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0} AND State<>2", cashRow("ID")), "ID", False).Rows
            ' Rows with ArticleID -1 are never looked up. They, and rows whose article is not
            ' found, become text rows with empty article fields.
            Dim article As Visma_eAccounting.Articles = If(CInt(row("ArticleID")) = -1, Nothing, visma.GetArticle(Visma_eAccounting_ArticleKey(row)))
            ' LineNumber is taken before the Add, so lines are numbered 1, 2, 3 in row order.
            ' UnitPrice excludes VAT: TotalInclVat 125, Vat 25, Quantity 2 gives 50. Quantity 0
            ' gives 0 rather than dividing by zero.
            invoice.Rows.Add(New Visma_eAccounting.CustomerInvoiceRow With {.LineNumber = invoice.Rows.Count + 1, .Text = row("Description").ToString,
                .ArticleId = If(article Is Nothing, "", article.Id.ToString), .ArticleNumber = If(article Is Nothing, "", article.Number), .IsTextRow = article Is Nothing,
                .Quantity = CDbl(row("Quantity")), .UnitPrice = If(CDec(row("Quantity")) = 0, 0, CDbl((row("TotalInclVat") - row("Vat")) / row("Quantity")))})
            invoice.TotalAmount += CDbl(row("TotalInclVat"))
        Next
        Dim json As New System.Web.Script.Serialization.JavaScriptSerializer
        ' The response JSON is read back only for the new invoice's Id, which the payments and
        ' MarkSynced need.
        Dim posted = json.Deserialize(Of Visma_eAccounting.CustomerInvoiceWithId)(visma.PostJsonData(json.Serialize(invoice), "customerinvoices"))
        Dim paid As Boolean = True
        For Each pay As DataRow In New SqlTable(ConnectionString, "CashPayTable", True, "*", String.Format("CashID={0}", cashRow("ID")), "ID", False).Rows
            ' The call comes first and And does not short-circuit, so every payment is attempted
            ' even after one fails. paid ends True only if all succeed, and stays True when there
            ' are none. A null PayType counts as 1.
            paid = Visma_eAccounting_InvoicePayment(CDec(pay("CurrencyAmount")), CDate(cashRow("CreatedDate")), posted.Id, If(IsDBNull(pay("PayType")), 1, CInt(pay("PayType"))), 1, reference) And paid
        Next
        ' The receipt is marked synced even when a payment failed. That case is logged at Error
        ' level on the next line instead.
        MarkSynced({CLng(cashRow("ID"))}, posted.Id)
        Globals.Logg(String.Format("- Skapat kundfaktura för kassakvitto {0} {1}", cashRow("Number"), If(paid, "och betalningen", "men inte betalningen")), If(paid, EventLogEntryType.Information, EventLogEntryType.Error))
    End Sub
End Class
