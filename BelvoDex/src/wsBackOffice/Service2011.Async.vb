' The generated async plumbing of the back-office SOAP client (Service2011): one SendOrPostCallback field
' per operation, and each operation's Completed event handler and event arguments, as the wsdl proxy
' generator writes them for the operations declared in Service2011.*.vb.
Option Strict Off
Option Explicit On

Imports System.ComponentModel

Namespace wsBackOffice

    Partial Public Class Service2011

        ''' <summary>
        ''' Per-operation callback slots, private so only code inside Service2011 can read them.
        ''' SendOrPostCallback is the delegate type that SynchronizationContext.Post and
        ''' AsyncOperation.PostOperationCompleted accept. A completion routed through one of these
        ''' slots therefore runs on the context where the async call began, such as a form's UI
        ''' thread, and not on the network thread. Each slot has no initializer, so it starts as
        ''' Nothing.
        ''' </summary>
        Private ActivateLicenseOperationCompleted As System.Threading.SendOrPostCallback

        Private AddAppOperationCompleted As System.Threading.SendOrPostCallback

        Private AddLicenseOperationCompleted As System.Threading.SendOrPostCallback

        Private AddUserOperationCompleted As System.Threading.SendOrPostCallback

        Private ChangeLicenseTypeOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' ChangeLicenseType and ChangeLicenseType2 are separate operations with separate slots, so
        ''' a completion for one never goes through the other's callback.
        ''' </summary>
        Private ChangeLicenseType2OperationCompleted As System.Threading.SendOrPostCallback

        Private CheckDueDateOperationCompleted As System.Threading.SendOrPostCallback

        Private CheckIfThereIsUnpaidInvoiceOperationCompleted As System.Threading.SendOrPostCallback

        Private CheckIfUserExistsOperationCompleted As System.Threading.SendOrPostCallback

        Private CreateSubscriptionInvoice3OperationCompleted As System.Threading.SendOrPostCallback

        Private DeleteAppOperationCompleted As System.Threading.SendOrPostCallback

        Private ExceptionOperationCompleted As System.Threading.SendOrPostCallback

        Private ExtendLicenseOperationCompleted As System.Threading.SendOrPostCallback

        Private ExternalDisplayFetchOperationCompleted As System.Threading.SendOrPostCallback

        Private ExternalDisplayRemoveOperationCompleted As System.Threading.SendOrPostCallback

        Private GetAllAppsOperationCompleted As System.Threading.SendOrPostCallback

        Private GetAppStoreAllAppsOperationCompleted As System.Threading.SendOrPostCallback

        Private GetAppStoreAppsOperationCompleted As System.Threading.SendOrPostCallback

        Private GetAppsOperationCompleted As System.Threading.SendOrPostCallback

        Private GetCampainCodeOperationCompleted As System.Threading.SendOrPostCallback

        Private GetClosedLicenseInvoiceUrlOperationCompleted As System.Threading.SendOrPostCallback

        Private GetIPCountryCodeFromDnsStuffOperationCompleted As System.Threading.SendOrPostCallback

        Private GetInvoiceFeesOperationCompleted As System.Threading.SendOrPostCallback

        Private GetIpNumberInfoOperationCompleted As System.Threading.SendOrPostCallback

        Private GetLastInvoiceAddressOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' GetLicense2's completion, like ExtendLicense's, delivers its result as a Byte array.
        ''' </summary>
        Private GetLicense2OperationCompleted As System.Threading.SendOrPostCallback

        Private GetLicenseAppsOperationCompleted As System.Threading.SendOrPostCallback

        Private GetLicenseCountOperationCompleted As System.Threading.SendOrPostCallback

        Private GetLicensesOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' The numbered GetSoftwareVersion operations 3 to 6 each keep their own slot, and the four
        ''' matching event-args classes below all expose a DataTable result.
        ''' </summary>
        Private GetSoftwareVersion3OperationCompleted As System.Threading.SendOrPostCallback

        Private GetSoftwareVersion4OperationCompleted As System.Threading.SendOrPostCallback

        Private GetSoftwareVersion5OperationCompleted As System.Threading.SendOrPostCallback

        Private GetSoftwareVersion6OperationCompleted As System.Threading.SendOrPostCallback

        Private GetSubscriptionAddOnOperationCompleted As System.Threading.SendOrPostCallback

        Private GetUserPasswordOperationCompleted As System.Threading.SendOrPostCallback

        Private GetUserPassword2OperationCompleted As System.Threading.SendOrPostCallback

        Private GetVersionInfoOperationCompleted As System.Threading.SendOrPostCallback

        Private LogExceptionOperationCompleted As System.Threading.SendOrPostCallback

        Private LogTerminalIdOperationCompleted As System.Threading.SendOrPostCallback

        Private LogUserOperationCompleted As System.Threading.SendOrPostCallback

        Private LogUser2OperationCompleted As System.Threading.SendOrPostCallback

        Private MaintenanceOperationCompleted As System.Threading.SendOrPostCallback

        Private MoveLicenseOperationCompleted As System.Threading.SendOrPostCallback

        Private OpenLicenseOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' These three slots serve the control-code, control-unit and version operations; their
        ''' results below are a String, the control-unit record type and a String.
        ''' </summary>
        Private PosPlusGetControlCodeOperationCompleted As System.Threading.SendOrPostCallback

        Private PosPlusGetControlUnitOperationCompleted As System.Threading.SendOrPostCallback

        Private PosPlusGetVersionOperationCompleted As System.Threading.SendOrPostCallback

        Private RemoveBalanceOperationCompleted As System.Threading.SendOrPostCallback

        Private RemoveUserOperationCompleted As System.Threading.SendOrPostCallback

        Private ResendInvoiceOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' SendEmailToAll and SendOneEmailMessage keep separate slots, and both of their
        ''' completions report a Boolean.
        ''' </summary>
        Private SendEmailToAllOperationCompleted As System.Threading.SendOrPostCallback

        Private SendOneEmailMessageOperationCompleted As System.Threading.SendOrPostCallback

        Private SetAppEndDateOperationCompleted As System.Threading.SendOrPostCallback

        Private SetLicenseClosedOperationCompleted As System.Threading.SendOrPostCallback

        Private SetPaymentOperationCompleted As System.Threading.SendOrPostCallback

        Private UpdateBalanceOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' UpdateClient3, 4 and 5 each have a slot here, and their event-args classes below all
        ''' return a Boolean.
        ''' </summary>
        Private UpdateClient3OperationCompleted As System.Threading.SendOrPostCallback

        Private UpdateClient4OperationCompleted As System.Threading.SendOrPostCallback

        Private UpdateClient5OperationCompleted As System.Threading.SendOrPostCallback

        Private UpdateLicenseOperationCompleted As System.Threading.SendOrPostCallback

        Private UpdateLicenseEmailOperationCompleted As System.Threading.SendOrPostCallback

        Private UpdateUserOperationCompleted As System.Threading.SendOrPostCallback

    End Class

    ''' <summary>
    ''' Handlers subscribe with this signature to AddApp's completion. e carries the typed result
    ''' plus the Error, Cancelled and UserState members of AsyncCompletedEventArgs. Test Error and
    ''' Cancelled before reading Result, because Result throws in either case.
    ''' </summary>
    Public Delegate Sub AddAppCompletedEventHandler(ByVal sender As Object, ByVal e As AddAppCompletedEventArgs)

    Partial Public Class AddAppCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Raw reply values in wire order: element 0 is the operation's return value, and any
        ''' further elements are its output parameters.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly creates these args. The reply array is kept by
        ''' reference, not copied. Exception, cancelled and userState go to the base class, where
        ''' RaiseExceptionIfNecessary checks them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error when
                ' the call failed, and an InvalidOperationException when it was cancelled. The
                ' indexing below therefore runs only for a call that completed normally.
                Me.RaiseExceptionIfNecessary()
                ' Under Option Strict Off, CType converts the boxed element. True stays True, the
                ' string "False" becomes False, and a Nothing element becomes False. A value that
                ' cannot convert throws InvalidCastException, so a missing value reads the same as
                ' a real False.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' AddLicense's completion hands back two values, so its args expose both the Boolean Result
    ''' and a second table.
    ''' </summary>
    Public Delegate Sub AddLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As AddLicenseCompletedEventArgs)

    Partial Public Class AddLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property

        ''' <summary>
        ''' Second reply value: for results = {True, t}, Result is True and dataTable is t. It runs
        ''' the same error check as Result. If the array holds only one element it throws
        ''' IndexOutOfRangeException, while Result would still succeed.
        ''' </summary>
        Public ReadOnly Property dataTable() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                ' A Nothing element gives Nothing here, so check the table before reading its
                ' rows.
                Return CType(Me.results(1), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' AddUser's completion reports only a Boolean, read with the same check-then-convert order as
    ''' the classes above.
    ''' </summary>
    Public Delegate Sub AddUserCompletedEventHandler(ByVal sender As Object, ByVal e As AddUserCompletedEventArgs)

    Partial Public Class AddUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' ChangeLicenseType2's handler receives a Boolean result; reading it after a failed call
    ''' throws rather than returning False.
    ''' </summary>
    Public Delegate Sub ChangeLicenseType2CompletedEventHandler(ByVal sender As Object, ByVal e As ChangeLicenseType2CompletedEventArgs)

    Partial Public Class ChangeLicenseType2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' CheckDueDate's args follow the Boolean pattern; a handler that only needs to know whether
    ''' the call succeeded can read e.Error without touching Result.
    ''' </summary>
    Public Delegate Sub CheckDueDateCompletedEventHandler(ByVal sender As Object, ByVal e As CheckDueDateCompletedEventArgs)

    Partial Public Class CheckDueDateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Unlike the check operations around it, this one reports its answer as a String, not a
    ''' Boolean.
    ''' </summary>
    Public Delegate Sub CheckIfThereIsUnpaidInvoiceCompletedEventHandler(ByVal sender As Object, ByVal e As CheckIfThereIsUnpaidInvoiceCompletedEventArgs)

    Partial Public Class CheckIfThereIsUnpaidInvoiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' CType to String passes a String element through unchanged and leaves Nothing as
                ' Nothing. Other scalars become their text, e.g. a boxed 12 becomes "12".
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub CheckIfUserExistsCompletedEventHandler(ByVal sender As Object, ByVal e As CheckIfUserExistsCompletedEventArgs)

    Partial Public Class CheckIfUserExistsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The invoice-creation completion yields an Integer rather than a Boolean.
    ''' </summary>
    Public Delegate Sub CreateSubscriptionInvoice3CompletedEventHandler(ByVal sender As Object, ByVal e As CreateSubscriptionInvoice3CompletedEventArgs)

    Partial Public Class CreateSubscriptionInvoice3CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                ' CType to Integer turns Nothing into 0 and rounds a fractional Double to even
                ' (2.5 gives 2, 3.5 gives 4). Values outside the Integer range throw
                ' OverflowException, so 0 can mean either a real zero or no value.
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' DeleteApp completes with a Boolean result, read after the usual error and cancellation
    ''' check.
    ''' </summary>
    Public Delegate Sub DeleteAppCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteAppCompletedEventArgs)

    Partial Public Class DeleteAppCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Args for the operation named Exception. It returns a Boolean like the log operations further
    ''' down, and a failed call surfaces through Error like any other.
    ''' </summary>
    Public Delegate Sub ExceptionCompletedEventHandler(ByVal sender As Object, ByVal e As ExceptionCompletedEventArgs)

    Partial Public Class ExceptionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' ExtendLicense delivers raw bytes rather than a flag.
    ''' </summary>
    Public Delegate Sub ExtendLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As ExtendLicenseCompletedEventArgs)

    Partial Public Class ExtendLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                ' The array returned is the same instance stored in the reply array. A handler
                ' that writes into it changes what later reads of Result return. A Nothing element
                ' gives Nothing.
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class

    Public Delegate Sub ExternalDisplayFetchCompletedEventHandler(ByVal sender As Object, ByVal e As ExternalDisplayFetchCompletedEventArgs)

    Partial Public Class ExternalDisplayFetchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As ExternalDisplay()
            Get
                Me.RaiseExceptionIfNecessary()
                ' The ExternalDisplay array comes back as the stored instance. An empty array
                ' loops zero times, but a Nothing element gives Nothing and must be checked before
                ' a For Each.
                Return CType(Me.results(0), ExternalDisplay())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The remove operation's args use the same ExternalDisplay array result type as the fetch
    ''' operation's.
    ''' </summary>
    Public Delegate Sub ExternalDisplayRemoveCompletedEventHandler(ByVal sender As Object, ByVal e As ExternalDisplayRemoveCompletedEventArgs)

    Partial Public Class ExternalDisplayRemoveCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As ExternalDisplay()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), ExternalDisplay())
            End Get
        End Property
    End Class

    Public Delegate Sub GetAllAppsCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllAppsCompletedEventArgs)

    Partial Public Class GetAllAppsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                ' The DataTable is the instance stored in the reply, so each read of Result
                ' returns the same object; one handler's edits or disposal are seen by any later
                ' reader.
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' App store listings come back as a DataTable, typed the same way as GetAllApps.
    ''' </summary>
    Public Delegate Sub GetAppStoreAllAppsCompletedEventHandler(ByVal sender As Object, ByVal e As GetAppStoreAllAppsCompletedEventArgs)

    Partial Public Class GetAppStoreAllAppsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                ' A reply element of any type other than DataTable, such as a DataSet, throws
                ' InvalidCastException here rather than being unwrapped.
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Delegate Sub GetAppStoreAppsCompletedEventHandler(ByVal sender As Object, ByVal e As GetAppStoreAppsCompletedEventArgs)

    Partial Public Class GetAppStoreAppsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Delegate Sub GetAppsCompletedEventHandler(ByVal sender As Object, ByVal e As GetAppsCompletedEventArgs)

    Partial Public Class GetAppsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' GetCampainCode returns a DataTable, not a single String.
    ''' </summary>
    Public Delegate Sub GetCampainCodeCompletedEventHandler(ByVal sender As Object, ByVal e As GetCampainCodeCompletedEventArgs)

    Partial Public Class GetCampainCodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Delegate Sub GetCashierIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetCashierIdCompletedEventArgs)

    Partial Public Class GetCashierIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary()
                ' Result is untyped: element 0 is returned as stored with no conversion. A Nothing
                ' element stays Nothing instead of becoming a default, and callers must cast it
                ' themselves.
                Return Me.results(0)
            End Get
        End Property
    End Class

    Public Delegate Sub GetClosedLicenseInvoiceUrlCompletedEventHandler(ByVal sender As Object, ByVal e As GetClosedLicenseInvoiceUrlCompletedEventArgs)

    Partial Public Class GetClosedLicenseInvoiceUrlCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' The String comes back as stored; Nothing stays Nothing, so check it before using
                ' it as an address.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' This lookup's country code comes back as a String.
    ''' </summary>
    Public Delegate Sub GetIPCountryCodeFromDnsStuffCompletedEventHandler(ByVal sender As Object, ByVal e As GetIPCountryCodeFromDnsStuffCompletedEventArgs)

    Partial Public Class GetIPCountryCodeFromDnsStuffCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub GetInvoiceFeesCompletedEventHandler(ByVal sender As Object, ByVal e As GetInvoiceFeesCompletedEventArgs)

    Partial Public Class GetInvoiceFeesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                ' As with the other table results, a Nothing element gives Nothing and a wrong
                ' type throws InvalidCastException.
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Delegate Sub GetIpNumberInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetIpNumberInfoCompletedEventArgs)

    Partial Public Class GetIpNumberInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' The reply element is cast to the service's IpInfo type. The object is shared with the
        ''' reply array, so changes to its members are visible to any later reader of Result.
        ''' </summary>
        Public ReadOnly Property Result() As IpInfo
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), IpInfo)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' GetLastInvoiceAddress returns a single String rather than a structured record.
    ''' </summary>
    Public Delegate Sub GetLastInvoiceAddressCompletedEventHandler(ByVal sender As Object, ByVal e As GetLastInvoiceAddressCompletedEventArgs)

    Partial Public Class GetLastInvoiceAddressCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub GetLatestVersionCompletedEventHandler(ByVal sender As Object, ByVal e As GetLatestVersionCompletedEventArgs)

    Partial Public Class GetLatestVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary()
                ' Untyped like GetCashierId's result: element 0 is passed through, so the caller
                ' decides its type.
                Return Me.results(0)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' GetLicense2 returns a Byte array, the same shape as ExtendLicense.
    ''' </summary>
    Public Delegate Sub GetLicense2CompletedEventHandler(ByVal sender As Object, ByVal e As GetLicense2CompletedEventArgs)

    Partial Public Class GetLicense2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class

    Public Delegate Sub GetLicenseAppsCompletedEventHandler(ByVal sender As Object, ByVal e As GetLicenseAppsCompletedEventArgs)

    Partial Public Class GetLicenseAppsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                ' GetLicenseApps' table may have zero rows, which differs from a Nothing result;
                ' test for Nothing before reading Rows.Count.
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Delegate Sub GetLicenseCountCompletedEventHandler(ByVal sender As Object, ByVal e As GetLicenseCountCompletedEventArgs)

    Partial Public Class GetLicenseCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                ' A Nothing element becomes 0 here, the same value a genuine count of zero gives.
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Public Delegate Sub GetLicensesCompletedEventHandler(ByVal sender As Object, ByVal e As GetLicensesCompletedEventArgs)

    Partial Public Class GetLicensesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The software-version variants 3 to 6 share one result shape: a DataTable, read after the
    ''' usual check.
    ''' </summary>
    Public Delegate Sub GetSoftwareVersion3CompletedEventHandler(ByVal sender As Object, ByVal e As GetSoftwareVersion3CompletedEventArgs)

    Partial Public Class GetSoftwareVersion3CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Delegate Sub GetSoftwareVersion4CompletedEventHandler(ByVal sender As Object, ByVal e As GetSoftwareVersion4CompletedEventArgs)

    Partial Public Class GetSoftwareVersion4CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Delegate Sub GetSoftwareVersion5CompletedEventHandler(ByVal sender As Object, ByVal e As GetSoftwareVersion5CompletedEventArgs)

    Partial Public Class GetSoftwareVersion5CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Delegate Sub GetSoftwareVersion6CompletedEventHandler(ByVal sender As Object, ByVal e As GetSoftwareVersion6CompletedEventArgs)

    Partial Public Class GetSoftwareVersion6CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Delegate Sub GetSubscriptionAddOnCompletedEventHandler(ByVal sender As Object, ByVal e As GetSubscriptionAddOnCompletedEventArgs)

    Partial Public Class GetSubscriptionAddOnCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Delegate Sub GetUserPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserPasswordCompletedEventArgs)

    Partial Public Class GetUserPasswordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' The user password lookup returns a String; a Nothing element gives Nothing.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' GetUserPassword2 keeps the same String result type as GetUserPassword.
    ''' </summary>
    Public Delegate Sub GetUserPassword2CompletedEventHandler(ByVal sender As Object, ByVal e As GetUserPassword2CompletedEventArgs)

    Partial Public Class GetUserPassword2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub GetVismaInvoicesCompletedEventHandler(ByVal sender As Object, ByVal e As GetVismaInvoicesCompletedEventArgs)

    Partial Public Class GetVismaInvoicesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary()
                ' Another untyped result returned as Object; callers must cast element 0
                ' themselves.
                Return Me.results(0)
            End Get
        End Property
    End Class

    Public Delegate Sub GetVismaPaymentsForInvoiceCompletedEventHandler(ByVal sender As Object, ByVal e As GetVismaPaymentsForInvoiceCompletedEventArgs)

    Partial Public Class GetVismaPaymentsForInvoiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary()
                ' Also untyped: element 0 is returned unchanged.
                Return Me.results(0)
            End Get
        End Property
    End Class

    Public Delegate Sub LogExceptionCompletedEventHandler(ByVal sender As Object, ByVal e As LogExceptionCompletedEventArgs)

    Partial Public Class LogExceptionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Reading Result after a failed logging call throws. A handler that must not throw can
        ''' read e.Error and skip Result.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Delegate Sub LogTerminalIdCompletedEventHandler(ByVal sender As Object, ByVal e As LogTerminalIdCompletedEventArgs)

    Partial Public Class LogTerminalIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' LogUser and LogUser2 have separate args classes with the same Boolean result.
    ''' </summary>
    Public Delegate Sub LogUserCompletedEventHandler(ByVal sender As Object, ByVal e As LogUserCompletedEventArgs)

    Partial Public Class LogUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Delegate Sub LogUser2CompletedEventHandler(ByVal sender As Object, ByVal e As LogUser2CompletedEventArgs)

    Partial Public Class LogUser2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Delegate Sub MaintenanceCompletedEventHandler(ByVal sender As Object, ByVal e As MaintenanceCompletedEventArgs)

    Partial Public Class MaintenanceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Delegate Sub MoveLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As MoveLicenseCompletedEventArgs)

    Partial Public Class MoveLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Delegate Sub OpenLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As OpenLicenseCompletedEventArgs)

    Partial Public Class OpenLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' OpenLicense yields an Integer, not a Boolean; Nothing converts to 0.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Public Delegate Sub PosPlusGetControlCodeCompletedEventHandler(ByVal sender As Object, ByVal e As PosPlusGetControlCodeCompletedEventArgs)

    Partial Public Class PosPlusGetControlCodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The second control-code variant keeps the String result, while variants 3 to 5 below switch
    ''' to an untyped Object.
    ''' </summary>
    Public Delegate Sub PosPlusGetControlCode2CompletedEventHandler(ByVal sender As Object, ByVal e As PosPlusGetControlCode2CompletedEventArgs)

    Partial Public Class PosPlusGetControlCode2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub PosPlusGetControlCode3CompletedEventHandler(ByVal sender As Object, ByVal e As PosPlusGetControlCode3CompletedEventArgs)

    Partial Public Class PosPlusGetControlCode3CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary()
                ' Element 0 is passed through uncast, so its runtime type depends on how the reply
                ' was deserialized.
                Return Me.results(0)
            End Get
        End Property
    End Class

    Public Delegate Sub PosPlusGetControlCode4CompletedEventHandler(ByVal sender As Object, ByVal e As PosPlusGetControlCode4CompletedEventArgs)

    Partial Public Class PosPlusGetControlCode4CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary()
                Return Me.results(0)
            End Get
        End Property
    End Class

    Public Delegate Sub PosPlusGetControlCode5CompletedEventHandler(ByVal sender As Object, ByVal e As PosPlusGetControlCode5CompletedEventArgs)

    Partial Public Class PosPlusGetControlCode5CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary()
                Return Me.results(0)
            End Get
        End Property
    End Class

    Public Delegate Sub PosPlusGetControlUnitCompletedEventHandler(ByVal sender As Object, ByVal e As PosPlusGetControlUnitCompletedEventArgs)

    Partial Public Class PosPlusGetControlUnitCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As PosPlus_ControlUnit
            Get
                Me.RaiseExceptionIfNecessary()
                ' Cast to the service's control-unit record type; a reply element of another type
                ' throws InvalidCastException, and Nothing gives Nothing.
                Return CType(Me.results(0), PosPlus_ControlUnit)
            End Get
        End Property
    End Class

    Public Delegate Sub PosPlusGetVersionCompletedEventHandler(ByVal sender As Object, ByVal e As PosPlusGetVersionCompletedEventArgs)

    Partial Public Class PosPlusGetVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub PosPlusUpdateControlCodeCompletedEventHandler(ByVal sender As Object, ByVal e As PosPlusUpdateControlCodeCompletedEventArgs)

    Partial Public Class PosPlusUpdateControlCodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary()
                ' Untyped result, returned as element 0 without conversion.
                Return Me.results(0)
            End Get
        End Property
    End Class

    Public Delegate Sub RemoveBalanceCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveBalanceCompletedEventArgs)

    Partial Public Class RemoveBalanceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Delegate Sub RemoveUserCompletedEventHandler(ByVal sender As Object, ByVal e As RemoveUserCompletedEventArgs)

    Partial Public Class RemoveUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' ResendInvoice has no args class of its own. Handlers get the base AsyncCompletedEventArgs,
    ''' which carries Error, Cancelled and UserState but no Result. Its completion therefore reports
    ''' only whether the call finished, failed or was cancelled.
    ''' </summary>
    Public Delegate Sub ResendInvoiceCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    ''' <summary>
    ''' SendEmailToAll reports a Boolean, read like the other Boolean results.
    ''' </summary>
    Public Delegate Sub SendEmailToAllCompletedEventHandler(ByVal sender As Object, ByVal e As SendEmailToAllCompletedEventArgs)

    Partial Public Class SendEmailToAllCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Delegate Sub SendOneEmailMessageCompletedEventHandler(ByVal sender As Object, ByVal e As SendOneEmailMessageCompletedEventArgs)

    Partial Public Class SendOneEmailMessageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Delegate Sub SetAppEndDateCompletedEventHandler(ByVal sender As Object, ByVal e As SetAppEndDateCompletedEventArgs)

    Partial Public Class SetAppEndDateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Delegate Sub SetLicenseClosedCompletedEventHandler(ByVal sender As Object, ByVal e As SetLicenseClosedCompletedEventArgs)

    Partial Public Class SetLicenseClosedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Delegate Sub SetPaymentCompletedEventHandler(ByVal sender As Object, ByVal e As SetPaymentCompletedEventArgs)

    Partial Public Class SetPaymentCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' SetPayment's Boolean is read only after the error and cancellation check, so a
                ' failed payment call never shows up as False.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Delegate Sub SetVismaInvoiceNumberCompletedEventHandler(ByVal sender As Object, ByVal e As SetVismaInvoiceNumberCompletedEventArgs)

    Partial Public Class SetVismaInvoiceNumberCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary()
                Return Me.results(0)
            End Get
        End Property
    End Class

    Public Delegate Sub SetVismaPaymentCompletedEventHandler(ByVal sender As Object, ByVal e As SetVismaPaymentCompletedEventArgs)

    Partial Public Class SetVismaPaymentCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Also returned as Object without conversion; callers cast it themselves.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                Me.RaiseExceptionIfNecessary()
                Return Me.results(0)
            End Get
        End Property
    End Class

    Public Delegate Sub UpdateBalanceCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateBalanceCompletedEventArgs)

    Partial Public Class UpdateBalanceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' UpdateClient3 through UpdateClient5 have separate args classes that all return a Boolean.
    ''' </summary>
    Public Delegate Sub UpdateClient3CompletedEventHandler(ByVal sender As Object, ByVal e As UpdateClient3CompletedEventArgs)

    Partial Public Class UpdateClient3CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Delegate Sub UpdateClient4CompletedEventHandler(ByVal sender As Object, ByVal e As UpdateClient4CompletedEventArgs)

    Partial Public Class UpdateClient4CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Delegate Sub UpdateClient5CompletedEventHandler(ByVal sender As Object, ByVal e As UpdateClient5CompletedEventArgs)

    Partial Public Class UpdateClient5CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' UpdateLicense, like AddLicense, hands back a Boolean and a table as its second reply value.
    ''' </summary>
    Public Delegate Sub UpdateLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateLicenseCompletedEventArgs)

    Partial Public Class UpdateLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property

        Public ReadOnly Property dataTable() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                ' Reads element 1. For results = {False, t}, Result is False yet dataTable still
                ' returns t, so the table is available whatever the Boolean says. A one-element
                ' array throws IndexOutOfRangeException.
                Return CType(Me.results(1), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Delegate Sub UpdateLicenseEmailCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateLicenseEmailCompletedEventArgs)

    Partial Public Class UpdateLicenseEmailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Delegate Sub UpdateUserCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateUserCompletedEventArgs)

    Partial Public Class UpdateUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' As with every typed Result here, a cancelled call throws
                ' InvalidOperationException from this getter instead of returning a value.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

End Namespace
