' Calls an HTTP JSON service whose host comes from BaseUrl, which every request method uses to
' build its URL. The registry holds the state that links the calls. GalsarixRequestData first
' checks the stored Expires value. When that value is past, it calls GalsarixGetNewToken, which
' posts the stored username and password through GalsarixRequestToken and saves the returned
' access token. Both GalsarixRequestData and GalsarixPostSales then read that stored token back
' for the bearer header. Each method catches any exception and throws it again.
Imports BelvoDex.Core.Tools

Public Class Galsarix

    Public Enum GalsarixRequestType
        Products = 1
        Sellers = 2
        Issues = 3
    End Enum

    ''' <summary>
    ''' Uses the stored token as it is; renewal happens only in GalsarixRequestData. Returns the
    ''' response body, and errors propagate.
    ''' </summary>
    Public Function GalsarixPostSales(json As String) As String
        Try

            Dim requestUrl As String = String.Format("{0}/sales", BaseUrl())
            JsonLogg(json, requestUrl)

            Dim httpWebRequest As System.Net.WebRequest = System.Net.WebRequest.Create(requestUrl)
            httpWebRequest.Headers("authorization") = String.Format("bearer {0}", GetRegistryValue("Token", "", "Integration\GALSARIX", "BelvoDex"))

            httpWebRequest.ContentType = "application/json"
            httpWebRequest.Method = "POST"

            ' ContentLength must be the UTF-8 byte count, not the string length. For example, "é"
            ' is one character but two bytes.
            Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(json)
            httpWebRequest.ContentLength = bytes.Length


            ' The body has to be written and its stream closed before GetResponse sends the
            ' request.
            Using os As IO.Stream = httpWebRequest.GetRequestStream()
                os.Write(bytes, 0, bytes.Length)
            End Using

            Dim result As String = ""
            ' For a non-success status, GetResponse throws a WebException, which the Catch throws
            ' again.
            Using response As System.Net.WebResponse = httpWebRequest.GetResponse()
                Console.WriteLine(CType(response, System.Net.HttpWebResponse).StatusDescription)


                Using sr As New IO.StreamReader(response.GetResponseStream())
                    result = sr.ReadToEnd()
                    Console.WriteLine(result)
                End Using
            End Using

            JsonLogg("Response (should be nothing):" & result, requestUrl)

            Return result
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function GalsarixGetNewToken() As Boolean
        Try


            Dim jSerializer As New System.Web.Script.Serialization.JavaScriptSerializer()
            Dim jsonToken As String = GalsarixRequestToken()

            Dim Token As GalsarixToken = jSerializer.Deserialize(Of GalsarixToken)(jsonToken)
            ' The expiry is set to one day from now and ignores the expires value in the token
            ' response, so GalsarixRequestData renews once per day.
            SetRegistryValue("Token", Token.access_token, "Integration\Galsarix", "BelvoDex")
            SetRegistryValue("Expires", Date.Now.AddDays(1).ToString, "Integration\Galsarix", "BelvoDex")
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function GalsarixRequestData(type As GalsarixRequestType, Optional sellerRfid As String = "") As String

        Try

            ' The default of yesterday makes a missing Expires value count as expired, so the
            ' first call on a machine fetches a token.
            If GetRegistryValue("Expires", Date.Now.AddDays(-1), "Integration\Galsarix", "BelvoDex") < Date.Now Then
                If Not GalsarixGetNewToken() Then
                    Return ""
                End If
            End If


            ' The lower-cased enum name becomes the path segment: Products gives "/products" and
            ' Issues gives "/issues".
            Dim requestUrl As String = String.Format("{0}/{1}", BaseUrl(), type.ToString.ToLower)
            If type = GalsarixRequestType.Sellers Then
                ' For example, Sellers with sellerRfid "A1" gives "{base}/sellers/rfid/A1". With
                ' the default empty rfid, the URL ends in "/rfid/".
                requestUrl = String.Format("{0}/rfid/{1}", requestUrl, sellerRfid)
            End If

            Logg(String.Format("GALSARIX RequestData {0}", requestUrl), "BelvoDex")

            Dim request As System.Net.HttpWebRequest

            request = DirectCast(Net.WebRequest.Create(requestUrl), System.Net.HttpWebRequest)
            ' The timeout is in milliseconds, so a reply slower than two seconds raises a
            ' WebException.
            request.Timeout = 2000
            request.Method = "GET"
            ' The token is read after any renewal above, so a freshly fetched token is the one
            ' sent.
            request.Headers("authorization") = String.Format("bearer {0}", GetRegistryValue("Token", "", "Integration\Galsarix", "BelvoDex"))
            request.ContentType = "application/json"
            request.Accept = "application/json"
            Dim response As String = ""
            Using webResponse As System.Net.WebResponse = request.GetResponse()
                Using reader As IO.StreamReader = New IO.StreamReader(webResponse.GetResponseStream())
                    response = reader.ReadToEnd()
                End Using
            End Using
            Return response

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function GalsarixRequestToken() As String
        Try

            Dim requestUrl As String = String.Format("{0}/oauth/token", BaseUrl())
            Dim wReq As System.Net.WebRequest = System.Net.WebRequest.Create(requestUrl)

            wReq.ContentType = "application/x-www-form-urlencoded"
            wReq.Method = "POST"
            Logg(String.Format("GALSARIX RequestToken {0}", BaseUrl), "BelvoDex")
            ' ParseQueryString on an empty string gives a collection whose ToString URL-encodes
            ' each pair, producing the form body "grant_type=password&username=...&password=...".
            Dim qs As Collections.Specialized.NameValueCollection = System.Web.HttpUtility.ParseQueryString(String.Empty)
            qs.Add("grant_type", "password")
            qs.Add("username", GetRegistryValue("Username", "", "Integration\Galsarix", "BelvoDex"))
            qs.Add("password", GetRegistryValue("Password", "", "Integration\Galsarix", "BelvoDex"))

            Dim content As String = qs.ToString()
            ' Disposing the writer flushes and closes the request stream, which has to happen
            ' before GetResponse.
            Using streamWriter As New System.IO.StreamWriter(wReq.GetRequestStream())
                streamWriter.Write(content)
            End Using

            Dim response As String = ""
            Using webResponse As System.Net.WebResponse = wReq.GetResponse()
                Using reader As IO.StreamReader = New IO.StreamReader(webResponse.GetResponseStream())
                    response = reader.ReadToEnd()
                End Using
            End Using

            ' The raw JSON is returned unparsed; GalsarixGetNewToken deserializes it into a
            ' GalsarixToken.
            Return response
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sandbox defaults to False, so the live host is used unless the setting is enabled; the setting BaseUrl,
    ''' where given, points the service elsewhere (its stand-in on this machine).
    ''' </summary>
    Public Shared Function BaseUrl() As String
        Try
            Dim url As String = CStr(GetRegistryValue("BaseUrl", "", "Integration\Galsarix", "BelvoDex"))
            If url.Length > 0 Then Return url.TrimEnd("/"c)
            ' The Sandbox setting is consulted only when the BaseUrl setting is empty.
            If GetRegistryValue("Sandbox", False, "Integration\Galsarix", "BelvoDex") Then
                Return "https://dev.api.galsarix.org"
            Else
                Return "https://api.galsarix.org"
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
