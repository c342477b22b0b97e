Imports System.IO
Imports System.Net
Imports BelvoDex.Core.Tools

''' <summary>
''' Wraps a REST accounting API that uses OAuth bearer tokens. Every setting, token and expiry time
''' lives in registry values that the shared properties below re-read on each access, so instances
''' carry no state of their own and one instance behaves the same as another. Each public call first
''' renews the token if it has expired, then sends the request, logs the JSON and deserializes it
''' into the nested classes at the end of this class. A WebException from any call is turned by
''' GetErrorMessage into a logged plain Exception.
''' </summary>
Public Class Visma_eAccounting

  ''' <summary>
  ''' The user half of the Basic credentials built in GetRefreshToken. Unlike Client_Secret, the
  ''' same id is returned whether or not the Sandbox flag is set.
  ''' </summary>
  Shared ReadOnly Property Client_Id As String
    Get
        Return "YOUR_CLIENT_ID"
    End Get
  End Property

  ''' <summary>
  ''' Chooses the secret from the Sandbox registry flag on every read, so flipping the flag takes
  ''' effect on the next token refresh without a restart.
  ''' </summary>
  Shared ReadOnly Property Client_Secret As String
    Get
      ' The Sandbox flag is read with a default of False, so when the value is missing the
      ' production secret and endpoints are used.
      If CBool(GetRegistryValue("Sandbox", False, "Integration\Visma eEkonomi\Connection", "BelvoDex")) Then
        Return "YOUR_SANDBOX_CLIENT_SECRET"
      End If
      Return "YOUR_CLIENT_SECRET"
    End Get
  End Property

  ''' <summary>
  ''' Resolves the authorize endpoint in three steps: a non-empty AuthUrl registry override wins;
  ''' otherwise the Sandbox flag picks the sandbox host; otherwise the production host is used.
  ''' </summary>
  Shared ReadOnly Property AuthUrl As String
    Get
      ' The override is read once for the length test and once more for the result. Its default is
      ' an empty string, so a missing value has length 0 and falls through to the built-in hosts.
      If CStr(GetRegistryValue("AuthUrl", "", "Integration\Visma eEkonomi\Connection", "BelvoDex")).Length > 0 Then Return CStr(GetRegistryValue("AuthUrl", "", "Integration\Visma eEkonomi\Connection", "BelvoDex"))
      If CBool(GetRegistryValue("Sandbox", False, "Integration\Visma eEkonomi\Connection", "BelvoDex")) Then
        Return "https://identity-sandbox.test.vismaonline.com/connect/authorize"
      End If
      Return "https://identity.vismaonline.com/connect/authorize"
    End Get
  End Property

  ''' <summary>
  ''' Token endpoint, resolved with the same override, sandbox, production order as AuthUrl.
  ''' GetRefreshToken posts to it and also builds its redirect_uri from it.
  ''' </summary>
  Shared ReadOnly Property TokenUrl As String
    Get
      If CStr(GetRegistryValue("TokenUrl", "", "Integration\Visma eEkonomi\Connection", "BelvoDex")).Length > 0 Then Return CStr(GetRegistryValue("TokenUrl", "", "Integration\Visma eEkonomi\Connection", "BelvoDex"))
      If CBool(GetRegistryValue("Sandbox", False, "Integration\Visma eEkonomi\Connection", "BelvoDex")) Then
        Return "https://identity-sandbox.test.vismaonline.com/connect/token"
      End If
      Return "https://identity.vismaonline.com/connect/token"
    End Get
  End Property

  ''' <summary>
  ''' Every data call builds its URL by appending a path such as "fiscalyears" straight onto this
  ''' value, so it has to end with "/". A registry override must keep that trailing slash or the
  ''' path segments run together.
  ''' </summary>
  Shared ReadOnly Property BaseUrl As String
    Get
      If CStr(GetRegistryValue("BaseUrl", "", "Integration\Visma eEkonomi\Connection", "BelvoDex")).Length > 0 Then Return CStr(GetRegistryValue("BaseUrl", "", "Integration\Visma eEkonomi\Connection", "BelvoDex"))
      If CBool(GetRegistryValue("Sandbox", False, "Integration\Visma eEkonomi\Connection", "BelvoDex")) Then
        ' Example: with Sandbox set and ApiVersion 2, this yields the sandbox host followed by
        ' "/v2/", and GetFiscalYears then requests ".../v2/fiscalyears".
        Return String.Format("https://eaccountingapi-sandbox.test.vismaonline.com/v{0}/", ApiVersion)
      End If
      Return String.Format("https://eaccountingapi.vismaonline.com/v{0}/", ApiVersion)
    End Get
  End Property

  ''' <summary>
  ''' Defaults to 1 when unset. It sets both the version segment in BaseUrl and the response shape
  ''' the readers expect: 1 means a bare JSON array, and any other value means a Meta/Data envelope
  ''' that can span several pages.
  ''' </summary>
  Shared ReadOnly Property ApiVersion As Integer
    Get
      Return CInt(GetRegistryValue("ApiVersion", 1, "Integration\Visma eEkonomi\Connection", "BelvoDex"))
    End Get
  End Property

  ''' <summary>
  ''' Time after which the stored access token counts as expired. Sandbox and production keep
  ''' separate values, just like the tokens, so switching the flag never pairs one environment's
  ''' token with the other's expiry.
  ''' </summary>
  Shared Property Expires As DateTime
    Get
      If CBool(GetRegistryValue("Sandbox", False, "Integration\Visma eEkonomi\Connection", "BelvoDex")) Then
        ' The stored value is a culture-formatted string that is converted implicitly to DateTime,
        ' so it must be read under the same culture it was written with. When it is missing, the
        ' default is yesterday; CheckRefreshToken then sees it as past and refreshes on the very
        ' first call.
        Return GetRegistryValue("Sandbox_Expires", Date.Now.AddDays(-1).ToString, "Integration\Visma eEkonomi\Connection", "BelvoDex")
      End If
      Return GetRegistryValue("Expires", Date.Now.AddDays(-1).ToString, "Integration\Visma eEkonomi\Connection", "BelvoDex")
    End Get
    Set(value As DateTime)
      If CBool(GetRegistryValue("Sandbox", False, "Integration\Visma eEkonomi\Connection", "BelvoDex")) Then
        ' The setter decides the key from the flag at the moment of writing. If the flag changes
        ' between a refresh and this write, the expiry lands under the other environment's key.
        SetRegistryValue("Sandbox_Expires", value.ToString, "Integration\Visma eEkonomi\Connection", "BelvoDex")
      Else
        SetRegistryValue("Expires", value.ToString, "Integration\Visma eEkonomi\Connection", "BelvoDex")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Refresh token used to obtain new access tokens. GetRefreshToken overwrites it after every
  ''' refresh with the one in the token response. An empty default means nothing has been stored yet
  ''' for this environment.
  ''' </summary>
  Shared Property RefreshToken As String
    Get
      If CBool(GetRegistryValue("Sandbox", False, "Integration\Visma eEkonomi\Connection", "BelvoDex")) Then
        Return GetRegistryValue("Sandbox_RefreshToken", "", "Integration\Visma eEkonomi\Connection", "BelvoDex")
      End If
      Return GetRegistryValue("RefreshToken", "", "Integration\Visma eEkonomi\Connection", "BelvoDex")
    End Get
    Set(value As String)
      If CBool(GetRegistryValue("Sandbox", False, "Integration\Visma eEkonomi\Connection", "BelvoDex")) Then
        SetRegistryValue("Sandbox_RefreshToken", value, "Integration\Visma eEkonomi\Connection", "BelvoDex")
      Else
        SetRegistryValue("RefreshToken", value, "Integration\Visma eEkonomi\Connection", "BelvoDex")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Bearer token that each request reads just after CheckRefreshToken. It is split by Sandbox flag
  ''' in the same way as RefreshToken and Expires.
  ''' </summary>
  Shared Property AccessToken As String
    Get
      If CBool(GetRegistryValue("Sandbox", False, "Integration\Visma eEkonomi\Connection", "BelvoDex")) Then
        Return GetRegistryValue("Sandbox_AccessToken", "", "Integration\Visma eEkonomi\Connection", "BelvoDex")
      End If
      Return GetRegistryValue("AccessToken", "", "Integration\Visma eEkonomi\Connection", "BelvoDex")
    End Get
    Set(value As String)
      If CBool(GetRegistryValue("Sandbox", False, "Integration\Visma eEkonomi\Connection", "BelvoDex")) Then
        SetRegistryValue("Sandbox_AccessToken", value, "Integration\Visma eEkonomi\Connection", "BelvoDex")
      Else
        SetRegistryValue("AccessToken", value, "Integration\Visma eEkonomi\Connection", "BelvoDex")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stored one level above the connection key and not split by the Sandbox flag, so sandbox and
  ''' production share the same value.
  ''' </summary>
  Shared Property CustomerNumber As String
    Get
      Return CStr(GetRegistryValue("CustomerNumber", "", "Integration\Visma eEkonomi", "BelvoDex"))
    End Get
    Set(value As String)
      SetRegistryValue("CustomerNumber", value, "Integration\Visma eEkonomi", "BelvoDex")
    End Set
  End Property

  ''' <summary>
  ''' Returns True when the stored expiry is still in the future, without any network call.
  ''' Otherwise it refreshes and returns that result. Every data method calls this before it reads
  ''' AccessToken.
  ''' </summary>
  Public Function CheckRefreshToken() As Boolean
    Try
      If Expires < Date.Now Then
        ' GetRefreshToken is an instance method, so a new instance is created here. Since all
        ' state is in shared registry-backed properties, the fresh instance writes the same tokens
        ' the caller will read.
        Dim eAccounting As New Visma_eAccounting
        Return eAccounting.GetRefreshToken
      End If
      ' The token has not yet expired, so the stored AccessToken is reused as it is.
      Return True
    Catch ex As Net.WebException
      ' GetErrorMessage always ends by throwing, so this branch leaves the function with an
      ' exception and never with a value.
      GetErrorMessage(ex)
    Catch ex As Exception
      ' Any other failure is passed to ErrorHandler with a label and then rethrown to the caller.
      ErrorHandler(ex, "Visma eAccounting RefreshToken")
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Exchanges the stored refresh token for a new access and refresh token pair through the OAuth
  ''' refresh_token grant. It stores both tokens and a new expiry, and returns True. Callers reach
  ''' it only through CheckRefreshToken.
  ''' </summary>
  Private Function GetRefreshToken()
    Try
      ' SecurityProtocol is process-wide, so setting TLS 1.2 here also affects every later request
      ' in the process.
      ServicePointManager.SecurityProtocol =
        SecurityProtocolType.Tls12
      Dim webClient As New System.Net.WebClient()

      ' Basic credentials are the Base64 form of "id:secret" in ASCII. For example, id "abc" and
      ' secret "xyz" give the header "Basic YWJjOnh5eg==".
      Dim basicAuth As String = Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(Client_Id & ":" & Client_Secret))
      webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Basic {0}", basicAuth)
      ' UploadValues sends the collection as form fields, and this header declares that encoding
      ' to the token endpoint.
      webClient.Headers.Set("Content-Type", "application/x-www-form-urlencoded")

      Dim postData As Collections.Specialized.NameValueCollection = New Collections.Specialized.NameValueCollection
      postData.Add("grant_type", "refresh_token")
      ' The redirect_uri is the token URL with "/redirect_receiver" appended, for example
      ' ".../connect/token/redirect_receiver".
      postData.Add("redirect_uri", TokenUrl & "/redirect_receiver")
      postData.Add("refresh_token", RefreshToken)

      ' An error status from the token endpoint raises a WebException, and the catch below sends
      ' it to GetErrorMessage, which logs the server's error body.
      Dim responseBytes As Byte() = webClient.UploadValues(TokenUrl, postData)
      Dim responseBody = Text.Encoding.UTF8.GetString(responseBytes)

      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}
      ' The response is read as a loose dictionary. If the "access_token" or "refresh_token" key
      ' is missing, the indexer throws KeyNotFoundException, which the general catch rethrows.
      Dim oPostResult = SerRef.Deserialize(Of Dictionary(Of String, Object))(responseBody)

      ' TryCast gives Nothing instead of throwing when a value is not a string. Nothing would then
      ' be stored as the token.
      Dim newAccessToken = TryCast(oPostResult("access_token"), String)
      Dim newRefreshToken = TryCast(oPostResult("refresh_token"), String)
      ' Both tokens are written before the expiry, so a failure between these writes leaves the
      ' old expiry in place and the next call tries to refresh again.
      AccessToken = newAccessToken
      RefreshToken = newRefreshToken
      ' The lifetime is fixed at 60 minutes and is not read from the response. A refresh at 10:00
      ' means the next call after 11:00 refreshes again.
      Expires = Date.Now.AddMinutes(60)

      Return True
    Catch ex As Net.WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Turns a WebException into a logged Exception that carries the HTTP status and the server's
  ''' error fields. It always throws and never returns, so every catch block that calls it ends the
  ''' method with that exception.
  ''' </summary>
  Private Function GetErrorMessage(ex As Net.WebException)
    ' No response object means the request never got an HTTP reply, for example on a connection
    ' failure or timeout. Only the transport message is logged and thrown, with the original
    ' exception kept as the inner exception.
    If ex.Response Is Nothing Then
      Logg(ex.Message, EventLogEntryType.Error)
      Throw New System.Exception(ex.Message, ex)
    End If
    ' The response is cast to HttpWebResponse to get the numeric status code and its name for the
    ' message.
    Dim HttpWebResponse As Net.HttpWebResponse = CType(ex.Response, Net.HttpWebResponse)
    Dim responseStream = ex.Response.GetResponseStream()
    Dim streamReader = New StreamReader(responseStream)
    Dim responseBody = streamReader.ReadToEnd()
    streamReader.Close()
    Dim jsSerializer = New Web.Script.Serialization.JavaScriptSerializer()
    ' The error body is expected to be JSON matching ErrorMessage. Keys that are missing leave
    ' ErrorCode at 0 and the strings at Nothing in the formatted text.
    Dim errorMessage = jsSerializer.Deserialize(Of ErrorMessage)(responseBody)
    ' Example message: "400 BadRequest - Code: 0 Message: ... Id: ...". The status is written
    ' first as a number and then as its enum name.
    Dim msg = String.Format("{0} {1} - Code: {2} Message: {3} Id: {4}", CInt(HttpWebResponse.StatusCode), HttpWebResponse.StatusCode.ToString(), errorMessage.ErrorCode, errorMessage.DeveloperErrorMessage, errorMessage.ErrorId)
    ' The error response is closed after its body has been read, so the connection is released
    ' before the exception is thrown.
    ex.Response.Close()
    Logg(msg, EventLogEntryType.Error)
    Throw New System.Exception(msg)
  End Function

  ''' <summary>
  ''' Posts a JSON string to BaseUrl plus the given relative path and returns the raw response body.
  ''' postToFunction is used both as part of the URL and as the log label.
  ''' </summary>
  Function PostJsonData(json As String, postToFunction As String) As String
    Dim result As String = ""
    Try
      ' The token is checked first so the Authorization header set below carries a valid token.
      ' The Boolean result is ignored, because failures surface as exceptions.
      CheckRefreshToken()
      ServicePointManager.SecurityProtocol =
        SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("PostJsonData - " & postToFunction, EventLogEntryType.Information)
      JsonLogg(json, postToFunction)
      Dim httpWebRequest As WebRequest = Nothing
      Dim httpWebResponse As WebResponse = Nothing
      Dim callUrl As String = String.Format("{0}{1}", BaseUrl, postToFunction)
      ' For this one path the URL version is forced to v1. With a base ending "/v2/", the call
      ' goes to ".../v1/CustomerInvoicesPaidByCreditCard". With a v1 base, Replace finds nothing
      ' and the URL stays as it is.
      If postToFunction = "CustomerInvoicesPaidByCreditCard" Then
        callUrl = String.Format("{0}{1}", BaseUrl.Replace("/v2/", "/v1/"), postToFunction)
      End If
      DebugLogg(callUrl, EventLogEntryType.Information)

      ' ContentLength must be the UTF-8 byte count, not the character count. For example, "Åsa"
      ' has 3 characters but 4 bytes, because Å takes two bytes.
      Dim data As Byte() = Text.Encoding.UTF8.GetBytes(json)
      httpWebRequest = WebRequest.Create(callUrl)
      httpWebRequest.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      httpWebRequest.ContentType = "application/json"
      httpWebRequest.Method = "POST"
      httpWebRequest.ContentLength = data.Length
      ' The whole body is written and the stream closed before GetResponse. The declared
      ' ContentLength has to match what was written.
      Dim stream As System.IO.Stream = httpWebRequest.GetRequestStream()
      stream.Write(data, 0, data.Length)
      stream.Close()

      ' GetResponse raises a WebException for an error status. That exception goes to
      ' GetErrorMessage, so an error reply never reaches the logging line below.
      httpWebResponse = httpWebRequest.GetResponse()
      stream = httpWebResponse.GetResponseStream()
      Dim streamReader = New StreamReader(stream)
      result = streamReader.ReadToEnd()
      streamReader.Close()
      stream.Close()
      httpWebResponse.Close()
      ' The response is logged under the path name plus " - Response", which keeps it next to the
      ' request JSON logged earlier.
      JsonLogg(result, postToFunction & " - Response")
      Return result
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Same flow as PostJsonData but with the PUT verb and no version exception for any path. It
  ''' returns the raw response body, and the log label is the fixed text "PutJsonData" rather than
  ''' the path.
  ''' </summary>
  Function PutJsonData(json As String, postToFunction As String) As String
    Dim result As String = ""
    Try
      CheckRefreshToken()
      ServicePointManager.SecurityProtocol =
        SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("PutJsonData", EventLogEntryType.Information)
      DebugLogg(String.Format("{0}{1}", BaseUrl, postToFunction), EventLogEntryType.Information)
      JsonLogg(json, "PutJsonData")
      ' This second check makes no network call unless the token expired between the two checks.
      CheckRefreshToken()
      Dim data As Byte() = Text.Encoding.UTF8.GetBytes(json)
      Dim httpWebRequest As WebRequest = WebRequest.Create(String.Format("{0}{1}", BaseUrl, postToFunction))
      httpWebRequest.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      httpWebRequest.ContentType = "application/json"
      httpWebRequest.Method = "PUT"
      httpWebRequest.ContentLength = data.Length
      Dim stream As System.IO.Stream = httpWebRequest.GetRequestStream()
      stream.Write(data, 0, data.Length)
      stream.Close()

      Dim httpWebResponse As WebResponse = httpWebRequest.GetResponse()
      stream = httpWebResponse.GetResponseStream()
      Dim streamReader = New StreamReader(stream)
      result = streamReader.ReadToEnd()
      streamReader.Close()
      stream.Close()
      httpWebResponse.Close()
      JsonLogg(result, "PutJsonData - Response")
      Return result
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Reads all fiscal years. Under API version 1 it deserializes a bare array. Otherwise it reads
  ''' the first envelope page, then pages 2 up to TotalNumberOfPages, and joins them into one list.
  ''' </summary>
  Function GetFiscalYears() As List(Of FiscalYears)
    Try
      CheckRefreshToken()

      ServicePointManager.SecurityProtocol =
        SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("GetFiscalYears", EventLogEntryType.Information)
      ' A single WebClient is reused for every page. Its headers persist between requests, which
      ' is why the Authorization header is set again after each token check.
      Dim client As New System.Net.WebClient()
      client.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      client.Headers.Add("accept", "application/json")
      DebugLogg(String.Format("{0}fiscalyears", BaseUrl), EventLogEntryType.Information)
      Dim Responce As Byte() = client.DownloadData(String.Format("{0}fiscalyears", BaseUrl))
      Dim json As String = Text.Encoding.UTF8.GetString(Responce)

      JsonLogg(json, "GetFiscalYears")
      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}

      Dim FiscalYears As New List(Of FiscalYears)

      ' Version 1 returns a plain array with no paging metadata, so the first response is the
      ' whole result.
      If ApiVersion = 1 Then
        Return SerRef.Deserialize(Of List(Of FiscalYears))(json)
      End If

      ' The request without $page is treated as page 1, and its Data list becomes the list that
      ' later pages are added to.
      Dim fiscalYearsWithMetaData = SerRef.Deserialize(Of FiscalYearsWithMetaData)(json)
      FiscalYears = fiscalYearsWithMetaData.Data

      ' Example: TotalNumberOfPages = 3 means pages 2 and 3 are fetched in the loop, three
      ' requests in all. A value of 0 or 1 skips the loop.
      If fiscalYearsWithMetaData.Meta.TotalNumberOfPages > 1 Then
        For i = 2 To fiscalYearsWithMetaData.Meta.TotalNumberOfPages
          Responce = client.DownloadData(String.Format("{0}fiscalyears?$page={1}", BaseUrl, i))
          json = Text.Encoding.UTF8.GetString(Responce)
          fiscalYearsWithMetaData = SerRef.Deserialize(Of FiscalYearsWithMetaData)(json)
          FiscalYears.AddRange(fiscalYearsWithMetaData.Data)
          ' The token is checked after each page and the header is copied again. A page is
          ' therefore sent with the token from the check before it, and a refreshed token is used
          ' from the next page on.
          CheckRefreshToken()
          client.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
        Next
      End If

      Return FiscalYears
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try

  End Function

  ''' <summary>
  ''' Reads the chart of accounts for one fiscal year, whose Id is taken from the list
  ''' GetFiscalYears returns. Paging and the version 1 array case work the same way as in
  ''' GetFiscalYears.
  ''' </summary>
  Function GetAccounts(fiscalYear As FiscalYears) As List(Of Accounts)
    Try
      CheckRefreshToken()

      ServicePointManager.SecurityProtocol =
       SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("GetAccounts", EventLogEntryType.Information)
      Dim webClient As New System.Net.WebClient()

      webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      DebugLogg(String.Format("{0}accounts/{1}", BaseUrl, fiscalYear.Id), EventLogEntryType.Information)
      ' The fiscal year's Guid is placed in the path as "accounts/{id}". Later pages add
      ' "?$page=n" after that path.
      Dim Responce As Byte() = webClient.DownloadData(String.Format("{0}accounts/{1}", BaseUrl, fiscalYear.Id))
      Dim json As String = Text.Encoding.UTF8.GetString(Responce)

      JsonLogg(json, "GetAccounts")
      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}

      Dim Commodity As New List(Of Accounts)
      If ApiVersion = 1 Then
        Return SerRef.Deserialize(Of List(Of Accounts))(json)
      End If

      Dim accountsWithMetaData = SerRef.Deserialize(Of AccountsWithMetaData)(json)
      Commodity = accountsWithMetaData.Data

      If accountsWithMetaData.Meta.TotalNumberOfPages > 1 Then
        For i = 2 To accountsWithMetaData.Meta.TotalNumberOfPages
          Responce = webClient.DownloadData(String.Format("{0}accounts/{1}?$page={2}", BaseUrl, fiscalYear.Id, i))
          json = Text.Encoding.UTF8.GetString(Responce)
          accountsWithMetaData = SerRef.Deserialize(Of AccountsWithMetaData)(json)
          Commodity.AddRange(accountsWithMetaData.Data)
          CheckRefreshToken()
          webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
        Next
      End If

      Return Commodity
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Reads all articles, with the same version and paging rules as the other list readers. Each
  ''' page's JSON has null HouseWorkType values changed to 0 before deserializing, because
  ''' Articles.HouseWorkType is an Integer.
  ''' </summary>
  Public Function GetArticles() As List(Of Articles)
    Try
      CheckRefreshToken()
      ServicePointManager.SecurityProtocol =
       SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("GetArticles", EventLogEntryType.Information)
      Dim webClient As New System.Net.WebClient()
      webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      DebugLogg(String.Format("{0}articles", BaseUrl), EventLogEntryType.Information)
      Dim Responce As Byte() = webClient.DownloadData(String.Format("{0}articles", BaseUrl))
      Dim json As String = Text.Encoding.UTF8.GetString(Responce)
      ' Caps the logged text at 4000 characters. A 150-character body is padded to 4000, cut at
      ' 4000 and trimmed back to 150, while a 9000-character body is logged as its first 4000
      ' characters.
      JsonLogg(json.PadRight(4000).Substring(0, 4000).Trim, "GetArticles")

      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}

      ' Bug i API 1805 - "HouseWorkType" kan inte vara null, måste alltid ha ett värde 
      json = json.Replace("""HouseWorkType"":null", """HouseWorkType"":0")

      Dim articleList As New List(Of Articles)

      ' Under version 1 the patched JSON is a bare array and is returned directly.
      If ApiVersion = 1 Then
        Return SerRef.Deserialize(Of List(Of Articles))(json)
      End If

      Dim articlesWithMetaData = SerRef.Deserialize(Of ArticlesWithMetaData)(json)
      articleList = articlesWithMetaData.Data

      ' Later pages go through the same null-to-0 patch for HouseWorkType, so every page
      ' deserializes the same way.
      If articlesWithMetaData.Meta.TotalNumberOfPages > 1 Then
        For i = 2 To articlesWithMetaData.Meta.TotalNumberOfPages
          Responce = webClient.DownloadData(String.Format("{0}articles?$page={1}", BaseUrl, i))
          json = Text.Encoding.UTF8.GetString(Responce)
          ' Bug i API 1805 - "HouseWorkType" kan inte vara null, måste alltid ha ett värde 
          json = json.Replace("""HouseWorkType"":null", """HouseWorkType"":0")
          articlesWithMetaData = SerRef.Deserialize(Of ArticlesWithMetaData)(json)
          articleList.AddRange(articlesWithMetaData.Data)
          CheckRefreshToken()
          webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
        Next
      End If

      Return articleList
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Looks up one article by its number. It returns Nothing when no article matches.
  ''' </summary>
  Public Function GetArticle(number As String) As Articles
    Try
      CheckRefreshToken()
      ServicePointManager.SecurityProtocol =
       SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("GetArticles", EventLogEntryType.Information)
      Dim webClient As New System.Net.WebClient()
      webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      DebugLogg(String.Format("{0}articles", BaseUrl), EventLogEntryType.Information)

      ' Under versions above 1 the lookup is an OData filter, with spaces written as %20 and the
      ' number in quotes. For example, number "1001" gives
      ' "articles?$filter=Number%20eq%20'1001'".
      Dim url As String = String.Format("{0}articles?$filter=Number%20eq%20'{1}'", BaseUrl, number)
      If ApiVersion = 1 Then
        ' Under version 1 the number goes directly into the path, and the reply is a single object
        ' rather than a list.
        url = String.Format("{0}articles/{1}", BaseUrl, number)
      End If
      Dim Responce As Byte() = webClient.DownloadData(url)
      Dim json As String = Text.Encoding.UTF8.GetString(Responce)
      JsonLogg(json, "GetArticles")

      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}

      ' Bug i API 1805 - "HouseWorkType" kan inte vara null, måste alltid ha ett värde 
      json = json.Replace("""HouseWorkType"":null", """HouseWorkType"":0")

      Dim articleList As New List(Of Articles)

      If ApiVersion = 1 Then
        ' Version 1 returns a single article object, which is deserialized as it is.
        Return SerRef.Deserialize(Of Articles)(json)
      End If

      Dim articlesWithMetaData = SerRef.Deserialize(Of ArticlesWithMetaData)(json)
      articleList = articlesWithMetaData.Data

      ' The filter can match zero or more articles. FirstOrDefault returns Nothing for none and
      ' the first entry when there are several.
      Return articleList.FirstOrDefault
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Reads every article account coding, with the same version and paging rules as the other list
  ''' readers. Null account numbers are turned into 0 before deserializing.
  ''' </summary>
  Public Function GetArticleAccountCodings() As List(Of ArticleAccountCodings)
    Try
      CheckRefreshToken()
      ServicePointManager.SecurityProtocol =
        SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("GetArticleAccountCodings", EventLogEntryType.Information)
      Dim webClient As New System.Net.WebClient()

      webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      DebugLogg(String.Format("{0}articleaccountcodings", BaseUrl), EventLogEntryType.Information)
      Dim Responce As Byte() = webClient.DownloadData(String.Format("{0}articleaccountcodings", BaseUrl))
      Dim json As String = Text.Encoding.UTF8.GetString(Responce)
      JsonLogg(json, "GetArticleAccountCodings")
      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}

      ' The match is on the suffix, so every key ending in AccountNumber is changed. For example,
      ' "DomesticSalesSubjectToVatAccountNumber":null becomes
      ' "DomesticSalesSubjectToVatAccountNumber":0, and the Integer property gets 0 instead of its
      ' default.
      json = json.Replace("AccountNumber"":null", "AccountNumber"":0")

      Dim articleAccontCodings As New List(Of ArticleAccountCodings)

      If ApiVersion = 1 Then
        Return SerRef.Deserialize(Of List(Of ArticleAccountCodings))(json)
      End If

      Dim articleAccountCodingsWithMetaData = SerRef.Deserialize(Of ArticleAccountCodingsWithMetaData)(json)
      articleAccontCodings = articleAccountCodingsWithMetaData.Data

      If articleAccountCodingsWithMetaData.Meta.TotalNumberOfPages > 1 Then
        For i = 2 To articleAccountCodingsWithMetaData.Meta.TotalNumberOfPages
          Responce = webClient.DownloadData(String.Format("{0}articleaccountcodings?$page={1}", BaseUrl, i))
          json = Text.Encoding.UTF8.GetString(Responce)
          ' Each later page is patched in the same way before it is deserialized.
          json = json.Replace("AccountNumber"":null", "AccountNumber"":0")
          articleAccountCodingsWithMetaData = SerRef.Deserialize(Of ArticleAccountCodingsWithMetaData)(json)
          articleAccontCodings.AddRange(articleAccountCodingsWithMetaData.Data)
          CheckRefreshToken()
          webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
        Next
      End If

      Return articleAccontCodings
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Fetches a single coding by Guid. The reply is always read as one object with no envelope,
  ''' whatever ApiVersion is set. The Guid is formatted in the default hyphenated form in the path.
  ''' </summary>
  Public Function GetOneArticleAccountCodings(id As Guid) As ArticleAccountCodings
    Try
      CheckRefreshToken()
      ServicePointManager.SecurityProtocol =
        SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("GetOneArticleAccountCodings", EventLogEntryType.Information)
      Dim webClient As New System.Net.WebClient()

      webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      DebugLogg(String.Format("{0}articleaccountcodings/{1}", BaseUrl, id), EventLogEntryType.Information)
      Dim Responce As Byte() = webClient.DownloadData(String.Format("{0}articleaccountcodings/{1}", BaseUrl, id))
      Dim json As String = Text.Encoding.UTF8.GetString(Responce)
      JsonLogg(json, "GetOneArticleAccountCodings")
      ' The AccountNumber null-to-0 patch is applied here too, after logging, so the log shows the
      ' server's original nulls.
      json = json.Replace("AccountNumber"":null", "AccountNumber"":0")
      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}

      Return SerRef.Deserialize(Of ArticleAccountCodings)(json)
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Fetches one customer invoice by id and deserializes it into CustomerInvoice, the base shape
  ''' without Id or remaining amount.
  ''' </summary>
  Public Function GetCustomerInvoice(id As String) As CustomerInvoice
    Try
      CheckRefreshToken()
      ServicePointManager.SecurityProtocol =
        SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("GetCustomerInvoice", EventLogEntryType.Information)
      Dim webClient As New System.Net.WebClient()

      webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      DebugLogg(String.Format("{0}customerinvoices/{1}", BaseUrl, id), EventLogEntryType.Information)
      Dim Responce As Byte() = webClient.DownloadData(String.Format("{0}customerinvoices/{1}", BaseUrl, id))
      Dim json As String = Text.Encoding.UTF8.GetString(Responce)
      JsonLogg(json, "GetCustomerInvoice")
      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}

      Return SerRef.Deserialize(Of CustomerInvoice)(json)
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Calls the same endpoint as GetCustomerInvoice but deserializes into the subclass that also
  ''' keeps Id and RemainingAmount. It logs under the label "GetCustomerInvoice".
  ''' </summary>
  Public Function GetCustomerInvoiceWithIdAndTotals(id As String) As CustomerInvoiceWithIdAndTotals
    Try
      CheckRefreshToken()
      ServicePointManager.SecurityProtocol =
        SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("CustomerInvoiceWithIdAndTotals", EventLogEntryType.Information)
      Dim webClient As New System.Net.WebClient()

      webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      DebugLogg(String.Format("{0}customerinvoices/{1}", BaseUrl, id), EventLogEntryType.Information)
      Dim Responce As Byte() = webClient.DownloadData(String.Format("{0}customerinvoices/{1}", BaseUrl, id))
      Dim json As String = Text.Encoding.UTF8.GetString(Responce)
      JsonLogg(json, "GetCustomerInvoice")
      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}

      Return SerRef.Deserialize(Of CustomerInvoiceWithIdAndTotals)(json)
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Reads all customer ledger items. There is no ApiVersion branch, so the response is always
  ''' expected in the Meta/Data envelope and paged through from page 2 to TotalNumberOfPages.
  ''' </summary>
  Public Function GetCustomerLedgerEntries() As List(Of CustomerLedgerItem)
    Try
      CheckRefreshToken()
      ServicePointManager.SecurityProtocol =
        SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("GetCustomerLedgerEntries", EventLogEntryType.Information)
      Dim webClient As New System.Net.WebClient()

      webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      DebugLogg(String.Format("{0}customerledgeritems", BaseUrl), EventLogEntryType.Information)
      Dim Responce As Byte() = webClient.DownloadData(String.Format("{0}customerledgeritems", BaseUrl))
      Dim json As String = Text.Encoding.UTF8.GetString(Responce)
      JsonLogg(json, "GetCustomerLedgerEntries")
      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}
      Dim customerLedgerItems As New List(Of CustomerLedgerItem)
      Dim customerLedgerItemWithMetadata = SerRef.Deserialize(Of CustomerLedgerItemWithMetaData)(json)
      customerLedgerItems = customerLedgerItemWithMetadata.Data
      If customerLedgerItemWithMetadata.Meta.TotalNumberOfPages > 1 Then
        For i = 2 To customerLedgerItemWithMetadata.Meta.TotalNumberOfPages
          Responce = webClient.DownloadData(String.Format("{0}customerledgeritems?$page={1}", BaseUrl, i))
          json = Text.Encoding.UTF8.GetString(Responce)
          customerLedgerItemWithMetadata = SerRef.Deserialize(Of CustomerLedgerItemWithMetaData)(json)
          customerLedgerItems.AddRange(customerLedgerItemWithMetadata.Data)
          CheckRefreshToken()
          webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
        Next
      End If

      Return customerLedgerItems
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Reads all vouchers, always in envelope form and across all pages, into VoucherResponse objects
  ''' that carry both the posted voucher fields and the server-assigned ones.
  ''' </summary>
  Public Function GetVouchers() As List(Of VoucherResponse)
    Try
      CheckRefreshToken()
      ServicePointManager.SecurityProtocol =
        SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("GetVouchers", EventLogEntryType.Information)
      Dim webClient As New System.Net.WebClient()

      webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      DebugLogg(String.Format("{0}vouchers", BaseUrl), EventLogEntryType.Information)
      Dim Responce As Byte() = webClient.DownloadData(String.Format("{0}vouchers", BaseUrl))
      Dim json As String = Text.Encoding.UTF8.GetString(Responce)
      JsonLogg(json, "GetVouchers")
      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}
      Dim vouchers As New List(Of VoucherResponse)
      Dim vouchersWithMetadata = SerRef.Deserialize(Of VouchersWithMetaData)(json)
      vouchers = vouchersWithMetadata.Data
      If vouchersWithMetadata.Meta.TotalNumberOfPages > 1 Then
        For i = 2 To vouchersWithMetadata.Meta.TotalNumberOfPages
          Responce = webClient.DownloadData(String.Format("{0}vouchers?$page={1}", BaseUrl, i))
          json = Text.Encoding.UTF8.GetString(Responce)
          vouchersWithMetadata = SerRef.Deserialize(Of VouchersWithMetaData)(json)
          vouchers.AddRange(vouchersWithMetadata.Data)
          CheckRefreshToken()
          webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
        Next
      End If

      Return vouchers
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Returns all customers, or with a number only those whose CustomerNumber matches. Nulls in the
  ''' JSON are changed to empty strings before deserializing, so string properties come back as ""
  ''' instead of Nothing.
  ''' </summary>
  Public Function GetCustomers(Optional ByVal number As String = Nothing) As List(Of Customers)
    Try
      CheckRefreshToken()
      ServicePointManager.SecurityProtocol =
        SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("GetCustomer", EventLogEntryType.Information)
      Dim webClient As New System.Net.WebClient()
      webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      DebugLogg(String.Format("{0}customers", BaseUrl), EventLogEntryType.Information)
      ' Version 1 reads "customerlistitems" and other versions read "customers". Both branch
      ' values are constants, so IIf evaluating both costs nothing.
      Dim url As String = String.Format("{0}{1}", BaseUrl, IIf(ApiVersion = 1, "customerlistitems", "customers"))

      ' A given number always uses the customers filter URL, whatever the version. For example,
      ' "42" gives "customers?$filter=CustomerNumber%20eq%20'42'".
      If number IsNot Nothing Then
        url = String.Format("{0}customers?$filter=CustomerNumber%20eq%20'{1}'", BaseUrl, number)
      End If

      Dim Responce As Byte() = webClient.DownloadData(url)

      Dim json As String = Text.Encoding.UTF8.GetString(Responce)
      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}
      ' Three spellings of null are changed, with and without spaces around the colon. The
      ' WebshopCustomerNumber patch on the next line depends on this step having already produced
      ' its "" value, and it matches only when a comma follows.
      json = json.Replace(":null", ":""""").Replace(" :null", " :""""").Replace(": null", ": """"")
      ' WebshopCustomerNumber ska vara null men strömmar, Bug i reglerna, ska vara null!.
      json = json.Replace("WebshopCustomerNumber"":"""",", "WebshopCustomerNumber"":0,")

      Dim customerList As New List(Of Customers)

      ' Version 1 returns a bare array, so the patched JSON is deserialized straight into the
      ' list.
      If ApiVersion = 1 Then
        Return SerRef.Deserialize(Of List(Of Customers))(json)
      End If

      Dim customersWithMetaData = SerRef.Deserialize(Of CustomersWithMetaData)(json)
      customerList = customersWithMetaData.Data

      ' Later pages are fetched from the plain customers endpoint with $page=n, and their JSON
      ' only has the ":null" spelling changed.
      If customersWithMetaData.Meta.TotalNumberOfPages > 1 Then
        For i = 2 To customersWithMetaData.Meta.TotalNumberOfPages
          Responce = webClient.DownloadData(String.Format("{0}customers?$page={1}", BaseUrl, i))
          json = Text.Encoding.UTF8.GetString(Responce)
          json = json.Replace(":null", ":""""")
          json = json.Replace("WebshopCustomerNumber"":"""",", "WebshopCustomerNumber"":0,")
          customersWithMetaData = SerRef.Deserialize(Of CustomersWithMetaData)(json)
          customerList.AddRange(customersWithMetaData.Data)
          CheckRefreshToken()
          webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
        Next
      End If

      ' The log receives the JSON of the last page fetched, or of the only page when there is a
      ' single one.
      JsonLogg(json, "GetCustomer")
      Return customerList
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Fetches one customer by Guid. The JSON is deserialized as it is, without the null rewriting
  ''' used in GetCustomers, so null strings stay Nothing.
  ''' </summary>
  Public Function GetCustomer(customerGuid As Guid) As Customers
    Try
      CheckRefreshToken()
      ServicePointManager.SecurityProtocol =
        SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("GetCustomer", EventLogEntryType.Information)
      Dim webClient As New System.Net.WebClient()
      webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      DebugLogg(String.Format("{0}customers/{1}", BaseUrl, customerGuid), EventLogEntryType.Information)
      Dim Responce As Byte() = webClient.DownloadData(String.Format("{0}customers/{1}", BaseUrl, customerGuid))
      Dim json As String = Text.Encoding.UTF8.GetString(Responce)
      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}
      JsonLogg(json, "GetCustomer")

      Return SerRef.Deserialize(Of Customers)(json)
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function


  ''' <summary>
  ''' Reads all cost centers together with their nested items, always in envelope form and across
  ''' all pages. Each page has ":null" changed to an empty string before deserializing.
  ''' </summary>
  Public Function GetCostCenters() As List(Of CostCenters)
    Try
      CheckRefreshToken()
      ServicePointManager.SecurityProtocol =
        SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("GetCostCenterItems", EventLogEntryType.Information)
      Dim webClient As New System.Net.WebClient()
      webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      DebugLogg(String.Format("{0}costcenters", BaseUrl), EventLogEntryType.Information)
      Dim url As String = String.Format("{0}costcenters", BaseUrl)

      Dim Responce As Byte() = webClient.DownloadData(url)

      Dim json As String = Text.Encoding.UTF8.GetString(Responce)
      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}
      json = json.Replace(":null", ":""""")
      Dim costCenterList As New List(Of CostCenters)
      Dim costcenterswithmeta = SerRef.Deserialize(Of CostCentersWithMetaData)(json)
      costCenterList = costcenterswithmeta.Data
      If costcenterswithmeta.Meta.TotalNumberOfPages > 1 Then
        For i = 2 To costcenterswithmeta.Meta.TotalNumberOfPages
          Responce = webClient.DownloadData(String.Format("{0}costcenters?$page={1}", BaseUrl, i))
          json = Text.Encoding.UTF8.GetString(Responce)
          json = json.Replace(":null", ":""""")
          costcenterswithmeta = SerRef.Deserialize(Of CostCentersWithMetaData)(json)
          costCenterList.AddRange(costcenterswithmeta.Data)
          CheckRefreshToken()
          webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
        Next
      End If
      Return costCenterList
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Fetches one cost center item, not a whole cost center, from the costcenteritems endpoint by
  ''' id. Nulls become empty strings before deserializing.
  ''' </summary>
  Public Function GetCostCenter(id As String) As CostCenterItem
    Try
      CheckRefreshToken()
      ServicePointManager.SecurityProtocol =
        SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("GetCostCenter", EventLogEntryType.Information)
      Dim webClient As New System.Net.WebClient()
      webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      Dim url As String = String.Format("{0}costcenteritems/{1}", BaseUrl, id)
      DebugLogg(url, EventLogEntryType.Information)
      Dim Responce As Byte() = webClient.DownloadData(url)

      Dim json As String = Text.Encoding.UTF8.GetString(Responce)
      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}
      json = json.Replace(":null", ":""""")

      JsonLogg(json, "GetCostCenter")
      Return SerRef.Deserialize(Of CostCenterItem)(json)
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function


  ''' <summary>
  ''' Reads all bank accounts in envelope form across all pages, with nulls changed to empty strings
  ''' on each page.
  ''' </summary>
  Public Function GetBankAccounts() As List(Of BankAccount)
    Try
      CheckRefreshToken()
      ServicePointManager.SecurityProtocol =
        SecurityProtocolType.Tls12
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("GetBankAccounts", EventLogEntryType.Information)
      Dim webClient As New System.Net.WebClient()
      webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      DebugLogg(String.Format("{0}bankaccounts", BaseUrl), EventLogEntryType.Information)
      Dim url As String = String.Format("{0}bankaccounts", BaseUrl)

      Dim Responce As Byte() = webClient.DownloadData(url)

      Dim json As String = Text.Encoding.UTF8.GetString(Responce)
      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}
      json = json.Replace(":null", ":""""")
      Dim bankAccounts As New List(Of BankAccount)
      Dim bankaccountswithmeta = SerRef.Deserialize(Of BankAccountsWithMetaData)(json)
      bankAccounts = bankaccountswithmeta.Data
      If bankaccountswithmeta.Meta.TotalNumberOfPages > 1 Then
        For i = 2 To bankaccountswithmeta.Meta.TotalNumberOfPages
          Responce = webClient.DownloadData(String.Format("{0}bankaccounts?$page={1}", BaseUrl, i))
          json = Text.Encoding.UTF8.GetString(Responce)
          json = json.Replace(":null", ":""""")
          bankaccountswithmeta = SerRef.Deserialize(Of BankAccountsWithMetaData)(json)
          bankAccounts.AddRange(bankaccountswithmeta.Data)
          CheckRefreshToken()
          webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
        Next
      End If
      Return bankAccounts
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Reads customer invoices with an optional raw query string and an optional minimum count. A
  ''' count of 0 means every page is read. A positive count stops paging as soon as at least that
  ''' many invoices have been gathered.
  ''' </summary>
  Public Function GetCustomerInvoices(Optional filter As String = "", Optional noOfInvoiceToFetch As Integer = 0) As List(Of CustomerInvoiceWithIdAndTotals)
    Try
      ' This method does not set SecurityProtocol itself. It uses whatever process-wide value an
      ' earlier call set.
      CheckRefreshToken()
      DebugLogg("", EventLogEntryType.Information)
      DebugLogg("GetCustomerInvoices", EventLogEntryType.Information)
      Dim webClient As New System.Net.WebClient()
      webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
      DebugLogg(String.Format("{0}customerinvoices?{1}", BaseUrl, filter), EventLogEntryType.Information)
      ' With a filter, the first URL is "customerinvoices?" plus the filter. Without one, it is
      ' just "customerinvoices".
      Dim url As String = String.Format("{0}customerinvoices{1}", BaseUrl, IIf(filter.Length > 0, "?" & filter, ""))

      Dim Responce As Byte() = webClient.DownloadData(url)

      Dim json As String = Text.Encoding.UTF8.GetString(Responce)
      Dim SerRef = New Web.Script.Serialization.JavaScriptSerializer() With {.MaxJsonLength = Int32.MaxValue - 3}
      json = json.Replace(":null", ":""""")
      Dim customerInvoices As New List(Of CustomerInvoiceWithIdAndTotals)
      Dim customerInvoicesWithMeta = SerRef.Deserialize(Of CustomerInvoiceWithIdAndMetaData)(json)
      customerInvoices = customerInvoicesWithMeta.Data
      ' The stop test works on whole pages, so more invoices than asked for can come back. For
      ' example, a count of 10 with pages of 50 returns all 50 from page 1.
      If noOfInvoiceToFetch > 0 And customerInvoices.Count >= noOfInvoiceToFetch Then
        Return customerInvoices
      End If
      If customerInvoicesWithMeta.Meta.TotalNumberOfPages > 1 Then
        For i = 2 To customerInvoicesWithMeta.Meta.TotalNumberOfPages
          ' Later pages put $page first and append the filter after "&". For example, page 2 with
          ' filter F gives "customerinvoices?$page=2&F".
          Responce = webClient.DownloadData(String.Format("{0}customerinvoices?$page={1}{2}", BaseUrl, i, IIf(filter.Length > 0, "&" & filter, "")))
          json = Text.Encoding.UTF8.GetString(Responce)
          json = json.Replace(":null", ":""""")
          customerInvoicesWithMeta = SerRef.Deserialize(Of CustomerInvoiceWithIdAndMetaData)(json)
          customerInvoices.AddRange(customerInvoicesWithMeta.Data)
          ' The same whole-page stop test runs after each page is added, before the token check
          ' for the next request.
          If noOfInvoiceToFetch > 0 And customerInvoices.Count >= noOfInvoiceToFetch Then
            Return customerInvoices
          End If
          CheckRefreshToken()
          webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Bearer {0}", AccessToken)
        Next
      End If
      Return customerInvoices
    Catch ex As WebException
      GetErrorMessage(ex)
    Catch ex As Exception
      Throw ex
    End Try
  End Function

  ''' <summary>
  ''' Shape of the JSON error body read by GetErrorMessage. Only these three keys are shown in the
  ''' thrown message.
  ''' </summary>
  Public Class ErrorMessage
    Public Property ErrorCode As Integer
    Public Property DeveloperErrorMessage As String
    Public Property ErrorId As String
  End Class

  ''' <summary>
  ''' Envelope used by version 2 and later list replies: Meta gives the paging numbers and Data
  ''' holds one page of results. Both default to Nothing until the serializer fills them.
  ''' </summary>
  Public Class CostCentersWithMetaData
    Public Property Meta As MetaData = Nothing
    Public Property Data As List(Of CostCenters) = Nothing
  End Class

  ''' <summary>
  ''' A cost center and its items, as returned by GetCostCenters. Number is a Double, so a numeric
  ''' JSON value is read into it.
  ''' </summary>
  Public Class CostCenters
    Public Property Name As String = ""
    Public Property Number As Double = 0.0
    Public Property IsActive As Boolean = True
    Public Property Items As List(Of CostCenterItem)
  End Class

  ''' <summary>
  ''' Returned alone by GetCostCenter and nested in CostCenters.Items. After the null rewrite, a
  ''' missing text field arrives as "" rather than Nothing.
  ''' </summary>
  Public Class CostCenterItem
    Public Property CostCenterId As String = ""
    Public Property Id As String = ""
    Public Property Name As String = ""
    Public Property ShortName As String = ""
    Public Property IsActive As Boolean = True
  End Class

  Public Class BankAccountsWithMetaData
    Public Property Meta As MetaData = Nothing
    Public Property Data As List(Of BankAccount) = Nothing
  End Class

  ''' <summary>
  ''' Bank account as listed by GetBankAccounts. Only these three fields are kept from each JSON
  ''' entry.
  ''' </summary>
  Public Class BankAccount
    Public Property Id As String = ""
    Public Property Name As String = ""
    Public Property IsActive As Boolean = True
  End Class

  ''' <summary>
  ''' Payment body for a customer invoice. Currency defaults to SEK and PaymentType to 1.
  ''' PaymentDate is a string, so it is sent exactly as the caller formats it.
  ''' </summary>
  Public Class CustomerInvoicePayment
    Public Property CompanyBankAccountId As String = ""
    Public Property PaymentDate As String = ""
    Public Property PaymentAmount As Decimal = 0.0
    Public Property PaymentCurrency As String = "SEK"
    Public Property PaymentType As Integer = 1
    Public Property Reference As String = ""
  End Class

  ''' <summary>
  ''' Pairs a payment type code with an amount. The lower-case property names are used as JSON keys
  ''' exactly as written.
  ''' </summary>
  Public Class BelvoDexListOfPayments
    Public Property payType As Integer = 0
    Public Property amount As Decimal = 0.0
  End Class


  ''' <summary>
  ''' Paging data from each envelope. The list readers only read TotalNumberOfPages: pages 2 up to
  ''' that number are fetched, and a value of 0 or 1 means the first response was the only page.
  ''' </summary>
  Public Class MetaData
    Public Property CurrentPage As Integer = 0
    Public Property PageSize As Integer = 0
    Public Property TotalNumberOfPages As Integer = 0
    Public Property TotalNumberOfResults As Long = 0

  End Class

  ''' <summary>
  ''' Envelope for one page of accounts, read by GetAccounts under versions above 1.
  ''' </summary>
  Public Class AccountsWithMetaData
    Public Property Meta As MetaData = Nothing
    Public Property Data As List(Of Accounts) = Nothing
  End Class

  ' From /accounts/{fiscalyearId}/
  Public Class Accounts
    ''' <summary>
    ''' Number is a string, so account numbers are kept exactly as sent rather than converted to
    ''' numbers.
    ''' </summary>
    Public Property Name As String = ""
    Public Property Number As String = ""
  End Class

  ''' <summary>
  ''' Envelope for one page of articles, used by both GetArticles and the filtered GetArticle
  ''' lookup.
  ''' </summary>
  Public Class ArticlesWithMetaData
    Public Property Meta As MetaData = Nothing
    Public Property Data As List(Of Articles) = Nothing
  End Class

  ' From /articles/
  Public Class Articles
    ''' <summary>
    ''' Article shape. HouseWorkType is a non-nullable Integer, which is why the readers change its
    ''' JSON null to 0 first.
    ''' </summary>
    Public Property Id As Guid
    Public Property IsActive As Boolean = True
    Public Property Number As String = ""
    Public Property Name As String = ""
    Public Property NameEnglish As String = ""
    Public Property NetPrice As Decimal = 0.0
    Public Property GrossPrice As Decimal = 0.0
    Public Property CodingId As Guid
    Public Property UnitId As Guid
    Public Property UnitName As String = ""
    Public Property StockBalance As Decimal = 0.0
    Public Property StockBalanceReserved As Decimal = 0.0
    Public Property StockBalanceAvailable As Decimal = 0.0
    ''' <summary>
    ''' ChangedUtc is a Date, so the serializer has to parse the date value the server sends.
    ''' </summary>
    Public Property ChangedUtc As Date
    Public Property HouseWorkType As Integer = 0
  End Class

  ''' <summary>
  ''' Envelope for one page of fiscal years, read by GetFiscalYears under versions above 1.
  ''' </summary>
  Public Class FiscalYearsWithMetaData
    Public Property Meta As MetaData = Nothing
    Public Property Data As List(Of FiscalYears) = Nothing
  End Class

  ' From /fiscalyears/
  Public Class FiscalYears
    ''' <summary>
    ''' The Id is passed to GetAccounts to pick the year. Start and end dates stay strings exactly
    ''' as sent.
    ''' </summary>
    Public Property Id As Guid
    Public Property StartDate As String = ""
    Public Property EndDate As String = ""
  End Class

  ''' <summary>
  ''' Unit shape with an id, a name and two short codes, all kept as strings apart from the Guid.
  ''' </summary>
  Public Class Units
    Public Property Id As Guid
    Public Property Name As String = ""
    Public Property Code As String = ""
    Public Property Abbreviation As String = ""
  End Class

  ''' <summary>
  ''' VAT code shape. VatRate is a Decimal, so a numeric rate from JSON is kept without loss of
  ''' precision.
  ''' </summary>
  Public Class VatCode
    Public Property Id As Guid
    Public Property Code As String = ""
    Public Property Description As String = ""
    Public Property VatRate As Decimal = 0.0
  End Class

  ''' <summary>
  ''' Envelope for one page of article account codings, read by GetArticleAccountCodings under
  ''' versions above 1.
  ''' </summary>
  Public Class ArticleAccountCodingsWithMetaData
    Public Property Meta As MetaData = Nothing
    Public Property Data As List(Of ArticleAccountCodings) = Nothing
  End Class

  ' From /articleaccountcodings/
  Public Class ArticleAccountCodings
    ''' <summary>
    ''' Coding shape. VatRate is kept as text while VatRatePercent is a Decimal, so the two JSON
    ''' keys are read independently.
    ''' </summary>
    Public Property Id As Guid
    Public Property Name As String
    Public Property Type As String
    Public Property VatRate As String
    Public Property IsActive As Boolean
    Public Property VatRatePercent As Decimal
    ''' <summary>
    ''' These defaults apply only when a key is missing from the JSON. A key present as null is
    ''' first changed to 0 by the readers, so it ends up 0, not 3055.
    ''' </summary>
    Public Property DomesticSalesSubjectToReversedConstructionVatAccountNumber As Integer = 3055
    Public Property DomesticSalesSubjectToVatAccountNumber As Integer = 3051
    Public Property DomesticSalesVatExemptAccountNumber As Integer = 3054
  End Class

  ''' <summary>
  ''' Envelope for one page of vouchers. Data holds VoucherResponse objects.
  ''' </summary>
  Public Class VouchersWithMetaData
    Public Property Meta As MetaData = Nothing
    Public Property Data As List(Of VoucherResponse) = Nothing
  End Class

  ''' <summary>
  ''' Voucher body for posting. Rows starts as an empty list, so callers can add rows without
  ''' creating it first.
  ''' </summary>
  Public Class Voucher
    ''' <summary>
    ''' The default date is taken when the object is created, in yyyy-MM-dd form. A voucher created
    ''' on 5 March gets "YYYY-03-05", with YYYY the current year, even if it is posted later.
    ''' </summary>
    Public Property VoucherDate As String = String.Format("{0:yyyy-MM-dd}", Date.Now)
    Public Property VoucherText As String = ""
    Public Property Rows As List(Of VoucherRow) = New List(Of VoucherRow)
    Public Property VoucherType As Integer
    Public Property SourceId As String
    Public Property IZettleVoucher As String = "10"
  End Class

  ''' <summary>
  ''' Read shape of a voucher. It inherits every posting field and adds the server-assigned id,
  ''' number series and modification time.
  ''' </summary>
  Public Class VoucherResponse
    Inherits Voucher
    Public Property Id As String
    Public Property NumberAndNumberSeries As String = ""
    Public Property NumberSeries As String = ""
    Public Property ModifiedUtc As String
  End Class


  ''' <summary>
  ''' One voucher line. An amount is normally entered on one side only, with the other left at 0.
  ''' CostCenterItemId1 takes the id of a CostCenterItem.
  ''' </summary>
  Public Class VoucherRow
    Public Property AccountNumber As Integer = 0
    Public Property DebitAmount As Double = 0
    Public Property CreditAmount As Double = 0
    Public Property TransactionText As String = ""
    Public Property CostCenterItemId1 As String = ""
  End Class

  ''' <summary>
  ''' Holds only the combined number and series text of a voucher.
  ''' </summary>
  Public Class VoucherNumber
    Public Property NumberAndNumberSeries As String = ""
  End Class

  ''' <summary>
  ''' Links uploaded attachments to a document. The type defaults to "Voucher", and the id list is
  ''' created with the object.
  ''' </summary>
  Public Class AttachmentLink
    Public Property DocumentType As String = "Voucher"
    Public Property AttachmentIds As New List(Of String)
  End Class

  ''' <summary>
  ''' Attachment upload body. FileName contains a {0} slot for String.Format to fill. ContentType
  ''' and AttachedDocumentType default to a JPEG receipt.
  ''' </summary>
  Public Class Attachments
    Public Property DocumentId As String = ""
    Public Property Data As String = ""
    Public Property ContentType As String = "image/jpeg"
    Public Property AttachedDocumentType As String = "Receipt"
    Public Property FileName As String = "Kassakvitto{0}.jpeg"
  End Class

  ''' <summary>
  ''' Holds the id of an uploaded attachment.
  ''' </summary>
  Public Class AttachmentResponse
    Public Property Id As String = ""
  End Class

  ''' <summary>
  ''' A person's identity number and their share of a tax reduction amount on a sales document.
  ''' </summary>
  Public Class SalesDocumentRotRutReductionPerson
    Public Property Ssn As String = ""
    Public Property Amount As Double = 0
  End Class

  ''' <summary>
  ''' Unlike the other envelopes, Meta and Data are created up front. A reply without those keys
  ''' therefore gives TotalNumberOfPages 0 and an empty Data list, so GetCustomers skips paging and
  ''' returns no customers.
  ''' </summary>
  Public Class CustomersWithMetaData
    Public Property Meta As MetaData = New MetaData
    Public Property Data As List(Of Customers) = New List(Of Customers)
  End Class

  ' From /customers/
  Public Class Customers
    ''' <summary>
    ''' Customer shape. Strings without defaults stay Nothing in GetCustomer, but GetCustomers
    ''' changes nulls to "" before they reach these properties.
    ''' </summary>
    Public Property Id As Guid
    Public Property CustomerNumber As String
    Public Property CorporateIdentityNumber As String
    Public Property ContactPersonName As String
    Public Property EmailAddress As String
    Public Property InvoiceAddress1 As String
    Public Property InvoiceAddress2 As String
    Public Property InvoiceCity As String
    Public Property InvoiceCountryCode As String
    Public Property InvoicePostalCode As String
    Public Property Name As String = ""
    Public Property Telephone As String = ""
  End Class

  ''' <summary>
  ''' Terms of payment shape, with the day count as an Integer and the type as both a numeric id and
  ''' a text.
  ''' </summary>
  Public Class TermsOfPayment
    Public Property Id As Guid
    Public Property Name As String
    Public Property NameEnglish As String
    Public Property NumberOfDays As Integer
    Public Property TermsOfPaymentTypeId As Integer
    Public Property TermsOfPaymentTypeText As String
  End Class


  ''' <summary>
  ''' Body for creating an invoice draft. Status defaults to 4 and the customer defaults to a
  ''' private person. Rows starts empty, and the date fields are strings sent exactly as set.
  ''' </summary>
  Public Class CustomerInvoiceDraft
    Public Property CustomerId As String = ""
    Public Property IsCreditInvoice As Boolean = False
    Public Property RotReducedInvoicingType As String = "Normal"
    Public Property Rows As List(Of CustomerInvoiceDraftRow) = New List(Of CustomerInvoiceDraftRow)
    Public Property YourReference As String = ""
    Public Property OurReference As String = ""
    Public Property InvoiceCustomerName As String = ""
    Public Property InvoicePostalCode As String = ""
    Public Property InvoiceCity As String = ""
    Public Property InvoiceCountryCode As String = ""
    Public Property EuThirdParty As Boolean = False
    Public Property CustomerIsPrivatePerson As Boolean = True
    Public Property ReverseChargeOnConstructionServices As Boolean = False
    Public Property InvoiceDate As String = ""
    Public Property DeliveryDate As String = ""
    Public Property CustomerNumber As String = ""
    Public Property Status As Integer = 4
    Public Property Amount As Decimal = 0.0
    Public Property VatAmount As Decimal = 0.0
    Public Property RoundingsAmount As Decimal = 0.0
    Public Property CurrencyCode As String = "SEK"
    Public Property OrderDate As String = ""
  End Class

  'Response
  Public Class CustomerInvoiceDraftResponse
    ''' <summary>
    ''' Id is the value the server gives to the created draft. The other fields repeat a subset of
    ''' the draft request properties.
    ''' </summary>
    Public Property Id As String
    Public Property CustomerId As String = ""
    Public Property IsCreditInvoice As Boolean = False
    Public Property RotReducedInvoicingType As String = "Normal"
    Public Property YourReference As String = ""
    Public Property OurReference As String = ""
    Public Property InvoiceCustomerName As String = ""
    Public Property InvoicePostalCode As String = ""
    Public Property InvoiceCity As String = ""
    Public Property InvoiceCountryCode As String = ""
    Public Property EuThirdParty As Boolean = False
    Public Property CustomerIsPrivatePerson As Boolean = True
    Public Property ReverseChargeOnConstructionServices As Boolean = False
    Public Property InvoiceDate As String = ""
    Public Property DeliveryDate As String = ""
    Public Property CustomerNumber As String = ""
  End Class


  ''' <summary>
  ''' One draft line. An article can be referenced by ArticleId or ArticleNumber, and IsTextRow
  ''' marks a line that carries only text.
  ''' </summary>
  Public Class CustomerInvoiceDraftRow
    Public Property LineNumber As Integer = 0
    Public Property ArticleId As String = ""
    Public Property ArticleNumber As String = ""
    Public Property IsTextRow As Boolean = False
    Public Property Text As String = ""
    Public Property UnitPrice As Double = 0.0
    Public Property DiscountPercentage As Double = 0.0
    Public Property Quantity As Double = 0.0
    Public Property IsWorkCost As Boolean = False
    Public Property ReversedConstructionServicesVatFree As Boolean = False
    Public Property CostCenterItemId1 As String = ""
    Public Property EligibleForReverseChargeOnVat As Boolean = False
  End Class

  ''' <summary>
  ''' Envelope whose Data holds invoices in the base CustomerInvoice shape, without Id or
  ''' RemainingAmount.
  ''' </summary>
  Public Class CustomerInvoicesWithMetaData
    Public Property Meta As MetaData = New MetaData
    Public Property Data As List(Of CustomerInvoice)
  End Class

  ''' <summary>
  ''' Envelope read by GetCustomerInvoices, whose Data entries also carry Id and RemainingAmount.
  ''' </summary>
  Public Class CustomerInvoiceWithIdAndMetaData
    Public Property Meta As MetaData = New MetaData
    Public Property Data As List(Of CustomerInvoiceWithIdAndTotals)
  End Class
  ''' <summary>
  ''' Invoice extended with its id and the amount still unpaid. It is returned by
  ''' GetCustomerInvoiceWithIdAndTotals and GetCustomerInvoices.
  ''' </summary>
  Public Class CustomerInvoiceWithIdAndTotals
    Inherits CustomerInvoice
    Public Property Id As String
    Public Property RemainingAmount As Double
  End Class
  ''' <summary>
  ''' Invoice shape that adds only the id to the base fields.
  ''' </summary>
  Public Class CustomerInvoiceWithId
    Inherits CustomerInvoice
    Public Property Id As String
  End Class

  ''' <summary>
  ''' Base invoice shape. RotReducedInvoicingType is an Integer here while the draft and order
  ''' classes use a string, so JSON read into this class must hold a number there.
  ''' </summary>
  Public Class CustomerInvoice
    Public Property EuThirdParty As Boolean = False
    Public Property IsCreditInvoice As Boolean = False
    Public Property TotalAmount As Double = 0.0
    Public Property CustomerId As Guid
    Public Property Rows As List(Of CustomerInvoiceRow) = New List(Of CustomerInvoiceRow)
    Public Property InvoiceDate As String = ""
    Public Property DueDate As String = ""
    Public Property RotReducedInvoicingType As Integer = 0
    Public Property OurReference As String = ""
    Public Property InvoiceNumber As Integer
  End Class

  Public Class CustomerInvoiceRow
    Public Property ArticleNumber As String = ""
    Public Property ArticleId As String = ""
    Public Property LineNumber As Integer = 1
    Public Property IsTextRow As Boolean = False
    Public Property Text As String = ""
    Public Property UnitPrice As Double = 0
    Public Property DiscountPercentage As Double = 0
    Public Property Quantity As Double = 0
    Public Property CostCenterItemId1 As String = ""
  End Class

  ''' <summary>
  ''' Customer order body. Status defaults to the text "Shipped" and Rows starts empty. All dates
  ''' are strings sent exactly as set.
  ''' </summary>
  Public Class CustomerOrder
    Public Property Id As String = ""
    Public Property Amount As Double = 0.0
    Public Property CustomerId As String = ""
    Public Property CurrencyCode As String = "SEK"
    Public Property VatAmount As Double = 0.0
    Public Property RoundingsAmount As Double = 0.0
    Public Property YourReference As String = ""
    Public Property InvoiceCity As String = ""
    Public Property InvoiceCountryCode As String = ""
    Public Property InvoiceCustomerName As String = ""
    Public Property InvoicePostalCode As String = ""
    Public Property EuThirdParty As Boolean = False
    Public Property CustomerIsPrivatePerson As Boolean = False
    Public Property OrderDate As String = ""
    Public Property Status As String = "Shipped"
    Public Property DeliveryDate As String = ""
    Public Property Rows As List(Of CustomerOrderRow) = New List(Of CustomerOrderRow)
    Public Property ShippedDateTime As String = ""
    Public Property RotReducedInvoicingType As String = "Normal"
    Public Property ReverseChargeOnConstructionServices As Boolean = False
  End Class

  ''' <summary>
  ''' One order line. DeliveredQuantity is kept separate from the ordered Quantity.
  ''' </summary>
  Public Class CustomerOrderRow
    Public Property LineNumber As Integer = 0
    Public Property DeliveredQuantity As Double = 0
    Public Property ArticleId As String = ""
    Public Property ArticleNumber As String = ""
    Public Property IsTextRow As Boolean = False
    Public Property Text As String = ""
    Public Property UnitPrice As Double = 0
    Public Property DiscountPercentage As Double = 0
    Public Property Quantity As Double = 0
    Public Property IsWorkCost As Boolean = False
    Public Property EligibleForReverseChargeOnVat As Boolean = False
    Public Property CostCenterItemId1 As String = ""
  End Class

  ''' <summary>
  ''' Envelope for one page of ledger items. Both properties are Nothing until deserialized.
  ''' </summary>
  Public Class CustomerLedgerItemWithMetaData
    Public Property Meta As MetaData = Nothing
    Public Property Data As List(Of CustomerLedgerItem) = Nothing
  End Class
  ''' <summary>
  ''' An open or settled ledger entry. Its amounts are in the invoice currency, which defaults to
  ''' SEK when the key is missing.
  ''' </summary>
  Public Class CustomerLedgerItem
    Public Property CurrencyCode As String = "SEK"
    Public Property CustomerId As String
    Public Property DueDate As String
    Public Property InvoiceDate As String
    Public Property InvoiceNumber As Integer
    Public Property IsCreditInvoice As Boolean = False
    Public Property PaymentReferenceNumber As String = ""
    Public Property RemainingAmountInvoiceCurrency As Double
    Public Property RoundingsAmountInvoiceCurrency As Double
    Public Property TotalAmountInvoiceCurrency As Double
    Public Property VATAmountInvoiceCurrency As Double
    Public Property VoucherId As String
  End Class

End Class
