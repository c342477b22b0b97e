' Stand-in for AdkNetWrapper, the .NET wrapper of Visma Administration's ADK, a host program's API
' that is not to be had here. It holds only the functions, structs, enums and constants that
' BelvoDex.Sync.Visma calls.
' A company is a folder with company.xml (<Company Edition="2" Major="2018" Minor="1"/>, edition
' 1 = 2000, 2 = 1000, 3 = 500, 4 = Förening, 5 = 200) and one XML file per table (T<table>.xml).
' A record is a map from field id to value, so every table and field is handled alike. As the host
' program does, adding an order or invoice numbers it and sums its rows, a payment lowers the
' invoice's balance, and a stock transaction lowers the article's stock.
Imports System.Globalization
Imports System.IO

''' <summary>
''' Keeps each table as a list of records, cached in shared dictionaries after the first read of its
''' file and rewritten whole after each add or update; one shared lock guards the handle table and
''' the cache. Callers get integer handles from AdkCreateData or AdkCreateDataRow and fill key or
''' value fields with the AdkSet functions. They then take a position with AdkFirst, AdkFind,
''' AdkFind2 or AdkFindEx and move on with AdkNext; each successful move copies the current record's
''' fields and rows into the struct. AdkAdd and AdkUpdate copy the struct back, and Apply derives
''' totals, balances and stock before the table is saved. Order and invoice rows go in through a
''' row-array handle attached with AdkSetData and come back out one at a time through AdkGetData.
''' Most calls return an ADKERROR whose lRc is zero on success. AdkOpenEx must succeed before any
''' finding or writing, and it first calls AdkClose, which drops all cached tables and every handle.
''' </summary>
Public Class Api

    Public Structure ADKERROR
        Public lRc As Integer
        Public lField As Integer
        Public lDbTable As Integer
        Public lFunction As Integer
        Public lProgramPart As Integer
    End Structure

    Public Const ADKE_OK As Integer = 0
    Public Const adkOk As Integer = 0
    Public Const ADK_ERR_DUPLICATE_ENTRY As Integer = 416

    Private Const ERR_NOT_OPEN As Integer = 1
    Private Const ERR_HANDLE As Integer = 2
    Private Const ERR_ARTICLE_MISSING As Integer = 50
    Private Const ERR_NO_RECORDS As Integer = 78
    Private Const ERR_EOF As Integer = 79
    Private Const ERR_NOT_FOUND As Integer = 80
    Private Const ERR_NO_CURRENT As Integer = 81
    Private Const ERR_SORT_ORDER As Integer = 82
    Private Const ERR_DATE As Integer = 83
    Private Const ERR_COMPANY As Integer = 84

    Private Shared ReadOnly Messages As New Dictionary(Of Integer, String) From {
        {ERR_NOT_OPEN, "Inget företag är öppnat"}, {ERR_HANDLE, "Ogiltigt handtag"},
        {ERR_ARTICLE_MISSING, "Artikeln finns inte"}, {ERR_NO_RECORDS, "Registret är tomt"},
        {ERR_EOF, "Inga fler poster"}, {ERR_NOT_FOUND, "Posten hittades inte"},
        {ERR_NO_CURRENT, "Ingen aktuell post att uppdatera"}, {ERR_SORT_ORDER, "Okänd sorteringsordning"},
        {ERR_DATE, "Ogiltigt datum"}, {ERR_COMPANY, "Företaget kunde inte öppnas"},
        {ADK_ERR_DUPLICATE_ENTRY, "Försök att lägga in en post som redan fanns"}}

    Public Enum ADK_TABLES
        ADK_TABLE_ORDER = 2
        ADK_TABLE_ORDERRAD = 3
        ADK_TABLE_FAKTURA = 6
        ADK_TABLE_FAKTURARAD = 7
    End Enum

    Public Enum ADK_FAKTURA_FIELDS
        ADK_FAKTURA_FAKTNR = 0
        ADK_FAKTURA_FAKTDAT = 8
        ADK_FAKTURA_KUNDNR = 14
        ADK_FAKTURA_FAKADRKTONAMN = 15
        ADK_FAKTURA_VARREF = 30
        ADK_FAKTURA_STANS = 41
        ADK_FAKTURA_EXPEDITIONSAVG = 55
        ADK_FAKTURA_FAKTURARAD = 103
        ADK_FAKTURA_ANTALRADER = 104
        ADK_FAKTURA_KOMMENTAR = 105
        ADK_FAKTURA_LEVERDAT = 118
        ADK_FAKTURA_EJ_BESTORDER = 120
    End Enum

    Public Enum ADK_FAKTURARAD_FIELDS
        ADK_FAKTURARAD_ARTNR = 0
        ADK_FAKTURARAD_LEVPROD = 2
        ADK_FAKTURARAD_BESTPROD = 3
        ADK_FAKTURARAD_APRIS = 5
        ADK_FAKTURARAD_RAB = 7
        ADK_FAKTURARAD_KONTO = 11
        ADK_FAKTURARAD_RESULTATENHET = 12
        ADK_FAKTURARAD_ARTIKELBENAMNING = 14
        ADK_FAKTURARAD_MOMS = 16
        ADK_FAKTURARAD_RADTYP = 19
    End Enum

    Public Enum ADK_ORDER_FIELDS
        ADK_ORDER_ORDERNR = 0
        ADK_ORDER_ORDERDAT = 8
        ADK_ORDER_FSEDELSKRIVEN = 11
        ADK_ORDER_KUNDNR = 14
        ADK_ORDER_REFERENS = 27
        ADK_ORDER_BESTNR = 28
        ADK_ORDER_VARREF = 30
        ADK_ORDER_STANS = 41
        ADK_ORDER_ORDERRAD = 103
        ADK_ORDER_ANTALRADER = 104
    End Enum

    Public Enum ADK_ORDERRAD_FIELDS
        ADK_ORDERRAD_ARTNR = 0
        ADK_ORDERRAD_LEVPROD = 2
        ADK_ORDERRAD_BESTPROD = 3
        ADK_ORDERRAD_APRIS = 5
        ADK_ORDERRAD_RAB = 7
        ADK_ORDERRAD_DRABATT = 8
        ADK_ORDERRAD_KONTO = 11
        ADK_ORDERRAD_ARTIKELBENAMNING = 14
        ADK_ORDERRAD_MOMS = 16
        ADK_ORDERRAD_RADTYP = 19
    End Enum

    ''' <summary>Both naming generations; equal values are the same order.</summary>
    Public Enum ADK_SORT_ORDER
        adkConfSortKey = 0
        adkConfSortOrderNumberCompanyID = 45
        adkConfSortMarket = 48
        adkConfSortInvoiceNo = 60
        ADK_SORT_BY_FAKTNR = 60
        ADK_SORT_BY_KUNDNR_FAKTNR = 61
        OOI_HEAD_SORTORDER_UNPAID = 62
        INV_SORTORDER_HEAD_NUMBER = 140
        adkConfSortTimestamp = 220
        INV_SORTORDER_LAST_UPDATED = 220
    End Enum

    Public Enum ADK_FIND_EX_MODES
        ADK_FIND_ONLY = 1
    End Enum

    ''' <summary>Every table keeps its change time in this field.</summary>
    Private Const TIMESTAMP_FIELD As Integer = 250
    Private Const ROWS_FIELD As Integer = 103
    Private Const NROWS_FIELD As Integer = 104

    ''' <summary>Key fields of each sort order (the unpaid order walks only invoices with a balance).</summary>
    Private Shared ReadOnly SortKeys As New Dictionary(Of Integer, Integer()) From {
        {0, {0}}, {16, {0}}, {21, {1}}, {45, {0}}, {48, {14, 0}}, {49, {14, 0}}, {60, {0}}, {61, {14, 0}},
        {62, {0}}, {69, {0}}, {117, {0, 1}}, {120, {0, 1}}, {121, {0, 1}}, {123, {0}}, {140, {0}},
        {220, {TIMESTAMP_FIELD}}}

    ''' <summary>Unique key of each table; tables not named here have none (records kept in order).</summary>
    Private Shared ReadOnly TableKeys As New Dictionary(Of Integer, Integer()) From {
        {0, {0}}, {1, {0}}, {2, {0}}, {6, {0}}, {11, {1}}, {22, {0}}, {23, {0}}, {24, {0}}, {26, {0}},
        {28, {0}}, {37, {0, 1}}, {38, {0}}, {39, {0}}, {62, {1, 2, 11, 7}}}

    Private Class Rec
        Public Id As Integer
        Public Fields As New Dictionary(Of Integer, Object)
        Public Rows As New List(Of Dictionary(Of Integer, Object))
    End Class

    Private Class Struct
        Public Table As Integer
        Public Fields As New Dictionary(Of Integer, Object)
        Public Rows As List(Of Dictionary(Of Integer, Object))
        Public RowArray As Integer
        Public RowHandles As List(Of Integer)
        Public Sort As Integer = -1
        Public Current As Integer
        Public Cursor As New List(Of Rec)
        Public Pos As Integer
    End Class

    Private Shared ReadOnly Lock As New Object
    Private Shared CompanyPath As String
    Private Shared Company As XElement
    Private Shared ReadOnly Tables As New Dictionary(Of Integer, List(Of Rec))
    Private Shared ReadOnly Structs As New Dictionary(Of Integer, Struct)
    Private Shared NextHandle As Integer = 1

#Region "Open and close"

    Public Shared Function AdkOpenEx(commonPath As String, companyPath As String, apiLog As Integer) As ADKERROR
        SyncLock Lock
            AdkClose()
            Dim file = Path.Combine(companyPath, "company.xml")
            If Not IO.File.Exists(file) Then Return Fail(ERR_COMPANY, 0, 0, 1)
            Company = XElement.Load(file)
            Api.CompanyPath = companyPath
            Return Ok()
        End SyncLock
    End Function

    Public Shared Function AdkClose() As Integer
        SyncLock Lock
            CompanyPath = Nothing
            Company = Nothing
            Tables.Clear()
            Structs.Clear()
            Return 0
        End SyncLock
    End Function

    Public Shared Function AdkGetAdmSize(ByRef edition As Integer, ByRef text As String, length As Integer) As ADKERROR
        If Company Is Nothing Then Return Fail(ERR_NOT_OPEN, 0, 0, 2)
        edition = CInt(Company.@Edition)
        Dim names = {"", "2000", "1000", "500", "Förening", "200"}
        text = Cut(If(edition > 0 AndAlso edition < names.Length, names(edition), ""), length)
        Return Ok()
    End Function

    Public Shared Function AdkGetVersion(ByRef major As Integer, ByRef minor As Integer) As ADKERROR
        If Company Is Nothing Then Return Fail(ERR_NOT_OPEN, 0, 0, 3)
        major = CInt(Company.@Major)
        minor = CInt(Company.@Minor)
        Return Ok()
    End Function

    Public Shared Function AdkGetErrorText(err As ADKERROR, type As Integer, ByRef text As String, length As Integer) As ADKERROR
        Dim msg As String = Nothing
        If Not Messages.TryGetValue(err.lRc, msg) Then msg = "Okänt fel"
        text = Cut(String.Format("{0} (tabell {1}, fält {2})", msg, err.lDbTable, err.lField), length)
        Return Ok()
    End Function

#End Region

#Region "Structs"

    Public Shared Function AdkCreateData(table As Integer) As Integer
        SyncLock Lock
            Dim h = NextHandle
            NextHandle += 1
            Structs(h) = New Struct With {.Table = table}
            Return h
        End SyncLock
    End Function

    Public Shared Function AdkCreateDataRow(table As Integer, count As Integer) As Integer
        SyncLock Lock
            Dim h = AdkCreateData(table)
            Structs(h).RowHandles = Enumerable.Range(0, Math.Max(count, 0)).Select(Function(i) AdkCreateData(table)).ToList
            Return h
        End SyncLock
    End Function

    Public Shared Function AdkGetDataRow(rows As Integer, index As Integer) As Integer
        Dim s = GetStruct(rows)
        If s Is Nothing OrElse s.RowHandles Is Nothing OrElse index < 0 OrElse index >= s.RowHandles.Count Then Return 0
        Return s.RowHandles(index)
    End Function

    Public Shared Function AdkDeleteStruct(handle As Integer) As ADKERROR
        SyncLock Lock
            Dim s = GetStruct(handle)
            If s Is Nothing Then Return Fail(ERR_HANDLE, 0, 0, 4)
            If s.RowHandles IsNot Nothing Then s.RowHandles.ForEach(Sub(r) Structs.Remove(r))
            Structs.Remove(handle)
            Return Ok()
        End SyncLock
    End Function

    Public Shared Function AdkSetData(handle As Integer, field As Integer, rows As Integer) As ADKERROR
        Dim s = GetStruct(handle)
        If s Is Nothing OrElse GetStruct(rows) Is Nothing Then Return Fail(ERR_HANDLE, field, 0, 5)
        s.RowArray = rows
        Return Ok()
    End Function

    ''' <summary>Loads row index of the head's rows into the row struct.</summary>
    Public Shared Function AdkGetData(handle As Integer, field As Integer, index As Integer, ByRef row As Integer) As ADKERROR
        SyncLock Lock
            Dim s = GetStruct(handle)
            If s Is Nothing Then Return Fail(ERR_HANDLE, field, 0, 6)
            Dim rows = HeadRows(s)
            If index < 0 OrElse index >= rows.Count Then Return Fail(ERR_NOT_FOUND, field, s.Table, 6)
            If GetStruct(row) Is Nothing Then row = AdkCreateData(s.Table + 1)
            Structs(row).Fields = New Dictionary(Of Integer, Object)(rows(index))
            Return Ok()
        End SyncLock
    End Function

    Private Shared Function HeadRows(s As Struct) As List(Of Dictionary(Of Integer, Object))
        If s.RowArray > 0 AndAlso GetStruct(s.RowArray) IsNot Nothing Then
            Dim rows = Structs(s.RowArray).RowHandles.Select(Function(r) New Dictionary(Of Integer, Object)(Structs(r).Fields)).ToList
            Dim n = CInt(FieldOf(s.Fields, NROWS_FIELD, CDbl(rows.Count)))
            Return rows.Take(Math.Min(n, rows.Count)).ToList
        End If
        Return If(s.Rows, New List(Of Dictionary(Of Integer, Object)))
    End Function

#End Region

#Region "Fields"

    Public Shared Function AdkSetStr(handle As Integer, field As Integer, value As String) As ADKERROR
        Return SetField(handle, field, If(value, ""))
    End Function

    Public Shared Function AdkSetDouble(handle As Integer, field As Integer, value As Double) As ADKERROR
        Return SetField(handle, field, value)
    End Function

    Public Shared Function AdkSetBool(handle As Integer, field As Integer, value As Integer) As ADKERROR
        Return SetField(handle, field, value <> 0)
    End Function

    Public Shared Function AdkSetDate(handle As Integer, field As Integer, value As Integer) As ADKERROR
        Return SetField(handle, field, value)
    End Function

    Public Shared Function AdkGetStr(handle As Integer, field As Integer, ByRef value As String, length As Integer) As ADKERROR
        Dim s = GetStruct(handle)
        If s Is Nothing Then Return Fail(ERR_HANDLE, field, 0, 7)
        value = Cut(CStr(FieldOf(s.Fields, field, "")), length)
        Return Ok()
    End Function

    Public Shared Function AdkGetDouble(handle As Integer, field As Integer, ByRef value As Double) As ADKERROR
        Dim s = GetStruct(handle)
        If s Is Nothing Then Return Fail(ERR_HANDLE, field, 0, 8)
        value = Val(FieldOf(s.Fields, field, 0.0))
        Return Ok()
    End Function

    Public Shared Function AdkGetBool(handle As Integer, field As Integer, ByRef value As Boolean) As ADKERROR
        Dim s = GetStruct(handle)
        If s Is Nothing Then Return Fail(ERR_HANDLE, field, 0, 9)
        value = CBool(FieldOf(s.Fields, field, False))
        Return Ok()
    End Function

    Public Shared Function AdkGetDate(handle As Integer, field As Integer, ByRef value As Integer) As ADKERROR
        Dim s = GetStruct(handle)
        If s Is Nothing Then Return Fail(ERR_HANDLE, field, 0, 10)
        value = CInt(Val(FieldOf(s.Fields, field, 0)))
        Return Ok()
    End Function

    Public Shared Function AdkGetTimestampField(handle As Integer, ByRef field As Integer) As ADKERROR
        If GetStruct(handle) Is Nothing Then Return Fail(ERR_HANDLE, 0, 0, 11)
        field = TIMESTAMP_FIELD
        Return Ok()
    End Function

    Private Shared Function SetField(handle As Integer, field As Integer, value As Object) As ADKERROR
        Dim s = GetStruct(handle)
        If s Is Nothing Then Return Fail(ERR_HANDLE, field, 0, 12)
        s.Fields(field) = value
        Return Ok()
    End Function

    Private Shared Function FieldOf(fields As Dictionary(Of Integer, Object), field As Integer, [default] As Object) As Object
        Dim v As Object = Nothing
        Return If(fields.TryGetValue(field, v), v, [default])
    End Function

#End Region

#Region "Dates: seconds from 2000-01-01"

    Private Shared ReadOnly Epoch As New DateTime(2000, 1, 1)

    Public Shared Function AdkDateToLong(text As String, ByRef value As Integer) As ADKERROR
        Return AdkDateTimeToLong(text, value)
    End Function

    Public Shared Function AdkDateTimeToLong(text As String, ByRef value As Integer) As ADKERROR
        Dim d As DateTime
        If Not DateTime.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return Fail(ERR_DATE, 0, 0, 13)
        value = ToLong(d)
        Return Ok()
    End Function

    Public Shared Function AdkLongToDate(value As Integer, ByRef text As String, length As Integer) As ADKERROR
        text = Cut(Epoch.AddSeconds(value).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture), length)
        Return Ok()
    End Function

    Public Shared Function AdkLongToDateTime(value As Integer, ByRef text As String, length As Integer) As ADKERROR
        text = Cut(Epoch.AddSeconds(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture), length)
        Return Ok()
    End Function

    Private Shared Function ToLong(d As DateTime) As Integer
        Return CInt((d - Epoch).TotalSeconds)
    End Function

#End Region

#Region "Finding"

    Public Shared Function AdkSetSortOrder(handle As Integer, order As ADK_SORT_ORDER) As ADKERROR
        Dim s = GetStruct(handle)
        If s Is Nothing Then Return Fail(ERR_HANDLE, 0, 0, 14)
        If Not SortKeys.ContainsKey(order) Then Return Fail(ERR_SORT_ORDER, 0, s.Table, 14)
        s.Sort = order
        Return Ok()
    End Function

    Public Shared Function AdkFirst(handle As Integer) As ADKERROR
        SyncLock Lock
            Dim s = GetStruct(handle)
            If s Is Nothing Then Return Fail(ERR_HANDLE, 0, 0, 15)
            If CompanyPath Is Nothing Then Return Fail(ERR_NOT_OPEN, 0, s.Table, 15)
            s.Cursor = Sorted(s)
            Return MoveTo(s, 0, ERR_NO_RECORDS, 15)
        End SyncLock
    End Function

    Public Shared Function AdkNext(handle As Integer) As ADKERROR
        SyncLock Lock
            Dim s = GetStruct(handle)
            If s Is Nothing Then Return Fail(ERR_HANDLE, 0, 0, 16)
            Return MoveTo(s, s.Pos + 1, ERR_EOF, 16)
        End SyncLock
    End Function

    ''' <summary>Finds the record whose table key equals the struct's key fields.</summary>
    Public Shared Function AdkFind(handle As Integer) As ADKERROR
        Dim s = GetStruct(handle)
        If s Is Nothing Then Return Fail(ERR_HANDLE, 0, 0, 17)
        s.Sort = -1
        Return AdkFind2(handle, 0)
    End Function

    ''' <summary>
    ''' Goes to the first record at or after the key set in the struct, in the sort order, and
    ''' succeeds when its key fields equal those set (in the timestamp order, any later change).
    ''' AdkNext then walks on in the same order.
    ''' </summary>
    Public Shared Function AdkFind2(handle As Integer, mode As Integer) As ADKERROR
        SyncLock Lock
            Dim s = GetStruct(handle)
            If s Is Nothing Then Return Fail(ERR_HANDLE, 0, 0, 18)
            If CompanyPath Is Nothing Then Return Fail(ERR_NOT_OPEN, 0, s.Table, 18)
            Dim keys = KeyFields(s).Where(Function(k) s.Fields.ContainsKey(k)).ToArray
            Dim all = Sorted(s)
            Dim i = all.FindIndex(Function(r) Compare(r.Fields, s.Fields, keys) >= 0)
            If i < 0 OrElse (s.Sort <> 220 AndAlso Compare(all(i).Fields, s.Fields, keys) <> 0) Then Return Fail(ERR_NOT_FOUND, keys.FirstOrDefault, s.Table, 18)
            s.Cursor = all
            Return MoveTo(s, i, ERR_NOT_FOUND, 18)
        End SyncLock
    End Function

    ''' <summary>
    ''' Goes to the first record at or after the key set in the struct. Text key fields that are set
    ''' also bound the walk: AdkNext ends where they no longer match.
    ''' </summary>
    Public Shared Function AdkFindEx(handle As Integer, mode As ADK_FIND_EX_MODES) As ADKERROR
        SyncLock Lock
            Dim s = GetStruct(handle)
            If s Is Nothing Then Return Fail(ERR_HANDLE, 0, 0, 19)
            If CompanyPath Is Nothing Then Return Fail(ERR_NOT_OPEN, 0, s.Table, 19)
            Dim keys = KeyFields(s).Where(Function(k) s.Fields.ContainsKey(k)).ToArray
            Dim texts = keys.Where(Function(k) TypeOf s.Fields(k) Is String).ToArray
            s.Cursor = Sorted(s).Where(Function(r) Compare(r.Fields, s.Fields, keys) >= 0 AndAlso Compare(r.Fields, s.Fields, texts) = 0).ToList
            Return MoveTo(s, 0, ERR_NOT_FOUND, 19)
        End SyncLock
    End Function

    Private Shared Function MoveTo(s As Struct, pos As Integer, code As Integer, fn As Integer) As ADKERROR
        If pos >= s.Cursor.Count Then
            s.Pos = s.Cursor.Count
            Return Fail(code, 0, s.Table, fn)
        End If
        s.Pos = pos
        Load(s, s.Cursor(pos))
        Return Ok()
    End Function

    Private Shared Sub Load(s As Struct, r As Rec)
        s.Current = r.Id
        s.Fields = New Dictionary(Of Integer, Object)(r.Fields)
        s.Rows = r.Rows.Select(Function(x) New Dictionary(Of Integer, Object)(x)).ToList
        s.RowArray = 0
    End Sub

    Private Shared Function KeyFields(s As Struct) As Integer()
        If s.Sort >= 0 Then Return SortKeys(s.Sort)
        Return If(TableKeys.ContainsKey(s.Table), TableKeys(s.Table), New Integer() {})
    End Function

    Private Shared Function Sorted(s As Struct) As List(Of Rec)
        Dim keys = KeyFields(s)
        Dim list = Records(s.Table).Where(Function(r) s.Sort <> 62 OrElse Val(FieldOf(r.Fields, 62, 0.0)) <> 0).ToList
        ' OrderBy is stable, so records with equal keys stay in the order they were added.
        Return list.OrderBy(Function(r) r, Comparer(Of Rec).Create(Function(a, b) Compare(a.Fields, b.Fields, keys))).ToList
    End Function

    Private Shared Function Compare(a As Dictionary(Of Integer, Object), b As Dictionary(Of Integer, Object), keys As Integer()) As Integer
        For Each k In keys
            Dim x = FieldOf(a, k, Nothing), y = FieldOf(b, k, Nothing)
            Dim c As Integer
            If TypeOf x Is String OrElse TypeOf y Is String Then
                c = String.Compare(CStr(If(x, "")), CStr(If(y, "")), StringComparison.OrdinalIgnoreCase)
            Else
                c = Val(If(x, 0)).CompareTo(Val(If(y, 0)))
            End If
            If c <> 0 Then Return c
        Next
        Return 0
    End Function

#End Region

#Region "Writing"

    Public Shared Function AdkAdd(handle As Integer) As ADKERROR
        SyncLock Lock
            Dim s = GetStruct(handle)
            If s Is Nothing Then Return Fail(ERR_HANDLE, 0, 0, 20)
            If CompanyPath Is Nothing Then Return Fail(ERR_NOT_OPEN, 0, s.Table, 20)
            Dim list = Records(s.Table)
            Dim r As New Rec With {.Id = If(list.Count = 0, 1, list.Max(Function(x) x.Id) + 1),
                                   .Fields = New Dictionary(Of Integer, Object)(s.Fields), .Rows = HeadRows(s)}
            If (s.Table = 2 OrElse s.Table = 6) AndAlso Val(FieldOf(r.Fields, 0, 0.0)) = 0 Then
                r.Fields(0) = CDbl(If(list.Count = 0, 0, list.Max(Function(x) Val(FieldOf(x.Fields, 0, 0.0)))) + 1)
            End If
            If TableKeys.ContainsKey(s.Table) AndAlso list.Any(Function(x) Compare(x.Fields, r.Fields, TableKeys(s.Table)) = 0) Then
                Return Fail(ADK_ERR_DUPLICATE_ENTRY, TableKeys(s.Table)(0), s.Table, 20)
            End If
            Dim e = Apply(r, s.Table, True)
            If e.lRc <> 0 Then Return e
            list.Add(r)
            Save(s.Table)
            Load(s, r)
            Return Ok()
        End SyncLock
    End Function

    Public Shared Function AdkUpdate(handle As Integer) As ADKERROR
        SyncLock Lock
            Dim s = GetStruct(handle)
            If s Is Nothing Then Return Fail(ERR_HANDLE, 0, 0, 21)
            Dim r = If(CompanyPath Is Nothing, Nothing, Records(s.Table).FirstOrDefault(Function(x) x.Id = s.Current))
            If r Is Nothing Then Return Fail(ERR_NO_CURRENT, 0, s.Table, 21)
            Dim changed As New Rec With {.Id = r.Id, .Fields = New Dictionary(Of Integer, Object)(s.Fields), .Rows = HeadRows(s)}
            Dim e = Apply(changed, s.Table, False)
            If e.lRc <> 0 Then Return e
            r.Fields = changed.Fields
            r.Rows = changed.Rows
            Save(s.Table)
            Load(s, r)
            Return Ok()
        End SyncLock
    End Function

    ''' <summary>What the host program does with a record it stores.</summary>
    Private Shared Function Apply(r As Rec, table As Integer, isNew As Boolean) As ADKERROR
        r.Fields(TIMESTAMP_FIELD) = ToLong(DateTime.Now)
        Select Case table
            Case 2, 6 ' order and invoice heads
                Dim customer = Find(0, CStr(FieldOf(r.Fields, 14, "")))
                If customer Is Nothing Then Return Fail(ERR_NOT_FOUND, 14, 0, 20)
                For Each pair In {({15, 1}), ({16, 3}), ({18, 6}), ({19, 7})}
                    If CStr(FieldOf(r.Fields, pair(0), "")).Length = 0 Then r.Fields(pair(0)) = FieldOf(customer.Fields, pair(1), "")
                Next
                Dim incl As Double = 0, excl As Double = 0
                For Each row In r.Rows
                    Dim number = CStr(FieldOf(row, 0, ""))
                    Dim percent = VatOfRow(row)
                    If CStr(FieldOf(row, 19, "")) <> "T" AndAlso number.Length > 0 Then
                        Dim article = Find(1, number)
                        If article Is Nothing Then Return Fail(ERR_ARTICLE_MISSING, 0, table + 1, 20)
                        If CStr(FieldOf(row, 14, "")).Length = 0 Then row(14) = FieldOf(article.Fields, 1, "")
                        If CStr(FieldOf(row, 15, "")).Length = 0 Then row(15) = FieldOf(article.Fields, 7, "")
                        Dim qty = Val(FieldOf(row, 2, FieldOf(row, 3, 0.0)))
                        row(9) = Math.Round(qty * Val(FieldOf(row, 5, 0.0)) * (1 - Val(FieldOf(row, 7, 0.0)) / 100), 2)
                    End If
                    Dim total = Val(FieldOf(row, 9, 0.0))
                    If CBool(FieldOf(r.Fields, 41, False)) Then
                        incl += total : excl += total / (1 + percent / 100)
                    Else
                        excl += total : incl += total * (1 + percent / 100)
                    End If
                Next
                If Not r.Fields.ContainsKey(NROWS_FIELD) Then r.Fields(NROWS_FIELD) = CDbl(r.Rows.Count)
                r.Fields(61) = Math.Round(incl, 2)
                r.Fields(98) = Math.Round(excl, 2)
                r.Fields(99) = Math.Round(incl - excl, 2)
                r.Fields(96) = r.Fields(61)
                If table = 6 Then
                    If Not r.Fields.ContainsKey(9) Then r.Fields(9) = CInt(FieldOf(r.Fields, 8, 0)) + 30 * 86400
                    If CStr(FieldOf(r.Fields, 112, "")).Length = 0 Then r.Fields(112) = Ocr(CStr(r.Fields(0)))
                    r.Fields(62) = Math.Round(incl - Paid(Val(r.Fields(0))), 2)
                End If
            Case 62 ' payment on an invoice
                Dim invoice = Records(6).FirstOrDefault(Function(x) Val(FieldOf(x.Fields, 0, 0.0)) = Val(FieldOf(r.Fields, 1, 0.0)))
                If invoice Is Nothing Then Return Fail(ERR_NOT_FOUND, 1, 6, 20)
                If isNew Then
                    invoice.Fields(62) = Math.Round(Val(FieldOf(invoice.Fields, 61, 0.0)) - Paid(Val(r.Fields(1))) - Val(FieldOf(r.Fields, 7, 0.0)), 2)
                    Save(6)
                End If
            Case 30 ' stock transaction: the quantity leaves the article's stock
                Dim article = Find(1, CStr(FieldOf(r.Fields, 2, "")))
                If article Is Nothing Then Return Fail(ERR_ARTICLE_MISSING, 2, 1, 20)
                Dim qty = Val(FieldOf(r.Fields, 5, 0.0))
                article.Fields(47) = Val(FieldOf(article.Fields, 47, 0.0)) - qty
                Save(1)
                Dim stock = Find(28, CStr(r.Fields(2)))
                If stock IsNot Nothing Then stock.Fields(7) = Val(FieldOf(stock.Fields, 7, 0.0)) - qty : Save(28)
            Case 28 ' stock-taking: counted quantity against the quantity in stock
                r.Fields(8) = Val(FieldOf(r.Fields, 5, 0.0)) - Val(FieldOf(r.Fields, 7, 0.0))
                r.Fields(6) = r.Fields(TIMESTAMP_FIELD)
        End Select
        Return Ok()
    End Function

    Private Shared Function Paid(invoiceNumber As Double) As Double
        Return Records(62).Where(Function(p) Val(FieldOf(p.Fields, 1, 0.0)) = invoiceNumber).Sum(Function(p) Val(FieldOf(p.Fields, 7, 0.0)))
    End Function

    ''' <summary>Invoice number followed by its Luhn check digit.</summary>
    Private Shared Function Ocr(number As String) As String
        Dim sum = 0
        For i = 0 To number.Length - 1
            Dim d = (Asc(number(number.Length - 1 - i)) - 48) * If(i Mod 2 = 0, 2, 1)
            sum += d \ 10 + d Mod 10
        Next
        Return number & ((10 - sum Mod 10) Mod 10).ToString
    End Function

    Private Shared Function Find(table As Integer, key As String) As Rec
        Return Records(table).FirstOrDefault(Function(x) String.Equals(CStr(FieldOf(x.Fields, 0, "")), key, StringComparison.OrdinalIgnoreCase))
    End Function

#End Region

#Region "VAT and prices"

    ''' <summary>The VAT rate of a VAT code: 0 is none, 1 to 4 are the company's four rates (table 58).</summary>
    Private Shared Function RateOfCode(code As String) As Double?
        Dim rates = Records(58).FirstOrDefault
        If code = "0" Then Return 0
        If rates Is Nothing OrElse Not {"1", "2", "3", "4"}.Contains(code) Then Return Nothing
        Return Val(FieldOf(rates.Fields, CInt(code) - 1, 0.0))
    End Function

    ''' <summary>Article -> accounting code (field 5) -> its VAT code (table 23, field 9) -> rate.</summary>
    Private Shared Function VatOfArticle(number As String) As Double?
        Dim article = Find(1, number)
        If article Is Nothing Then Return Nothing
        Dim code = Find(23, CStr(FieldOf(article.Fields, 5, "")))
        If code Is Nothing Then Return Nothing
        Return RateOfCode(CStr(FieldOf(code.Fields, 9, "")))
    End Function

    Private Shared Function VatOfRow(row As Dictionary(Of Integer, Object)) As Double
        Dim rate = RateOfCode(CStr(FieldOf(row, 16, "")))
        If rate Is Nothing Then rate = VatOfArticle(CStr(FieldOf(row, 0, "")))
        Return If(rate, 25)
    End Function

    Public Shared Function AdkGetVatpercentOnArticle(articleNumber As String, ByRef percent As Double) As ADKERROR
        SyncLock Lock
            If CompanyPath Is Nothing Then Return Fail(ERR_NOT_OPEN, 0, 1, 22)
            Dim rate = VatOfArticle(articleNumber)
            If rate Is Nothing Then Return Fail(ERR_NOT_FOUND, 5, If(Find(1, articleNumber) Is Nothing, 1, 23), 22)
            percent = rate.Value
            Return Ok()
        End SyncLock
    End Function

    ''' <summary>
    ''' The article's price in the customer's price list (customer field 43, else the first list),
    ''' turned into a price including or excluding VAT as inclVat asks.
    ''' </summary>
    Public Shared Function AdkGetCustomerPrice(customerNumber As String, articleNumber As String, quantity As Double, [date] As Integer, currency As Integer, inclVat As Integer, discount As Integer, ByRef price As Double) As ADKERROR
        SyncLock Lock
            If CompanyPath Is Nothing Then Return Fail(ERR_NOT_OPEN, 0, 0, 23)
            Dim customer = Find(0, customerNumber)
            If customer Is Nothing Then Return Fail(ERR_NOT_FOUND, 0, 0, 23)
            Dim listCode = CStr(FieldOf(customer.Fields, 43, ""))
            Dim list = If(listCode.Length > 0, Find(26, listCode), Records(26).FirstOrDefault)
            If list Is Nothing Then Return Fail(ERR_NOT_FOUND, 43, 26, 23)
            Dim p = Records(37).FirstOrDefault(Function(x) Compare(x.Fields, New Dictionary(Of Integer, Object) From {{0, list.Fields(0)}, {1, articleNumber}}, {0, 1}) = 0)
            If p Is Nothing Then Return Fail(ERR_NOT_FOUND, 1, 37, 23)
            Dim factor = 1 + If(VatOfArticle(articleNumber), 25) / 100
            price = Val(FieldOf(p.Fields, 3, 0.0))
            Dim listIncl = CBool(FieldOf(list.Fields, 4, False))
            If listIncl AndAlso inclVat = 0 Then price /= factor
            If Not listIncl AndAlso inclVat <> 0 Then price *= factor
            price = Math.Round(price, 2)
            Return Ok()
        End SyncLock
    End Function

#End Region

#Region "Store"

    Private Shared Function GetStruct(handle As Integer) As Struct
        Dim s As Struct = Nothing
        SyncLock Lock
            Structs.TryGetValue(handle, s)
        End SyncLock
        Return s
    End Function

    Private Shared Function Records(table As Integer) As List(Of Rec)
        If Not Tables.ContainsKey(table) Then
            Dim list As New List(Of Rec)
            Dim file = Path.Combine(CompanyPath, $"T{table}.xml")
            If IO.File.Exists(file) Then
                For Each e In XElement.Load(file).Elements("R")
                    list.Add(New Rec With {.Id = CInt(e.@Id), .Fields = ReadFields(e),
                                           .Rows = e.Elements("Row").Select(Function(x) ReadFields(x)).ToList})
                Next
            End If
            Tables(table) = list
        End If
        Return Tables(table)
    End Function

    Private Shared Sub Save(table As Integer)
        Dim root As New XElement("Table", New XAttribute("Id", table))
        For Each r In Records(table)
            root.Add(New XElement("R", New XAttribute("Id", r.Id), WriteFields(r.Fields), r.Rows.Select(Function(x) New XElement("Row", WriteFields(x)))))
        Next
        root.Save(Path.Combine(CompanyPath, $"T{table}.xml"))
    End Sub

    Private Shared Function WriteFields(fields As Dictionary(Of Integer, Object)) As IEnumerable(Of XElement)
        Return fields.OrderBy(Function(f) f.Key).Select(Function(f) New XElement("F", New XAttribute("Id", f.Key),
            New XAttribute("T", If(TypeOf f.Value Is String, "S", If(TypeOf f.Value Is Boolean, "B", If(TypeOf f.Value Is Integer, "I", "D")))),
            Convert.ToString(f.Value, CultureInfo.InvariantCulture)))
    End Function

    Private Shared Function ReadFields(e As XElement) As Dictionary(Of Integer, Object)
        Dim d As New Dictionary(Of Integer, Object)
        For Each f In e.Elements("F")
            Select Case f.@T
                Case "S" : d(CInt(f.@Id)) = f.Value
                Case "B" : d(CInt(f.@Id)) = Boolean.Parse(f.Value)
                Case "I" : d(CInt(f.@Id)) = Integer.Parse(f.Value, CultureInfo.InvariantCulture)
                Case Else : d(CInt(f.@Id)) = Double.Parse(f.Value, CultureInfo.InvariantCulture)
            End Select
        Next
        Return d
    End Function

    Private Shared Function Cut(text As String, length As Integer) As String
        Return If(text.Length > length, text.Substring(0, Math.Max(length, 0)), text)
    End Function

    Private Shared Function Ok() As ADKERROR
        Return New ADKERROR
    End Function

    Private Shared Function Fail(code As Integer, field As Integer, table As Integer, fn As Integer) As ADKERROR
        Return New ADKERROR With {.lRc = code, .lField = field, .lDbTable = table, .lFunction = fn}
    End Function

#End Region

End Class
