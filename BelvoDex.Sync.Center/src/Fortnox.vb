' Wraps the Fortnox REST API for a sync service. Shared properties keep the base address, access
' token and authorization code in the registry. Instance methods send HTTP requests with
' Access-Token and Client-Secret headers and map the JSON bodies onto the nested classes declared
' beside them. Most readers follow one pattern: log the request, download with WebClient, decode
' the UTF-8 bytes, deserialize with JavaScriptSerializer, log the raw JSON in Finally and pause
' 220 ms. List readers page through results 100 at a time, and writers serialize a wrapper object
' and send it with PUT or POST. A token from GetAccessToken must be stored in AccessToken before
' the other calls can authenticate.
Imports System.Net
Imports System.IO
Imports System.Web
Imports System.Web.Script.Serialization
Imports System.Text

Public Class Fortnox
    ''' <summary>
    ''' Sets the process-wide protocol on ServicePointManager, so it affects every later HTTP
    ''' request in the process, not just this object's. The shared members, GetAccessToken included,
    ''' only get TLS 1.2 this way after some instance has been constructed.
    ''' </summary>
    Sub New()
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
    End Sub

    Public Shared ReadOnly Property BaseUrl() As String
        Get
            ' A non-empty registry value overrides the default address. Paths such as "customers"
            ' are appended straight after it, so an override has to end with a slash like the
            ' default does.
            If CStr(Core.Tools.GetRegistryValue("BaseUrl", "", "Integration\Fortnox\Connection", "BelvoDex")).Length > 0 Then Return CStr(Core.Tools.GetRegistryValue("BaseUrl", "", "Integration\Fortnox\Connection", "BelvoDex"))
            Return "https://api.fortnox.se/3/"
        End Get
    End Property

    ''' <summary>
    ''' Sent as the Client-Secret header on every request, and together with the authorization code
    ''' in GetAccessToken. It has no setter and is not read from the registry.
    ''' </summary>
    Private Shared ReadOnly Property ClientSecret() As String
        Get
            Return "YOUR_CLIENT_SECRET"
        End Get
    End Property

    ''' <summary>
    ''' Read from the registry on each access, so every request picks up the latest stored token.
    ''' Nothing in this class refreshes it; the setter is the only way a new value gets in, for
    ''' example after GetAccessToken.
    ''' </summary>
    Public Shared Property AccessToken() As String
        Get
            Return Core.Tools.GetRegistryValue("AccessToken", "", "Integration\Fortnox\Connection", "BelvoDex")
        End Get
        Set(ByVal value As String)
            Core.Tools.SetRegistryValue("AccessToken", value, "Integration\Fortnox\Connection", "BelvoDex")
        End Set
    End Property

    ''' <summary>
    ''' Read only by GetAccessToken; all other requests send the access token instead.
    ''' </summary>
    Public Shared Property AuthorizationCode() As String
        Get
            Return Core.Tools.GetRegistryValue("AuthorizationCode", "", "Integration\Fortnox\Connection", "BelvoDex")
        End Get
        Set(ByVal value As String)
            Core.Tools.SetRegistryValue("AuthorizationCode", value, "Integration\Fortnox\Connection", "BelvoDex")
        End Set
    End Property

    ''' <summary>
    ''' Exchanges the stored AuthorizationCode plus ClientSecret for an access token with a GET to
    ''' BaseUrl itself, and expects a body like {"Authorization":{"AccessToken":"…"}}. The token is
    ''' returned but not saved; assign it to AccessToken so the other calls use it. Any failure, an
    ''' HTTP error status included, is thrown on to the caller.
    ''' </summary>
    Public Shared Function GetAccessToken() As String
        Try
            '
            ' Connect with Fortnox
            '
            Dim request As HttpWebRequest = DirectCast(HttpWebRequest.Create(BaseUrl), HttpWebRequest)
            request.Method = "GET"
            request.Accept = "application/json"
            request.Headers("Authorization-Code") = AuthorizationCode
            request.Headers("Client-Secret") = ClientSecret
            request.ContentType = "application/json"
            request.Accept = "application/json"
            '
            ' Read Reponse
            '
            Dim response As WebResponse = request.GetResponse()
            Dim json As String = ""
            Using dataStream As New StreamReader(response.GetResponseStream())
                json = dataStream.ReadToEnd()
            End Using
            Dim serializer As New JavaScriptSerializer()
            ' Raises the serializer's length limit far above its default, so long response bodies
            ' can still be deserialized.
            serializer.MaxJsonLength = Int32.MaxValue - 3
            Dim item As Auth = serializer.Deserialize(Of Auth)(json)
            ' Auth and Token create their objects up front, so JSON without an Authorization key
            ' yields an empty string here rather than a null reference.
            Return item.Authorization.AccessToken

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#Region "Customer"

    ''' <summary>
    ''' Fields map by name onto the service's customer object. JSON members without a matching
    ''' property are ignored, and missing ones keep these defaults: empty strings, and Active False.
    ''' </summary>
    Public Class Customer
        Public Property Address1() As String = ""
        Public Property Address2() As String = ""
        Public Property City() As String = ""
        Public Property CustomerNumber() As String = ""
        Public Property Email() As String = ""
        Public Property Name() As String = ""
        Public Property OrganisationNumber() As String = ""
        Public Property Phone() As String = ""
        Public Property ZipCode() As String = ""
        Public Property Active() As Boolean = False
    End Class

    ''' <summary>
    ''' Single-customer responses wrap the object under a "Customer" key, which this class mirrors.
    ''' </summary>
    Public Class CustomerBase
        Public Property Customer() As Customer
    End Class

    ''' <summary>
    ''' Shape of one list page: the customers plus paging data, whose JSON keys are renamed before
    ''' deserializing (see GetCustomers).
    ''' </summary>
    Public Class CustomerWithMeta
        Public Property MetaInformation() As MetaInformation
        Public Property Customers() As List(Of Customer)
    End Class

    ''' <summary>
    ''' Reads page 1 with limit=100, then pages 2 through TotalPages with the same client, and
    ''' appends each page to the first page's list. For example, TotalPages 3 means requests for
    ''' pages 1, 2 and 3 and a list of up to 300 customers. A 404 gives Nothing rather than an empty
    ''' list. A 400 or any other status becomes an exception, and the last body read is logged in
    ''' Finally.
    ''' </summary>
    Public Function GetCustomers() As List(Of Customer)
        Dim data As String = ""
        Dim customersTotal As New List(Of Customer)
        Try
            Globals.DebugLogg("", EventLogEntryType.Information)
            Globals.DebugLogg(String.Format("GET {0}customers", BaseUrl), EventLogEntryType.Information)
            '
            ' Get Customers
            '
            Dim client As New WebClient
            client.Headers.Add("Access-Token", AccessToken)
            client.Headers.Add("Client-Secret", ClientSecret)
            client.Headers.Add("Content-Type", "application/json")
            client.Headers.Add("Accept", "application/json")
            '
            ' Get first page of customers
            '
            Dim utfArr() As Byte = client.DownloadData(String.Format("{0}customers?limit=100", BaseUrl))
            data = Encoding.UTF8.GetString(utfArr)
            ' Each request is followed by a 220 ms pause, so consecutive calls to the service are
            ' spaced out; the page loop keeps the same spacing.
            System.Threading.Thread.Sleep(220)
            '
            ' Serialize Customers
            '
            Dim serializer As New JavaScriptSerializer()
            serializer.MaxJsonLength = Int32.MaxValue - 3
            ' The paging keys arrive as "@TotalPages" and "@CurrentPage", and a leading "@" cannot
            ' match a property name. It is stripped before deserializing into MetaInformation. The
            ' replace is plain text, so it applies wherever those strings appear in the body.
            data = data.Replace("@TotalPages", "TotalPages").Replace("@CurrentPage", "CurrentPage")
            '
            ' Load first page
            '
            Dim customers As CustomerWithMeta = serializer.Deserialize(Of CustomerWithMeta)(data)
            ' customersTotal now refers to the first page's own list, and later pages are added to
            ' that same list object.
            customersTotal = customers.Customers
            '
            ' Load Other pages
            '
            If (customers.MetaInformation.TotalPages > 1) Then
                For pageIndex = 2 To customers.MetaInformation.TotalPages
                    '
                    ' Get page data
                    '
                    utfArr = client.DownloadData(String.Format("{0}customers?limit=100&page={1}", BaseUrl, pageIndex))
                    data = Encoding.UTF8.GetString(utfArr)
                    data = data.Replace("@TotalPages", "TotalPages").Replace("@CurrentPage", "CurrentPage")
                    '
                    ' Serialize
                    '
                    customers = serializer.Deserialize(Of CustomerWithMeta)(data)
                    customersTotal.AddRange(customers.Customers)
                    Globals.JsonLogg(data, "GetCustomers")
                    System.Threading.Thread.Sleep(220)
                Next
            End If
            Return customersTotal
        Catch wex As WebException
            ' A WebException without a response, such as a failed connection, is rethrown as it
            ' is. Only HTTP status responses are mapped below.
            Dim response As HttpWebResponse = CType(wex.Response, HttpWebResponse)
            If response Is Nothing Then Throw
            Select Case response.StatusCode
                ' Callers get Nothing for a 404 and must check for it before using the result.
                Case 404
                    '
                    '  NotFound
                    '
                    Return Nothing
                Case 400
                    ' A 400 becomes an exception with a fixed message; the body's error details
                    ' are not read here, unlike in GetErrorMessage.
                    Throw New Exception("Felaktig eller saknad information i anropet till Fortnox")
                Case Else
                    ' Other statuses become "code - description", for example "401 -
                    ' Unauthorized".
                    Throw New Exception(Convert.ToInt32(response.StatusCode) & " - " & response.StatusDescription)
            End Select

        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on every exit, so the last body read is logged even when deserializing fails.
            ' If the first download failed, the empty initial string is logged.
            Globals.JsonLogg(data, "GetCustomers")
        End Try
    End Function

    ''' <summary>
    ''' Fetches one customer by number, which goes into the path without URL-encoding. A success
    ''' body that still carries error information becomes an exception with the service's message,
    ''' and a 404 returns Nothing.
    ''' </summary>
    Public Function GetCustomer(ByVal number As String) As Customer
        Dim data As String = ""
        Try
            Globals.DebugLogg("", EventLogEntryType.Information)
            Globals.DebugLogg(String.Format("GET {0}customers/{1}", BaseUrl, number), EventLogEntryType.Information)
            '
            ' Get customer
            '
            Dim client As New WebClient
            client.Headers.Add("Access-Token", AccessToken)
            client.Headers.Add("Client-Secret", ClientSecret)
            client.Headers.Add("Content-Type", "application/json")
            client.Headers.Add("Accept", "application/json")
            '
            ' Get customer
            '
            Dim utfArr() As Byte = client.DownloadData(String.Format("{0}customers/{1}", BaseUrl, number))
            data = Encoding.UTF8.GetString(utfArr)
            '
            ' Serialize customer
            '
            Dim serializer As New JavaScriptSerializer()
            serializer.MaxJsonLength = Int32.MaxValue - 3
            ' Lower-casing makes the test match the "ErrorInformation" key whatever its casing.
            ' Such a body is read into ErrorInformationBase instead of CustomerBase.
            If Not data.ToLower.Contains("errorinfo") Then
                Dim item As CustomerBase = serializer.Deserialize(Of CustomerBase)(data)
                Return item.Customer
            Else
                Dim ErrorResponseItem As ErrorInformationBase = serializer.Deserialize(Of ErrorInformationBase)(data)
                Throw New Exception(ErrorResponseItem.ErrorInformation.Message)
            End If
        Catch wex As WebException
            Dim response As HttpWebResponse = CType(wex.Response, HttpWebResponse)
            If response Is Nothing Then Throw
            Select Case response.StatusCode
                Case 404
                    '
                    '  NotFound
                    '
                    Return Nothing
                Case 400
                    Throw New Exception("Felaktig eller saknad information i anropet till Fortnox")
                Case Else
                    Throw New Exception(Convert.ToInt32(response.StatusCode) & " - " & response.StatusDescription)
            End Select

        Catch ex As Exception
            Throw ex
        Finally
            Globals.JsonLogg(data, "GetCustomer " & number)
            ' The pause sits in Finally, so it also happens after a failure.
            System.Threading.Thread.Sleep(220)
        End Try
    End Function

#End Region

#Region "CostCenter"

    Public Class CostCenterBase
        Public Property CostCenter() As CostCenter
    End Class

    ''' <summary>
    ''' Active defaults to True here, unlike Customer, so a response without that field reads as
    ''' active.
    ''' </summary>
    Public Class CostCenter
        Public Property Code() As String = ""
        Public Property Description() As String = ""
        Public Property Active() As Boolean = True
    End Class

    ''' <summary>
    ''' Same flow as GetCustomer, against costcenters/{code}: a 404 gives Nothing, while an error
    ''' body or any other status gives an exception.
    ''' </summary>
    Public Function GetCostCenter(ByVal code As String) As CostCenter
        Dim data As String = ""
        Try
            Globals.DebugLogg("", EventLogEntryType.Information)
            Globals.DebugLogg(String.Format("GET {0}costcenters/{1}", BaseUrl, code), EventLogEntryType.Information)
            Dim client As New WebClient
            client.Headers.Add("Access-Token", AccessToken)
            client.Headers.Add("Client-Secret", ClientSecret)
            client.Headers.Add("Content-Type", "application/json")
            client.Headers.Add("Accept", "application/json")
            '
            ' Get Cost Center
            '
            Dim utfArr() As Byte = client.DownloadData(String.Format("{0}costcenters/{1}", BaseUrl, code))
            data = Encoding.UTF8.GetString(utfArr)
            '
            'Serialize 
            '
            Dim serializer As New JavaScriptSerializer()
            serializer.MaxJsonLength = Int32.MaxValue - 3
            If Not data.ToLower.Contains("errorinfo") Then
                Dim item As CostCenterBase = serializer.Deserialize(Of CostCenterBase)(data)
                Return item.CostCenter
            Else
                Dim ErrorResponseItem As ErrorInformationBase = serializer.Deserialize(Of ErrorInformationBase)(data)
                Throw New Exception(ErrorResponseItem.ErrorInformation.Message)
            End If
        Catch wex As WebException
            Dim response As HttpWebResponse = CType(wex.Response, HttpWebResponse)
            If response Is Nothing Then Throw
            Select Case response.StatusCode
                Case 404
                    '
                    '  NotFound
                    '
                    Return Nothing
                Case 400
                    Throw New Exception("Felaktig eller saknad information i anropet till Fortnox")
                Case Else
                    Throw New Exception(Convert.ToInt32(response.StatusCode) & " - " & response.StatusDescription)
            End Select

        Catch ex As Exception
            Throw ex
        Finally
            Globals.JsonLogg(data, "GetCostCenter " & code)
            System.Threading.Thread.Sleep(220)
        End Try
    End Function

#End Region

#Region "GetVoucherSeries"

    Public Class VoucherSeriesBase
        ''' <summary>
        ''' VoucherSeries starts as a new VoucerSeriesInfo, so a response lacking that key still
        ''' yields a non-null object with an empty Code.
        ''' </summary>
        Public Property VoucherSeries() As VoucerSeriesInfo = New VoucerSeriesInfo
    End Class

    Public Class VoucerSeriesInfo
        Public Property Code() As String = ""
        Public Property Description() As String = ""
        Public Property Manual() As Boolean = False
    End Class

    ''' <summary>
    ''' Get a specific voucher series
    ''' </summary>
    ''' <param name="number">Code of the voucher series</param>
    ''' <returns>Voucher series</returns>
    Public Function GetVoucerSerie(ByVal number As String) As VoucherSeriesBase
        Dim data As String = ""
        Try
            Globals.DebugLogg("", EventLogEntryType.Information)
            Globals.DebugLogg(String.Format("GET {0}voucherseries/{1}", BaseUrl, number), EventLogEntryType.Information)

            Dim client As New WebClient
            client.Headers.Add("Access-Token", AccessToken)
            client.Headers.Add("Client-Secret", ClientSecret)
            client.Headers.Add("Content-Type", "application/json")
            client.Headers.Add("Accept", "application/json")

            Dim utfArr() As Byte = client.DownloadData(String.Format("{0}voucherseries/{1}", BaseUrl, number))
            data = Encoding.UTF8.GetString(utfArr)

            Dim serializer As New JavaScriptSerializer()
            serializer.MaxJsonLength = Int32.MaxValue - 3
            ' No error-body check is made here; the body is deserialized as it is. HTTP error
            ' statuses, 404 included, go to GetErrorMessage and end in an exception, whereas
            ' GetCustomer returns Nothing on a 404.
            Return serializer.Deserialize(Of VoucherSeriesBase)(data)

        Catch wex As WebException
            ' GetErrorMessage throws on every path, so this handler never falls through to the end
            ' of the function.
            GetErrorMessage(wex)
        Catch ex As Exception
            Throw ex
        Finally
            Globals.JsonLogg(data, "GetVoucerSerie " & number)
            System.Threading.Thread.Sleep(220)
        End Try
    End Function

#End Region

#Region "PutVoucerSerie"

    ''' <summary>
    ''' Sends the whole wrapper as {"VoucherSeries":{"Code":…,"Description":…,"Manual":…}} with PUT
    ''' to voucherseries/{Code}, so the code both names the target and travels in the body. Returns
    ''' True when the reply has no error information and False when it does. An HTTP error status
    ''' raises an exception through GetErrorMessage instead of returning False.
    ''' </summary>
    Public Function PutVoucerSerie(ByVal vseries As VoucherSeriesBase) As Boolean
        Dim data As String = ""
        Try
            '
            ' Voucher series to JSON
            '
            Dim serializer As New JavaScriptSerializer()
            serializer.MaxJsonLength = Int32.MaxValue - 3
            Dim articleJson As String = serializer.Serialize(vseries)
            ' The outgoing JSON is logged before any network work, so it is recorded even if the
            ' request fails.
            Globals.JsonLogg(articleJson, "PUT VoucerSerie")
            Globals.DebugLogg("", EventLogEntryType.Information)
            Globals.DebugLogg(String.Format("PUT {0}voucherseries/{1}", BaseUrl, vseries.VoucherSeries.Code), EventLogEntryType.Information)
            '
            ' Setup the connection
            '
            Dim objRequest As WebRequest = WebRequest.Create(String.Format("{0}voucherseries/{1}", BaseUrl, vseries.VoucherSeries.Code))
            objRequest.Headers.Add("Access-Token", AccessToken)
            objRequest.Headers.Add("Client-Secret", ClientSecret)
            objRequest.ContentType = "application/json"
            objRequest.Method = "PUT"
            Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(articleJson)
            ' ContentLength must be the UTF-8 byte count, not the string length: a description
            ' "Kö" is 2 characters but 3 bytes.
            objRequest.ContentLength = bytes.Length
            ' The body has to be written and the stream closed before GetResponse, which sends the
            ' request and waits for the reply.
            Dim st As System.IO.Stream = objRequest.GetRequestStream()
            st.Write(bytes, 0, bytes.Length)
            st.Close()
            '
            ' Commit the request
            '
            Dim response As WebResponse = objRequest.GetResponse()
            st = response.GetResponseStream()
            Dim reader As New System.IO.StreamReader(st)
            data = reader.ReadToEnd()
            reader.Close()
            st.Close()
            response.Close()
            If Not data.ToLower.Contains("errorinfo") Then
                Return True
            Else
                Return False
            End If
        Catch wex As WebException
            GetErrorMessage(wex)
        Catch ex As Exception
            Throw ex
        Finally
            Globals.JsonLogg(data, "PutVoucerSerie")
            System.Threading.Thread.Sleep(220)
        End Try
    End Function

#End Region

#Region "Accounts"

    Public Class AccountsBase
        ''' <summary>
        ''' The nested Account is created up front, so the wrapper's Account is never Nothing after
        ''' deserializing.
        ''' </summary>
        Public Property Account() As Account = New Account
    End Class

    Public Class AccountWithMeta
        Public Property MetaInformation() As MetaInformation
        Public Property Accounts() As List(Of Account)
    End Class

    Public Class Account
        Public Property Active() As Boolean = False
        ''' <summary>
        ''' The account number is held as a Double, so code that needs it as text must format it,
        ''' for example 1930 formats as "1930".
        ''' </summary>
        Public Property Number() As Double = 0
        Public Property Description() As String = ""
    End Class

    ''' <summary>
    ''' Returns the whole wrapper rather than the inner Account. An error body becomes an exception
    ''' carrying the service's message. HTTP error statuses, 404 included, go through
    ''' GetErrorMessage. Finally logs the body but does not pause.
    ''' </summary>
    Public Function GetAccount(ByVal number As String) As AccountsBase
        Dim data As String = ""
        Try
            Globals.DebugLogg("", EventLogEntryType.Information)
            Globals.DebugLogg(String.Format("GET {0}accounts/{1}", BaseUrl, number), EventLogEntryType.Information)
            '
            ' Get accounts
            '
            Dim client As New WebClient
            client.Headers.Add("Access-Token", AccessToken)
            client.Headers.Add("Client-Secret", ClientSecret)
            client.Headers.Add("Content-Type", "application/json")
            client.Headers.Add("Accept", "application/json")

            Dim utfArr() As Byte = client.DownloadData(String.Format("{0}accounts/{1}", BaseUrl, number))
            data = Encoding.UTF8.GetString(utfArr)
            '
            'Serialize Accounts
            '
            Dim serializer As New JavaScriptSerializer()
            serializer.MaxJsonLength = Int32.MaxValue - 3
            If Not data.ToLower.Contains("errorinfo") Then
                Return serializer.Deserialize(Of AccountsBase)(data)
            Else
                Dim ErrorResponseItem As ErrorInformationBase = serializer.Deserialize(Of ErrorInformationBase)(data)
                Throw New Exception(ErrorResponseItem.ErrorInformation.Message)
            End If
        Catch wex As WebException
            GetErrorMessage(wex)
        Catch ex As Exception
            Throw ex
        Finally
            Globals.JsonLogg(data, "GetAccount " & number)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same paging as GetCustomers: 100 per page, with pages 2 through TotalPages appended
    ''' to the first page's list. Every HTTP error status, 404 included, ends in an exception
    ''' through GetErrorMessage, and only the last page read is logged.
    ''' </summary>
    Public Function GetAccounts() As List(Of Account)
        Dim data As String = ""
        Dim accountsTotal As New List(Of Account)
        Try
            Globals.DebugLogg("", EventLogEntryType.Information)
            Globals.DebugLogg(String.Format("GET {0}accounts", BaseUrl), EventLogEntryType.Information)
            '
            ' Get accounts
            '
            Dim client As New WebClient
            client.Headers.Add("Access-Token", AccessToken)
            client.Headers.Add("Client-Secret", ClientSecret)
            client.Headers.Add("Content-Type", "application/json")
            client.Headers.Add("Accept", "application/json")
            Dim pageCount As Integer = 1
            Dim currentPage As Integer = 0
            '
            ' Get Accounts
            '
            Dim utfArr() As Byte = client.DownloadData(String.Format("{0}accounts?limit=100", BaseUrl))
            data = Encoding.UTF8.GetString(utfArr)
            System.Threading.Thread.Sleep(220)
            '
            ' Serialize Accounts
            '
            Dim serializer As New JavaScriptSerializer()
            serializer.MaxJsonLength = Int32.MaxValue - 3
            data = data.Replace("@TotalPages", "TotalPages").Replace("@CurrentPage", "CurrentPage")
            '
            ' Load first page
            ' 
            Dim accounts As AccountWithMeta = serializer.Deserialize(Of AccountWithMeta)(data)
            accountsTotal = accounts.Accounts
            '
            ' Load Other pages
            '
            If (accounts.MetaInformation.TotalPages > 1) Then
                For pageIndex = 2 To accounts.MetaInformation.TotalPages
                    '
                    ' Get page data
                    '
                    utfArr = client.DownloadData(String.Format("{0}accounts?limit=100&page={1}", BaseUrl, pageIndex))
                    data = Encoding.UTF8.GetString(utfArr)
                    data = data.Replace("@TotalPages", "TotalPages").Replace("@CurrentPage", "CurrentPage")
                    '
                    ' Serialize
                    '
                    accounts = serializer.Deserialize(Of AccountWithMeta)(data)
                    accountsTotal.AddRange(accounts.Accounts)
                    System.Threading.Thread.Sleep(220)
                Next
            End If
            '
            ' Return result
            '
            Return accountsTotal
        Catch wex As WebException
            GetErrorMessage(wex)
        Catch ex As Exception
            Throw ex
        Finally
            Globals.JsonLogg(data, "GetAccounts")
        End Try
    End Function

#End Region

#Region "Predefined accounts"

    Public Class PredefinedAccountBase
        Public Property PreDefinedAccount() As PredefinedAccount = New PredefinedAccount
    End Class

    Public Class PredefinedAccount
        ''' <summary>
        ''' Holds the account number as a Double; it stays 0 when the response carries no value for
        ''' it.
        ''' </summary>
        Public Property Account() As Double = 0
    End Class


    ''' <summary>
    ''' Reads predefinedaccounts/{type} into PredefinedAccountBase. The type goes into the path
    ''' unencoded, and no error-body check is made, so a body without the expected key yields
    ''' Account 0.
    ''' </summary>
    Public Function GetPredefinedAccount(ByVal type As String) As PredefinedAccountBase
        Dim data As String = ""
        Try
            Globals.DebugLogg("", EventLogEntryType.Information)
            Globals.DebugLogg(String.Format("GET {0}predefinedaccounts/{1}", BaseUrl, type), EventLogEntryType.Information)

            Dim client As New WebClient
            client.Headers.Add("Access-Token", AccessToken)
            client.Headers.Add("Client-Secret", ClientSecret)
            client.Headers.Add("Content-Type", "application/json")
            client.Headers.Add("Accept", "application/json")

            Dim utfArr() As Byte = client.DownloadData(String.Format("{0}predefinedaccounts/{1}", BaseUrl, type))
            data = Encoding.UTF8.GetString(utfArr)

            Dim serializer As New JavaScriptSerializer()
            serializer.MaxJsonLength = Int32.MaxValue - 3
            Return serializer.Deserialize(Of PredefinedAccountBase)(data)

        Catch wex As WebException
            GetErrorMessage(wex)
        Catch ex As Exception
            Throw ex
        Finally
            Globals.JsonLogg(data, "GetPredefinedAccount " & type)
            System.Threading.Thread.Sleep(220)
        End Try
    End Function

#End Region

#Region "Error Information"

    ''' <summary>
    ''' Used where a success response carries an error body. ErrorResponse below reads the same JSON
    ''' shape for error statuses, but declares Error as Integer where this class uses Double.
    ''' </summary>
    Public Class ErrorInformationBase
        Public Property ErrorInformation() As ErrorInformation = New ErrorInformation
    End Class

    Public Class ErrorInformation
        Public Property [Error]() As Double = 0
        Public Property Message() As String = ""
        Public Property Code() As Long = 0
    End Class

#End Region

#Region "Articles"

    ''' <summary>
    ''' Prices, quantities and VAT are declared as strings, so any arithmetic on them needs parsing
    ''' first; ChangedUtc has no initializer.
    ''' </summary>
    Public Class Article
        Public Property ArticleNumber() As String = ""
        Public Property Description() As String = ""
        Public Property EAN() As String = ""
        Public Property PurchasePrice() As String = ""
        Public Property SalesPrice() As String = ""
        Public Property QuantityInStock() As String = ""
        Public Property StockPlace() As String = ""
        Public Property Unit() As String = ""
        Public Property VAT() As String = ""
        Public Property ChangedUtc() As DateTime
        Public Property HouseWorkType() As Integer = 0
        Public Property DisposableQuantity() As String = ""
    End Class

    ''' <summary>
    ''' Only the sales account is read from a full article response; every other field in that JSON
    ''' is ignored.
    ''' </summary>
    Public Class ArticleInfoBase
        Public Property Article() As New ArticleInfo
        Public Class ArticleInfo
            Public Property SalesAccount() As Double = 0
        End Class
    End Class

    ''' <summary>
    ''' A minimal article shape for stock updates. It serializes to
    ''' {"Article":{"ArticleNumber":"A1","QuantityInStock":5}}, so a PUT built from it sends only
    ''' these two fields.
    ''' </summary>
    Public Class ArticleToUpdateBase
        Public Property Article() As ArticleToUpdate = New ArticleToUpdate
    End Class

    Public Class ArticleToUpdate
        Public Property ArticleNumber() As String = ""
        Public Property QuantityInStock() As Double = 0
    End Class

    Public Class ArticlesCollecton
        Public Property MetaInformation() As MetaInformation
        Public Property Articles() As List(Of Article)
    End Class

    Public Class MetaInformation
        Public Property TotalPages As Integer = 0
        Public Property CurrentPage As Integer = 0
    End Class

    ''' <summary>
    ''' Pages through articles with filter=active, 100 per page, appending pages 2 through
    ''' TotalPages to the first page's list. The filter is repeated in every page URL, so later
    ''' pages apply the same selection. HTTP errors end in an exception through GetErrorMessage.
    ''' </summary>
    Public Function GetArticles() As List(Of Article)
        Dim data As String = ""
        Dim ArticlesTotal As New List(Of Article)
        Try
            Globals.DebugLogg("", EventLogEntryType.Information)
            Globals.DebugLogg(String.Format("GET {0}articles", BaseUrl), EventLogEntryType.Information)
            '
            ' Get articles
            '
            Dim client As New WebClient
            client.Headers.Add("Access-Token", AccessToken)
            client.Headers.Add("Client-Secret", ClientSecret)
            client.Headers.Add("Content-Type", "application/json")
            client.Headers.Add("Accept", "application/json")
            Dim pageCount As Integer = 1
            Dim currentPage As Integer = 0
            '
            ' Get Articles
            '
            Dim utfArr() As Byte = client.DownloadData(String.Format("{0}articles?limit=100&filter=active", BaseUrl))
            data = Encoding.UTF8.GetString(utfArr)
            System.Threading.Thread.Sleep(220)
            '
            ' Serialize Articles
            '
            Dim serializer As New JavaScriptSerializer()
            serializer.MaxJsonLength = Int32.MaxValue - 3
            data = data.Replace("@TotalPages", "TotalPages").Replace("@CurrentPage", "CurrentPage")
            '
            ' Load first page
            ' 
            Dim Articles As ArticlesCollecton = serializer.Deserialize(Of ArticlesCollecton)(data)
            ArticlesTotal = Articles.Articles
            '
            ' Load Other pages
            '
            If (Articles.MetaInformation.TotalPages > 1) Then
                For pageIndex = 2 To Articles.MetaInformation.TotalPages
                    '
                    ' Get page data
                    '
                    utfArr = client.DownloadData(String.Format("{0}articles?limit=100&filter=active&page={1}", BaseUrl, pageIndex))
                    data = Encoding.UTF8.GetString(utfArr)
                    data = data.Replace("@TotalPages", "TotalPages").Replace("@CurrentPage", "CurrentPage")
                    '
                    ' Serialize
                    '
                    Articles = serializer.Deserialize(Of ArticlesCollecton)(data)
                    ArticlesTotal.AddRange(Articles.Articles)
                    System.Threading.Thread.Sleep(220)
                Next
            End If
            '
            ' Return result
            '
            Return ArticlesTotal
        Catch wex As WebException
            GetErrorMessage(wex)
        Catch ex As Exception
            Throw ex
        Finally
            Globals.JsonLogg(data, "GetArticles")
        End Try
    End Function

    ''' <summary>
    ''' Returns the article's sales-account wrapper. Both branches deserialize the returned string
    ''' the same way and log it in Finally.
    ''' </summary>
    Public Function GetArticle(ByVal number As String) As ArticleInfoBase
        Dim data As String = ""
        Try
            Globals.DebugLogg("", EventLogEntryType.Information)
            ' HttpUtility.UrlEncode turns "/" into "%2f" and a space into "+", and the "+" is then
            ' replaced by "%20" in the request path. For example, "A/1 2" becomes "A%2f1%202".
            Globals.DebugLogg(String.Format("GET {0}articles/{1}", BaseUrl, HttpUtility.UrlEncode(number)), EventLogEntryType.Information)
            '
            ' Get article
            '
            Dim serializer As New JavaScriptSerializer()
            serializer.MaxJsonLength = Int32.MaxValue - 3
            Dim item As ArticleInfoBase = Nothing
            ' A "/" in the number is what sends the request through
            ' wsWebProxy.WebProxy.WebRequestToFortnox, with the encoded URL and the access token,
            ' instead of through WebClient. The encoded form with "%2f" is passed in both
            ' branches.
            If number.Contains("/") Then
                Dim proxy As New wsWebProxy.WebProxy
                data = proxy.WebRequestToFortnox(String.Format("{0}articles/{1}", BaseUrl, HttpUtility.UrlEncode(number).Replace("+", "%20")), AccessToken)
                item = serializer.Deserialize(Of ArticleInfoBase)(data)
                Return item
            Else
                Dim client As New WebClient
                client.Headers.Add("Access-Token", AccessToken)
                client.Headers.Add("Client-Secret", ClientSecret)
                client.Headers.Add("Content-Type", "application/json")
                client.Headers.Add("Accept", "application/json")

                Dim utfArr() As Byte = client.DownloadData(String.Format("{0}articles/{1}", BaseUrl, HttpUtility.UrlEncode(number).Replace("+", "%20")))
                data = Encoding.UTF8.GetString(utfArr)
                Globals.JsonLogg(data, "GetArticle " & number)
                item = serializer.Deserialize(Of ArticleInfoBase)(data)
                Return item
            End If

        Catch wex As WebException
            GetErrorMessage(wex)
        Catch ex As Exception
            Throw ex
        Finally
            Globals.JsonLogg(data, "GetArticle " & number)
            System.Threading.Thread.Sleep(220)
        End Try
    End Function

    ''' <summary>
    ''' Fetches the same article resource as GetArticle but keeps only ArticleNumber and
    ''' QuantityInStock. The result has the shape PutArticle sends. It always uses WebClient,
    ''' numbers with "/" included.
    ''' </summary>
    Public Function GetArticleToSetQuantity(ByVal number As String) As ArticleToUpdateBase
        Dim data As String = ""
        Try
            Globals.DebugLogg("", EventLogEntryType.Information)
            Globals.DebugLogg(String.Format("GET {0}articles/{1}", BaseUrl, HttpUtility.UrlEncode(number)), EventLogEntryType.Information)
            '
            ' Get article
            '
            Dim client As New WebClient
            client.Headers.Add("Access-Token", AccessToken)
            client.Headers.Add("Client-Secret", ClientSecret)
            client.Headers.Add("Content-Type", "application/json")
            client.Headers.Add("Accept", "application/json")

            Dim utfArr() As Byte = client.DownloadData(String.Format("{0}articles/{1}", BaseUrl, HttpUtility.UrlEncode(number).Replace("+", "%20")))
            data = Encoding.UTF8.GetString(utfArr)
            '
            ' Serialize article
            '
            Dim serializer As New JavaScriptSerializer()
            serializer.MaxJsonLength = Int32.MaxValue - 3
            Return serializer.Deserialize(Of ArticleToUpdateBase)(data)

        Catch wex As WebException
            GetErrorMessage(wex)
        Catch ex As Exception
            Throw ex
        Finally
            Globals.JsonLogg(data, "GetArticleToSetQuantity " & number)
            System.Threading.Thread.Sleep(220)
        End Try
    End Function

    ''' <summary>
    ''' PUTs the two-field wrapper to articles/{encoded number}, encoded as in GetArticle, so "A 1"
    ''' targets articles/A%201 while the body keeps "A 1". Returns True when the reply carries no
    ''' error information and False when it does. HTTP error statuses raise an exception through
    ''' GetErrorMessage.
    ''' </summary>
    Public Function PutArticle(ByVal article As ArticleToUpdateBase) As Boolean
        Dim data As String = ""
        Try
            '
            ' Article to JSON
            '
            Dim serializer As New JavaScriptSerializer()
            serializer.MaxJsonLength = Int32.MaxValue - 3
            Dim articleJson As String = serializer.Serialize(article)
            ' article and its Article must be set: the number is read here and again in Finally.
            Globals.JsonLogg(articleJson, "PutArticle " & article.Article.ArticleNumber)
            Globals.DebugLogg("", EventLogEntryType.Information)
            Globals.DebugLogg(String.Format("PUT {0}articles/{1}", BaseUrl, HttpUtility.UrlEncode(article.Article.ArticleNumber)), EventLogEntryType.Information)
            '
            ' Setup the connection
            '
            Dim objRequest As WebRequest = WebRequest.Create(String.Format("{0}articles/{1}", BaseUrl, HttpUtility.UrlEncode(article.Article.ArticleNumber).Replace("+", "%20")))
            objRequest.Headers.Add("Access-Token", AccessToken)
            objRequest.Headers.Add("Client-Secret", ClientSecret)
            objRequest.ContentType = "application/json"
            objRequest.Method = "PUT"
            Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(articleJson)
            objRequest.ContentLength = bytes.Length
            Dim st As System.IO.Stream = objRequest.GetRequestStream()
            st.Write(bytes, 0, bytes.Length)
            st.Close()
            '
            ' Commit the request
            '
            Dim response As WebResponse = objRequest.GetResponse()
            st = response.GetResponseStream()
            Dim reader As New System.IO.StreamReader(st)
            data = reader.ReadToEnd()
            reader.Close()
            st.Close()
            response.Close()
            If Not data.ToLower.Contains("errorinfo") Then
                Return True
            Else
                Return False
            End If
        Catch wex As WebException
            GetErrorMessage(wex)
        Catch ex As Exception
            Throw ex
        Finally
            Globals.JsonLogg(data, "PutArticle " & article.Article.ArticleNumber)
            System.Threading.Thread.Sleep(220)
        End Try
    End Function

#End Region

#Region "Vouchers"

    Public Class VoucherBase
        ''' <summary>
        ''' Serializes as {"Voucher":{…}}. VoucherRows starts as an empty list, so rows can be added
        ''' without creating the list first.
        ''' </summary>
        Public Property Voucher() As Voucher = New Voucher
    End Class

    Public Class Voucher
        Public Property Description As String = ""
        Public Property VoucherSeries() As String = ""
        Public Property TransactionDate() As String = ""
        Public Property VoucherRows() As List(Of VoucherRow) = New List(Of VoucherRow)
        Public Property CostCenter() As String = ""
    End Class

    Public Class VoucherRow
        ''' <summary>
        ''' TransactionInformation has no initializer and serializes as null until it is set. Debit
        ''' and Credit default to the string "0", so an unused side is sent as "0" rather than as an
        ''' empty string.
        ''' </summary>
        Public Property TransactionInformation() As String
        Public Property Debit() As String = "0"
        Public Property Account() As String = ""
        Public Property Credit() As String = "0"
        Public Property Quantity() As Double = 0
        Public Property CostCenter() As String = ""
    End Class

#End Region

#Region "Orders"

    Public Class OrderBase
        Public Property Order() As Order = New Order
    End Class

    Public Class Order
        Public Property CustomerNumber() As String = ""
        Public Property CostCenter() As String = ""
        Public Property DocumentNumber() As String = ""
        Public Property OrderDate() As String = ""
        Public Property OrderRows() As List(Of OrderRow) = New List(Of OrderRow)
        Public Property OurReference As String = ""
        ''' <summary>
        ''' DeliveryState alone starts as Nothing and is sent as null unless set; the other text
        ''' fields are sent as empty strings.
        ''' </summary>
        Public Property DeliveryState() As String = Nothing
        Public Property DeliveryDate() As String = ""
        Public Property YourReference() As String = ""
        Public Property VATIncluded() As Boolean = True
    End Class

    Public Class OrderInvoiceBase
        Public Property Order() As OrderInvoice = New OrderInvoice
    End Class

    ''' <summary>
    ''' Inherits every Order field and adds InvoiceReference. OrderInvoiceBase wraps it under the
    ''' same "Order" key, so order JSON carrying an invoice reference can be read into this type.
    ''' </summary>
    Public Class OrderInvoice
        Inherits Order
        Public Property InvoiceReference() As Integer
    End Class

    Public Class OrderRow

        Public Property ArticleNumber() As String = ""
        Public Property AccountNumber() As String = ""
        Public Property Description() As String = ""
        Public Property Price() As Double = 0
        Public Property OrderedQuantity() As Double = 0
        Public Property DeliveredQuantity() As Double = 0
        ''' <summary>
        ''' With these defaults, a row sent unchanged carries a zero discount of type "PERCENT".
        ''' </summary>
        Public Property DiscountType() As String = "PERCENT"
        Public Property Discount() As Double = 0
        Public Property StockPointCode() As String = ""

    End Class

#End Region

#Region "Invoice payments"

    Public Class Invoice
        Public Property InvoiceDate() As DateTime
    End Class

    Public Class InvoicePaymentRequestBase
        ''' <summary>
        ''' InvoicePayment has no initializer, so it must be assigned before serializing, or the
        ''' body carries "InvoicePayment":null.
        ''' </summary>
        Public Property InvoicePayment() As InvoicePaymentRequest
    End Class

    Public Class InvoicePaymentRequest
        Public Property Amount() As Double = 0
        Public Property AmountCurrency() As Double = 0
        Public Property InvoiceNumber() As Integer = 0
        Public Property ModeOfPayment() As String = ""
        Public Property ModeOfPaymentAccount() As String = ""
        Public Property PaymentDate() As String = ""
        ''' <summary>
        ''' WriteOffs starts as an empty list, which serializes as [] when no write-offs are added.
        ''' </summary>
        Public Property WriteOffs() As List(Of InvoicePaymentWriteOff) = New List(Of InvoicePaymentWriteOff)
    End Class

    Public Class InvoicePaymentResponseBase
        Public Property InvoicePayment() As InvoicePaymentResponse
    End Class

    ''' <summary>
    ''' Adds server-side fields to the request fields, so one reply object holds both what was sent
    ''' and what the service filled in.
    ''' </summary>
    Public Class InvoicePaymentResponse
        Inherits InvoicePaymentRequest
        Public Property Booked() As Boolean = False
        Public Property InvoiceTotal() As String = ""
        Public Property Number() As String = ""
    End Class

    Public Class InvoicePaymentWriteOff
        Public Property Amount() As Double = 0
        Public Property AccountNumber() As Integer = 0
    End Class

#End Region

#Region "Generic Json functions"

    ''' <summary>
    ''' Sends ready-made JSON to BaseUrl plus postToFunction; with postToFunction "vouchers" and the
    ''' default method, that is a POST to the base address followed by "vouchers". Returns the raw
    ''' response body for the caller to deserialize, without any error-body check. HTTP error
    ''' statuses raise an exception through GetErrorMessage.
    ''' </summary>
    Public Function PostOrPutJsonData(ByVal json As String, ByVal postToFunction As String, Optional ByVal method As String = "POST") As String
        Dim data As String = ""
        Try
            Globals.JsonLogg(json, method & " - " & postToFunction)
            Dim rCreateInvoiceURL As String = String.Format("{0}{1}", BaseUrl, postToFunction)
            Globals.DebugLogg("", EventLogEntryType.Information)
            Globals.DebugLogg(String.Format("{0} - {1} - {2}", postToFunction, method, rCreateInvoiceURL), EventLogEntryType.Information)
            '
            ' Setup the connection
            '
            Dim objRequest As WebRequest = WebRequest.Create(rCreateInvoiceURL)
            objRequest.Headers.Add("Access-Token", AccessToken)
            objRequest.Headers.Add("Client-Secret", ClientSecret)
            objRequest.ContentType = "application/json"
            objRequest.Method = method
            Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(json)
            ' As in PutVoucerSerie, the length is the UTF-8 byte count, so non-ASCII characters
            ' add bytes beyond the character count.
            objRequest.ContentLength = bytes.Length
            Dim st As Stream = objRequest.GetRequestStream()
            st.Write(bytes, 0, bytes.Length)
            st.Close()
            '
            ' Commit the request
            '
            Dim response As WebResponse = objRequest.GetResponse()
            st = response.GetResponseStream()
            Dim reader As New StreamReader(st)
            data = reader.ReadToEnd()
            reader.Close()
            st.Close()
            response.Close()
            ' The response is logged only on this success path; Finally below just pauses.
            Globals.JsonLogg(data, method & " - " & postToFunction & " - Response")
            Return data
        Catch wex As WebException
            GetErrorMessage(wex)
        Catch ex As Exception
            Throw ex
        Finally
            System.Threading.Thread.Sleep(220)
        End Try
    End Function

    ''' <summary>
    ''' Turns an HTTP error into an exception. It reads the error body, expects
    ''' {"ErrorInformation":{"Error":…,"Message":…,"Code":…}}, logs the composed text as an error
    ''' and throws it. Every path ends in a throw, so it never returns a value, and a WebException
    ''' without a response is rethrown unchanged.
    ''' </summary>
    Private Function GetErrorMessage(wex As WebException)
        Dim response As HttpWebResponse = CType(wex.Response, HttpWebResponse)
        If response Is Nothing Then Throw wex
        Dim responseStream As Stream = wex.Response.GetResponseStream()
        Dim reader As System.IO.StreamReader = New System.IO.StreamReader(responseStream)
        Dim text As String = ""
        Try
            text = reader.ReadToEnd()
        Finally
            ' The reader is closed even if reading the body fails.
            reader.Close()
        End Try
        Dim serializer As New JavaScriptSerializer()
        Dim item As ErrorResponse = serializer.Deserialize(Of ErrorResponse)(text)
        ' CInt gives the numeric status and ToString gives its enum name, so a 404 appears as "404
        ' NotFound - Code: … Message: … Error: …".
        Dim errText As String = $"{CInt(response.StatusCode)} {response.StatusCode.ToString} - Code: {item.ErrorInformation.Code} Message: {item.ErrorInformation.Message} Error: {item.ErrorInformation.Error}"
        response.Close()
        Globals.Logg(errText, EventLogEntryType.Error)
        Throw New Exception(errText)
    End Function

    ''' <summary>
    ''' Read only by GetErrorMessage; ErrorDetails declares Error as Integer.
    ''' </summary>
    Public Class ErrorResponse
        Public Property ErrorInformation As ErrorDetails
    End Class

    Public Class ErrorDetails
        Public Property [Error] As Integer
        Public Property Message As String
        Public Property Code As Long
    End Class

#End Region

#Region "Authentication"

    Public Class Auth
        ''' <summary>
        ''' Both levels are created up front, so a response without these keys leaves AccessToken as
        ''' an empty string instead of Nothing.
        ''' </summary>
        Public Property Authorization() As Token = New Token
    End Class

    Public Class Token
        Public Property AccessToken() As String = ""
    End Class

#End Region

End Class
