' The server-based PosPlus control unit (the sealed unit that signs each receipt for the Swedish tax agency), as the
' maker's back-office service Service2011 offers it; part of the MakerServices stand-in. PosPlusGetControlUnit answers the
' unit's number, address and version; PosPlusGetControlCode5 takes a receipt (the PosPlusModel5: organisation number,
' cashier, receipt number, time, type, amount and VAT) and answers it back with the unit's SerialNumber and a ControlCode:
' the hex of an HMAC-SHA256, under the unit's own key (made at start), over the unit, its receipt counter and the receipt's
' fields, 40 characters in groups of eight. Each signed receipt goes into Journal. A wrong organisation number or amount is
' answered with a fault. The till uses it with ControlUnit\Type=5.
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml

Public Class PosPlusUnit

    Public Const UnitNumber As String = "PPLUS000000009435"

    ''' <summary>The receipts signed, as "field|field|...|control code".</summary>
    Public ReadOnly Journal As New List(Of String)

    Private ReadOnly myKey(31) As Byte

    Public Sub New()
        RandomNumberGenerator.Create().GetBytes(myKey)
    End Sub

    ''' <summary>The answer to a PosPlus operation of Service2011; a fault is thrown.</summary>
    Public Function Answer(operation As XmlElement) As String
        Dim ns As String = operation.NamespaceURI
        Select Case operation.LocalName
            Case "PosPlusGetControlUnit"
                Return $"<PosPlusGetControlUnitResponse xmlns=""{ns}""><PosPlusGetControlUnitResult><No xmlns=""https://service.example/"">{UnitNumber}</No><Address xmlns=""https://service.example/"">127.0.0.1</Address><Version xmlns=""https://service.example/"">PosPlus server 5</Version></PosPlusGetControlUnitResult></PosPlusGetControlUnitResponse>"
            Case "PosPlusGetControlCode5"
                Dim model As XmlElement = CType(operation.SelectSingleNode("*[local-name()='model']"), XmlElement)
                Dim field = Function(name As String) If(model.SelectSingleNode($"*[local-name()='{name}']")?.InnerText, "")
                Dim amount As Decimal
                If Not Regex.IsMatch(field("CorporateNumber"), "^\d{6}-?\d{4}$") OrElse Not Decimal.TryParse(field("Amount"), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, amount) Then
                    Throw New ArgumentException("Ogiltigt organisationsnummer eller belopp")
                End If
                Dim receipt As String
                SyncLock Journal
                    receipt = String.Join("|", {UnitNumber, (Journal.Count + 1).ToString, field("CorporateNumber").Replace("-", ""), field("CashierID"), field("ReceiptNumber"), field("ReceiptDateTime"), field("ReceiptType"),
                                                amount.ToString("0.00", Globalization.CultureInfo.InvariantCulture), field("Vat1Amount"), field("Vat2Amount"), field("Vat3Amount")})
                    Dim hex As String = BitConverter.ToString(New HMACSHA256(myKey).ComputeHash(Encoding.UTF8.GetBytes(receipt))).Replace("-", "").Substring(0, 40)
                    Dim code As String = String.Join("-", Enumerable.Range(0, 5).Select(Function(i) hex.Substring(i * 8, 8)))
                    Journal.Add(receipt & "|" & code)
                    For Each name As String In {"SerialNumber", "ControlCode"}
                        Dim old As XmlNode = model.SelectSingleNode($"*[local-name()='{name}']")
                        If old IsNot Nothing Then model.RemoveChild(old)
                        model.AppendChild(model.OwnerDocument.CreateElement(name, "https://service.example/")).InnerText = If(name = "SerialNumber", UnitNumber, code)
                    Next
                End SyncLock
                Return $"<PosPlusGetControlCode5Response xmlns=""{ns}"">{model.OuterXml}</PosPlusGetControlCode5Response>"
            Case Else
                Throw New NotSupportedException(operation.LocalName & " is not offered by this stand-in.")
        End Select
    End Function

End Class
