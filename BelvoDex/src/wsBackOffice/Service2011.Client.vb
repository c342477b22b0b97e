' The back-office SOAP client's constructor: its address comes from the program's settings
' (app.config, BelvoDex_wsBackOffice_Service2011), so the client talks to whatever host the setting names.
Option Strict Off
Option Explicit On

Namespace wsBackOffice

    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="Service2011Soap", [Namespace]:="https://service.example/")>
    Partial Public Class Service2011

        Public Sub New()
            MyBase.New()
            Me.Url = Global.BelvoDex.My.MySettings.Default.BelvoDex_wsBackOffice_Service2011
        End Sub

    End Class

End Namespace
