Imports System.Net
Imports System.Web

''' <summary>
''' Signs the user in to Visma eEkonomi in a web browser (OAuth authorization code) and stores the tokens the
''' Visma_eAccounting client uses: AccessToken, RefreshToken and Expires. The redirect address is the one
''' Visma_eAccounting.GetRefreshToken sends, TokenUrl + "/redirect_receiver". Closes with OK once the tokens are stored.
''' </summary>
Public Class Visma_eAccouning_GetAccessTokenInWebBrowserForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Browser As WebBrowser

    ''' <summary>
    ''' Both the authorization request and the token request send this same address, so it must stay
    ''' identical in both places.
    ''' </summary>
    Private ReadOnly RedirectUri As String = Visma_eAccounting.TokenUrl & "/redirect_receiver"

    Public Sub New()
        Browser = New WebBrowser With {.Dock = DockStyle.Fill, .ScriptErrorsSuppressed = True}
        Controls.Add(Browser)
        Text = "Logga in i Visma eEkonomi"
        Size = New Size(800, 700)
        StartPosition = FormStartPosition.CenterParent
    End Sub

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The scope list is URL-encoded, so its spaces become "+". prompt=login asks for a fresh
        ' sign-in, and state is a new 32-hex-digit GUID on each load.
        Browser.Navigate(String.Format("{0}?client_id={1}&redirect_uri={2}&scope={3}&state={4}&response_type=code&prompt=login",
                                       Visma_eAccounting.AuthUrl, Visma_eAccounting.Client_Id, HttpUtility.UrlEncode(RedirectUri),
                                       HttpUtility.UrlEncode("ea:api offline_access ea:sales ea:accounting"), Guid.NewGuid.ToString("N")))
    End Sub

    Private Sub Browser_Navigating(sender As Object, e As WebBrowserNavigatingEventArgs) Handles Browser.Navigating
        Try
            ' Navigating fires before a page loads, so the redirect is caught as a
            ' case-insensitive prefix match, including its query.
            If Not e.Url.ToString.StartsWith(RedirectUri, StringComparison.OrdinalIgnoreCase) Then Return
            ' Cancelling keeps the browser from loading the redirect page itself.
            e.Cancel = True
            Dim code As String = HttpUtility.ParseQueryString(e.Url.Query)("code")
            ' If the redirect has no code, the dialog closes with Cancel, because setting
            ' DialogResult on a modal form closes it.
            If String.IsNullOrEmpty(code) Then
                DialogResult = DialogResult.Cancel
                Return
            End If
            GetTokens(code)
            DialogResult = DialogResult.OK
        Catch ex As Exception
            ' Failures in GetTokens land here, such as an HTTP error or a missing key in the
            ' response, and close the dialog with Cancel.
            ErrorHandler(ex, "Visma eEkonomi GetAccessToken")
            DialogResult = DialogResult.Cancel
        End Try
    End Sub

    ''' <summary>
    ''' Trades the authorization code for the access and refresh tokens at TokenUrl.
    ''' </summary>
    Private Sub GetTokens(code As String)
        ' This sets the protocol for the whole process, not just this request.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Using webClient As New WebClient()
            ' The client credentials are sent as Basic authentication, built from
            ' "Client_Id:Client_Secret" in ASCII and then Base64-encoded.
            Dim basicAuth As String = Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(Visma_eAccounting.Client_Id & ":" & Visma_eAccounting.Client_Secret))
            webClient.Headers(HttpRequestHeader.Authorization) = String.Format("Basic {0}", basicAuth)
            Dim postData As New Collections.Specialized.NameValueCollection
            postData.Add("grant_type", "authorization_code")
            postData.Add("code", code)
            postData.Add("redirect_uri", RedirectUri)
            ' UploadValues sends postData as a form-encoded POST.
            Dim responseBody = System.Text.Encoding.UTF8.GetString(webClient.UploadValues(Visma_eAccounting.TokenUrl, postData))
            Dim result = New Web.Script.Serialization.JavaScriptSerializer().Deserialize(Of Dictionary(Of String, Object))(responseBody)
            Visma_eAccounting.AccessToken = TryCast(result("access_token"), String)
            Visma_eAccounting.RefreshToken = TryCast(result("refresh_token"), String)
            ' The expiry is taken from the local clock, so an expires_in of 3600 gives now plus
            ' one hour.
            Visma_eAccounting.Expires = Date.Now.AddSeconds(CInt(result("expires_in")))
        End Using
    End Sub
End Class
