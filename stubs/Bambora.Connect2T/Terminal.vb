' Part of the Bambora.Connect2T stand-in: the card terminal itself (a device, not to be had here). One
' terminal per address keeps its open batch between connections. A purchase asks the cardholder, who
' shows PresentedCard after PresentedCard.ShowsAfterMs: above its available amount the purchase is
' declined, and a Stop from the cardholder or a CancelRequest from the POS before then cancels it. A
' request that comes while a card transaction is running is answered "busy" (Result 218).
Imports System.Globalization
Imports System.Text

''' <summary>The card the cardholder shows the terminal.</summary>
Public Class PresentedCard
    ''' <summary>
    ''' Every sale, refund and reversal reports this one card number and product, whatever the
    ''' request asks for. A real terminal reads them from the card that is presented. Setting these
    ''' shared properties is the only way to change the card, and the change holds for all terminals
    ''' in the process.
    ''' </summary>
    Public Shared Property Pan As String = "4761739001010010"
    Public Shared Property Product As String = "VISA"
    Public Shared Property AvailableAmount As Decimal = 100000D
    Public Shared Property PressesStop As Boolean = False
    Public Shared Property ShowsAfterMs As Integer = 500
End Class

Friend Class Terminal

    ''' <summary>
    ''' The terminal always reports these same merchant, terminal and acquirer identities. A real
    ''' terminal reports the ones it is configured with.
    ''' </summary>
    Private Const MerchantId As String = "5500123", TerminalId As String = "80001234", AcquirerId As String = "01"
    Private Const MerchantName As String = "TESTBUTIKEN", SoftwareVersion As String = "1.0.0"
    Private Const Busy As Integer = 218

    Private Class Done
        Public Type As Integer
        Public Amount As Integer
        Public Reference As String
        Public Reversed As Boolean
    End Class

    Private Shared ReadOnly myTerminals As New Dictionary(Of String, Terminal)
    Private ReadOnly myBatch As New List(Of Done)
    Private myBatchNumber As Integer = 1
    Private myNextReference As Integer = 1
    Private ReadOnly mySv As CultureInfo = CultureInfo.GetCultureInfo("sv-SE")

    Friend Shared Function At(address As String) As Terminal
        SyncLock myTerminals
            If Not myTerminals.ContainsKey(address) Then myTerminals(address) = New Terminal
            Return myTerminals(address)
        End SyncLock
    End Function

    Private Function Kr(hundredths As Integer) As String
        Return (hundredths / 100D).ToString("0.00", mySv)
    End Function

    Private Function Info() As List(Of StringMap)
        Return New List(Of StringMap) From {
            New StringMap With {.key = "TerminalId", .value = TerminalId},
            New StringMap With {.key = "SoftwareVersion", .value = SoftwareVersion},
            New StringMap With {.key = "BatchNumber", .value = myBatchNumber.ToString()}}
    End Function

    Friend Sub Answer(request As Transaction, link As Connection)
        SyncLock Me
            If TypeOf request Is GetInformationRequest Then
                link.Deliver(New Response("GetInformationResponse") With {
                    .Result = 0, .MerchantId = MerchantId, .TerminalId = TerminalId, .AcquirerId = AcquirerId,
                    .SoftwareVersion = SoftwareVersion, .TerminalInfo = Info(),
                    .MerchantInformation = New List(Of StringMap) From {New StringMap With {.key = "Name", .value = MerchantName}}})
            ElseIf TypeOf request Is InitializeRequest Then
                link.Deliver(New Response("InitializeResponse") With {.Result = 0, .TerminalInfo = Info()})
            ElseIf TypeOf request Is SoftwareUpdateRequest Then
                ' This terminal already runs the newest software.
                link.Deliver(New Response("SoftwareUpdateResponse") With {.Result = 0, .SoftwareVersion = SoftwareVersion, .TerminalInfo = Info()})
            ElseIf TypeOf request Is SettleRequest Then
                Settle(CType(request, SettleRequest), link)
            ElseIf TypeOf request Is SaleRequest Then
                Pay(CType(request, SaleRequest), link)
            ElseIf TypeOf request Is ReversalRequest Then
                Reverse(CType(request, ReversalRequest), link)
            ElseIf TypeOf request Is CancelRequest Then
                ' Nothing is running to cancel.
                link.Deliver(New Response("CancelResponse") With {.Result = 0})
            Else
                link.Failed("Unknown request " & request.GetType().Name)
            End If
        End SyncLock
    End Sub

    Private Sub Dialog(link As Connection, title As String, text As String)
        link.Deliver(New Response("DialogRequest") With {.DialogTitle = title, .DialogText = text})
    End Sub

    Private Sub Receipts(link As Connection, sendReceipt As Boolean, lines As String)
        If Not sendReceipt Then Return
        link.Deliver(New Response("ReceiptRequest") With {.ReceiptType = 2, .ReceiptData = lines & vbCrLf & "BUTIKENS EXEMPLAR"})
        link.Deliver(New Response("ReceiptRequest") With {.ReceiptType = 1, .ReceiptData = lines & vbCrLf & "KUNDENS EXEMPLAR"})
    End Sub

    Private Function ReceiptText(title As String, amount As Integer, masked As String, outcome As String, reference As String, receiptData As String) As String
        Dim text As New StringBuilder
        text.AppendLine(MerchantName)
        text.AppendLine(Date.Now.ToString("yyyy-MM-dd HH:mm"))
        text.AppendLine("Term: " & TerminalId & "  Butik: " & MerchantId)
        text.AppendLine(title)
        text.AppendLine(PresentedCard.Product & " " & masked)
        text.AppendLine("BELOPP " & Kr(amount) & " SEK")
        text.AppendLine(outcome)
        If Not String.IsNullOrEmpty(reference) Then text.AppendLine("Ref: " & reference)
        If Not String.IsNullOrEmpty(receiptData) Then text.AppendLine(receiptData)
        Return text.ToString().TrimEnd()
    End Function

    ''' <summary>A purchase (TransactionType 1) or a refund (2).</summary>
    Private Sub Pay(request As SaleRequest, link As Connection)
        Dim type As Integer = If(TypeOf request Is RefundRequest, 2, 1)
        Dim title As String = If(type = 1, "KÖP", "ÅTERKÖP")
        Dim messageType As String = If(type = 1, "SaleResponse", "RefundResponse")
        Dim amount As Integer = request.BaseAmount
        Dim askCard As String = If(request.EntryOption = "T"c, "Knappa in kortnummer", "Sätt in eller blippa kort")
        Dialog(link, title, "Belopp " & Kr(amount) & " SEK" & vbCrLf & askCard)

        ' The cardholder takes a while; the POS may cancel meanwhile, and other requests find the terminal busy.
        Dim cancelled As Boolean = PresentedCard.PressesStop
        Dim waitUntil As Date = Date.Now.AddMilliseconds(PresentedCard.ShowsAfterMs)
        While Not cancelled AndAlso Date.Now < waitUntil
            Dim other As Transaction = link.NextRequest(Math.Max(1, CInt((waitUntil - Date.Now).TotalMilliseconds)))
            If TypeOf other Is CancelRequest Then
                cancelled = True
            ElseIf other IsNot Nothing Then
                link.Deliver(New Response(other.GetType().Name.Replace("Request", "Response")) With {.Result = Busy})
            End If
        End While

        Dim pan As String = PresentedCard.Pan
        Dim masked As String = New String("*"c, Math.Max(0, pan.Length - 4)) & pan.Substring(Math.Max(0, pan.Length - 4))
        Dim response As New Response(messageType) With {
            .Result = 0, .TransactionType = type, .BaseAmount = amount, .TotalAmount = amount,
            .CurrencyCode = request.CurrencyCode, .CurrencySymbol = "kr", .MerchantId = MerchantId, .TerminalId = TerminalId,
            .AcquirerId = AcquirerId, .MaskedPAN = masked, .ProductName = PresentedCard.Product, .EntryMode = If(request.EntryOption = "T"c, "K"c, "C"c),
            .BatchReference = myBatchNumber.ToString("000"), .Timestamp = Date.Now.ToString("yyyyMMddHHmmss"), .CustomData = request.CustomData,
            .TerminalInfo = Info()}

        If cancelled Then
            Dialog(link, title, "Transaktionen stoppad")
            response.TransactionResult = 2
            response.VerificationMethod = " "c
        ElseIf type = 1 AndAlso amount / 100D > PresentedCard.AvailableAmount Then
            Dialog(link, title, "Nekad")
            response.TransactionResult = 1
            response.SPDHResponseCode = "51"
            response.VerificationMethod = "a"c
            Receipts(link, request.SendReceipt, ReceiptText(title, amount, masked, "NEKAD", "", request.ReceiptData))
        Else
            Dialog(link, title, "Godkänd")
            Dim reference As String = myNextReference.ToString("000000")
            myNextReference += 1
            If type = 1 Then PresentedCard.AvailableAmount -= amount / 100D Else PresentedCard.AvailableAmount += amount / 100D
            myBatch.Add(New Done With {.Type = type, .Amount = amount, .Reference = reference})
            With response
                .TransactionResult = 0
                ' The approval code comes from the local reference, not from an issuer. For
                ' example, reference "000007" gives approval code "300007".
                .ApprovalCode = (300000 + CInt(reference)).ToString()
                .InternalReference = reference
                .TransactionReference = reference
                .RetrievalReference = "R" & reference
                .SPDHResponseCode = "00"
                .ISOResponseCode = "00"
                .AuthorizationMethod = "1"c
                .AuthorizationResponder = "2"c
                .AccountType = "0"c
                .VerificationMethod = "a"c
                .FinancialInstitution = "7"
                ' These EMV tags carry the same values for every approved transaction. A real
                ' terminal takes them from the card's chip.
                .EMVData = New List(Of StringMap) From {
                    New StringMap With {.key = "AID", .value = "A0000000031010"},
                    New StringMap With {.key = "PSN", .value = "01"},
                    New StringMap With {.key = "TSI", .value = "E800"},
                    New StringMap With {.key = "TVR", .value = "0000008000"}}
            End With
            Receipts(link, request.SendReceipt, ReceiptText(title, amount, masked, "GODKÄND  Kod: " & response.ApprovalCode, reference, request.ReceiptData))
        End If
        link.Deliver(response)
    End Sub

    ''' <summary>Undoes an approved transaction of the open batch, answered on that transaction's type.</summary>
    Private Sub Reverse(request As ReversalRequest, link As Connection)
        Dim original As Done = myBatch.Find(Function(d) d.Reference = request.OriginalInternalReference AndAlso Not d.Reversed)
        If original Is Nothing Then
            link.Deliver(New Response("ReversalResponse") With {.Result = 0, .TransactionType = 1, .TransactionResult = 1, .SPDHResponseCode = "25"})
            Return
        End If
        original.Reversed = True
        If original.Type = 1 Then PresentedCard.AvailableAmount += original.Amount / 100D Else PresentedCard.AvailableAmount -= original.Amount / 100D
        Dim pan As String = PresentedCard.Pan
        Dim masked As String = New String("*"c, Math.Max(0, pan.Length - 4)) & pan.Substring(Math.Max(0, pan.Length - 4))
        Receipts(link, request.SendReceipt, ReceiptText("MAKULERING", original.Amount, masked, "MAKULERAD", original.Reference, ""))
        link.Deliver(New Response("ReversalResponse") With {
            .Result = 0, .TransactionType = original.Type, .TransactionResult = 0, .BaseAmount = original.Amount, .TotalAmount = original.Amount,
            .InternalReference = original.Reference, .MerchantId = MerchantId, .TerminalId = TerminalId, .AcquirerId = AcquirerId,
            .MaskedPAN = masked, .ProductName = PresentedCard.Product, .SPDHResponseCode = "00", .VerificationMethod = " "c,
            .BatchReference = myBatchNumber.ToString("000"), .Timestamp = Date.Now.ToString("yyyyMMddHHmmss")})
    End Sub

    ''' <summary>Closes the open batch: a report of its totals goes to the merchant's receipt.</summary>
    Private Sub Settle(request As SettleRequest, link As Connection)
        Dim purchases = myBatch.Where(Function(d) d.Type = 1 AndAlso Not d.Reversed).ToList()
        Dim refunds = myBatch.Where(Function(d) d.Type = 2 AndAlso Not d.Reversed).ToList()
        Dim total As Integer = purchases.Sum(Function(d) d.Amount) - refunds.Sum(Function(d) d.Amount)
        Dim report As New StringBuilder
        report.AppendLine(MerchantName)
        report.AppendLine("DAGSAVSLUT  Batch " & myBatchNumber.ToString("000"))
        report.AppendLine(Date.Now.ToString("yyyy-MM-dd HH:mm"))
        report.AppendLine(String.Format("Köp      {0,3}  {1,12}", purchases.Count, Kr(purchases.Sum(Function(d) d.Amount))))
        report.AppendLine(String.Format("Återköp  {0,3}  {1,12}", refunds.Count, Kr(refunds.Sum(Function(d) d.Amount))))
        report.Append(String.Format("Totalt        {0,12}", Kr(total)))
        If request.SendReceipt Then link.Deliver(New Response("ReceiptRequest") With {.ReceiptType = 2, .ReceiptData = report.ToString()})
        Dim batch As String = myBatchNumber.ToString("000")
        myBatch.Clear()
        myBatchNumber += 1
        link.Deliver(New Response("SettleResponse") With {.Result = 0, .TransactionType = 4, .BatchReference = batch, .SettleReference = batch, .TotalAmount = total})
    End Sub

End Class
