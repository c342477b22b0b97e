' Posts till receipts and invoice payments to Visma eEkonomi through the Visma_eAccounting
' client's JSON calls. A receipt becomes a voucher whose sales and payment rows pass through
' Visma_eAccounting_AddVouncherRow, which folds amounts on the same account and side into one
' line. A round-off line then balances the voucher, and every account is checked against the chart
' passed in. Only then is the voucher posted, the receipt stamped as synced and the touched
' articles written back with their new stock. Article lookups share the myArticlesTable field, and
' invoice payments take a separate single-request path.
Imports System.IO.File
Imports System.Environment
Imports System.Web
Imports System.Web.HttpUtility
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports System.Drawing.Image
Imports System.ComponentModel
Imports BelvoDex.Core
Imports BelvoDex.Core.SqlTable
Imports BelvoDex.Core.ObjectData

Partial Public Class Sync

    ''' <summary>
    ''' Local article table searched by Number, whose ExtraInfo column Visma_eAccounting_ArticleKey
    ''' reads. It is only read here, so it must be filled before a voucher is built under API
    ''' version 1, or Select is called on Nothing and throws.
    ''' </summary>
    Private myArticlesTable As SqlTable

#Region "Visma_eAccounting"
    ''' <summary>
    ''' Records one payment against a customer invoice. Any failure, including an unsupported pay
    ''' type or a missing bank account, is logged, and the function then returns False, the default
    ''' of a Boolean function that ends without Return. True means only that the post returned
    ''' without throwing.
    ''' </summary>
    Private Function Visma_eAccounting_InvoicePayment(amount As Decimal, payDate As Date, invoiceId As String, payType As Integer, paymentType As Integer, ref As String) As Boolean
        Try
            Dim bankAccount As String = ""

            ' Each supported pay type reads its own bank account id from the registry under the
            ' same key path. The default "" means an unset setting ends up at the empty-account
            ' check below.
            Select Case payType
                Case 1
                    bankAccount = Tools.GetRegistryValue("BankAccountForCash", "", "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")
                Case 2
                    bankAccount = Tools.GetRegistryValue("BankAccountForCard", "", "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")
                Case 3
                    bankAccount = Tools.GetRegistryValue("BankAccountForGiftcard", "", "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")
                Case 6
                    bankAccount = Tools.GetRegistryValue("BankAccountForOther", "", "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")
                Case 18
                    bankAccount = Tools.GetRegistryValue("BankAccountForKlarna", "", "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")
                Case 23
                    bankAccount = Tools.GetRegistryValue("BankAccountForSwish", "", "Integration\Visma eEkonomi\BankAccounts", "BelvoDex")
                ' Pay type 99 uses a fixed bank account id instead of a registry setting.
                Case 99
                    bankAccount = "63a07937-92e6-4582-8d81-db716433019a"
                ' Any other pay type is rejected with a message naming the reference, so that
                ' payment has to be settled by hand.
                Case Else
                    Throw New Exception(String.Format(" - Betalsätt angivet på {0} stöds inte. Betala bort den manuellt i Visma", ref.ToLower))
            End Select
            If bankAccount.Length = 0 Then
                Throw New Exception(String.Format("- Bankkonto saknas för {0} ! Kontrollera inställningar för Sync Center", ref.ToLower))


            End If
            Dim payment As New Visma_eAccounting.CustomerInvoicePayment
            With payment
                .CompanyBankAccountId = bankAccount
                .PaymentAmount = amount
                ' The date is sent as year-month-day text with no time part.
                .PaymentDate = String.Format("{0:yyyy-MM-dd}", payDate)
                .PaymentType = paymentType
                .Reference = ref
            End With

            Dim javaScriptSerializer As New System.Web.Script.Serialization.JavaScriptSerializer()
            Dim json = javaScriptSerializer.Serialize(payment)
            Dim myVisma_eAccounting As New Visma_eAccounting
            ' The response is not inspected; reaching the next line counts as success.
            Dim aktResult = myVisma_eAccounting.PostJsonData(json, String.Format("customerinvoices/{0}/payments", invoiceId))
            Return True
        Catch ex As Exception
            Logg(ex.Message, EventLogEntryType.Error)
        End Try
    End Function
    ''' <summary>
    ''' Builds one balanced voucher from a till receipt and posts it. Returns False when the receipt
    ''' has no active rows or any voucher account is missing from vismaAccounts, and exceptions go
    ''' to the caller. Found articles are appended to the caller's articleList with reduced stock,
    ''' and every entry in that list is PUT back only after a successful post.
    ''' </summary>
    Private Function Visma_eAccounting_AddAsVoucher(ByVal myCashRow As DataRow, ByVal mySettingsTable As DataTable, ByVal myVisma_eAccounting As Visma_eAccounting, ByVal articleList As List(Of Visma_eAccounting.Articles), ByVal vismaAccounts As List(Of Visma_eAccounting.Accounts)) As Boolean
        Try
            Dim json_serializer As System.Web.Script.Serialization.JavaScriptSerializer

            json_serializer = New System.Web.Script.Serialization.JavaScriptSerializer()
            Dim aktCashPayTable As New SqlTable(ConnectionString, "CashPayTable", True, "*", String.Format("CashID={0}", myCashRow("ID")), "", False)
            ' Rows with State 2 are left out of the voucher.
            Dim aktCashRowsTable As New SqlTable(ConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0} AND State<>2", myCashRow("ID")), "", False)
            ' With no remaining rows nothing is built and the function ends without Return, giving
            ' False.
            If aktCashRowsTable.Rows.Count > 0 Then
                Dim newverificate As New Visma_eAccounting.Voucher() With {.VoucherText = String.Format("Kassakvitto {0}", myCashRow("Number")), .VoucherDate = String.Format("{0:yyyy-MM-dd}", myCashRow("CreatedDate"))}
                For Each cr As DataRow In aktCashRowsTable.Rows
                    ' 3051 is the fallback sales account, kept when no rule or article coding
                    ' below gives another.
                    Dim rowAccount As Integer = 3051
                    Dim aktVatRate As Decimal = 0
                    ' Gift card rows and outlay rows (article -1 with "Utlägg" in the description)
                    ' take accounts from the first settings row and keep a VAT rate of 0.
                    If cr("Description").ToString.Contains("Presentkort") Then
                        rowAccount = mySettingsTable.Rows.Item(0)("GiftCertificateAccountNumber")

                    ElseIf cr("ArticleID") = -1 And cr("Description").ToString.Contains("Utlägg") Then
                        rowAccount = mySettingsTable.Rows.Item(0)("AbstractionAccountNumber")
                    Else
                        Dim aktArticle As Visma_eAccounting.Articles = Nothing
                        ' With API version 1 the local article's ExtraInfo is the lookup key where it
                        ' holds one. Otherwise the receipt's article number is used directly.
                        If Visma_eAccounting.ApiVersion = 1 Then
                            ' Under API version 1 the remote lookup only happens when the article
                            ' exists locally; otherwise aktArticle stays Nothing and the row takes
                            ' the not-found branch.
                            Dim aktArticleRows() = myArticlesTable.Select(String.Format("Number='{0}'", cr("Number")))
                            If aktArticleRows.Length > 0 Then
                                aktArticle = myVisma_eAccounting.GetArticle(Visma_eAccounting_ArticleKey(cr))
                            End If
                        Else
                            aktArticle = myVisma_eAccounting.GetArticle(cr("Number"))
                        End If
                        If Not aktArticle Is Nothing Then
                            With aktArticle
                                ' The sold quantity lowers the cached stock balance, and a
                                ' negative quantity raises it. Values are rounded to 2 decimals
                                ' before the article is queued for the later PUT.
                                .StockBalance -= cr("Quantity")
                                .GrossPrice = Math.Round(.GrossPrice, 2)
                                .NetPrice = Math.Round(.NetPrice, 2)
                                .StockBalance = Math.Round(.StockBalance, 2)
                                .StockBalanceAvailable = Math.Round(.StockBalanceAvailable, 2)
                                .StockBalanceReserved = Math.Round(.StockBalanceReserved, 2)
                                .ChangedUtc = Date.UtcNow
                            End With
                            articleList.Add(aktArticle)
                            ' The article's coding picks the sales account by VAT: a 0 rate uses
                            ' the VAT-exempt account, any other rate the taxable one. The coding's
                            ' rate also drives the VAT account choice below.
                            Dim codings = myVisma_eAccounting.GetOneArticleAccountCodings(aktArticle.CodingId)
                            If Not codings Is Nothing Then
                                If codings.VatRatePercent = 0 Then
                                    rowAccount = codings.DomesticSalesVatExemptAccountNumber
                                Else
                                    rowAccount = codings.DomesticSalesSubjectToVatAccountNumber
                                End If
                                aktVatRate = codings.VatRatePercent
                            End If
                        Else
                            aktVatRate = cr("VatAddProcent")
                            Logg(String.Format("- Artikelnr {0} finns inte i Visma eEkonomi men har använts på kassakvitto {1}", cr("Number"), myCashRow("Number")), EventLogEntryType.Error)
                            ' The row is still booked, on the default sales account and at the
                            ' receipt's VAT rate.
                        End If
                    End If
                    ' Rates are fractions: 0.12 maps to 2621 and 0.06 to 2631, while 0.25 or any
                    ' unlisted rate keeps 2611. At rate 0 a sales account of 0 falls back to 3054.
                    Dim vatAccount As Integer = 2611 '25%
                    Select Case aktVatRate
                        Case 0.25
                        Case 0.12
                            vatAccount = 2621
                        Case 0.06
                            vatAccount = 2631
                        Case 0
                            If rowAccount = 0 Then
                                rowAccount = 3054
                            End If
                    End Select

                    ' A sale credits the net amount (TotalInclVat - Vat) to the sales account and
                    ' the VAT to the VAT account. For example, 125 including 25 VAT credits 100 on
                    ' 3051 and 25 on 2611. VAT lines depend on the row's own VatAddProcent, not on
                    ' aktVatRate.
                    If (cr("TotalInclVat")) > 0 Then
                        newverificate = Visma_eAccounting_AddVouncherRow(newverificate, rowAccount, 0, cr("TotalInclVat") - cr("Vat"))
                        If cr("VatAddProcent") > 0 Then
                            newverificate = Visma_eAccounting_AddVouncherRow(newverificate, vatAccount, 0, cr("Vat"))
                        End If
                    ElseIf (cr("TotalInclVat")) < 0 Then
                        newverificate = Visma_eAccounting_AddVouncherRow(newverificate, rowAccount, cr("TotalInclVat") - cr("Vat"), 0)
                        If cr("VatAddProcent") > 0 Then
                            newverificate = Visma_eAccounting_AddVouncherRow(newverificate, vatAccount, cr("Vat"), 0)
                        End If
                    End If

                Next
                ' Payment rows mirror the sales rows: a positive amount debits the payment
                ' account, a negative one is entered as a negative credit, and zero amounts are
                ' skipped.
                For Each betalsättrad As DataRow In aktCashPayTable.Rows 'Här skapas raderna med betalsätten
                    If betalsättrad("CurrencyAmount") <> 0 Then
                        If betalsättrad("CurrencyAmount") > 0 Then
                            newverificate = Visma_eAccounting_AddVouncherRow(newverificate, betalsättrad("AccountNumber"), betalsättrad("CurrencyAmount"), 0)
                        Else

                            newverificate = Visma_eAccounting_AddVouncherRow(newverificate, betalsättrad("AccountNumber"), 0, betalsättrad("CurrencyAmount"))
                        End If
                    End If
                Next
                'Öresutjämning
                Dim öresutjämning As Decimal = 0
                Const decimalcount As Integer = 2
                ' Every line is made positive and rounded to 2 decimals while debit minus credit
                ' is summed. Debits of 100.00 against credits of 80.00 and 19.99 leave 0.01, so a
                ' 0.01 credit on the round-off account balances the voucher. A negative difference
                ' becomes a debit instead.
                For Each verificaterow In newverificate.Rows
                    verificaterow.DebitAmount = Math.Round(Math.Abs(verificaterow.DebitAmount), decimalcount)
                    verificaterow.CreditAmount = Math.Round(Math.Abs(verificaterow.CreditAmount), decimalcount)
                    öresutjämning = öresutjämning + verificaterow.DebitAmount - verificaterow.CreditAmount
                Next
                If öresutjämning > 0 Then
                    newverificate.Rows.Add(New Visma_eAccounting.VoucherRow() With {.AccountNumber = mySettingsTable.Rows.Item(0)("RoundOffAccountNumber"), .CreditAmount = Math.Round(Math.Abs(öresutjämning), decimalcount)})
                ElseIf öresutjämning < 0 Then
                    newverificate.Rows.Add(New Visma_eAccounting.VoucherRow() With {.AccountNumber = mySettingsTable.Rows.Item(0)("RoundOffAccountNumber"), .DebitAmount = Math.Round(Math.Abs(öresutjämning), decimalcount)})
                End If


                Dim alles_ok As Boolean = False
                Dim allAccountsFound As Boolean = True
                ' Each voucher account must appear in vismaAccounts, and every missing one is
                ' logged. alles_ok reflects only the last line, while allAccountsFound covers them
                ' all. An empty voucher leaves alles_ok False, so nothing is posted.
                For Each aktverificaterow In newverificate.Rows
                    alles_ok = False
                    Dim aktAccount As String = aktverificaterow.AccountNumber

                    Dim find As Visma_eAccounting.Accounts = vismaAccounts.Find(Function(n)
                                                                                    Return n.Number = aktAccount
                                                                                End Function)
                    If Not find Is Nothing Then
                        alles_ok = True
                    End If
                    If Not alles_ok Then
                        Logg(String.Format("- Konto {0} i kassakvitto {1} finns inte i kontoplanen för Visma E-ekonomi", aktverificaterow.AccountNumber, myCashRow("ID")), EventLogEntryType.Error)
                        allAccountsFound = False
                    End If
                Next
                If alles_ok AndAlso allAccountsFound Then
                    Dim json_string As String = json_serializer.Serialize(newverificate)
                    Dim myResult = myVisma_eAccounting.PostJsonData(json_string, "vouchers")

                    ' The response is read as a voucher number and written into
                    ' CustomerIdentification along with the sync time, the user and machine, and
                    ' the program version. Text values have their single quotes doubled before
                    ' going into the SQL.
                    Dim myVoucherNumber As Visma_eAccounting.VoucherNumber = json_serializer.Deserialize(Of Visma_eAccounting.VoucherNumber)(myResult)
                    Dim aktSQLData As New SQLData(ConnectionString)
                    Dim ok As Boolean = aktSQLData.RunQuery(String.Format("UPDATE CashTable SET SyncDateTime='{0:yyyy-MM-dd HH:mm:ss}', SyncBy='{1}', CustomerIdentification='{2}', ExtraInfo='{3}', CustomerInvoiceSyncDateTime='{0}' WHERE ID={4}", Now, ("BelvoDex Sync Center på " & MachineName.ToString & "\" & My.User.Name).Replace("'", "''"), ("" & myVoucherNumber.NumberAndNumberSeries).Replace("'", "''"), BelvoDexExeVersion, myCashRow("ID")), False, True, 0)
                    ' A logging failure here is swallowed so it cannot turn a posted voucher into
                    ' an error.
                    Try
                        Logg(String.Format("- Skapat verifikat {0} för kassakvitto {1} och betalningen", myVoucherNumber.NumberAndNumberSeries, myCashRow("ID")), EventLogEntryType.Information)
                    Catch ex As Exception

                    End Try
                    ' Articles are written back only after the voucher post, so a voucher rejected
                    ' by the account check leaves stock in Visma unchanged.
                    For Each article In articleList
                        Dim jsonString As String = json_serializer.Serialize(article)
                        Dim result = myVisma_eAccounting.PutJsonData(jsonString, String.Format("articles/{0}", article.Id))
                    Next
                    Return True
                Else
                    Return False
                End If
            End If

        Catch ex As Exception

            ' Errors reach the caller instead of being logged here.
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' The eEkonomi article id in the receipt article's ExtraInfo, or, where ExtraInfo holds none (NULL, or the till's
    ''' "0"/"16" flag for articles made in the till), the receipt row's article number.
    ''' </summary>
    Private Function Visma_eAccounting_ArticleKey(cashRow As DataRow) As String
        ' Single quotes in the number are doubled so the Select filter stays valid. When several
        ' local articles share the number, the first one's ExtraInfo is used.
        Dim articleRows() = myArticlesTable.Select(String.Format("Number='{0}'", cashRow("Number").ToString.Replace("'", "''")))
        Dim key As String = If(articleRows.Length > 0, articleRows(0)("ExtraInfo").ToString, "")
        ' A key is accepted only under API version 1 and only if it parses as a Guid. For example,
        ' ExtraInfo "16" fails the parse, so the receipt row's number is returned.
        Return If(Visma_eAccounting.ApiVersion = 1 AndAlso Guid.TryParse(key, Nothing), key, cashRow("Number").ToString)
    End Function

    ''' <summary>
    ''' Adds an amount to one side of a voucher and returns the same voucher. A nonzero debit is
    ''' added onto the first row on that account with a positive debit, and a nonzero credit onto
    ''' the first with a positive credit. Crediting 80 and then 40 to 3051 therefore yields one 120
    ''' credit row. On an exception Nothing is returned.
    ''' </summary>
    Private Function Visma_eAccounting_AddVouncherRow(ByVal voucher As Visma_eAccounting.Voucher, account As Integer, debetAmount As Double, creditAmount As Double) As Visma_eAccounting.Voucher
        Try
            Dim findOld As Boolean = False

            For Each row As Visma_eAccounting.VoucherRow In voucher.Rows
                If row.AccountNumber = account And Not debetAmount = 0 And row.DebitAmount > 0 Then
                    Dim aktrow = row
                    With aktrow
                        .DebitAmount += debetAmount
                    End With
                    findOld = True
                ElseIf row.AccountNumber = account And Not creditAmount = 0 And row.CreditAmount > 0 Then
                    Dim aktrow = row
                    With aktrow
                        .CreditAmount += creditAmount
                    End With
                    findOld = True
                End If
                If findOld Then Exit For
            Next
            ' Negative refund amounts never match a positive row, so each one gets a new row
            ' carrying the cost center id from the registry. If both amounts are 0, a zero credit
            ' row is still added.
            If Not findOld Then
                If Not debetAmount = 0 Then
                    voucher.Rows.Add(New Visma_eAccounting.VoucherRow With {.AccountNumber = account, .DebitAmount = debetAmount, .CostCenterItemId1 = Tools.GetRegistryValue("CostCenterItemId1", "", "Integration\Visma eEkonomi", "BelvoDex")})
                Else
                    voucher.Rows.Add(New Visma_eAccounting.VoucherRow With {.AccountNumber = account, .CreditAmount = creditAmount, .CostCenterItemId1 = Tools.GetRegistryValue("CostCenterItemId1", "", "Integration\Visma eEkonomi", "BelvoDex")})
                End If
            End If

            Return voucher
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Reports whether an account number is in the list. The scan stops with False at the first
    ''' account whose number, as an integer, is larger than the one sought, so the list must be
    ''' sorted ascending by number. Looking for 2640 in 1910, 2611, 2650 stops at 2650. A
    ''' non-numeric number makes CInt throw.
    ''' </summary>
    Private Function SyncVisma_eAccounting_IsAccountAvailible(ByVal accounts As List(Of Visma_eAccounting.Accounts), ByVal number As String) As Boolean

        For Each aktAccount In accounts
            If aktAccount.Number = number Then
                Return True
            ElseIf CInt(aktAccount.Number) > CInt(number) Then
                Return False
            End If
        Next
        Return False

    End Function
#End Region


End Class
