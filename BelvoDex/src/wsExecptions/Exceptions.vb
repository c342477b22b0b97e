' The maker's wsExecptions SOAP client (the usual SoapHttpClientProtocol proxy) with the operations the till calls;
' its address comes from the program's settings (app.config, BelvoDex_wsExecptions_Exceptions).
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsExecptions

    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="ExceptionsSoap", [Namespace]:="https://service.example/")>
    Partial Public Class Exceptions
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The address is taken from the settings when the client is built.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.Url = Global.BelvoDex.My.MySettings.Default.BelvoDex_wsExecptions_Exceptions
        End Sub

        ''' <summary>Stores an error report.</summary>
        <SoapDocumentMethodAttribute("https://service.example/Save", RequestNamespace:="https://service.example/", ResponseNamespace:="https://service.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Save(ByVal auth As String, ByVal message As String, ByVal innerException As String, ByVal stackTrace As String, ByVal extraInfo As String, ByVal corporateNumber As String, ByVal userName As String, ByVal companyName As String, ByVal address As String, ByVal city As String, ByVal licenseKey As String) As Boolean
            ' Eleven values go out by position in the parameters' order. Because all of them are
            ' Strings, swapping two, such as address and city, still compiles and sends each value
            ' under the other's element name.
            Dim results() As Object = Me.Invoke("Save", New Object() {auth, message, innerException, stackTrace, extraInfo, corporateNumber, userName, companyName, address, city, licenseKey})
            ' An error reply throws before this line is reached; otherwise the service's Boolean
            ' is returned.
            Return CType(results(0), Boolean)
        End Function

    End Class

End Namespace
