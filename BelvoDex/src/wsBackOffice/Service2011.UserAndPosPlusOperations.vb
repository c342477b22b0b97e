' Lets callers run remote SOAP operations over HTTP through the inherited SoapHttpClientProtocol,
' with a similar group of members for most operations. A blocking function hands its arguments to
' Invoke and casts the first element of the reply to the declared return type. Two Async overloads
' start the same operation through InvokeAsync; the shorter one passes Nothing as the user state.
' When a started call finishes, a private On...OperationCompleted callback wraps the library's
' InvokeCompletedEventArgs in an operation-specific args object and raises the matching Completed
' event. The callback delegates are kept in per-operation fields on the instance and created on
' first use; Option Strict Off here permits implicit narrowing and late binding.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsBackOffice
    Partial Public Class Service2011
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Runs through InvokeAsync when an ExternalDisplayFetch call finishes, whether it
        ''' succeeded, failed or was cancelled; arg is typed Object because it arrives through a
        ''' SendOrPostCallback delegate.
        ''' </summary>
        Private Sub OnExternalDisplayFetchOperationCompleted(arg As Object)
            ' ExternalDisplayFetchCompletedEvent is the hidden backing field Visual Basic
            ' generates for the ExternalDisplayFetchCompleted event; it is Nothing when no handler
            ' is attached, and then the result is dropped without building an args object.
            If (Not (Me.ExternalDisplayFetchCompletedEvent) Is Nothing) Then
                ' InvokeAsync always passes an InvokeCompletedEventArgs here, so the direct cast
                ' does not fail; it carries the raw result array, any exception, the cancel flag
                ' and the caller's user state.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Error, Cancelled and UserState values are passed on unchanged, so a handler
                ' must check Error and Cancelled before it reads the result; the raw Results array
                ' is handed over, and the args class reads the typed value from it.
                RaiseEvent ExternalDisplayFetchCompleted(Me, New ExternalDisplayFetchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The attribute sets the SOAPAction header and the XML namespaces of the request and
        ''' response. With Literal use and Wrapped style the body is a single element named after
        ''' the operation, with one child element per parameter named after that parameter, so
        ''' renaming a parameter changes the XML on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.posvendor.example/ExternalDisplayRemove", RequestNamespace:="https://secure.posvendor.example/", ResponseNamespace:="https://secure.posvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExternalDisplayRemove(ByVal auth As String, ByVal corporateNumber As String, ByVal id As Long) As ExternalDisplay()
            ' Invoke finds this method by the name given, serializes the array against its
            ' parameter list by position, sends the request and blocks until the reply is read; a
            ' SOAP fault comes back as a thrown SoapException, not as a return value.
            Dim results() As Object = Me.Invoke("ExternalDisplayRemove", New Object() {auth, corporateNumber, id})
            ' The reply holds one return value, so only index 0 is read; if the reply has no array
            ' element, the cast yields Nothing rather than an empty array.
            Return CType(results(0),ExternalDisplay())
        End Function

        ''' <summary>
        ''' A convenience overload that forwards to the full overload with a Nothing user state, so
        ''' the Completed handler cannot tell apart several calls started this way.
        ''' </summary>
        Public Overloads Sub ExternalDisplayRemoveAsync(ByVal auth As String, ByVal corporateNumber As String, ByVal id As Long)
            Me.ExternalDisplayRemoveAsync(auth, corporateNumber, id, Nothing)
        End Sub

        ''' <summary>
        ''' Returns at once; the result comes only through the ExternalDisplayRemoveCompleted event.
        ''' A distinct userState tells overlapping calls apart, because the library rejects a second
        ''' pending call that uses the same non-null user state.
        ''' </summary>
        Public Overloads Sub ExternalDisplayRemoveAsync(ByVal auth As String, ByVal corporateNumber As String, ByVal id As Long, ByVal userState As Object)
            ' The delegate is built on first use and reused afterwards, so later calls on this
            ' instance do not allocate a new callback.
            If (Me.ExternalDisplayRemoveOperationCompleted Is Nothing) Then
                Me.ExternalDisplayRemoveOperationCompleted = AddressOf Me.OnExternalDisplayRemoveOperationCompleted
            End If
            ' InvokeAsync looks up the metadata of the synchronous ExternalDisplayRemove method by
            ' this name, so the string and the argument order must stay in step with that method;
            ' the callback is posted back to the synchronization context current when the call
            ' started, such as a UI thread.
            Me.InvokeAsync("ExternalDisplayRemove", New Object() {auth, corporateNumber, id}, Me.ExternalDisplayRemoveOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Same routing as the other completion callbacks: no event object is built when nothing is
        ''' subscribed, and errors reach the handler through the args instead of being thrown.
        ''' </summary>
        Private Sub OnExternalDisplayRemoveOperationCompleted(arg As Object)
            If (Not (Me.ExternalDisplayRemoveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExternalDisplayRemoveCompleted(Me, New ExternalDisplayRemoveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same attribute shape as the other operations; only the action name changes, and it must
        ''' match the operation name the server exposes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.posvendor.example/CheckIfUserExists", RequestNamespace:="https://secure.posvendor.example/", ResponseNamespace:="https://secure.posvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckIfUserExists(ByVal auth As String, ByVal storeName As String) As Boolean
            ' storeName goes as the second child element, after auth, in the order of the array,
            ' which matches the parameter list.
            Dim results() As Object = Me.Invoke("CheckIfUserExists", New Object() {auth, storeName})
            ' Under Option Strict Off the CType unboxes the reply; if results(0) were Nothing,
            ' Visual Basic converts it to False instead of throwing, so False can also mean an
            ' empty reply.
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' Forwards with a Nothing user state; the Boolean arrives through
        ''' CheckIfUserExistsCompleted, not as a return value.
        ''' </summary>
        Public Overloads Sub CheckIfUserExistsAsync(ByVal auth As String, ByVal storeName As String)
            Me.CheckIfUserExistsAsync(auth, storeName, Nothing)
        End Sub

        ''' <summary>
        ''' Follows the same lazy creation of the callback and the same user-state rule as the other
        ''' Async overloads.
        ''' </summary>
        Public Overloads Sub CheckIfUserExistsAsync(ByVal auth As String, ByVal storeName As String, ByVal userState As Object)
            If (Me.CheckIfUserExistsOperationCompleted Is Nothing) Then
                Me.CheckIfUserExistsOperationCompleted = AddressOf Me.OnCheckIfUserExistsOperationCompleted
            End If
            ' The operation name string is the key InvokeAsync uses to find the serialization
            ' metadata of CheckIfUserExists, so it must match that method name exactly.
            Me.InvokeAsync("CheckIfUserExists", New Object() {auth, storeName}, Me.CheckIfUserExistsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Wraps the completion data for CheckIfUserExistsCompleted handlers and skips the work
        ''' when the event has no subscribers.
        ''' </summary>
        Private Sub OnCheckIfUserExistsOperationCompleted(arg As Object)
            If (Not (Me.CheckIfUserExistsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckIfUserExistsCompleted(Me, New CheckIfUserExistsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Wrapped literal operation whose request carries four string children in the order auth,
        ''' email, password, corporateNumber.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.posvendor.example/AddUser", RequestNamespace:="https://secure.posvendor.example/", ResponseNamespace:="https://secure.posvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddUser(ByVal auth As String, ByVal email As String, ByVal password As String, ByVal corporateNumber As String) As Boolean
            ' The strings are sent as text inside the SOAP body; a Nothing string is serialized by
            ' XmlSerializer's default rules for that parameter rather than rejected here.
            Dim results() As Object = Me.Invoke("AddUser", New Object() {auth, email, password, corporateNumber})
            ' As with the other Boolean operations, an absent value converts to False, so the
            ' caller cannot tell an empty reply from a false answer.
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' Short form that passes Nothing as the user state to the full AddUser overload.
        ''' </summary>
        Public Overloads Sub AddUserAsync(ByVal auth As String, ByVal email As String, ByVal password As String, ByVal corporateNumber As String)
            Me.AddUserAsync(auth, email, password, corporateNumber, Nothing)
        End Sub

        ''' <summary>
        ''' Starts AddUser without blocking; its outcome, and any fault, arrive through
        ''' AddUserCompleted.
        ''' </summary>
        Public Overloads Sub AddUserAsync(ByVal auth As String, ByVal email As String, ByVal password As String, ByVal corporateNumber As String, ByVal userState As Object)
            If (Me.AddUserOperationCompleted Is Nothing) Then
                Me.AddUserOperationCompleted = AddressOf Me.OnAddUserOperationCompleted
            End If
            ' The array must list the arguments in the same order as the AddUser function's
            ' parameters, because serialization matches them by position.
            Me.InvokeAsync("AddUser", New Object() {auth, email, password, corporateNumber}, Me.AddUserOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for AddUser, built like the others so that exceptions from the call
        ''' appear in the args' Error property.
        ''' </summary>
        Private Sub OnAddUserOperationCompleted(arg As Object)
            If (Not (Me.AddUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddUserCompleted(Me, New AddUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes both the old and the new password as separate parameters; the attribute gives the
        ''' wrapper element and namespaces for UpdateUser.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.posvendor.example/UpdateUser", RequestNamespace:="https://secure.posvendor.example/", ResponseNamespace:="https://secure.posvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateUser(ByVal auth As String, ByVal email As String, ByVal oldPassword As String, ByVal newPassword As String, ByVal corporateNumber As String) As Boolean
            ' Five positional arguments; swapping oldPassword and newPassword in the array would
            ' send each value under the other's element name.
            Dim results() As Object = Me.Invoke("UpdateUser", New Object() {auth, email, oldPassword, newPassword, corporateNumber})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub UpdateUserAsync(ByVal auth As String, ByVal email As String, ByVal oldPassword As String, ByVal newPassword As String, ByVal corporateNumber As String)
            Me.UpdateUserAsync(auth, email, oldPassword, newPassword, corporateNumber, Nothing)
        End Sub

        ''' <summary>
        ''' The full overload caches OnUpdateUserOperationCompleted in UpdateUserOperationCompleted
        ''' before starting the call, as the other operations do.
        ''' </summary>
        Public Overloads Sub UpdateUserAsync(ByVal auth As String, ByVal email As String, ByVal oldPassword As String, ByVal newPassword As String, ByVal corporateNumber As String, ByVal userState As Object)
            If (Me.UpdateUserOperationCompleted Is Nothing) Then
                Me.UpdateUserOperationCompleted = AddressOf Me.OnUpdateUserOperationCompleted
            End If
            ' Uses the same name and argument order as the synchronous UpdateUser call.
            Me.InvokeAsync("UpdateUser", New Object() {auth, email, oldPassword, newPassword, corporateNumber}, Me.UpdateUserOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises UpdateUserCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnUpdateUserOperationCompleted(arg As Object)
            If (Not (Me.UpdateUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateUserCompleted(Me, New UpdateUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns a String rather than a Boolean; the reply's single return element becomes the
        ''' function result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.posvendor.example/GetUserPassword", RequestNamespace:="https://secure.posvendor.example/", ResponseNamespace:="https://secure.posvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserPassword(ByVal auth As String, ByVal email As String, ByVal corporateNumber As String) As String
            ' Sends auth, email and corporateNumber as three child elements of the GetUserPassword
            ' wrapper.
            Dim results() As Object = Me.Invoke("GetUserPassword", New Object() {auth, email, corporateNumber})
            ' A missing or nil return element comes back as Nothing, which CType passes through
            ' for a String; callers should test for Nothing before using the value.
            Return CType(results(0),String)
        End Function

        Public Overloads Sub GetUserPasswordAsync(ByVal auth As String, ByVal email As String, ByVal corporateNumber As String)
            Me.GetUserPasswordAsync(auth, email, corporateNumber, Nothing)
        End Sub

        ''' <summary>
        ''' The caller gets the String through GetUserPasswordCompleted; the userState given here
        ''' comes back unchanged in that event's args.
        ''' </summary>
        Public Overloads Sub GetUserPasswordAsync(ByVal auth As String, ByVal email As String, ByVal corporateNumber As String, ByVal userState As Object)
            If (Me.GetUserPasswordOperationCompleted Is Nothing) Then
                Me.GetUserPasswordOperationCompleted = AddressOf Me.OnGetUserPasswordOperationCompleted
            End If
            ' The operation name must match the synchronous GetUserPassword method, whose
            ' signature InvokeAsync uses for serialization.
            Me.InvokeAsync("GetUserPassword", New Object() {auth, email, corporateNumber}, Me.GetUserPasswordOperationCompleted, userState)
        End Sub

        Private Sub OnGetUserPasswordOperationCompleted(arg As Object)
            If (Not (Me.GetUserPasswordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserPasswordCompleted(Me, New GetUserPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Different from GetUserPassword: this operation has no email parameter, so its request
        ''' holds only auth and corporateNumber.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.posvendor.example/GetUserPassword2", RequestNamespace:="https://secure.posvendor.example/", ResponseNamespace:="https://secure.posvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserPassword2(ByVal auth As String, ByVal corporateNumber As String) As String
            ' The two-element array follows the declared parameter order of GetUserPassword2.
            Dim results() As Object = Me.Invoke("GetUserPassword2", New Object() {auth, corporateNumber})
            ' Casts the single result to String; as elsewhere, no check is made on the content.
            Return CType(results(0),String)
        End Function

        Public Overloads Sub GetUserPassword2Async(ByVal auth As String, ByVal corporateNumber As String)
            Me.GetUserPassword2Async(auth, corporateNumber, Nothing)
        End Sub

        ''' <summary>
        ''' Starts GetUserPassword2 without blocking and uses its own cached callback field,
        ''' separate from GetUserPassword's.
        ''' </summary>
        Public Overloads Sub GetUserPassword2Async(ByVal auth As String, ByVal corporateNumber As String, ByVal userState As Object)
            If (Me.GetUserPassword2OperationCompleted Is Nothing) Then
                Me.GetUserPassword2OperationCompleted = AddressOf Me.OnGetUserPassword2OperationCompleted
            End If
            Me.InvokeAsync("GetUserPassword2", New Object() {auth, corporateNumber}, Me.GetUserPassword2OperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Passes the completion data on to GetUserPassword2Completed handlers.
        ''' </summary>
        Private Sub OnGetUserPassword2OperationCompleted(arg As Object)
            If (Not (Me.GetUserPassword2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserPassword2Completed(Me, New GetUserPassword2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' RemoveUser takes email and password but no corporateNumber, unlike most of the user
        ''' operations in this class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.posvendor.example/RemoveUser", RequestNamespace:="https://secure.posvendor.example/", ResponseNamespace:="https://secure.posvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveUser(ByVal auth As String, ByVal email As String, ByVal password As String) As Boolean
            ' Blocks until the server replies; a transport failure or SOAP fault comes back as an
            ' exception from Invoke.
            Dim results() As Object = Me.Invoke("RemoveUser", New Object() {auth, email, password})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub RemoveUserAsync(ByVal auth As String, ByVal email As String, ByVal password As String)
            Me.RemoveUserAsync(auth, email, password, Nothing)
        End Sub

        ''' <summary>
        ''' The user-state rule of the other Async overloads applies: two pending RemoveUser calls
        ''' must not share the same non-null userState.
        ''' </summary>
        Public Overloads Sub RemoveUserAsync(ByVal auth As String, ByVal email As String, ByVal password As String, ByVal userState As Object)
            If (Me.RemoveUserOperationCompleted Is Nothing) Then
                Me.RemoveUserOperationCompleted = AddressOf Me.OnRemoveUserOperationCompleted
            End If
            Me.InvokeAsync("RemoveUser", New Object() {auth, email, password}, Me.RemoveUserOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for RemoveUser, following the same pattern.
        ''' </summary>
        Private Sub OnRemoveUserOperationCompleted(arg As Object)
            If (Not (Me.RemoveUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveUserCompleted(Me, New RemoveUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Carries a Date and a Decimal along with the strings; XmlSerializer writes the Date as an
        ''' xsd:dateTime and the Decimal as an xsd:decimal.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.posvendor.example/UpdateBalance", RequestNamespace:="https://secure.posvendor.example/", ResponseNamespace:="https://secure.posvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateBalance(ByVal auth As String, ByVal email As String, ByVal password As String, ByVal corporateNumber As String, ByVal balanceDate As Date, ByVal balance As Decimal) As Boolean
            ' balanceDate is written according to its DateTime.Kind: a Local value gets the
            ' machine's UTC offset, a Utc value gets a Z suffix and an Unspecified value gets no
            ' zone, so the same clock time can reach the server meaning different instants.
            Dim results() As Object = Me.Invoke("UpdateBalance", New Object() {auth, email, password, corporateNumber, balanceDate, balance})
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' Forwards all six values plus a Nothing user state.
        ''' </summary>
        Public Overloads Sub UpdateBalanceAsync(ByVal auth As String, ByVal email As String, ByVal password As String, ByVal corporateNumber As String, ByVal balanceDate As Date, ByVal balance As Decimal)
            Me.UpdateBalanceAsync(auth, email, password, corporateNumber, balanceDate, balance, Nothing)
        End Sub

        ''' <summary>
        ''' Value-type arguments are boxed into the Object array, so the values are fixed at the
        ''' moment of the call even though the request is sent later.
        ''' </summary>
        Public Overloads Sub UpdateBalanceAsync(ByVal auth As String, ByVal email As String, ByVal password As String, ByVal corporateNumber As String, ByVal balanceDate As Date, ByVal balance As Decimal, ByVal userState As Object)
            If (Me.UpdateBalanceOperationCompleted Is Nothing) Then
                Me.UpdateBalanceOperationCompleted = AddressOf Me.OnUpdateBalanceOperationCompleted
            End If
            ' The six arguments keep the parameter order of UpdateBalance; balance is last.
            Me.InvokeAsync("UpdateBalance", New Object() {auth, email, password, corporateNumber, balanceDate, balance}, Me.UpdateBalanceOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises UpdateBalanceCompleted with the boxed Boolean result, or with Error set if the
        ''' call failed.
        ''' </summary>
        Private Sub OnUpdateBalanceOperationCompleted(arg As Object)
            If (Not (Me.UpdateBalanceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateBalanceCompleted(Me, New UpdateBalanceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same four string parameters as AddUser, in the same order, under the RemoveBalance
        ''' action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.posvendor.example/RemoveBalance", RequestNamespace:="https://secure.posvendor.example/", ResponseNamespace:="https://secure.posvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveBalance(ByVal auth As String, ByVal email As String, ByVal password As String, ByVal corporateNumber As String) As Boolean
            ' Sends the four strings as children of the RemoveBalance wrapper element.
            Dim results() As Object = Me.Invoke("RemoveBalance", New Object() {auth, email, password, corporateNumber})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub RemoveBalanceAsync(ByVal auth As String, ByVal email As String, ByVal password As String, ByVal corporateNumber As String)
            Me.RemoveBalanceAsync(auth, email, password, corporateNumber, Nothing)
        End Sub

        ''' <summary>
        ''' Caches the RemoveBalance callback on first use and then starts the call.
        ''' </summary>
        Public Overloads Sub RemoveBalanceAsync(ByVal auth As String, ByVal email As String, ByVal password As String, ByVal corporateNumber As String, ByVal userState As Object)
            If (Me.RemoveBalanceOperationCompleted Is Nothing) Then
                Me.RemoveBalanceOperationCompleted = AddressOf Me.OnRemoveBalanceOperationCompleted
            End If
            Me.InvokeAsync("RemoveBalance", New Object() {auth, email, password, corporateNumber}, Me.RemoveBalanceOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for RemoveBalance.
        ''' </summary>
        Private Sub OnRemoveBalanceOperationCompleted(arg As Object)
            If (Not (Me.RemoveBalanceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveBalanceCompleted(Me, New RemoveBalanceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns an IpInfo object that XmlSerializer builds from the reply element; only the
        ''' members of IpInfo that it can map are filled.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.posvendor.example/GetIpNumberInfo", RequestNamespace:="https://secure.posvendor.example/", ResponseNamespace:="https://secure.posvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetIpNumberInfo(ByVal auth As String, ByVal ipAddress As String) As IpInfo
            ' ipAddress is sent as plain text; no format check is made here.
            Dim results() As Object = Me.Invoke("GetIpNumberInfo", New Object() {auth, ipAddress})
            ' The cast yields Nothing if the reply carried no IpInfo element.
            Return CType(results(0),IpInfo)
        End Function

        Public Overloads Sub GetIpNumberInfoAsync(ByVal auth As String, ByVal ipAddress As String)
            Me.GetIpNumberInfoAsync(auth, ipAddress, Nothing)
        End Sub

        ''' <summary>
        ''' Starts GetIpNumberInfo without blocking; the IpInfo result arrives through
        ''' GetIpNumberInfoCompleted.
        ''' </summary>
        Public Overloads Sub GetIpNumberInfoAsync(ByVal auth As String, ByVal ipAddress As String, ByVal userState As Object)
            If (Me.GetIpNumberInfoOperationCompleted Is Nothing) Then
                Me.GetIpNumberInfoOperationCompleted = AddressOf Me.OnGetIpNumberInfoOperationCompleted
            End If
            Me.InvokeAsync("GetIpNumberInfo", New Object() {auth, ipAddress}, Me.GetIpNumberInfoOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Passes the completion data on to GetIpNumberInfoCompleted handlers.
        ''' </summary>
        Private Sub OnGetIpNumberInfoOperationCompleted(arg As Object)
            If (Not (Me.GetIpNumberInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetIpNumberInfoCompleted(Me, New GetIpNumberInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes the same two inputs as GetIpNumberInfo but returns a single String instead of an
        ''' IpInfo object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.posvendor.example/GetIPCountryCodeFromDnsStuff", RequestNamespace:="https://secure.posvendor.example/", ResponseNamespace:="https://secure.posvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetIPCountryCodeFromDnsStuff(ByVal auth As String, ByVal ipAddress As String) As String
            Dim results() As Object = Me.Invoke("GetIPCountryCodeFromDnsStuff", New Object() {auth, ipAddress})
            ' The string is returned as the server sent it, with no normalization of case or
            ' length.
            Return CType(results(0),String)
        End Function

        Public Overloads Sub GetIPCountryCodeFromDnsStuffAsync(ByVal auth As String, ByVal ipAddress As String)
            Me.GetIPCountryCodeFromDnsStuffAsync(auth, ipAddress, Nothing)
        End Sub

        ''' <summary>
        ''' Follows the shared async pattern, with its own callback field.
        ''' </summary>
        Public Overloads Sub GetIPCountryCodeFromDnsStuffAsync(ByVal auth As String, ByVal ipAddress As String, ByVal userState As Object)
            If (Me.GetIPCountryCodeFromDnsStuffOperationCompleted Is Nothing) Then
                Me.GetIPCountryCodeFromDnsStuffOperationCompleted = AddressOf Me.OnGetIPCountryCodeFromDnsStuffOperationCompleted
            End If
            Me.InvokeAsync("GetIPCountryCodeFromDnsStuff", New Object() {auth, ipAddress}, Me.GetIPCountryCodeFromDnsStuffOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for GetIPCountryCodeFromDnsStuff.
        ''' </summary>
        Private Sub OnGetIPCountryCodeFromDnsStuffOperationCompleted(arg As Object)
            If (Not (Me.GetIPCountryCodeFromDnsStuffCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetIPCountryCodeFromDnsStuffCompleted(Me, New GetIPCountryCodeFromDnsStuffCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends a whole ClientInfo object, serialized by XmlSerializer into a nested element under
        ''' the UpdateClient5 wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.posvendor.example/UpdateClient5", RequestNamespace:="https://secure.posvendor.example/", ResponseNamespace:="https://secure.posvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateClient5(ByVal auth As String, ByVal info As ClientInfo) As Boolean
            ' Serialization happens inside Invoke, so ClientInfo must be serializable by
            ' XmlSerializer; if it is not, the call throws before anything is sent.
            Dim results() As Object = Me.Invoke("UpdateClient5", New Object() {auth, info})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub UpdateClient5Async(ByVal auth As String, ByVal info As ClientInfo)
            Me.UpdateClient5Async(auth, info, Nothing)
        End Sub

        ''' <summary>
        ''' The info object is placed in the argument array and serialized only when the request is
        ''' built, so changing it on another thread before then can change what is sent.
        ''' </summary>
        Public Overloads Sub UpdateClient5Async(ByVal auth As String, ByVal info As ClientInfo, ByVal userState As Object)
            If (Me.UpdateClient5OperationCompleted Is Nothing) Then
                Me.UpdateClient5OperationCompleted = AddressOf Me.OnUpdateClient5OperationCompleted
            End If
            Me.InvokeAsync("UpdateClient5", New Object() {auth, info}, Me.UpdateClient5OperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises UpdateClient5Completed when a handler is attached.
        ''' </summary>
        Private Sub OnUpdateClient5OperationCompleted(arg As Object)
            If (Not (Me.UpdateClient5CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateClient5Completed(Me, New UpdateClient5CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' cashierID is an Integer here but a String in the PosPlusGetControlCode operations, so
        ''' the same idea travels as different XML types.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.posvendor.example/PosPlusGetVersion", RequestNamespace:="https://secure.posvendor.example/", ResponseNamespace:="https://secure.posvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PosPlusGetVersion(ByVal auth As String, ByVal corporateNumber As String, ByVal cashierID As Integer) As String
            ' Three arguments in declared order; cashierID is boxed as an Integer and serialized
            ' as xsd:int.
            Dim results() As Object = Me.Invoke("PosPlusGetVersion", New Object() {auth, corporateNumber, cashierID})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub PosPlusGetVersionAsync(ByVal auth As String, ByVal corporateNumber As String, ByVal cashierID As Integer)
            Me.PosPlusGetVersionAsync(auth, corporateNumber, cashierID, Nothing)
        End Sub

        ''' <summary>
        ''' Starts PosPlusGetVersion without blocking; the String result arrives through
        ''' PosPlusGetVersionCompleted.
        ''' </summary>
        Public Overloads Sub PosPlusGetVersionAsync(ByVal auth As String, ByVal corporateNumber As String, ByVal cashierID As Integer, ByVal userState As Object)
            If (Me.PosPlusGetVersionOperationCompleted Is Nothing) Then
                Me.PosPlusGetVersionOperationCompleted = AddressOf Me.OnPosPlusGetVersionOperationCompleted
            End If
            Me.InvokeAsync("PosPlusGetVersion", New Object() {auth, corporateNumber, cashierID}, Me.PosPlusGetVersionOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for PosPlusGetVersion.
        ''' </summary>
        Private Sub OnPosPlusGetVersionOperationCompleted(arg As Object)
            If (Not (Me.PosPlusGetVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PosPlusGetVersionCompleted(Me, New PosPlusGetVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns a PosPlus_ControlUnit object built by XmlSerializer from the reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.posvendor.example/PosPlusGetControlUnit", RequestNamespace:="https://secure.posvendor.example/", ResponseNamespace:="https://secure.posvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PosPlusGetControlUnit(ByVal auth As String, ByVal corporateNumber As String) As PosPlus_ControlUnit
            Dim results() As Object = Me.Invoke("PosPlusGetControlUnit", New Object() {auth, corporateNumber})
            ' The cast yields Nothing when the reply holds no element for the object.
            Return CType(results(0),PosPlus_ControlUnit)
        End Function

        Public Overloads Sub PosPlusGetControlUnitAsync(ByVal auth As String, ByVal corporateNumber As String)
            Me.PosPlusGetControlUnitAsync(auth, corporateNumber, Nothing)
        End Sub

        ''' <summary>
        ''' Follows the shared async pattern for PosPlusGetControlUnit.
        ''' </summary>
        Public Overloads Sub PosPlusGetControlUnitAsync(ByVal auth As String, ByVal corporateNumber As String, ByVal userState As Object)
            If (Me.PosPlusGetControlUnitOperationCompleted Is Nothing) Then
                Me.PosPlusGetControlUnitOperationCompleted = AddressOf Me.OnPosPlusGetControlUnitOperationCompleted
            End If
            Me.InvokeAsync("PosPlusGetControlUnit", New Object() {auth, corporateNumber}, Me.PosPlusGetControlUnitOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion callback for PosPlusGetControlUnit.
        ''' </summary>
        Private Sub OnPosPlusGetControlUnitOperationCompleted(arg As Object)
            If (Not (Me.PosPlusGetControlUnitCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PosPlusGetControlUnitCompleted(Me, New PosPlusGetControlUnitCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Eleven parameters, all sent in one request: identity strings, a Long id, a Decimal
        ''' amount, four VAT strings and two Boolean flags; their order fixes the order of elements
        ''' in the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.posvendor.example/PosPlusGetControlCode", RequestNamespace:="https://secure.posvendor.example/", ResponseNamespace:="https://secure.posvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PosPlusGetControlCode(ByVal auth As String, ByVal corporateNumber As String, ByVal cashierId As String, ByVal id As Long, ByVal amount As Decimal, ByVal vat1 As String, ByVal vat2 As String, ByVal vat3 As String, ByVal vat4 As String, ByVal copy As Boolean, ByVal proforma As Boolean) As String
            ' The array must match the eleven parameters exactly; moving a vat value by one place
            ' would send it under a different element name, and the server would not see an error.
            Dim results() As Object = Me.Invoke("PosPlusGetControlCode", New Object() {auth, corporateNumber, cashierId, id, amount, vat1, vat2, vat3, vat4, copy, proforma})
            ' Returns the server's String unchanged; an empty reply gives Nothing.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Forwards all eleven values with a Nothing user state.
        ''' </summary>
        Public Overloads Sub PosPlusGetControlCodeAsync(ByVal auth As String, ByVal corporateNumber As String, ByVal cashierId As String, ByVal id As Long, ByVal amount As Decimal, ByVal vat1 As String, ByVal vat2 As String, ByVal vat3 As String, ByVal vat4 As String, ByVal copy As Boolean, ByVal proforma As Boolean)
            Me.PosPlusGetControlCodeAsync(auth, corporateNumber, cashierId, id, amount, vat1, vat2, vat3, vat4, copy, proforma, Nothing)
        End Sub

        ''' <summary>
        ''' Twelve arguments, the last being userState, which is not sent to the server and comes
        ''' back only in the Completed event args.
        ''' </summary>
        Public Overloads Sub PosPlusGetControlCodeAsync(ByVal auth As String, ByVal corporateNumber As String, ByVal cashierId As String, ByVal id As Long, ByVal amount As Decimal, ByVal vat1 As String, ByVal vat2 As String, ByVal vat3 As String, ByVal vat4 As String, ByVal copy As Boolean, ByVal proforma As Boolean, ByVal userState As Object)
            If (Me.PosPlusGetControlCodeOperationCompleted Is Nothing) Then
                Me.PosPlusGetControlCodeOperationCompleted = AddressOf Me.OnPosPlusGetControlCodeOperationCompleted
            End If
            ' Uses the same argument order as the synchronous PosPlusGetControlCode, whose
            ' metadata InvokeAsync looks up by this name.
            Me.InvokeAsync("PosPlusGetControlCode", New Object() {auth, corporateNumber, cashierId, id, amount, vat1, vat2, vat3, vat4, copy, proforma}, Me.PosPlusGetControlCodeOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises PosPlusGetControlCodeCompleted with the String result or the error.
        ''' </summary>
        Private Sub OnPosPlusGetControlCodeOperationCompleted(arg As Object)
            If (Not (Me.PosPlusGetControlCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PosPlusGetControlCodeCompleted(Me, New PosPlusGetControlCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Extends the PosPlusGetControlCode parameters with licenseKey and receiptDateTime at the
        ''' end; the first eleven keep the same order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://secure.posvendor.example/PosPlusGetControlCode2", RequestNamespace:="https://secure.posvendor.example/", ResponseNamespace:="https://secure.posvendor.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PosPlusGetControlCode2(ByVal auth As String, ByVal corporateNumber As String, ByVal cashierId As String, ByVal id As Long, ByVal amount As Decimal, ByVal vat1 As String, ByVal vat2 As String, ByVal vat3 As String, ByVal vat4 As String, ByVal copy As Boolean, ByVal proforma As Boolean, ByVal licenseKey As String, ByVal receiptDateTime As Date) As String
            ' Thirteen positional values; receiptDateTime follows the same DateTime.Kind rule as
            ' balanceDate, so the zone written into the request depends on how the caller built
            ' the value.
            Dim results() As Object = Me.Invoke("PosPlusGetControlCode2", New Object() {auth, corporateNumber, cashierId, id, amount, vat1, vat2, vat3, vat4, copy, proforma, licenseKey, receiptDateTime})
            ' Casts the single result to String; this operation is offered here only as a blocking
            ' call.
            Return CType(results(0),String)
        End Function

    End Class
End Namespace
