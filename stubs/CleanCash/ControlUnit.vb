' Stands in for the CleanCash control unit itself: it registers the till (organisation number and POS ID), reports
' its status (the word in its folder's file "status": warning or error; in order when the file is missing), and signs
' each receipt with a control code under the unit's own key (made at first start and kept in its folder): the Base32
' of an HMAC-SHA256 over the unit ID, the registration, the receipt's fields and the unit's receipt counter (32
' characters), ";", and the Base32 of an HMAC over that and the counter (26 characters). Every signed receipt is written to the journal (journal.txt).
' Unit ID and type come from CLEANCASH_UNIT_ID and CLEANCASH_UNIT_TYPE (UNIT_TYPE_A, _C1, _MU or _C1_F).
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions

Public Class ControlUnit

    Private Const UnknownCommand As Integer = 1, InvalidField As Integer = 2, PosNotRegistered As Integer = 3
    Private Const NoReceiptStarted As Integer = 4, UnitFailure As Integer = 5

    Private ReadOnly myFolder As String
    Private ReadOnly myKey As Byte()
    Private ReadOnly myGate As New Object
    Private myOrgNumber As String = ""
    Private myPosID As String = ""
    Private myCashier As String = ""
    Private myReceiptStarted As Boolean = False

    Public ReadOnly Property UnitID As String
    Public ReadOnly Property UnitType As String

    Public Sub New(folder As String)
        myFolder = folder
        Directory.CreateDirectory(folder)
        UnitID = If(Environment.GetEnvironmentVariable("CLEANCASH_UNIT_ID"), "CCSTB000010000001")
        UnitType = If(Environment.GetEnvironmentVariable("CLEANCASH_UNIT_TYPE"), "UNIT_TYPE_C1")
        Dim keyFile As String = Path.Combine(folder, "key.bin")
        If Not File.Exists(keyFile) Then
            Dim key(31) As Byte
            Using random As RandomNumberGenerator = RandomNumberGenerator.Create()
                random.GetBytes(key)
            End Using
            File.WriteAllBytes(keyFile, key)
        End If
        myKey = File.ReadAllBytes(keyFile)
    End Sub

    ''' <summary>One request line in ("CMD#field#..."), one answer line out ("ACK#..." or "NAK#error").</summary>
    Public Function Answer(request As String) As String
        SyncLock myGate
            Dim f() As String = request.Trim(ControlChars.Cr, ControlChars.Lf, " "c).Split("#"c)
            Select Case f(0)
                Case "IQ"
                    Return "ACK#" & UnitID & "#" & UnitType
                Case "ST"
                    Return "ACK#" & CStr(Status())
                Case "RP"
                    If f.Length <> 3 OrElse Not Regex.IsMatch(f(1), "^\d{10}$") OrElse Not Regex.IsMatch(f(2), "^[0-9A-Za-z]{1,24}$") Then Return Nak(InvalidField)
                    myOrgNumber = f(1)
                    myPosID = f(2)
                    myReceiptStarted = False
                    Return "ACK"
                Case "SR"
                    If myPosID.Length = 0 Then Return Nak(PosNotRegistered)
                    If Status() = 2 Then Return Nak(UnitFailure)
                    myCashier = If(f.Length > 1, f(1), "")
                    myReceiptStarted = True
                    Return "ACK"
                Case "RE"
                    Return SignReceipt(f)
                Case Else
                    Return Nak(UnknownCommand)
            End Select
        End SyncLock
    End Function

    Private Function SignReceipt(f() As String) As String
        If myPosID.Length = 0 Then Return Nak(PosNotRegistered)
        If Not myReceiptStarted Then Return Nak(NoReceiptStarted)
        If Status() = 2 Then Return Nak(UnitFailure)
        If f.Length <> 10 Then Return Nak(InvalidField)
        Dim amount As String = "\d{1,9},\d{2}"
        If Not Regex.IsMatch(f(1), "^\d{12}$") OrElse Not Regex.IsMatch(f(2), "^\d{1,12}$") _
            OrElse Array.IndexOf({"normal", "kopia", "profo"}, f(3)) < 0 _
            OrElse Not Regex.IsMatch(f(4), "^-?" & amount & "$") OrElse Not Regex.IsMatch(f(5), "^" & amount & "$") Then Return Nak(InvalidField)
        For i As Integer = 6 To 9
            If Not Regex.IsMatch(f(i), "^\d{1,2},\d{2};" & amount & "$") Then Return Nak(InvalidField)
        Next
        Dim journal As String = Path.Combine(myFolder, "journal.txt")
        Dim counter As Integer = If(File.Exists(journal), File.ReadAllLines(journal).Length, 0) + 1
        Dim data As String = String.Join("|", {UnitID, myOrgNumber, myPosID, String.Join("|", f, 1, 9), counter.ToString})
        Dim code As String
        Using hmac As New HMACSHA256(myKey)
            Dim signature As Byte() = hmac.ComputeHash(Text.Encoding.UTF8.GetBytes(data))
            Dim seal As Byte() = hmac.ComputeHash(Text.Encoding.UTF8.GetBytes(Base32(signature, 0, 20) & "|" & counter.ToString))
            code = Base32(signature, 0, 20) & ";" & Base32(seal, 0, 16)
        End Using
        File.AppendAllText(journal, String.Join(";", {counter.ToString, myCashier, data, code}) & Environment.NewLine)
        myReceiptStarted = False
        Return "ACK#" & code
    End Function

    ''' <summary>0 in order, 1 warning, 2 error.</summary>
    Private Function Status() As Integer
        Dim file As String = Path.Combine(myFolder, "status")
        If Not IO.File.Exists(file) Then Return 0
        Select Case IO.File.ReadAllText(file).Trim.ToLowerInvariant
            Case "warning" : Return 1
            Case "error" : Return 2
            Case Else : Return 0
        End Select
    End Function

    Private Shared Function Nak(number As Integer) As String
        Return "NAK#" & number.ToString
    End Function

    Private Shared Function Base32(bytes As Byte(), offset As Integer, count As Integer) As String
        Const Alphabet As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ234567"
        Dim result As New Text.StringBuilder
        Dim buffer As Integer = 0, bits As Integer = 0
        For i As Integer = offset To offset + count - 1
            buffer = (buffer << 8) Or bytes(i)
            bits += 8
            While bits >= 5
                result.Append(Alphabet((buffer >> (bits - 5)) And 31))
                bits -= 5
            End While
            buffer = buffer And ((1 << bits) - 1)
        Next
        If bits > 0 Then result.Append(Alphabet((buffer << (5 - bits)) And 31))
        Return result.ToString
    End Function

End Class
