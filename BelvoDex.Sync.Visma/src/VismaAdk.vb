' Wraps the AdkNetWrapper API to open a company, read company and program facts, and create, look
' up or update articles, payment ways, accounts, customers and price rows. Each operation creates
' a data struct with AdkCreateData, then sets fields, finds or steps through records, adds or
' updates, and deletes the struct in its Finally block. Every wrapper result is stored in the
' shared [error] field, and ErrorHandler reads that field, so a result must be stored before
' ErrorHandler is called. Article and price operations run only when AdkVersion reports Admin500,
' Admin1000 or Admin2000; for other editions they return False or an empty table.
Imports System.Runtime.CompilerServices
Imports System.Data.SqlClient
Imports AdkNetWrapper.Api

Partial Public Class VismaAdk
    ''' <summary>
    ''' Result of the most recent wrapper call. ErrorHandler takes its code, text and detail fields
    ''' from here, so every call that is checked must assign to it first.
    ''' </summary>
    Private [error] As ADKERROR
    ''' <summary>
    ''' Cached edition. It stays Unknown until AdkVersion is read, and AdkFriendlyVersionName
    ''' queries only while it is still Unknown.
    ''' </summary>
    Dim _AdkVersion As Version = Version.Unknown
    Dim myAccount As String = ""
    Dim myPurchaseAccount As String = ""
    Dim myVatNo As String = ""
    ''' <summary>
    ''' Filled by HasFourDecimals through AdkGetBool. If ErrorHandler tolerates a failed read, the
    ''' previous value is kept and returned.
    ''' </summary>
    Dim myFourDecimals As Boolean = False

    Public Event InvoiceRowAdded As InvoiceRowAddedEventHandler
    Public Event OrderRowAdded As OrderRowAddedEventHandler
    Public Event GetInventoryArticle As GetInventoryArticleEventHandler

    ''' <summary>
    ''' Appends a timestamped line to a log file for the current day, but only when the registry
    ''' value Type under Log is non-zero. Any exception, from the registry, the folder or the write,
    ''' is swallowed, so logging never interrupts the caller.
    ''' </summary>
    Public Shared Sub DebugLogg(message As String)
        Try
            If Core.GetRegistryValue("Type", 0, "Log", "BelvoDex") = 0 Then
                Return
            End If

            ' Without a Path value in the registry, the log goes to BelvoDex\Loggfiler under My
            ' Documents; the folder is created on first use.
            Dim folder As String = Core.GetRegistryValue("Path", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\BelvoDex\Loggfiler", "Log", "BelvoDex")
            If Not IO.Directory.Exists(folder) Then IO.Directory.CreateDirectory(folder)

            ' In the format, index 0 is the line break, 1 the time, 2 a tab and 3 the message,
            ' giving "HH:mm:ss<tab>message<CRLF>". The file name carries the date as yyyy-MM-dd,
            ' and True appends to that day's file instead of replacing it.
            My.Computer.FileSystem.WriteAllText(folder & String.Format("\BelvoDex Debug {0:yyyy-MM-dd}.log", Now), String.Format("{1:HH:mm:ss}{2}{3}{0}", vbCrLf, DateTime.Now, vbTab, message), True)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Opens the company with AdkOpenEx, passing 1 or 0 for apiLogg. On a non-zero code it fetches
    ''' the error text and throws it as the message. This path keeps its result in a local and does
    ''' not use [error] or ErrorHandler.
    ''' </summary>
    Sub New(companyPath As String, commonPath As String, Optional apiLogg As Boolean = False)
        Try
            Dim _error As ADKERROR = New ADKERROR()
            _error = AdkNetWrapper.Api.AdkOpenEx(commonPath, companyPath, IIf(apiLogg, 1, 0))
            If (_error.lRc <> 0) Then
                ' The 200-character buffer matches the size passed to AdkGetErrorText, which
                ' writes the text into it.
                Dim info As String = New String(" "c, 200)
                Dim length As Integer = Fix(0)
                AdkNetWrapper.Api.AdkGetErrorText(_error, length, info, 200)
                Throw New Exception(info)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Makes no AdkOpenEx call, unlike the constructor above.
    ''' </summary>
    Sub New()
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the AdkClose result code unchanged and does not check it.
    ''' </summary>
    Public Function Close() As Integer
        Try
            Return AdkNetWrapper.Api.AdkClose()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Calls AdkGetAdmSize on every read, which fills _AdkVersion before it is returned, so each
    ''' read also refreshes the cache. The 44-character text buffer is filled but its contents are
    ''' not used.
    ''' </summary>
    Public ReadOnly Property AdkVersion() As Version
        Get
            Try
                Dim sVer As String
                sVer = New String(" ", 44)
                AdkNetWrapper.Api.AdkGetAdmSize(_AdkVersion, sVer, sVer.Length)
                Return _AdkVersion
            Catch ex As Exception
                Throw ex
            Finally

            End Try
        End Get
    End Property
    ''' <summary>
    ''' Returns the program's major and minor numbers. UpdateArticle tests Major against 2014 to
    ''' choose the maximum name length.
    ''' </summary>
    Public ReadOnly Property GetVersion() As AdkVersion
        Get
            Dim major As Long = 0
            Dim minor As Long = 0
            Try
                AdkNetWrapper.Api.AdkGetVersion(major, minor)
                Return New AdkVersion() With {
                    .Major = major,
                    .Minor = minor
                    }
            Catch ex As Exception
                Throw ex
            Finally

            End Try
        End Get
    End Property
    ''' <summary>
    ''' Reads a boolean from a type-27 struct without first positioning on a record, unlike
    ''' ClientName and DefaultAccountingCode, which call AdkFirst.
    ''' </summary>
    Public ReadOnly Property HasFourDecimals() As Boolean
        Get
            Dim myAdk As Integer = AdkNetWrapper.Api.AdkCreateData(27)
            Try
                [error] = AdkNetWrapper.Api.AdkGetBool(myAdk, 72, myFourDecimals)
                If (Me.error.lRc <> 0) Then
                    Me.ErrorHandler()
                End If
            Catch ex As Exception
                Throw ex
            Finally
                ' Deletes only a handle the wrapper actually returned. Because it sits in Finally,
                ' the struct is released even when ErrorHandler throws; every method below follows
                ' the same pattern.
                If myAdk > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(myAdk)

            End Try
            Return myFourDecimals
        End Get
    End Property

    ''' <summary>
    ''' Moves to the first type-27 record and reads field 67 into a 6-character buffer. AddArticle
    ''' writes this value into every new article.
    ''' </summary>
    Private ReadOnly Property DefaultAccountingCode() As String
        Get
            Dim myAdk As Integer = AdkNetWrapper.Api.AdkCreateData(27)
            Try
                [error] = AdkNetWrapper.Api.AdkFirst(myAdk)
                Dim _code As New String(" "c, 6)
                AdkNetWrapper.Api.AdkGetStr(myAdk, 67, _code, _code.Length)
                Return _code
            Catch ex As Exception
                Throw ex
            Finally
                If myAdk > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(myAdk)

            End Try
        End Get
    End Property
    ''' <summary>
    ''' Queries the version only while the cache is Unknown, then maps the edition to a display
    ''' name. Admin200 is labelled as not supported, and any other value gives the Swedish word for
    ''' unknown.
    ''' </summary>
    Public ReadOnly Property AdkFriendlyVersionName() As String
        Get
            If _AdkVersion = Version.Unknown Then
                _AdkVersion = Me.AdkVersion
            End If
            Select Case _AdkVersion
                Case Version.Admin2000
                    Return "Visma Administration 2000"
                Case Version.Admin1000
                    Return "Visma Administration 1000"
                Case Version.Admin500
                    Return "Visma Administration 500"
                Case Version.Forening
                    Return "Visma Förening"
                Case Version.Admin200
                    Return "Visma Administration 200 (Stöds ej)"
                Case Else
                    Return "Okänd"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads field 0 of the first type-27 record into a 50-character buffer and returns that buffer
    ''' as filled.
    ''' </summary>
    Public ReadOnly Property ClientName() As String
        Get
            Dim myAdk As Integer = AdkNetWrapper.Api.AdkCreateData(27)
            Try
                [error] = AdkNetWrapper.Api.AdkFirst(myAdk)
                Dim _name As New String(" "c, 50)
                AdkNetWrapper.Api.AdkGetStr(myAdk, 0, _name, _name.Length)
                Return _name
            Catch ex As Exception
                Throw ex
            Finally
                If myAdk > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(myAdk)

            End Try
        End Get
    End Property

    ''' <summary>
    ''' Holds the text of the last error that ErrorHandler handled, including tolerated codes, so a
    ''' caller can inspect it after a call that returned normally.
    ''' </summary>
    Public ErrorMessage As String = ""
    ''' <summary>
    ''' Always fetches the error text for [error] into ErrorMessage. Codes 560 and 1010 return
    ''' without throwing, so the caller simply goes on to its next step. Any other code throws with
    ''' the text, the caller's info and the code, field, table, function and program-part values;
    ''' for example, AddArticle("A1") failing on AdkAdd throws "&lt;text&gt; A1 (No=… Field=… …)".
    ''' </summary>
    Private Sub ErrorHandler(Optional info As String = "")
        Dim message As String = New String(" "c, 200)
        Dim length As Integer = Fix(0)
        AdkNetWrapper.Api.AdkGetErrorText([error], length, message, 200)
        Me.ErrorMessage = message

        Select Case Me.error.lRc
            Case 560, 1010
                Return
            Case Else
                Throw New Exception(String.Format("{0} {1} (No={2} Field={3} Table={4} Function={5} Program={6})", message, info, [error].lRc, [error].lField, [error].lDbTable, [error].lFunction, [error].lProgramPart))
        End Select
    End Sub

#Region "Artiklar"

    ''' <summary>
    ''' Refuses numbers longer than 16 characters: it writes an event-log error and returns False
    ''' before any record is written, so a 17-character number adds nothing. For supported editions
    ''' it sets the default accounting code, then the number, then calls AdkAdd. Other editions
    ''' return False.
    ''' </summary>
    Public Function AddArticle(articleNumber As String) As Boolean
        Dim myAdk As Integer = AdkNetWrapper.Api.AdkCreateData(1)
        Try
            If articleNumber.Length > 16 Then
                Core.WriteEventLog("Artikelnummer " & articleNumber & " i Visma Administration får inte vara längre än 16 tecken!", EventLogEntryType.Error, 0, 0, "Sync Center")
                Return False
            End If

            ' Because Or does not short-circuit, all three comparisons run, and each reads
            ' AdkVersion and calls AdkGetAdmSize again.
            If Me.AdkVersion = Version.Admin500 Or Me.AdkVersion = Version.Admin1000 Or Me.AdkVersion = Version.Admin2000 Then
                Dim accCode = DefaultAccountingCode
                [error] = AdkNetWrapper.Api.AdkSetStr(myAdk, 5, accCode)
                If ([error].lRc <> 0) Then Me.ErrorHandler(articleNumber)

                [error] = AdkNetWrapper.Api.AdkSetStr(myAdk, 0, articleNumber)
                If ([error].lRc <> 0) Then Me.ErrorHandler(articleNumber)

                [error] = AdkNetWrapper.Api.AdkAdd(myAdk)
                If ([error].lRc <> 0) Then Me.ErrorHandler(articleNumber)

                Return True
            End If
            Return False
        Catch ex As Exception
            Throw ex
        Finally
            If myAdk > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(myAdk)

        End Try
    End Function
    ''' <summary>
    ''' Creates or updates an article by number. First it makes sure the group and unit exist. Then
    ''' it finds the article under sort order 16, adds it if missing, writes the fields, saves with
    ''' AdkUpdate and finally sets the sales price. msg summarizes the input and is passed as
    ''' context in every error.
    ''' </summary>
    Public Function UpdateArticle(number As String, name As String, barcode As String, purchasePrice As Double, sellPriceInclVat As Double, groupNumber As String, groupDescription As String, unitCode As String, priceListCode As String, stockquantity As Decimal) As Boolean
        Dim myAdk As Integer = AdkNetWrapper.Api.AdkCreateData(1)
        Dim msg As String = _
            "Nummer: " & number & vbCrLf & _
            "Namn: " & name & vbCrLf & _
            "Streckkod: " & barcode & vbCrLf & _
            "Inköpspris: " & purchasePrice.ToString & vbCrLf & _
            "Försäljningspris: " & sellPriceInclVat.ToString & vbCrLf & _
            "Varugrupp: " & groupNumber & " " & groupDescription & vbCrLf & _
            "Prislista: " & priceListCode & vbCrLf & vbCrLf
        Try
            ' An empty number returns False without touching any register.
            If number.Length = 0 Then Return False

            If Me.AdkVersion = Version.Admin500 Or Me.AdkVersion = Version.Admin1000 Or Me.AdkVersion = Version.Admin2000 Then
                ' With no group given, the first row of GetGroups("") is used. If that table has
                ' no rows, Rows(0) throws and the exception is rethrown below.
                If groupNumber.Length = 0 Then
                    ' Om ingen varugrupp är angiven läggs artikeln i första varugrupp i listan
                    Dim gr As DataTable = GetGroups("")
                    groupNumber = gr.Rows(0)("Number").ToString
                    groupDescription = gr.Rows(0)("Name").ToString
                Else
                    ' A named group goes through UpdateArticleGroup before the article refers to
                    ' it.
                    UpdateArticleGroup(groupNumber, groupDescription, False)
                End If

                ' Sno-pan. Standard är st om inget är angivet
                If unitCode.Length = 0 Then unitCode = "st"
                ' CheckUnit is given the unit code, or "st" when none was given, before field 7 is
                ' set.
                CheckUnit(unitCode)

                myAdk = AdkNetWrapper.Api.AdkCreateData(1)
                [error] = AdkNetWrapper.Api.AdkSetSortOrder(myAdk, CType(16, ADK_SORT_ORDER))
                If ([error].lRc <> 0) Then Me.ErrorHandler(msg)

                [error] = AdkNetWrapper.Api.AdkSetStr(myAdk, 0, number)
                If ([error].lRc <> 0) Then Me.ErrorHandler(msg)

                ' If the number is not found, boolean field 6 is set and the record is added.
                ' Found and new articles then go through the same field writes and AdkUpdate
                ' below.
                [error] = AdkNetWrapper.Api.AdkFind2(myAdk, 0)
                If ([error].lRc <> 0) Then
                    [error] = AdkNetWrapper.Api.AdkSetBool(myAdk, 6, 1)
                    If ([error].lRc <> 0) Then Me.ErrorHandler(msg)

                    [error] = AdkNetWrapper.Api.AdkAdd(myAdk)
                    If ([error].lRc <> 0) Then Me.ErrorHandler(msg)
                End If


                ' Diagnostic only when a debugger is attached: it reads date field 75, converts it
                ' to text and prints it with the number. The record is not changed.
                If Debugger.IsAttached Then
                    Dim testNumber As Integer = 0
                    [error] = AdkNetWrapper.Api.AdkGetDate(myAdk, 75, testNumber)
                    If ([error].lRc <> 0) Then Me.ErrorHandler(msg)

                    Dim testText As String = New String(" "c, 20)
                    [error] = AdkNetWrapper.Api.AdkLongToDateTime(testNumber, testText, testText.Length)
                    If ([error].lRc <> 0) Then Me.ErrorHandler(msg)

                    Console.WriteLine(number & " " & testText)
                End If

                Dim ver = New AdkVersion
                ver = Me.GetVersion
                ' Names are padded before Substring so that short names cannot cause an
                ' out-of-range error, then trimmed. For example, a 45-character name stays whole
                ' on major version 2014 or later but is cut to 30 characters on earlier versions,
                ' while "Ab" stays "Ab".
                If ver.Major >= 2014 Then
                    [error] = AdkNetWrapper.Api.AdkSetStr(myAdk, 1, name.PadRight(60).Substring(0, 60).Trim)
                Else
                    [error] = AdkNetWrapper.Api.AdkSetStr(myAdk, 1, name.PadRight(30).Substring(0, 30).Trim)
                End If

                If ([error].lRc <> 0) Then Me.ErrorHandler(msg)

                ' The barcode gets the same treatment, capped at 32 characters.
                [error] = AdkNetWrapper.Api.AdkSetStr(myAdk, 67, barcode.PadRight(32).Substring(0, 32).Trim)
                If ([error].lRc <> 0) Then Me.ErrorHandler(msg)

                [error] = AdkNetWrapper.Api.AdkSetStr(myAdk, 4, groupNumber)
                If ([error].lRc <> 0) Then Me.ErrorHandler(msg)

                [error] = AdkNetWrapper.Api.AdkSetStr(myAdk, 7, unitCode)
                If ([error].lRc <> 0) Then Me.ErrorHandler(msg)

                ' Stock quantity is written only for Admin500; other editions leave field 9 as it
                ' is.
                If Me.AdkVersion = Version.Admin500 Then
                    [error] = AdkNetWrapper.Api.AdkSetDouble(myAdk, 9, CDbl(stockquantity))
                    If ([error].lRc <> 0) Then Me.ErrorHandler(msg)
                End If

                ' activeSupplier is read only on Admin2000 and stays False on the other editions.
                ' When it is True, neither the purchase price nor the sales price is written.
                Dim activeSupplier As Boolean = False
                If Me.AdkVersion = Version.Admin2000 Then
                    [error] = AdkNetWrapper.Api.AdkGetBool(myAdk, 69, activeSupplier)
                    If ([error].lRc <> 0) Then Me.ErrorHandler(msg)
                End If
                If Not activeSupplier Then
                    [error] = AdkNetWrapper.Api.AdkSetDouble(myAdk, 39, purchasePrice)
                    If ([error].lRc <> 0) Then Me.ErrorHandler(msg)
                End If

                ' Code 1005 from AdkUpdate is ignored here. Any other non-zero code goes through
                ' ErrorHandler, which may still tolerate 560 or 1010.
                [error] = AdkNetWrapper.Api.AdkUpdate(myAdk)
                If ([error].lRc <> 0) Then
                    If [error].lRc <> 1005 Then Me.ErrorHandler(msg)
                End If
                ' The sales price is set through SetPrice only after the article record has been
                ' saved.
                If Not activeSupplier Then Me.SetPrice(number, sellPriceInclVat, priceListCode)
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw ex
        Finally
            If myAdk > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(myAdk)
        End Try
    End Function

    ''' <summary>
    ''' An empty number counts as existing and returns True. Otherwise the lookup uses the same sort
    ''' order 16 and field 0 as UpdateArticle. The AdkSetStr result is not stored, so [error] holds
    ''' the AdkFind2 result. A missing article is logged as information and returns False.
    ''' </summary>
    Public Function CheckIfArticleExists(number As String) As Boolean
        Dim myAdk As Integer = AdkNetWrapper.Api.AdkCreateData(1)
        Try
            If number.Length = 0 Then Return True
            [error] = AdkNetWrapper.Api.AdkSetSortOrder(myAdk, CType(16, ADK_SORT_ORDER))
            If ([error].lRc <> 0) Then Me.ErrorHandler(number)

            AdkNetWrapper.Api.AdkSetStr(myAdk, 0, number)
            [error] = AdkNetWrapper.Api.AdkFind2(myAdk, 0)

            If ([error].lRc <> 0) Then
                Logg(String.Format("Artikel saknas i Visma Administration '{0}'", number), EventLogEntryType.Information)
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        Finally
            If myAdk > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(myAdk)
        End Try
    End Function

    ''' <summary>
    ''' Scans type-39 records from the first one and compares field 0, read into a 6-character
    ''' buffer, with code. An empty register makes AdkFirst fail, so the loop is skipped and the
    ''' method returns False.
    ''' </summary>
    Public Function CheckIfPaywayExists(code As String) As Boolean
        Dim myAdk As Integer = AdkNetWrapper.Api.AdkCreateData(39)
        Try
            [error] = AdkNetWrapper.Api.AdkFirst(myAdk)

            Do While [error].lRc = 0
                Dim sCode As New String(" "c, 6)
                [error] = AdkNetWrapper.Api.AdkGetStr(myAdk, 0, sCode, sCode.Length)
                If ([error].lRc <> 0) Then Me.ErrorHandler()

                If sCode = code Then Return True

                ' A failure from AdkNext that ErrorHandler throws is passed on; one it returns
                ' from ends the loop, because lRc stays non-zero.
                Try
                    [error] = AdkNetWrapper.Api.AdkNext(myAdk)
                    If ([error].lRc <> 0) Then
                        Select Case [error].lRc
                            ' Code 79 leaves lRc non-zero, so the Do While condition ends the scan
                            ' normally.
                            Case 79 ' no more records
                            Case Else
                                Me.ErrorHandler()
                        End Select
                    End If
                Catch ex As Exception
                    Throw
                End Try
            Loop
            Return False
        Catch ex As Exception
            Throw ex
        Finally
            If myAdk > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(myAdk)
        End Try
    End Function

    ''' <summary>
    ''' Writes code, description and account in that order, then adds the record. Unlike AddAccount,
    ''' it does not shorten any value. It returns True whenever ErrorHandler does not throw,
    ''' including after tolerated codes.
    ''' </summary>
    Public Function AddPayway(code As String, description As String, account As String) As Boolean
        Dim myAdk As Integer = AdkNetWrapper.Api.AdkCreateData(39)
        Try
            [error] = AdkNetWrapper.Api.AdkSetStr(myAdk, 0, code)
            If [error].lRc <> 0 Then Me.ErrorHandler()

            [error] = AdkNetWrapper.Api.AdkSetStr(myAdk, 1, description)
            If [error].lRc <> 0 Then Me.ErrorHandler()

            [error] = AdkNetWrapper.Api.AdkSetStr(myAdk, 2, account)
            If [error].lRc <> 0 Then Me.ErrorHandler()

            [error] = AdkNetWrapper.Api.AdkAdd(myAdk)
            If [error].lRc <> 0 Then Me.ErrorHandler()

            Return True
        Catch ex As Exception
            Throw ex
        Finally
            If myAdk > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(myAdk)
        End Try
    End Function

    ''' <summary>
    ''' Looks up field 1 under sort order 21. Any non-zero result from AdkFind2 returns False, and
    ''' nothing is logged. The AdkSetStr result is not stored.
    ''' </summary>
    Public Function CheckIfAccountExists(number As String) As Boolean
        Dim myAdk As Integer = AdkNetWrapper.Api.AdkCreateData(11)
        Try
            [error] = AdkNetWrapper.Api.AdkSetSortOrder(myAdk, CType(21, ADK_SORT_ORDER))
            If [error].lRc <> 0 Then Me.ErrorHandler()

            AdkNetWrapper.Api.AdkSetStr(myAdk, 1, number)

            [error] = AdkNetWrapper.Api.AdkFind2(myAdk, 0)
            If [error].lRc <> 0 Then Return False

            Return True
        Catch ex As Exception
            Throw ex
        Finally
            If myAdk > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(myAdk)
        End Try
    End Function

    ''' <summary>
    ''' The number is capped at 6 characters and the description at 59, each trimmed after padding.
    ''' For example, "1930" stays "1930", and a 70-character description keeps its first 59
    ''' characters.
    ''' </summary>
    Public Function AddAccount(number As String, description As String) As Boolean
        Dim myAdk As Integer = AdkNetWrapper.Api.AdkCreateData(11)
        Try
            [error] = AdkNetWrapper.Api.AdkSetStr(myAdk, 1, number.PadRight(6).Substring(0, 6).Trim)
            If [error].lRc <> 0 Then Me.ErrorHandler()

            [error] = AdkNetWrapper.Api.AdkSetStr(myAdk, 2, description.PadRight(59).Substring(0, 59).Trim)
            If [error].lRc <> 0 Then Me.ErrorHandler()

            [error] = AdkNetWrapper.Api.AdkAdd(myAdk)
            If [error].lRc <> 0 Then Me.ErrorHandler()

            Return True
        Catch ex As Exception
            Throw ex
        Finally
            If myAdk > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(myAdk)
        End Try
    End Function

    ''' <summary>
    ''' Looks up field 0 of a type-0 struct under sort order 0. As in CheckIfAccountExists, any find
    ''' failure returns False.
    ''' </summary>
    Public Function CheckIfCustomerExists(number As String) As Boolean
        Dim myAdk As Integer = AdkNetWrapper.Api.AdkCreateData(0)
        Try
            [error] = AdkNetWrapper.Api.AdkSetSortOrder(myAdk, CType(0, ADK_SORT_ORDER))
            If [error].lRc <> 0 Then Me.ErrorHandler()

            AdkNetWrapper.Api.AdkSetStr(myAdk, 0, number)

            [error] = AdkNetWrapper.Api.AdkFind2(myAdk, 0)
            If [error].lRc <> 0 Then Return False

            Return True
        Catch ex As Exception
            Throw ex
        Finally
            If myAdk > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(myAdk)
        End Try
    End Function

    ''' <summary>
    ''' Returns a Number/Price table for one price list. After a valid date it starts at the
    ''' matching timestamp; otherwise it starts at the first record. From there it visits every
    ''' following record and keeps only those whose field 0 equals priceListCode. counter counts
    ''' visited records, not added rows. Any exception is written to the event log and Nothing is
    ''' returned instead of being rethrown.
    ''' </summary>
    Public Function GetChangedPrices(changedSince As Date, priceListCode As String) As DataTable
        Dim myAdk1 As Integer = 0
        Dim myAdkSortOrder As Integer
        Dim counter As Integer = 0
        Try
            Dim table As New DataTable("Prices")
            table.Columns.Add(New DataColumn("Number", GetType(String)))
            table.Columns.Add(New DataColumn("Price", GetType(Double)))

            If Me.AdkVersion = Version.Admin500 Or Me.AdkVersion = Version.Admin1000 Or Me.AdkVersion = Version.Admin2000 Then
                myAdk1 = AdkNetWrapper.Api.AdkCreateData(37)
                [error] = AdkNetWrapper.Api.AdkSetSortOrder(myAdk1, CType(220, ADK_SORT_ORDER))
                If [error].lRc <> 0 Then Me.ErrorHandler()

                ' The string literal is converted to a Date for the comparison. A date at or
                ' before 1900-01-01 00:01, such as Date.MinValue, takes the full scan from the
                ' first record.
                If changedSince > "1900-01-01 00:01" Then
                    ' AdkGetTimestampField returns the field id of the timestamp. It is stored in
                    ' myAdkSortOrder and then used as the field for AdkSetDate.
                    [error] = AdkNetWrapper.Api.AdkGetTimestampField(myAdk1, myAdkSortOrder)
                    If [error].lRc <> 0 Then Me.ErrorHandler()

                    Dim adktime As Integer = 0
                    ' The date is formatted as yyyy-MM-dd HH:mm:ss and converted to the wrapper's
                    ' long form; on failure, the date is passed to ErrorHandler as context.
                    [error] = AdkNetWrapper.Api.AdkDateTimeToLong(String.Format("{0:yyyy-MM-dd HH:mm:ss}", changedSince), adktime)
                    If [error].lRc <> 0 Then Me.ErrorHandler(changedSince)

                    [error] = AdkNetWrapper.Api.AdkSetDate(myAdk1, myAdkSortOrder, adktime)
                    If [error].lRc <> 0 Then Me.ErrorHandler()

                    [error] = AdkNetWrapper.Api.AdkFind2(myAdk1, 0)
                    ' If no record is found at or after the timestamp, the empty table is
                    ' returned, and Finally still logs a count of 0.
                    If [error].lRc <> 0 Then Return table
                Else
                    [error] = AdkNetWrapper.Api.AdkGetTimestampField(myAdk1, myAdkSortOrder)
                    If [error].lRc <> 0 Then Me.ErrorHandler()

                    ' The AdkFirst result is not checked. An empty register leaves lRc non-zero,
                    ' so the loop is skipped and an empty table is returned.
                    [error] = AdkNetWrapper.Api.AdkFirst(myAdk1)
                End If

                Do While [error].lRc = 0
                    counter += 1
                    Dim sNo As New String(" "c, 8)
                    [error] = AdkNetWrapper.Api.AdkGetStr(myAdk1, 0, sNo, sNo.Length)
                    If [error].lRc <> 0 Then Me.ErrorHandler(sNo)


                    ' The price-list field is read into an 8-character buffer and compared
                    ' directly with priceListCode.
                    If sNo = priceListCode Then
                        Dim number As String = New String(" "c, 16)

                        [error] = AdkNetWrapper.Api.AdkGetStr(myAdk1, 1, number, number.Length)
                        If [error].lRc <> 0 Then Me.ErrorHandler(number)

                        Dim sPrice As Double = 0.0
                        AdkNetWrapper.Api.AdkGetDouble(myAdk1, 3, sPrice)

                        Dim newRow As DataRow = table.NewRow
                        newRow("Number") = number
                        newRow("Price") = sPrice
                        table.Rows.Add(newRow)
                    End If

                    ' Same loop exit as in CheckIfPaywayExists.
                    Try
                        [error] = AdkNetWrapper.Api.AdkNext(myAdk1)
                        If ([error].lRc <> 0) Then
                            Select Case [error].lRc
                                Case 79 ' no more records
                                Case Else
                                    Me.ErrorHandler()
                            End Select
                        End If
                    Catch ex As Exception
                        Throw
                    End Try
                Loop
            End If
            Return table
        Catch ex As Exception
            ' Callers must handle Nothing here, because errors, including those ErrorHandler
            ' throws, end up at this point instead of propagating.
            Core.WriteEventLog(ex.Message.ToString, EventLogEntryType.Error, 0, 0, "Sync Center")
            Return Nothing
        Finally
            ' Runs on both normal and error paths, so the count is logged even when Nothing is
            ' returned.
            If myAdk1 > 0 Then AdkNetWrapper.Api.AdkDeleteStruct(myAdk1)
            ' logg
            Core.WriteEventLog(String.Format("Hämtat {0} priser från Visma Administration", counter), EventLogEntryType.Information, 0, 0, "Sync Center")
        End Try
    End Function


#End Region


End Class
