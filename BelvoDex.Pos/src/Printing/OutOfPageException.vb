' Exception with no message or data of its own, thrown when a drawn position falls below the
' usable page height.
Imports System.ComponentModel, System.ComponentModel.Design, System.Collections, System.Runtime.Serialization

Namespace Printing

Public NotInheritable Class OutOfPageException
    Inherits Exception

    Public Sub New()


        MyBase.New()


    End Sub
End Class
End Namespace
