' Builds an XML retail receipt from point-of-sale database tables and posts it to an external
' receipt service, reporting progress through events and logging the outcome. Send is the entry
' point: it reads the receipt, store and settings rows, copies them into the public fields, then
' calls Create, which serializes those fields together with the line, VAT and payment tables into
' one XML string. Create reads header data from the instance fields rather than from parameters,
' so those fields must be set before it is called. Send then logs in through a Connection, posts
' the XML and writes the HTTP status back to the receipt row. Two logging helpers route messages
' to a dated file or to the event log, according to registry settings.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Globalization
Imports BelvoDex.Core
''' <summary>
''' Holds one receipt's header data in public fields; each Send overwrites them, so one instance can
''' be reused for several receipts.
''' </summary>
Public Class Receipt
    ''' <summary>
    ''' Recipient account taken from the receipt row; it fills the Recipient PartyID and is the last
    ''' part of TransactionID.
    ''' </summary>
    Public ReipientAccount As String = ""

    ''' <summary>
    ''' Stays empty when the constructor rejects the key, which makes every Send return False at
    ''' once.
    ''' </summary>
    Dim myConnectionString As String = ""
    Public StoreID As String = ""
    Public StoreName As String = ""
    Public StoreAddress As String = ""
    Public StoreZipCode As String = ""
    Public StoreCity As String = ""
    Public StorePhone As String = ""
    Public CashierID As Integer = 1
    Public UserName As String = ""
    Public ReceiptNumber As Long = 0
    ''' <summary>
    ''' Holds the construction time until Send replaces it with the receipt's creation time.
    ''' </summary>
    Public ReceiptDateTime As DateTime = DateTime.Now
    Public ReceiptTotal As Decimal = 0
    Public AdvertisementTop As String = ""
    ''' <summary>
    ''' Bottom text is split into one PromotionText element per carriage-return-separated line.
    ''' </summary>
    Public AdvertisementBottom As String = ""
    ''' <summary>
    ''' Key compared against the constructor argument.
    ''' </summary>
    Const _auth As String = "YOUR-AUTH-KEY"

    ''' <summary>
    ''' Stage of a login, create or send step as reported by the events: Active when a step starts,
    ''' Finnished when it succeeds, Errors when it fails.
    ''' </summary>
    Public Enum Status
        None = 0
        Active = 1
        Finnished = 2
        Errors = 3
    End Enum

    ''' <summary>
    ''' This is for check if a login to Sparakvittot server is activ.
    ''' using Connection.
    ''' </summary>
    Public Event LoginEvent(ByVal done As Status, ByVal message As String)
    ''' <summary>
    ''' CreateEvent covers reading data and building the XML; its Errors message tells whether the
    ''' receipt was missing or lacks a recipient account.
    ''' </summary>
    Public Event CreateEvent(ByVal done As Status, ByVal message As String)
    Public Event SendEvent(ByVal done As Status, ByVal message As String)

    ''' <summary>
    ''' Only a matching key stores the connection string; a mismatch is logged and leaves the
    ''' instance unable to send, rather than throwing.
    ''' </summary>
    Public Sub New(ByVal auth As String, ByVal connectionString As String)
        If Not auth = _auth Then
            DebugLogg("Unuthorized")
            Return
        End If
        myConnectionString = connectionString
    End Sub

    ''' <summary>
    ''' Sends a reciept to Sparakvittot.se
    ''' </summary>
    ''' <param name="receiptNumber">Receiptnumber</param>
    Public Function Send(ByVal receiptNumber As Long) As Boolean
        ' Becomes True only when the service answers 201 Created.
        Dim done As Boolean = False
        Try
            ' Without a connection string, or without a store PartyId in the registry, nothing is
            ' sent and no event is raised.
            If myConnectionString.Length = 0 Then Return False
            Dim PartyId As String = Tools.GetRegistryValue("PartyId", "", "Sparakvittot", "BelvoDex")
            If PartyId.Length = 0 Then Return False
            RaiseEvent CreateEvent(Status.Active, "")
            ' Settings and client tables are read without a filter and only their first row is
            ' used, so each must hold at least one row.
            Dim Settings As New SqlTable(myConnectionString, "SettingsTable", True, "*", "", "", False)
            Dim Client As New SqlTable(myConnectionString, "ClientTable", True, "*", "", "", False)
            ' Three specific organisation-number values are replaced in the in-memory client row
            ' by a fixed value.
            If Client.Rows(0).Item("OrgNumber") = "Demobolaget" Or Client.Rows(0).Item("OrgNumber") = "Demobutiken" Or Client.Rows(0).Item("OrgNumber") = "123456-7897" Then
                Client.Rows(0).Item("OrgNumber") = "556000-0000"
            End If
            Dim VatCodes As New SqlTable(myConnectionString, "VatTable", True, "*", "", "", False)
            ' Only receipts with State 0 match; a number that exists in another state is reported
            ' as not found.
            Dim Receipt As New SqlTable(myConnectionString, "CashTable", True, "*", String.Format("Number={0} AND State=0", receiptNumber), "", False)
            If Receipt.Rows.Count > 0 Then
                ' A receipt without a recipient account can't be addressed, so it stops with a
                ' CreateEvent error before any row or payment data is read.
                If Not Receipt.Rows(0).Item("SparakvittotRecipientAccount") Is DBNull.Value Then
                    Dim Rows As New SqlTable(myConnectionString, "CashRowsTable", True, "*", String.Format("CashID={0}", Receipt.Rows(0).Item("ID")), "", False)
                    Dim Payed As New SqlTable(myConnectionString, "CashPayTable", True, "*", String.Format("CashID={0}", Receipt.Rows(0).Item("ID")), "", False)
                    ' These assignments must come before Create, which reads header values from
                    ' the fields. Each column value is converted implicitly, so a null in any of
                    ' them throws and is wrapped by the outer Catch.
                    ReipientAccount = Receipt.Rows(0).Item("SparakvittotRecipientAccount")
                    StoreID = PartyId
                    StoreName = Client.Rows(0).Item("Name")
                    StoreAddress = Client.Rows(0).Item("PostalAddress1")
                    StoreZipCode = Client.Rows(0).Item("PostalZipCode")
                    StoreCity = Client.Rows(0).Item("PostalCity")
                    StorePhone = Client.Rows(0).Item("Phone")
                    CashierID = Receipt.Rows(0).Item("CashierID")
                    UserName = Receipt.Rows(0).Item("UserName")
                    Me.ReceiptNumber = Receipt.Rows(0).Item("Number")
                    ReceiptDateTime = Receipt.Rows(0).Item("CreatedDateTime")
                    ReceiptTotal = Receipt.Rows(0).Item("Total")
                    AdvertisementTop = Settings.Rows(0).Item("CashReceiptAdvertisingTextOnTop")
                    AdvertisementBottom = Settings.Rows(0).Item("CashReceiptAdvertisingTextOnBottom")
                    Dim xmlReceipt As String = Create(Rows, VatCodes, Payed)
                    RaiseEvent CreateEvent(Status.Finnished, "")
                    RaiseEvent LoginEvent(Status.Active, "")
                    ' A new Connection is made for each send; on a failed login the receipt row is
                    ' not saved, so no status code is recorded.
                    Dim conn As New Connection
                    If Not conn.Connect Then
                        RaiseEvent LoginEvent(Status.Errors, "")
                        DebugLogg(String.Format("Login failed for {1}{0}with response{2}", vbNewLine, UserName, conn.ToString))
                    Else
                        RaiseEvent LoginEvent(Status.Finnished, "")
                        RaiseEvent SendEvent(Status.Active, "")
                        Dim httpStatusCode As Integer = conn.PostXml(xmlReceipt)
                        ' The status code is stored for every answer, success or not, and is saved
                        ' below together with the created timestamp when that is set.
                        Receipt.Rows(0).Item("SparakvittotResponseStatusCode") = httpStatusCode
                        ' 201 Created marks success; 409 Conflict means the service already holds
                        ' this receipt and is reported as already sent; any other code is a
                        ' generic error.
                        If httpStatusCode = Net.HttpStatusCode.Created Then
                            Receipt.Rows(0).Item("SparakvittotCreatedDateTime") = DateTime.Now
                            Logg(String.Format("Kvitto nummer {0} har skickats till Sparakvittot.se", receiptNumber))
                            RaiseEvent SendEvent(Status.Finnished, String.Format("Kvitto nummer {0} har skickats", receiptNumber))
                            done = True
                        ElseIf httpStatusCode = Net.HttpStatusCode.Conflict Then ' Has been sent.
                            DebugLogg(String.Format("An error with HttStatusCode={0} occurd while trying to save receipt number {1}!", httpStatusCode, receiptNumber))
                            RaiseEvent SendEvent(Status.Errors, String.Format("Kvitto nummer {0} har redan skickats!", receiptNumber))
                        Else
                            DebugLogg(String.Format("An error with HttStatusCode={0} occurd while trying to save receipt number {1}!", httpStatusCode, receiptNumber))
                            RaiseEvent SendEvent(Status.Errors, "Ett fel uppstod!")
                        End If
                        ' Writes the modified receipt row back; this happens only after a post.
                        Receipt.Save(False)
                    End If
                Else
                    RaiseEvent CreateEvent(Status.Errors, String.Format("Kvittonr {0} saknar kundens personnummer!", receiptNumber))
                End If
            Else
                RaiseEvent CreateEvent(Status.Errors, String.Format("Kvittonr {0} kunde inte hittas!", receiptNumber))
                DebugLogg(String.Format("No reciept with number {0}", receiptNumber))
            End If
            ' A missing receipt or recipient account returns False, as do a failed login and a
            ' non-201 answer.
            Return done
        Catch ex As Exception
            ' Every failure, including data conversion errors, surfaces as one wrapped exception,
            ' so callers get an exception rather than False in these cases.
            Throw New Exception("Error while instance BelvoDex.Sparakvittot.dll", ex)
        End Try
    End Function

    ''' <summary>
    ''' Create the receipt Xml
    ''' </summary>
    ''' <returns>(String)</returns>
    Public Function Create(ByVal rowsTable As DataTable, ByVal vatTable As DataTable, ByVal payTable As DataTable) As String
        ' Writes the XML to an in-memory UTF-8 stream and returns it as a string; header values
        ' come from the fields, while items, taxes and tenders come from the three tables.
        Try
            Dim memStream As New MemoryStream()
            Dim xmlWriterSetting As XmlWriterSettings = New XmlWriterSettings()
            With xmlWriterSetting
                .Encoding = Text.Encoding.UTF8
                .Indent = True
            End With
            Dim writer As XmlWriter = XmlWriter.Create(memStream, xmlWriterSetting)

            Try
                With writer
                    .WriteStartDocument()
                    ' The root is in the receipt schema namespace; the xsi prefix is declared by
                    ' the schemaLocation attribute and reused for xsi:type below.
                    .WriteStartElement("Receipt", "http://www.nrf-arts.org/IXRetail/namespace")
                    .WriteAttributeString("xsi", "schemaLocation", "http://www.w3.org/2001/XMLSchema-instance", "http://www.nrf-arts.org/IXRetail/namespace DR_Receipt_V1.0.1.xsd")

                    .WriteElementString("HeaderText", Me.AdvertisementTop)

                    .WriteStartElement("Recipient")
                    .WriteStartElement("PartyID")
                    .WriteAttributeString("IDType", "Account")
                    .WriteValue(Me.ReipientAccount)
                    .WriteEndElement()
                    .WriteEndElement()

                    .WriteStartElement("Location")
                    .WriteStartElement("PartyID")
                    .WriteAttributeString("IDType", "StoreID")
                    .WriteValue(Me.StoreID)
                    .WriteEndElement()
                    .WriteElementString("OrganizationName", Me.StoreName)
                    .WriteStartElement("Address")
                    .WriteElementString("Street1", StoreAddress)
                    .WriteElementString("City", StoreCity)
                    .WriteElementString("State", "")
                    .WriteElementString("PostalCode", StoreZipCode)
                    .WriteEndElement()
                    .WriteStartElement("Telephone")
                    .WriteAttributeString("TelephoneType", "Business")
                    .WriteValue(Me.StorePhone)
                    .WriteEndElement()
                    .WriteEndElement()

                    .WriteStartElement("Device")
                    ' DeviceID and TransactionNumber are numbers written through their default
                    ' string conversion.
                    .WriteElementString("DeviceID", Me.CashierID)
                    .WriteElementString("TransactionNumber", Me.ReceiptNumber)
                    .WriteEndElement() ' |Device

                    ' Joins store, receipt number and recipient with hyphens: store S1, receipt 42
                    ' and account A9 give S1-42-A9.
                    .WriteElementString("TransactionID", String.Format("{0}-{1}-{2}", Me.StoreID, Me.ReceiptNumber, Me.ReipientAccount))
                    ' The offset is the local offset that applies at ReceiptDateTime.
                    .WriteElementString("DateTime", String.Format("{0:yyyy-MM-dd}T{0:HH:mm:sszzz}", Me.ReceiptDateTime))
                    ' Amounts use the invariant culture so the decimal separator is always a
                    ' point, giving 12.50 rather than 12,50.
                    .WriteElementString("TotalAmount", Convert.ToString(Me.ReceiptTotal, CultureInfo.InvariantCulture))


                    .WriteStartElement("TransactionDetail")
                    .WriteAttributeString("xsi", "type", "http://www.w3.org/2001/XMLSchema-instance", "RetailTransaction")

                    .WriteStartElement("Operator")
                    .WriteElementString("AssociateID", Me.UserName)
                    .WriteEndElement() ' |Operator

                    .WriteStartElement("Total")
                    .WriteAttributeString("TotalType", "Total")
                    .WriteElementString("Text", "Totalt")
                    .WriteElementString("Amount", Convert.ToString(Me.ReceiptTotal, CultureInfo.InvariantCulture))
                    .WriteEndElement() ' |Total


                    ' Each cash row becomes one SaleItem; the ArticleID normalization below
                    ' changes the caller's DataTable in place.
                    For Each row As DataRow In rowsTable.Rows
                        If row("ArticleID") Is DBNull.Value Then
                            row("ArticleID") = 0
                        End If
                        If row("ArticleID") < 0 Then
                            row("ArticleID") = 0
                        End If

                        .WriteStartElement("SaleItem")
                        .WriteElementString("Text", row("Description"))
                        .WriteElementString("POSItemID", row("Number"))
                        ' Quantity is left out when null, while Description and Number are written
                        ' as they are.
                        If Not row("Quantity") Is DBNull.Value Then
                            .WriteElementString("Quantity", Convert.ToString(row("Quantity"), CultureInfo.InvariantCulture))
                        End If
                        .WriteElementString("UnitPrice", Convert.ToString(row("PriceInclVat"), CultureInfo.InvariantCulture))
                        .WriteElementString("ExtendedAmount", Convert.ToString(row("TotalInclVat"), CultureInfo.InvariantCulture))
                        .WriteEndElement() ' |SaleItem
                    Next

                    ' One Tax element per VAT code that has at least one matching row; codes
                    ' without rows produce nothing.
                    For Each vat As DataRow In vatTable.Rows
                        Dim TaxableAmount As Decimal = 0
                        Dim vatAmount As Decimal = 0
                        Dim VatedAmount As Decimal = 0
                        ' Rows with a null Quantity are left out of the sums, so a code whose rows
                        ' all lack a quantity still emits a Tax element with zero amounts.
                        ' Example: rows Price 100 × 2 with Vat 50 and Price 40 × 1 with Vat 10
                        ' give TaxableAmount 240 and Amount 60.
                        Dim cashRows As DataRow() = rowsTable.Select("VatID=" & vat("ID").ToString)
                        If cashRows.Length > 0 Then
                            For i As Integer = 0 To cashRows.Length - 1
                                If Not cashRows(i)("Quantity") Is DBNull.Value Then
                                    TaxableAmount += (cashRows(i)("Price") * cashRows(i)("Quantity"))
                                    vatAmount += cashRows(i)("Vat")
                                    VatedAmount += (cashRows(i)("Total") + cashRows(i)("Vat"))
                                End If
                            Next
                            .WriteStartElement("Tax")
                            .WriteElementString("Text", "Moms")
                            .WriteElementString("Amount", Convert.ToString(vatAmount, CultureInfo.InvariantCulture))
                            .WriteElementString("TaxableAmount", Convert.ToString(TaxableAmount, CultureInfo.InvariantCulture))
                            .WriteElementString("TaxRate", Convert.ToString(vat("AddProcent"), CultureInfo.InvariantCulture))
                            .WriteEndElement() ' |Tax
                        End If
                    Next

                    ' Payway is matched by substring in this order. PresentKort must be tested
                    ' before Kort because it contains that text; otherwise gift cards would be
                    ' written as credit cards. A payway that matches none of the tests produces an
                    ' empty Tender element.
                    For Each row As DataRow In payTable.Rows
                        .WriteStartElement("Tender")
                        If row("Payway").ToString.Contains("Kontant") Then
                            .WriteAttributeString("TenderType", "Cash")
                            .WriteElementString("Text", "Kontant")
                            .WriteElementString("Amount", Convert.ToString(row("Amount"), CultureInfo.InvariantCulture))
                        ElseIf row("Payway").ToString.Contains("PresentKort") Then
                            .WriteAttributeString("TenderType", "GiftCertificate")
                            .WriteElementString("Text", "Presentkort")
                            .WriteElementString("Amount", Convert.ToString(row("Amount"), CultureInfo.InvariantCulture))
                        ElseIf row("Payway").ToString.Contains("Kort") Then
                            .WriteAttributeString("TenderType", "CreditCard")
                            .WriteElementString("Text", row("CardAcquirer"))
                            .WriteElementString("Amount", Convert.ToString(row("Amount"), CultureInfo.InvariantCulture))

                            .WriteStartElement("Credit")
                            ' Only the masked card number is sent; expiration date and holder name
                            ' are written empty.
                            .WriteElementString("AccountNumber", row("CardMaskedNumber"))
                            .WriteElementString("CardExpirationDate", "")
                            .WriteElementString("CardHolderName", "")
                            .WriteEndElement() ' |Credit
                        ElseIf row("Payway").ToString.Contains("Åter kund") Then
                            .WriteAttributeString("TenderType", "Cash")
                            .WriteElementString("Text", "Växel")
                            .WriteElementString("Amount", Convert.ToString(row("Amount"), CultureInfo.InvariantCulture))
                        End If
                        .WriteEndElement() ' |Tender
                    Next

                    ' Splitting on carriage return alone leaves a line feed at the start of later
                    ' pieces, which Trim removes; an empty bottom text still yields one empty
                    ' PromotionText.
                    Dim promotionLines As String() = AdvertisementBottom.ToString.Split(vbCr)
                    For Each s As String In promotionLines
                        .WriteStartElement("PromotionText")
                        .WriteElementString("Text", s.Trim)
                        .WriteEndElement()
                    Next

                    .WriteEndElement() ' |TransactionDetail
                    .WriteEndDocument()
                End With

            Catch ex As Exception
                Throw New Exception("Error in formatting receipt xml to Sparakvittot!", ex)
            End Try
            ' Closing the writer flushes everything into the stream. The stream itself stays open
            ' because the settings leave CloseOutput off, so it can be rewound and read.
            writer.Close()
            writer.Flush()
            ' Writing left the position at the end, so without this rewind ReadToEnd would return
            ' an empty string.
            memStream.Position = 0
            Dim reader As New StreamReader(memStream)
            Dim xmlReceipt As String = reader.ReadToEnd()
            reader.Close()
            memStream.Close()
            ' The XML is echoed to the console only while a debugger is attached.
            If Debugger.IsAttached Then
                Console.WriteLine(xmlReceipt)
            End If
            Return xmlReceipt

        Catch ex As Exception
            Throw New Exception("Error in creating receipt xml to Sparakvittot!", ex)
        End Try
    End Function


    ''' <summary>
    ''' Always echoes to the console, then writes only when the registry Log Type is non-zero.
    ''' Destination 1 appends to a daily debug file in the configured folder (default My Documents)
    ''' and falls back to the event log if that folder doesn't exist; any other value goes to the
    ''' event log. Errors are swallowed so logging can't break a send.
    ''' </summary>
    Private Sub DebugLogg(ByVal [message] As String)
        Tools.WriteConsole([message])
        Try
            Dim Type As Object = Tools.GetRegistryValue("Type", 0, "Log", "BelvoDex")
            If Type = 0 Then ' Debug is disabled
                Return
            End If
            Dim Destination As Object = Tools.GetRegistryValue("Destination", 0, "Log", "BelvoDex")
            If Destination = 1 Then ' 1=File, 2=EventLog
                Dim LogFolder As String = Tools.GetRegistryValue("Path", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Log", "BelvoDex")
                If IO.Directory.Exists(LogFolder) Then
                    ' The file name carries the current date, so each day gets a new file; each
                    ' entry is time, tab, message and newline.
                    My.Computer.FileSystem.WriteAllText(LogFolder & String.Format("\BelvoDex Debug {0:yyyy-MM-dd}.log", Now), String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, [message]), True)
                Else
                    Tools.WriteEventLog([message], EventLogEntryType.Information, 0, 0, "Sparakvittot Debug")
                End If
            Else
                Tools.WriteEventLog([message], EventLogEntryType.Information, 0, 0, "Sparakvittot Debug")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Logger, writes to a log file or to the event log.
    ''' </summary>
    Public Shared Sub Logg(ByVal [message] As String)
        ' Shared, so it can log without an instance. Unlike DebugLogg it ignores the Log Type
        ' setting and logs whenever called, using a separate file name and event source.
        Tools.WriteConsole([message])
        Try
            Dim Destination As Object = Tools.GetRegistryValue("Destination", 0, "Log", "BelvoDex")
            If Destination = 1 Then ' 1=File, 2=EventLog
                Dim LogFolder As String = Tools.GetRegistryValue("Path", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Log", "BelvoDex")
                If IO.Directory.Exists(LogFolder) Then
                    My.Computer.FileSystem.WriteAllText(LogFolder & String.Format("\BelvoDex {0:yyyy-MM-dd}.log", Now), String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, [message]), True)
                Else
                    Tools.WriteEventLog([message], EventLogEntryType.Information, 0, 0, "Sparakvittot")
                End If
            Else
                Tools.WriteEventLog([message], EventLogEntryType.Information, 0, 0, "Sparakvittot")
            End If

        Catch ex As Exception

        End Try
    End Sub


End Class
