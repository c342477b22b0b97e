' The SEQR service's response types that erswsResponse's XmlInclude list names besides those in Reference.vb:
' the responses of operations the till does not call, so each carries only what every response has.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Namespace wsSeqr

    <System.SerializableAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>
    Partial Public Class erswsPurchaseResponse
        Inherits erswsResponse
    End Class

    <System.SerializableAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>
    Partial Public Class erswsPaymentStatusResponse
        Inherits erswsResponse
    End Class

    <System.SerializableAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>
    Partial Public Class erswsPrincipalInformationResponse
        Inherits erswsResponse
    End Class

    <System.SerializableAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>
    Partial Public Class erswsExecuteReportResponse
        Inherits erswsResponse
    End Class

    <System.SerializableAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>
    Partial Public Class erswsRegisterTerminalResponse
        Inherits erswsResponse
    End Class

    <System.SerializableAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>
    Partial Public Class erswsMarkTransactionPeriodResponse
        Inherits erswsResponse
    End Class

End Namespace
