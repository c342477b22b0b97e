' Stands in for BBS.BAXI.BaxiCtrl (Nets BAXI, the card terminal's .NET library; a device's SDK, not to be had here).
' The terminal itself is played by this class: TransferAmount and Administration are answered on the terminal's own
' thread with the display texts, the card-status TLD, the slip text and the local-mode result a terminal sends.
' The terminal keeps its open batch in the folder %TEMP%\BAXI (or the one the environment variable BAXI_TERMINAL
' names), file "batch.txt"; what the card holder does is the word in that folder's file "card": approve (also when
' the file is missing), decline, or cancel.
Imports System.IO
Imports System.Threading
Imports System.Collections.Concurrent

''' <summary>
''' Calls from the POS side only check their arguments, set the shared flags and post work to a
''' queue. One background thread runs the posted work in order, so every event is raised on that
''' thread except the OnError from NotClosed, which is raised on the caller's thread. Open must come
''' first, or TransferAmount and Administration raise that error and return 0. _gate guards _busy
''' and _cancel, which an Administration cancel sets while a purchase is running. RunTransaction
''' reads them between its steps, 150 ms apart, and clears both when it ends.
''' </summary>
Public Class BaxiCtrl
    Implements IDisposable

    Public Event OnDisplayText As DisplayTextEventHandler
    Public Event OnError As BaxiErrorEventHandler
    Public Event OnLocalMode As LocalModeEventHandler
    Public Event OnPrintText As PrintTextEventHandler
    Public Event OnStdRsp As StdRspReceivedEventHandler
    Public Event OnTerminalReady As TerminalReadyEventHandler
    Public Event OnTLDReceived As TLDReceivedEventHandler

    ''' <summary>
    ''' Apart from ComPort, which Open checks, nothing in this stub reads the settings from here to
    ''' UseExtendedLocalMode, so they do not change how it answers. The real control uses its
    ''' connection and log settings to reach the terminal and write its trace.
    ''' </summary>
    Public Property BaudRate As Integer = 9600
    Public Property ComPort As Integer = 1
    Public Property PowerCycleCheck As Integer
    Public Property TidSupervision As Integer
    Public Property TraceLevel As Integer
    Public Property LogFilePath As String = ""
    Public Property LogFilePrefix As String = ""
    Public Property HostIpAddress As String = ""
    Public Property HostPort As Integer
    Public Property VendorInfoExtended As String = ""
    Public Property CutterSupport As Integer
    Public Property PrinterWidth As Integer = 24
    Public Property DisplayWidth As Integer = 20
    Public Property IndicateEotTransaction As Integer
    Public Property AutoGetCustomerInfo As Integer
    Public Property TerminalReady As Integer
    Public Property UseDisplayTextID As Integer
    Public Property UseExtendedLocalMode As Integer

    Public Const TerminalId As String = "80000001"
    Public Const StoreNumber As String = "123456"
    Private Const StepDelay As Integer = 150

    Private _queue As BlockingCollection(Of Action)
    Private _worker As Thread
    Private ReadOnly _gate As New Object
    Private _busy As Boolean
    Private _cancel As Boolean

    Public ReadOnly Property IsOpen As Boolean
        Get
            Return _worker IsNot Nothing
        End Get
    End Property

    Public Shared ReadOnly Property TerminalFolder As String
        Get
            Dim folder As String = Environment.GetEnvironmentVariable("BAXI_TERMINAL")
            If String.IsNullOrEmpty(folder) Then folder = Path.Combine(Path.GetTempPath(), "BAXI")
            Directory.CreateDirectory(folder)
            Return folder
        End Get
    End Property

    ''' <summary>Opens the line to the terminal; the terminal answers ready and with a local-mode result.</summary>
    Public Function Open() As Integer
        If _worker IsNot Nothing Then Return 1
        If ComPort <= 0 Then Throw New System.Runtime.InteropServices.COMException(String.Format("Failed to open COM{0}.", ComPort), -2147024809)
        _queue = New BlockingCollection(Of Action)()
        _worker = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "BAXI terminal"}
        _worker.Start()
        Post(Sub()
                 RaiseEvent OnTerminalReady(Me, New TerminalReadyEventArgs)
                 Display(1, "VÄLKOMMEN")
                 RaiseEvent OnLocalMode(Me, New LocalModeEventArgs With {.Result = 0, .TerminalID = TerminalId, .Timestamp = Now.ToString("yyyyMMddHHmmss")})
             End Sub)
        Return 1
    End Function

    Public Function Close() As Integer
        If _worker Is Nothing Then Return 1
        _queue.CompleteAdding()
        If Thread.CurrentThread IsNot _worker Then _worker.Join(5000)
        _worker = Nothing
        Return 1
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub

    ''' <summary>Starts a purchase (Type1 48), refund (49) or reversal of the last transaction (50).</summary>
    Public Function TransferAmount(args As TransferAmountArgs) As Integer
        If Not NotClosed() Then Return 0
        Dim kind As Integer = args.Type1
        Dim amount As Integer = args.Amount1
        If kind <> 48 AndAlso kind <> 49 AndAlso kind <> 50 Then
            Post(Sub() RaiseEvent OnError(Me, New BaxiErrorEventArgs With {.ErrorCode = 4, .ErrorString = "OKÄND TRANSAKTIONSTYP"}))
            Return 0
        End If
        SyncLock _gate
            _busy = True
            _cancel = False
        End SyncLock
        Post(Sub() RunTransaction(kind, amount))
        Return 1
    End Function

    ''' <summary>Administration commands: "12" cancels, "10" reconciliation (closes the batch), "16" X report, "17" Z report.</summary>
    Public Function Administration(args As AdministrationArgs) As Integer
        If Not NotClosed() Then Return 0
        Select Case args.AdmCode
            Case &H3132
                SyncLock _gate
                    If _busy Then
                        _cancel = True
                        Return 1
                    End If
                End SyncLock
                Post(Sub()
                         Display(9, "AVBRUTEN")
                         RaiseEvent OnLocalMode(Me, New LocalModeEventArgs With {.Result = 2, .TerminalID = TerminalId, .Timestamp = Now.ToString("yyyyMMddHHmmss")})
                     End Sub)
            Case &H3130, &H3136, &H3137
                Dim code As Integer = args.AdmCode
                Post(Sub() RunReport(code))
            Case Else
                Post(Sub() RaiseEvent OnError(Me, New BaxiErrorEventArgs With {.ErrorCode = 5, .ErrorString = "OKÄNT KOMMANDO"}))
                Return 0
        End Select
        Return 1
    End Function

    Private Function NotClosed() As Boolean
        If _worker IsNot Nothing Then Return True
        RaiseEvent OnError(Me, New BaxiErrorEventArgs With {.ErrorCode = 1, .ErrorString = "TERMINALEN ÄR INTE ÖPPNAD"})
        Return False
    End Function

    Private Sub Post(work As Action)
        _queue.Add(work)
    End Sub

    Private Sub Run()
        For Each work As Action In _queue.GetConsumingEnumerable()
            Try
                work()
            Catch ex As Exception
                RaiseEvent OnError(Me, New BaxiErrorEventArgs With {.ErrorCode = 99, .ErrorString = ex.Message})
            End Try
        Next
    End Sub

    Private Sub Display(id As Integer, text As String)
        RaiseEvent OnDisplayText(Me, New DisplayTextEventArgs With {.DisplaytextID = id, .DisplayText = text})
    End Sub

    Private Sub CardStatus(inserted As Boolean)
        Dim data As Byte() = Text.Encoding.ASCII.GetBytes("STATUS0000" & If(inserted, "1", "0"))
        RaiseEvent OnTLDReceived(Me, New TLDReceivedArgs With {.TldType = "STATUS", .TldData = data})
    End Sub

    Private Function Cancelled() As Boolean
        Thread.Sleep(StepDelay)
        SyncLock _gate
            Return _cancel
        End SyncLock
    End Function

    Private Shared Function Money(ore As Integer) As String
        Return (ore / 100D).ToString("0.00", Globalization.CultureInfo.GetCultureInfo("sv-SE"))
    End Function

    Private Sub RunTransaction(kind As Integer, amount As Integer)
        Dim result As New LocalModeEventArgs With {.TerminalID = TerminalId, .AcquirerMerchantID = StoreNumber, .Timestamp = Now.ToString("yyyyMMddHHmmss")}
        Try
            Dim batch As List(Of String()) = ReadBatch()
            Dim title As String = If(kind = 48, "KÖP", If(kind = 49, "RETUR", "MAKULERING"))
            If kind = 50 Then
                ' A reversal undoes the last approved purchase or refund of the open batch.
                Dim last As String() = batch.LastOrDefault(Function(r) r(0) <> "50")
                If last Is Nothing OrElse batch.Last()(0) = "50" Then
                    Decline(result, title, amount, "INGEN TRANSAKTION ATT MAKULERA")
                    Return
                End If
                amount = -CInt(last(1))
            ElseIf kind = 49 Then
                amount = -Math.Abs(amount)
            End If
            Display(2, String.Format("{0} {1} SEK", title, Money(Math.Abs(amount))))
            If Cancelled() Then Abort(result) : Return
            Display(3, "SÄTT I/DRA KORT")
            If Cancelled() Then Abort(result) : Return
            CardStatus(True)
            Dim holder As String = CardholderAction()
            If holder = "cancel" Then
                Abort(result)
                CardStatus(False)
                Return
            End If
            Display(4, "ANGE KOD")
            If Cancelled() Then Abort(result) : CardStatus(False) : Return
            Display(5, "VÄNTA")
            If Cancelled() Then Abort(result) : CardStatus(False) : Return
            If holder = "decline" Then
                Decline(result, title, amount, "NEKAD AV KORTUTGIVARE")
                CardStatus(False)
                Return
            End If

            Dim stan As Integer = batch.Count + 1
            ' The approval code is derived here from the position in the batch rather than given
            ' by a card issuer. For example, stan 3 gives 3 * 7919 = 23757, written "023757".
            Dim auth As String = (stan * 7919 Mod 1000000).ToString("000000")
            batch.Add(New String() {kind.ToString, amount.ToString, stan.ToString, auth})
            WriteBatch(batch)

            With result
                .Result = 0
                .AccumulatorUpdate = &H30
                .IssuerId = 3
                .VerificationMethod = 0
                .SessionNumber = "001"
                .SequenceNumber = stan.ToString("000000")
                .StanAuth = stan.ToString("000000") & auth
                .TotalAmount = amount
                ' The card issuer, AID, TVR and TSI, and the masked card number on the slip, are
                ' fixed values here and the same for every card. A real terminal reports those of
                ' the card presented.
                .CardIssuerName = "VISA"
                .ResponseCode = "00"
                .TCC = "T"
                .AID = "A0000000031010"
                .TVR = "0000008000"
                .TSI = "F800"
                .ATC = stan.ToString("X4")
            End With
            Dim slip As String = String.Join(vbCrLf, New String() {
                title,
                "Butiksnr: " & StoreNumber,
                "Term: " & TerminalId,
                Now.ToString("yyyy-MM-dd HH:mm"),
                "VISA Kontaktlös ************4711",
                "AID: " & result.AID,
                "TVR: " & result.TVR,
                "TSI: " & result.TSI,
                "Ref: " & result.SequenceNumber & " " & auth & " K",
                "TOTALT SEK " & Money(Math.Abs(amount)),
                "GODKÄND"})
            RaiseEvent OnPrintText(Me, New PrintTextEventArgs With {.PrintText = slip})
            Display(6, "GODKÄND")
            CardStatus(False)
            RaiseEvent OnLocalMode(Me, result)
        Finally
            SyncLock _gate
                _busy = False
                _cancel = False
            End SyncLock
        End Try
    End Sub

    Private Sub Abort(result As LocalModeEventArgs)
        Display(9, "AVBRUTEN")
        result.Result = 2
        result.RejectionSource = 1
        result.RejectionReason = "AVBRUTEN"
        RaiseEvent OnLocalMode(Me, result)
    End Sub

    Private Sub Decline(result As LocalModeEventArgs, title As String, amount As Integer, reason As String)
        RaiseEvent OnPrintText(Me, New PrintTextEventArgs With {.PrintText = String.Join(vbCrLf, New String() {
            title, "Butiksnr: " & StoreNumber, "Term: " & TerminalId, Now.ToString("yyyy-MM-dd HH:mm"),
            "TOTALT SEK " & Money(Math.Abs(amount)), "EJ GODKÄND", reason})})
        Display(7, "EJ GODKÄND")
        ' A declined financial transaction is a rejected one (2), as a cancelled one is; 1 is an administrative result.
        result.Result = 2
        result.RejectionSource = 2
        result.RejectionReason = reason
        result.ResponseCode = "05"
        RaiseEvent OnLocalMode(Me, result)
    End Sub

    Private Sub RunReport(code As Integer)
        Dim batch As List(Of String()) = ReadBatch()
        Dim title As String = If(code = &H3130, "AVSTÄMNING", If(code = &H3136, "X-RAPPORT", "Z-RAPPORT"))
        Dim lines As New List(Of String) From {title, "Butiksnr: " & StoreNumber, "Term: " & TerminalId, Now.ToString("yyyy-MM-dd HH:mm")}
        Dim total As Integer = 0
        For Each r As String() In batch
            If code = &H3136 Then lines.Add(String.Format("{0} {1} {2}", r(2).PadLeft(6, "0"c), If(r(0) = "48", "KÖP", If(r(0) = "49", "RETUR", "MAKUL")), Money(CInt(r(1)))))
            total += CInt(r(1))
        Next
        lines.Add(String.Format("ANTAL {0}", batch.Count))
        lines.Add("SUMMA SEK " & Money(total))
        If code = &H3130 Then
            ' The reconciliation sends the batch to the host and starts a new one.
            WriteBatch(New List(Of String()))
            lines.Add("BATCH STÄNGD")
        End If
        RaiseEvent OnPrintText(Me, New PrintTextEventArgs With {.PrintText = String.Join(vbCrLf, lines)})
        RaiseEvent OnLocalMode(Me, New LocalModeEventArgs With {.Result = 0, .TerminalID = TerminalId, .TotalAmount = total, .Timestamp = Now.ToString("yyyyMMddHHmmss")})
    End Sub

    Private Shared Function CardholderAction() As String
        Dim file As String = Path.Combine(TerminalFolder, "card")
        If Not IO.File.Exists(file) Then Return "approve"
        Return IO.File.ReadAllText(file).Trim.ToLowerInvariant
    End Function

    Private Shared Function ReadBatch() As List(Of String())
        Dim file As String = Path.Combine(TerminalFolder, "batch.txt")
        Dim rows As New List(Of String())
        If IO.File.Exists(file) Then
            For Each line As String In IO.File.ReadAllLines(file)
                If line.Trim.Length > 0 Then rows.Add(line.Split(";"c))
            Next
        End If
        Return rows
    End Function

    Private Shared Sub WriteBatch(rows As List(Of String()))
        IO.File.WriteAllLines(Path.Combine(TerminalFolder, "batch.txt"), rows.Select(Function(r) String.Join(";", r)))
    End Sub

End Class
