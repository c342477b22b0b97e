' The rest of the back-office SOAP client (Service2011): the Completed events, handlers and event arguments of
' GetVersionInfo, ActivateLicense and ChangeLicenseType (Service2011.LicenseOperations.vb raises them), and the two control-code
' operations the till calls that Service2011.UserAndPosPlusEvents.vb only names by their events.
Option Strict Off
Option Explicit On

Imports System.Web.Services.Protocols

Namespace wsBackOffice

    Partial Public Class Service2011

        Public Event GetVersionInfoCompleted As GetVersionInfoCompletedEventHandler

        Public Event ActivateLicenseCompleted As ActivateLicenseCompletedEventHandler

        Public Event ChangeLicenseTypeCompleted As ChangeLicenseTypeCompletedEventHandler

        ''' <summary>
        ''' Asks the control-code server for a receipt's control code; the server fills in the model's ControlCode and
        ''' SerialNumber, and the model comes back in place of the one sent.
        ''' </summary>
        <SoapDocumentMethodAttribute("https://service.example/PosPlusGetControlCode5", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Sub PosPlusGetControlCode5(ByVal auth As String, ByRef model As PosPlusModel5)
            Dim results() As Object = Me.Invoke("PosPlusGetControlCode5", New Object() {auth, model})
            model = CType(results(0), PosPlusModel5)
        End Sub

        ''' <summary>
        ''' Registers a receipt (VAT given as "rate;amount" per rate) with the control-code server and returns its
        ''' control code; a code the receipt already has is sent along.
        ''' </summary>
        <SoapDocumentMethodAttribute("https://service.example/PosPlusUpdateControlCode", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function PosPlusUpdateControlCode(ByVal auth As String, ByVal corporateNumber As String, ByVal cashierID As Integer, ByVal receiptNumber As Long, ByVal amount As Decimal, ByVal vat1 As String, ByVal vat2 As String, ByVal vat3 As String, ByVal vat4 As String, ByVal receiptDateTime As Date, ByVal controlCode As String) As String
            Dim results() As Object = Me.Invoke("PosPlusUpdateControlCode", New Object() {auth, corporateNumber, cashierID, receiptNumber, amount, vat1, vat2, vat3, vat4, receiptDateTime, controlCode})
            Return CType(results(0), String)
        End Function

    End Class

    Public Delegate Sub GetVersionInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetVersionInfoCompletedEventArgs)

    Partial Public Class GetVersionInfoCompletedEventArgs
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

    Public Delegate Sub ActivateLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As ActivateLicenseCompletedEventArgs)

    Partial Public Class ActivateLicenseCompletedEventArgs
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

    Public Delegate Sub ChangeLicenseTypeCompletedEventHandler(ByVal sender As Object, ByVal e As ChangeLicenseTypeCompletedEventArgs)

    Partial Public Class ChangeLicenseTypeCompletedEventArgs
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

End Namespace
