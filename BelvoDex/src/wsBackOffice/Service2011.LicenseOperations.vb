' Wraps a set of remote license operations (version lookup, activating, extending, moving and
' closing licenses, editing license records and their app links) as SOAP calls over HTTP through
' the SoapHttpClientProtocol base class. Each operation comes in three forms: a blocking function
' that calls Invoke and casts the first reply slot, a short async overload that passes Nothing as
' user state, and a full async overload that lazily binds a per-operation completion callback and
' calls InvokeAsync. When the base class completes an async call, that callback repackages the
' InvokeCompletedEventArgs into a typed args object and raises the matching Completed event. The
' operation name string, the parameter array order and the attribute's action URI must all stay
' aligned with the service contract, or the request will not match on the server.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsBackOffice
    
    Partial Public Class Service2011
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Raised by a completion callback bound outside these lines; nothing here raises it, so
        ''' its handlers fire only if such a callback is wired up.
        ''' </summary>
        Public Event SetVismaPaymentCompleted As SetVismaPaymentCompletedEventHandler
        
        ''' <summary>
        ''' Like the event above, this event has no RaiseEvent in these lines; its payload type
        ''' comes from its own handler delegate.
        ''' </summary>
        Public Event GetLatestVersionCompleted As GetLatestVersionCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal, wrapped style: the parameters become child elements of a single
        ''' request element in the service namespace, and the reply value is read from a single
        ''' response wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/GetVersionInfo", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVersionInfo(ByVal auth As String, ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer) As String
            ' Invoke matches the name to this method's SOAP metadata and serializes the array in
            ' declared parameter order. Swapping major and minor here would send them under each
            ' other's element names. A SOAP fault comes back as a thrown SoapException rather than
            ' a return value.
            Dim results() As Object = Me.Invoke("GetVersionInfo", New Object() {auth, major, minor, build})
            ' The reply array holds the return value at index 0. An absent or nil string element
            ' gives Nothing, not an empty string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as user state, so completions from several
        ''' concurrent calls of this kind cannot be told apart by their UserState.
        ''' </summary>
        Public Overloads Sub GetVersionInfoAsync(ByVal auth As String, ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer)
            Me.GetVersionInfoAsync(auth, major, minor, build, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the call without blocking. The reply arrives later through
        ''' GetVersionInfoCompleted, and any failure is reported there instead of being thrown here.
        ''' </summary>
        Public Overloads Sub GetVersionInfoAsync(ByVal auth As String, ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer, ByVal userState As Object)
            ' The delegate is built once per proxy instance and reused by every later call. The
            ' callback is what turns the raw completion into the typed event.
            If (Me.GetVersionInfoOperationCompleted Is Nothing) Then
                Me.GetVersionInfoOperationCompleted = AddressOf Me.OnGetVersionInfoOperationCompleted
            End If
            ' userState comes back unchanged in the completion args, so callers can correlate
            ' replies with requests or pass it to CancelAsync to cancel this one call.
            Me.InvokeAsync("GetVersionInfo", New Object() {auth, major, minor, build}, Me.GetVersionInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the base class reports that the async call is finished, successful or not. arg
        ''' is the InvokeCompletedEventArgs that InvokeAsync produced.
        ''' </summary>
        Private Sub OnGetVersionInfoOperationCompleted(ByVal arg As Object)
            ' GetVersionInfoCompletedEvent is the hidden backing field VB creates for the event.
            ' Testing it skips building the args object when no handler is attached.
            If (Not (Me.GetVersionInfoCompletedEvent) Is Nothing) Then
                ' The cast holds because InvokeAsync always delivers this args type to the
                ' callback it was given.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through as they are. When
                ' Error is set, the handler must check it before reading any result, since Results
                ' may not hold a reply.
                RaiseEvent GetVersionInfoCompleted(Me, New GetVersionInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The reply is declared base64Binary, so the serializer decodes the element's text into
        ''' the returned byte array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/ActivateLicense", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActivateLicense(ByVal auth As String, ByVal code As String, ByVal name As String, ByVal phone As String, ByVal city As String, ByVal contactMe As Boolean, ByVal email As String, ByVal userName As String, ByVal computerName As String, ByVal endDate As Date, ByVal licenseType As Integer, ByVal runningVersion As Integer, ByVal osInfo As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Thirteen values are sent in exactly this order. endDate travels as an XML dateTime
            ' and contactMe as an XML boolean. runningVersion is an Integer here, while
            ' GetLicense2 sends it as a String.
            Dim results() As Object = Me.Invoke("ActivateLicense", New Object() {auth, code, name, phone, city, contactMe, email, userName, computerName, endDate, licenseType, runningVersion, osInfo})
            ' The decoded bytes are handed back without further checks; any meaning is left to the
            ' caller.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Delegates with Nothing as user state. Every argument is forwarded in the same order as
        ''' the full overload expects.
        ''' </summary>
        Public Overloads Sub ActivateLicenseAsync(ByVal auth As String, ByVal code As String, ByVal name As String, ByVal phone As String, ByVal city As String, ByVal contactMe As Boolean, ByVal email As String, ByVal userName As String, ByVal computerName As String, ByVal endDate As Date, ByVal licenseType As Integer, ByVal runningVersion As Integer, ByVal osInfo As String)
            Me.ActivateLicenseAsync(auth, code, name, phone, city, contactMe, email, userName, computerName, endDate, licenseType, runningVersion, osInfo, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same thirteen arguments as the blocking ActivateLicense, plus userState; the bytes
        ''' arrive through ActivateLicenseCompleted.
        ''' </summary>
        Public Overloads Sub ActivateLicenseAsync(ByVal auth As String, ByVal code As String, ByVal name As String, ByVal phone As String, ByVal city As String, ByVal contactMe As Boolean, ByVal email As String, ByVal userName As String, ByVal computerName As String, ByVal endDate As Date, ByVal licenseType As Integer, ByVal runningVersion As Integer, ByVal osInfo As String, ByVal userState As Object)
            If (Me.ActivateLicenseOperationCompleted Is Nothing) Then
                Me.ActivateLicenseOperationCompleted = AddressOf Me.OnActivateLicenseOperationCompleted
            End If
            ' The parameter array must mirror the one in the synchronous form, because both are
            ' serialized against the same operation metadata.
            Me.InvokeAsync("ActivateLicense", New Object() {auth, code, name, phone, city, contactMe, email, userName, computerName, endDate, licenseType, runningVersion, osInfo}, Me.ActivateLicenseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the base class completion to the ActivateLicenseCompleted event for subscribers
        ''' of this proxy.
        ''' </summary>
        Private Sub OnActivateLicenseOperationCompleted(ByVal arg As Object)
            If (Not (Me.ActivateLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args class receives the raw Results array and reads the byte array
                ' from it, so a reply is only there when Error is Nothing and Cancelled is False.
                RaiseEvent ActivateLicenseCompleted(Me, New ActivateLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Maps to the ChangeLicenseType action; the reply wrapper carries one boolean result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/ChangeLicenseType", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ChangeLicenseType(ByVal auth As String, ByVal licenseKey As String, ByVal type As Integer) As Boolean
            ' Three values in declared order: auth, licenseKey and the integer type.
            Dim results() As Object = Me.Invoke("ChangeLicenseType", New Object() {auth, licenseKey, type})
            ' A missing boolean in the reply would make this cast fail, so a successful Invoke is
            ' expected to always fill index 0.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Convenience overload with no user state.
        ''' </summary>
        Public Overloads Sub ChangeLicenseTypeAsync(ByVal auth As String, ByVal licenseKey As String, ByVal type As Integer)
            Me.ChangeLicenseTypeAsync(auth, licenseKey, type, Nothing)
        End Sub
        
        ''' <summary>
        ''' The first call creates the shared callback delegate, and later calls reuse it.
        ''' </summary>
        Public Overloads Sub ChangeLicenseTypeAsync(ByVal auth As String, ByVal licenseKey As String, ByVal type As Integer, ByVal userState As Object)
            If (Me.ChangeLicenseTypeOperationCompleted Is Nothing) Then
                Me.ChangeLicenseTypeOperationCompleted = AddressOf Me.OnChangeLicenseTypeOperationCompleted
            End If
            ' Same three-value payload as the synchronous call, sent without blocking the caller.
            Me.InvokeAsync("ChangeLicenseType", New Object() {auth, licenseKey, type}, Me.ChangeLicenseTypeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ChangeLicenseTypeCompleted only if a handler is subscribed; otherwise the
        ''' completion is dropped silently.
        ''' </summary>
        Private Sub OnChangeLicenseTypeOperationCompleted(ByVal arg As Object)
            If (Not (Me.ChangeLicenseTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ChangeLicenseTypeCompleted(Me, New ChangeLicenseTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' A separate action from ChangeLicenseType. It adds an end date and is routed by its own
        ''' action URI, not by overloading.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/ChangeLicenseType2", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ChangeLicenseType2(ByVal auth As String, ByVal licenseKey As String, ByVal type As Integer, ByVal endDate As Date) As Boolean
            ' endDate is serialized as an XML dateTime along with the key and type, in this order.
            Dim results() As Object = Me.Invoke("ChangeLicenseType2", New Object() {auth, licenseKey, type, endDate})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Convenience overload with no user state.
        ''' </summary>
        Public Overloads Sub ChangeLicenseType2Async(ByVal auth As String, ByVal licenseKey As String, ByVal type As Integer, ByVal endDate As Date)
            Me.ChangeLicenseType2Async(auth, licenseKey, type, endDate, Nothing)
        End Sub
        
        ''' <summary>
        ''' The async form of ChangeLicenseType2; the boolean reply arrives through
        ''' ChangeLicenseType2Completed.
        ''' </summary>
        Public Overloads Sub ChangeLicenseType2Async(ByVal auth As String, ByVal licenseKey As String, ByVal type As Integer, ByVal endDate As Date, ByVal userState As Object)
            If (Me.ChangeLicenseType2OperationCompleted Is Nothing) Then
                Me.ChangeLicenseType2OperationCompleted = AddressOf Me.OnChangeLicenseType2OperationCompleted
            End If
            ' Uses its own callback field, so completions of this operation never raise the
            ' ChangeLicenseType event.
            Me.InvokeAsync("ChangeLicenseType2", New Object() {auth, licenseKey, type, endDate}, Me.ChangeLicenseType2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Repackages the completion for ChangeLicenseType2Completed subscribers.
        ''' </summary>
        Private Sub OnChangeLicenseType2OperationCompleted(ByVal arg As Object)
            If (Not (Me.ChangeLicenseType2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ChangeLicenseType2Completed(Me, New ChangeLicenseType2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns base64-decoded bytes, like ActivateLicense, but selects the license by key
        ''' instead of sending registration details.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/GetLicense2", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLicense2(ByVal auth As String, ByVal licenseKey As String, ByVal runningVersion As String, ByVal osInfo As String, ByVal oldLicenseKey As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Five strings in order; runningVersion is sent as text here, and oldLicenseKey is
            ' passed through as given.
            Dim results() As Object = Me.Invoke("GetLicense2", New Object() {auth, licenseKey, runningVersion, osInfo, oldLicenseKey})
            ' Index 0 holds the decoded byte array; a nil element gives Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Convenience overload with no user state.
        ''' </summary>
        Public Overloads Sub GetLicense2Async(ByVal auth As String, ByVal licenseKey As String, ByVal runningVersion As String, ByVal osInfo As String, ByVal oldLicenseKey As String)
            Me.GetLicense2Async(auth, licenseKey, runningVersion, osInfo, oldLicenseKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking GetLicense2; subscribe to GetLicense2Completed before calling, or the reply
        ''' is discarded.
        ''' </summary>
        Public Overloads Sub GetLicense2Async(ByVal auth As String, ByVal licenseKey As String, ByVal runningVersion As String, ByVal osInfo As String, ByVal oldLicenseKey As String, ByVal userState As Object)
            If (Me.GetLicense2OperationCompleted Is Nothing) Then
                Me.GetLicense2OperationCompleted = AddressOf Me.OnGetLicense2OperationCompleted
            End If
            ' The argument order must match the synchronous Invoke above.
            Me.InvokeAsync("GetLicense2", New Object() {auth, licenseKey, runningVersion, osInfo, oldLicenseKey}, Me.GetLicense2OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the completion, including any error, to GetLicense2Completed handlers.
        ''' </summary>
        Private Sub OnGetLicense2OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLicense2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results are passed through for the args class to read.
                RaiseEvent GetLicense2Completed(Me, New GetLicense2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The reply is a DataTable, which the serializer rebuilds from the schema and data sent in
        ''' the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/GetLicenses", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLicenses(ByVal auth As String, ByVal filter As String) As System.Data.DataTable
            ' filter is sent as a plain string; how it selects rows is decided by the service.
            Dim results() As Object = Me.Invoke("GetLicenses", New Object() {auth, filter})
            ' The table is built fresh from the reply on each call, so changes to it stay local
            ' unless they are sent back through UpdateLicense.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Convenience overload with no user state.
        ''' </summary>
        Public Overloads Sub GetLicensesAsync(ByVal auth As String, ByVal filter As String)
            Me.GetLicensesAsync(auth, filter, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async table fetch; the table arrives through GetLicensesCompleted.
        ''' </summary>
        Public Overloads Sub GetLicensesAsync(ByVal auth As String, ByVal filter As String, ByVal userState As Object)
            If (Me.GetLicensesOperationCompleted Is Nothing) Then
                Me.GetLicensesOperationCompleted = AddressOf Me.OnGetLicensesOperationCompleted
            End If
            ' Same two-value payload as the blocking call.
            Me.InvokeAsync("GetLicenses", New Object() {auth, filter}, Me.GetLicensesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetLicensesCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnGetLicensesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLicensesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLicensesCompleted(Me, New GetLicensesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a DataTable for one license key; the companion AddApp and DeleteApp calls change
        ''' the same link data.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/GetLicenseApps", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLicenseApps(ByVal auth As String, ByVal licenseKey As String) As System.Data.DataTable
            ' Two values: auth and the key whose apps are requested.
            Dim results() As Object = Me.Invoke("GetLicenseApps", New Object() {auth, licenseKey})
            ' Casts the first reply slot to a DataTable; the columns are whatever the service's
            ' schema defines.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Convenience overload with no user state.
        ''' </summary>
        Public Overloads Sub GetLicenseAppsAsync(ByVal auth As String, ByVal licenseKey As String)
            Me.GetLicenseAppsAsync(auth, licenseKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking form; the table arrives through GetLicenseAppsCompleted.
        ''' </summary>
        Public Overloads Sub GetLicenseAppsAsync(ByVal auth As String, ByVal licenseKey As String, ByVal userState As Object)
            If (Me.GetLicenseAppsOperationCompleted Is Nothing) Then
                Me.GetLicenseAppsOperationCompleted = AddressOf Me.OnGetLicenseAppsOperationCompleted
            End If
            Me.InvokeAsync("GetLicenseApps", New Object() {auth, licenseKey}, Me.GetLicenseAppsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the completion to GetLicenseAppsCompleted.
        ''' </summary>
        Private Sub OnGetLicenseAppsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLicenseAppsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLicenseAppsCompleted(Me, New GetLicenseAppsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The reply is base64 bytes, like the other license-producing calls.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/ExtendLicense", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExtendLicense(ByVal auth As String, ByVal licenseKey As String, ByVal toDate As Date) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' toDate is sent as an XML dateTime after the key.
            Dim results() As Object = Me.Invoke("ExtendLicense", New Object() {auth, licenseKey, toDate})
            ' The decoded bytes are returned to the caller unchanged.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Convenience overload with no user state.
        ''' </summary>
        Public Overloads Sub ExtendLicenseAsync(ByVal auth As String, ByVal licenseKey As String, ByVal toDate As Date)
            Me.ExtendLicenseAsync(auth, licenseKey, toDate, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async extension; the bytes arrive through ExtendLicenseCompleted.
        ''' </summary>
        Public Overloads Sub ExtendLicenseAsync(ByVal auth As String, ByVal licenseKey As String, ByVal toDate As Date, ByVal userState As Object)
            If (Me.ExtendLicenseOperationCompleted Is Nothing) Then
                Me.ExtendLicenseOperationCompleted = AddressOf Me.OnExtendLicenseOperationCompleted
            End If
            ' The payload order matches the synchronous ExtendLicense.
            Me.InvokeAsync("ExtendLicense", New Object() {auth, licenseKey, toDate}, Me.ExtendLicenseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ExtendLicenseCompleted with the raw completion data.
        ''' </summary>
        Private Sub OnExtendLicenseOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExtendLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExtendLicenseCompleted(Me, New ExtendLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Boolean-result action that sends a key and a target computer name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MoveLicense", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MoveLicense(ByVal auth As String, ByVal licenseKey As String, ByVal toComputerName As String) As Boolean
            ' toComputerName goes third, matching the declared parameter order the serializer
            ' uses.
            Dim results() As Object = Me.Invoke("MoveLicense", New Object() {auth, licenseKey, toComputerName})
            ' Index 0 is the service's boolean reply.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Convenience overload with no user state.
        ''' </summary>
        Public Overloads Sub MoveLicenseAsync(ByVal auth As String, ByVal licenseKey As String, ByVal toComputerName As String)
            Me.MoveLicenseAsync(auth, licenseKey, toComputerName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async move; the outcome arrives through MoveLicenseCompleted.
        ''' </summary>
        Public Overloads Sub MoveLicenseAsync(ByVal auth As String, ByVal licenseKey As String, ByVal toComputerName As String, ByVal userState As Object)
            If (Me.MoveLicenseOperationCompleted Is Nothing) Then
                Me.MoveLicenseOperationCompleted = AddressOf Me.OnMoveLicenseOperationCompleted
            End If
            ' Reuses the lazily created MoveLicense callback on every call.
            Me.InvokeAsync("MoveLicense", New Object() {auth, licenseKey, toComputerName}, Me.MoveLicenseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the completion to MoveLicenseCompleted subscribers.
        ''' </summary>
        Private Sub OnMoveLicenseOperationCompleted(ByVal arg As Object)
            If (Not (Me.MoveLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MoveLicenseCompleted(Me, New MoveLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The closed flag is sent as an XML boolean, so one action serves both True and False.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/SetLicenseClosed", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetLicenseClosed(ByVal auth As String, ByVal licenseKey As String, ByVal closed As Boolean) As Boolean
            ' Three values: auth, key and the flag.
            Dim results() As Object = Me.Invoke("SetLicenseClosed", New Object() {auth, licenseKey, closed})
            ' Casts the boolean reply from index 0.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Convenience overload with no user state.
        ''' </summary>
        Public Overloads Sub SetLicenseClosedAsync(ByVal auth As String, ByVal licenseKey As String, ByVal closed As Boolean)
            Me.SetLicenseClosedAsync(auth, licenseKey, closed, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form; the outcome arrives through SetLicenseClosedCompleted.
        ''' </summary>
        Public Overloads Sub SetLicenseClosedAsync(ByVal auth As String, ByVal licenseKey As String, ByVal closed As Boolean, ByVal userState As Object)
            If (Me.SetLicenseClosedOperationCompleted Is Nothing) Then
                Me.SetLicenseClosedOperationCompleted = AddressOf Me.OnSetLicenseClosedOperationCompleted
            End If
            Me.InvokeAsync("SetLicenseClosed", New Object() {auth, licenseKey, closed}, Me.SetLicenseClosedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SetLicenseClosedCompleted if anyone listens.
        ''' </summary>
        Private Sub OnSetLicenseClosedOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetLicenseClosedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetLicenseClosedCompleted(Me, New SetLicenseClosedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Links an app key to a license key; DeleteApp sends the same pair of keys to undo it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/AddApp", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddApp(ByVal auth As String, ByVal licenseKey As String, ByVal appKey As String) As Boolean
            ' licenseKey comes before appKey; swapping them would send each value under the
            ' other's element name.
            Dim results() As Object = Me.Invoke("AddApp", New Object() {auth, licenseKey, appKey})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Convenience overload with no user state.
        ''' </summary>
        Public Overloads Sub AddAppAsync(ByVal auth As String, ByVal licenseKey As String, ByVal appKey As String)
            Me.AddAppAsync(auth, licenseKey, appKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form; the outcome arrives through AddAppCompleted.
        ''' </summary>
        Public Overloads Sub AddAppAsync(ByVal auth As String, ByVal licenseKey As String, ByVal appKey As String, ByVal userState As Object)
            If (Me.AddAppOperationCompleted Is Nothing) Then
                Me.AddAppOperationCompleted = AddressOf Me.OnAddAppOperationCompleted
            End If
            Me.InvokeAsync("AddApp", New Object() {auth, licenseKey, appKey}, Me.AddAppOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the completion to AddAppCompleted.
        ''' </summary>
        Private Sub OnAddAppOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddAppCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddAppCompleted(Me, New AddAppCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' dataTable is ByRef because the reply echoes a table back. The caller's variable is
        ''' replaced with the table the service returns, not updated in place.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/AddLicense", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddLicense(ByVal auth As String, ByRef dataTable As System.Data.DataTable) As Boolean
            ' The table is serialized with its schema and rows as the second request element.
            Dim results() As Object = Me.Invoke("AddLicense", New Object() {auth, dataTable})
            ' With ByRef parameters the reply array has the return value at index 0 and the echoed
            ' table at index 1. This assignment is what pushes the service's version back into the
            ' caller's variable.
            dataTable = CType(results(1),System.Data.DataTable)
            ' The boolean result is read after the table has been written back, so the caller sees
            ' both even when the result is False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The async overloads take the table ByVal, so the caller's variable is never replaced.
        ''' The echoed table can only be read from the completion args.
        ''' </summary>
        Public Overloads Sub AddLicenseAsync(ByVal auth As String, ByVal dataTable As System.Data.DataTable)
            Me.AddLicenseAsync(auth, dataTable, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async AddLicense; the boolean and the returned table both arrive through
        ''' AddLicenseCompleted.
        ''' </summary>
        Public Overloads Sub AddLicenseAsync(ByVal auth As String, ByVal dataTable As System.Data.DataTable, ByVal userState As Object)
            If (Me.AddLicenseOperationCompleted Is Nothing) Then
                Me.AddLicenseOperationCompleted = AddressOf Me.OnAddLicenseOperationCompleted
            End If
            ' Sends the same two-value payload as the blocking form.
            Me.InvokeAsync("AddLicense", New Object() {auth, dataTable}, Me.AddLicenseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises AddLicenseCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnAddLicenseOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The full Results array is passed on, so the echoed table stays at index 1 for
                ' the args class to expose.
                RaiseEvent AddLicenseCompleted(Me, New AddLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same ByRef round trip as AddLicense, under the UpdateLicense action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/UpdateLicense", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateLicense(ByVal auth As String, ByRef dataTable As System.Data.DataTable) As Boolean
            ' The table is sent in full, not as a diff of changed rows.
            Dim results() As Object = Me.Invoke("UpdateLicense", New Object() {auth, dataTable})
            ' The table from reply slot 1 replaces the caller's reference, so any other references
            ' to the old table still see the old data.
            dataTable = CType(results(1),System.Data.DataTable)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Convenience overload with no user state; the table is passed ByVal, as in
        ''' AddLicenseAsync.
        ''' </summary>
        Public Overloads Sub UpdateLicenseAsync(ByVal auth As String, ByVal dataTable As System.Data.DataTable)
            Me.UpdateLicenseAsync(auth, dataTable, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async UpdateLicense; the result and the echoed table arrive through
        ''' UpdateLicenseCompleted.
        ''' </summary>
        Public Overloads Sub UpdateLicenseAsync(ByVal auth As String, ByVal dataTable As System.Data.DataTable, ByVal userState As Object)
            If (Me.UpdateLicenseOperationCompleted Is Nothing) Then
                Me.UpdateLicenseOperationCompleted = AddressOf Me.OnUpdateLicenseOperationCompleted
            End If
            Me.InvokeAsync("UpdateLicense", New Object() {auth, dataTable}, Me.UpdateLicenseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the completion to UpdateLicenseCompleted.
        ''' </summary>
        Private Sub OnUpdateLicenseOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateLicenseCompleted(Me, New UpdateLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Changes one field by key without sending a whole table, unlike UpdateLicense.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/UpdateLicenseEmail", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateLicenseEmail(ByVal auth As String, ByVal licenseKey As String, ByVal email As String) As Boolean
            ' Three string values: auth, key and the new email, in declared order.
            Dim results() As Object = Me.Invoke("UpdateLicenseEmail", New Object() {auth, licenseKey, email})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Convenience overload with no user state.
        ''' </summary>
        Public Overloads Sub UpdateLicenseEmailAsync(ByVal auth As String, ByVal licenseKey As String, ByVal email As String)
            Me.UpdateLicenseEmailAsync(auth, licenseKey, email, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form; the outcome arrives through UpdateLicenseEmailCompleted.
        ''' </summary>
        Public Overloads Sub UpdateLicenseEmailAsync(ByVal auth As String, ByVal licenseKey As String, ByVal email As String, ByVal userState As Object)
            If (Me.UpdateLicenseEmailOperationCompleted Is Nothing) Then
                Me.UpdateLicenseEmailOperationCompleted = AddressOf Me.OnUpdateLicenseEmailOperationCompleted
            End If
            Me.InvokeAsync("UpdateLicenseEmail", New Object() {auth, licenseKey, email}, Me.UpdateLicenseEmailOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises UpdateLicenseEmailCompleted if subscribed.
        ''' </summary>
        Private Sub OnUpdateLicenseEmailOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateLicenseEmailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateLicenseEmailCompleted(Me, New UpdateLicenseEmailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Reverses AddApp; the same key pair is sent in the same order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/DeleteApp", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteApp(ByVal auth As String, ByVal licenseKey As String, ByVal appKey As String) As Boolean
            ' Any SOAP fault is thrown here, as with the other blocking calls.
            Dim results() As Object = Me.Invoke("DeleteApp", New Object() {auth, licenseKey, appKey})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Convenience overload with no user state.
        ''' </summary>
        Public Overloads Sub DeleteAppAsync(ByVal auth As String, ByVal licenseKey As String, ByVal appKey As String)
            Me.DeleteAppAsync(auth, licenseKey, appKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of DeleteApp; its callback is bound the same lazy way as the other
        ''' operations.
        ''' </summary>
        Public Overloads Sub DeleteAppAsync(ByVal auth As String, ByVal licenseKey As String, ByVal appKey As String, ByVal userState As Object)
            If (Me.DeleteAppOperationCompleted Is Nothing) Then
                Me.DeleteAppOperationCompleted = AddressOf Me.OnDeleteAppOperationCompleted
            End If
            ' Sends the key pair without blocking; completion goes through the callback bound just
            ' above.
            Me.InvokeAsync("DeleteApp", New Object() {auth, licenseKey, appKey}, Me.DeleteAppOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
