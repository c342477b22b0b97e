' Part of the Dynamics NAV stand-in (see Program.vb): the records of every page, kept in memory and,
' when a data file is given, loaded from and saved to it after each change. A record is an element
' of field elements (name -> value); a field holding elements (SalesLines) holds the lines of a
' sub-page. Data file: <NavData company=".."><Page name="Item_Card" series="IT1000"><Item_Card><No>..</No>..</Item_Card></Page></NavData>
Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' Keeps each page's records as XElements stripped of namespaces, in memory, each carrying a Key of
''' id and version, and answers page operations on them. ReadMultiple filters with part of NAV's
''' filter syntax, Create numbers new documents from a series for each page, and Update and Delete
''' refuse a Key that is out of date. Post moves a sales document to Posted_Sales_Invoice, and every
''' change is written back to the data file when one is given.
''' </summary>
Public Class NavStore

    Private Class PageData
        Public Name As String
        Public Kind As String = ""          ' last part of the page's XML namespace, e.g. sales_order
        Public Series As String
        Public Records As New List(Of XElement)
    End Class

    Private ReadOnly Pages As New Dictionary(Of String, PageData)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Faults As New List(Of String())
    Private ReadOnly DataFile As String
    Private LastId As Integer
    ''' <summary>The company the system service lists.</summary>
    Public ReadOnly Company As String = "CRONUS Sverige AB"

    ''' <summary>The option fields filtered by index: the index of a value is its place in the list that holds it.</summary>
    Private Shared ReadOnly Options As New Dictionary(Of String, String()())(StringComparer.OrdinalIgnoreCase) From {
        {"Blocked", {New String() {"_blank_", "Ship", "Invoice", "All"}}},
        {"Sales_Type", {New String() {"Customer", "Customer_Price_Group", "All_Customers", "Campaign"},
                        New String() {"Customer", "Customer_Disc_Group", "All_Customers", "Campaign"}}},
        {"Type", {New String() {"Item", "Item_Disc_Group"}}},
        {"Cross_Reference_Type", {New String() {"_blank_", "Customer", "Vendor", "Bar_Code"}}}}

    Public Sub New(dataFile As String)
        Me.DataFile = dataFile
        If dataFile Is Nothing OrElse Not IO.File.Exists(dataFile) Then Return
        Dim root = XDocument.Load(dataFile).Root
        Company = If(CStr(root.Attribute("company")), Company)
        For Each p In root.Elements("Page")
            Dim page = GetPage(CStr(p.Attribute("name")))
            page.Kind = If(CStr(p.Attribute("kind")), page.Kind)
            page.Series = If(CStr(p.Attribute("series")), page.Series)
            For Each r In p.Elements()
                page.Records.Add(NewRecord(r))
            Next
        Next
    End Sub

    Private Function GetPage(name As String) As PageData
        Dim page As PageData = Nothing
        If Not Pages.TryGetValue(name, page) Then
            ' A page's numbers start from its initials: Sales_Order gives SO1001, SO1002...
            page = New PageData With {.Name = name, .Series = String.Concat(name.Split("_"c).Where(Function(w) w.Length > 0).Select(Function(w) Char.ToUpper(w(0)))) & "1000"}
            Pages.Add(name, page)
        End If
        Return page
    End Function

    Private Sub Save()
        If DataFile Is Nothing Then Return
        Call New XElement("NavData", New XAttribute("company", Company), Pages.Values.Select(Function(p) New XElement("Page", New XAttribute("name", p.Name), New XAttribute("kind", p.Kind),
                                                                                   New XAttribute("series", p.Series), p.Records))).Save(DataFile)
    End Sub

#Region " Faults "
    Public Sub AddFault(page As String, op As String, count As Integer, message As String)
        For i = 1 To count
            Faults.Add({page, op, message})
        Next
    End Sub

    Public Function TakeFault(page As String, op As String) As String
        Dim f = Faults.FirstOrDefault(Function(x) String.Equals(x(0), page, StringComparison.OrdinalIgnoreCase) AndAlso x(1) = op)
        If f Is Nothing Then Return Nothing
        Faults.Remove(f)
        Return f(2)
    End Function
#End Region

#Region " Page operations "
    Public Function ReadMultiple(pageName As String, filters As List(Of KeyValuePair(Of String, String)), bookmarkKey As String, setSize As Integer) As IEnumerable(Of XElement)
        Dim page = GetPage(pageName)
        Dim start = 0
        If Not String.IsNullOrEmpty(bookmarkKey) Then
            start = page.Records.FindIndex(Function(r) Id(Value(r, "Key")) = Id(bookmarkKey)) + 1
            If start = 0 Then Throw New NavException("The bookmark key is not valid.")
        End If
        Dim found = page.Records.Skip(start).Where(Function(r) filters.All(Function(f) Matches(Value(r, f.Key), f.Key, f.Value)))
        Return If(setSize > 0, found.Take(setSize), found).ToList()
    End Function

    Public Function Create(pageName As String, ns As String, record As XElement) As XElement
        Dim page = GetPage(pageName)
        page.Kind = ns.Substring(ns.LastIndexOf("/"c) + 1)
        Dim created = NewRecord(record)
        If Value(created, "No") = "" Then
            page.Series = IncStr(page.Series)
            SetValue(created, "No", page.Series)
        ElseIf page.Records.Any(Function(r) Value(r, "No") = Value(created, "No")) Then
            Throw New NavException($"The record in table {pageName} already exists. Identification fields and values: No.='{Value(created, "No")}'")
        End If
        page.Records.Add(created)
        Save()
        Return created
    End Function

    Public Function Update(pageName As String, record As XElement) As XElement
        Dim stored = Find(GetPage(pageName), Value(record, "Key"))
        For Each field In record.Elements().Where(Function(e) e.Name.LocalName <> "Key")
            If field.HasElements Then
                ' Lines with a Key change that line; lines without one are added.
                Dim lines = stored.Element(field.Name.LocalName)
                If lines Is Nothing Then
                    lines = New XElement(field.Name.LocalName)
                    stored.Add(lines)
                End If
                For Each line In field.Elements()
                    Dim target = lines.Elements().FirstOrDefault(Function(l) Value(l, "Key") <> "" AndAlso Id(Value(l, "Key")) = Id(Value(line, "Key")))
                    If target Is Nothing Then
                        lines.Add(NewLine(line, lines))
                    Else
                        For Each f In line.Elements().Where(Function(e) e.Name.LocalName <> "Key")
                            SetValue(target, f.Name.LocalName, f.Value)
                        Next
                        LineAmount(target)
                    End If
                Next
            ElseIf Not (stored.Element(field.Name.LocalName)?.HasElements).GetValueOrDefault() Then
                SetValue(stored, field.Name.LocalName, field.Value)
            End If
        Next
        ' The record's Key changes with each change, so an Update from an older read is refused.
        SetValue(stored, "Key", Id(Value(stored, "Key")) & ";" & (Version(Value(stored, "Key")) + 1))
        Save()
        Return stored
    End Function

    Public Function Delete(pageName As String, key As String) As Boolean
        Dim page = GetPage(pageName)
        page.Records.Remove(Find(page, key))
        Save()
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Posts the sales document of this kind (sales_invoice or sales_order) with this No: it leaves its
    ''' page and a posted invoice is written. Returns the posted invoice's No, or Nothing with the reason.
    ''' </summary>
    Public Function Post(kind As String, number As String, ByRef message As String) As String
        Dim page = Pages.Values.FirstOrDefault(Function(p) p.Kind = kind AndAlso p.Records.Any(Function(r) Value(r, "No") = number))
        Dim document = page?.Records.First(Function(r) Value(r, "No") = number)
        If document Is Nothing Then
            message = $"The Sales Header does not exist. Identification fields and values: Document Type='{If(kind = "sales_order", "Order", "Invoice")}',No.='{number}'"
            Return Nothing
        End If
        If Value(document, "Sell_to_Customer_No") = "" Then
            message = "Sell-to Customer No. must have a value in Sales Header: Document Type=" & If(kind = "sales_order", "Order", "Invoice") & ", No.=" & number
            Return Nothing
        End If
        If Not document.Elements().Where(Function(e) e.HasElements).SelectMany(Function(e) e.Elements()).Any(Function(l) Value(l, "No") <> "") Then
            message = "There is nothing to post."
            Return Nothing
        End If
        ' Posting here only moves the document, lines and all, to Posted_Sales_Invoice under the
        ' next number, whereas NAV's posting also writes ledger entries such as the customer
        ' ledger entries.
        page.Records.Remove(document)
        Dim postedPage = GetPage("Posted_Sales_Invoice")
        postedPage.Series = IncStr(postedPage.Series)
        Dim posted = NewRecord(document)
        SetValue(posted, "No", postedPage.Series)
        SetValue(posted, If(kind = "sales_order", "Order_No", "Pre_Assigned_No"), number)
        postedPage.Records.Add(posted)
        Save()
        Return postedPage.Series
    End Function

#Region " Records "
    ''' <summary>A copy of the record, stripped of namespaces, with a new Key for it and each of its lines.</summary>
    Private Function NewRecord(source As XElement) As XElement
        Dim record As New XElement(source.Name.LocalName)
        For Each field In source.Elements()
            If field.HasElements Then
                Dim lines As New XElement(field.Name.LocalName)
                For Each line In field.Elements()
                    lines.Add(NewLine(line, lines))
                Next
                record.Add(lines)
            ElseIf field.Name.LocalName <> "Key" Then
                record.Add(New XElement(field.Name.LocalName, field.Value))
            End If
        Next
        LastId += 1
        SetValue(record, "Key", LastId & ";1")
        Return record
    End Function

    Private Function NewLine(source As XElement, lines As XElement) As XElement
        Dim line As New XElement(source.Name.LocalName, source.Elements().Where(Function(e) e.Name.LocalName <> "Key").Select(Function(e) New XElement(e.Name.LocalName, e.Value)))
        LastId += 1
        SetValue(line, "Key", LastId & ";1")
        SetValue(line, "Line_No", CStr(10000 * (lines.Elements().Count() + 1)))
        LineAmount(line)
        Return line
    End Function

    ''' <summary>A sales line's amount: quantity times price, less the line discount. A line always has these fields, 0 when not given.</summary>
    Private Shared Sub LineAmount(line As XElement)
        For Each field In {"Quantity", "Unit_Price", "Line_Discount_Percent"}
            If line.Element(field) Is Nothing Then SetValue(line, field, "0")
        Next
        Dim amount = Number(Value(line, "Quantity")) * Number(Value(line, "Unit_Price")) * (1 - Number(Value(line, "Line_Discount_Percent")) / 100)
        SetValue(line, "Line_Amount", Math.Round(amount, 2).ToString(CultureInfo.InvariantCulture))
    End Sub

    Private Function Find(page As PageData, key As String) As XElement
        Dim record = page.Records.FirstOrDefault(Function(r) Id(Value(r, "Key")) = Id(key))
        If record Is Nothing Then
            Throw New NavException($"The {page.Name} record does not exist.")
        ElseIf Version(Value(record, "Key")) <> Version(key) Then
            Throw New NavException($"Another user has modified the record for this {page.Name} after you retrieved it from the database.")
        End If
        Return record
    End Function

    Private Shared Function Value(record As XElement, field As String) As String
        Return If(CStr(record.Elements().FirstOrDefault(Function(e) e.Name.LocalName = field)), "")
    End Function

    Private Shared Sub SetValue(record As XElement, field As String, text As String)
        Dim e = record.Element(field)
        If e Is Nothing Then record.Add(New XElement(field, text)) Else e.Value = text
    End Sub

    Private Shared Function Id(key As String) As String
        Return If(key, "").Split(";"c)(0)
    End Function

    Private Shared Function Version(key As String) As Integer
        Dim parts = If(key, "").Split(";"c)
        Return If(parts.Length > 1, CInt(Val(parts(1))), 0)
    End Function

    Private Shared Function Number(text As String) As Decimal
        Dim d As Decimal
        Decimal.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, d)
        Return d
    End Function

    ''' <summary>NAV's INCSTR: the last run of digits counts up, keeping its width.</summary>
    Private Shared Function IncStr(text As String) As String
        Dim m = Regex.Match(text, "(\d+)(\D*)$")
        ' Text with no digits gets "1" appended here, unlike NAV's INCSTR, which gives an empty
        ' string.
        If Not m.Success Then Return text & "1"
        Dim digits = m.Groups(1).Value
        Return text.Substring(0, m.Index) & (CLng(digits) + 1).ToString().PadLeft(digits.Length, "0"c) & m.Groups(2).Value
    End Function
#End Region

#Region " Filters "
    ''' <summary>
    ''' Whether a field's value passes a NAV filter: alternatives a|b, ranges a..b, a.. and ..b, the
    ''' comparisons &gt;= &lt;= &gt; &lt; and * wildcards. An empty filter passes all.
    ''' </summary>
    Private Shared Function Matches(value As String, field As String, criteria As String) As Boolean
        If criteria = "" Then Return True
        Return criteria.Split("|"c).Any(Function(alt) MatchesOne(value, field, alt))
    End Function

    Private Shared Function MatchesOne(value As String, field As String, criteria As String) As Boolean
        Dim range = criteria.IndexOf("..", StringComparison.Ordinal)
        If range >= 0 Then
            Dim low = criteria.Substring(0, range), high = criteria.Substring(range + 2)
            Return (low = "" OrElse Compare(value, low, field) >= 0) AndAlso (high = "" OrElse Compare(value, high, field) <= 0)
        End If
        For Each op In {">=", "<=", ">", "<"}
            ' A "<>" criterion is read here as "<" against the rest, so "<>A" compares with ">A",
            ' unlike NAV, where "<>" means not equal. NAV's "&" (and), "@" (ignore case) and "?"
            ' (one character) are not handled either; "?" is matched literally.
            If criteria.StartsWith(op, StringComparison.Ordinal) Then
                Dim c = Compare(value, criteria.Substring(op.Length), field)
                Select Case op
                    Case ">=" : Return c >= 0
                    Case "<=" : Return c <= 0
                    Case ">" : Return c > 0
                    Case Else : Return c < 0
                End Select
            End If
        Next
        If criteria.Contains("*") Then Return Regex.IsMatch(value, "^" & Regex.Escape(criteria).Replace("\*", ".*") & "$")
        Return Compare(value, criteria, field) = 0
    End Function

    ''' <summary>Compares as a yes/no, an option, a number or a date where both sides read as one, else as text.</summary>
    Private Shared Function Compare(value As String, criteria As String, field As String) As Integer
        Dim b1, b2 As Boolean
        If Bool(value, b1) AndAlso Bool(criteria, b2) Then Return b1.CompareTo(b2)
        Dim lists As String()() = Nothing
        If Options.TryGetValue(field, lists) Then
            Dim list = lists.FirstOrDefault(Function(l) l.Contains(value) OrElse value = "")
            Dim index As Integer
            If list IsNot Nothing AndAlso Integer.TryParse(criteria, index) Then Return Math.Max(Array.IndexOf(list, value), 0).CompareTo(index)
            If list IsNot Nothing AndAlso list.Contains(criteria) Then Return Math.Max(Array.IndexOf(list, value), 0).CompareTo(Array.IndexOf(list, criteria))
        End If
        Dim d1, d2 As Decimal
        If Decimal.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, d1) AndAlso
           Decimal.TryParse(criteria, NumberStyles.Float, CultureInfo.InvariantCulture, d2) Then Return d1.CompareTo(d2)
        Dim t1, t2 As Date
        If Date.TryParse(value, CultureInfo.InvariantCulture, DateTimeStyles.None, t1) AndAlso
           Date.TryParse(criteria, CultureInfo.InvariantCulture, DateTimeStyles.None, t2) Then Return t1.Date.CompareTo(t2.Date)
        Return String.CompareOrdinal(value, criteria)
    End Function

    ''' <summary>true/false as the service writes them; 0/1 and yes/no as filters give them. A missing value is false.</summary>
    Private Shared Function Bool(text As String, ByRef result As Boolean) As Boolean
        Select Case text.ToLowerInvariant()
            Case "true", "1", "yes" : result = True
            Case "false", "0", "no", "" : result = False
            Case Else : Return False
        End Select
        Return True
    End Function
#End Region

End Class
