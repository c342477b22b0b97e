' Class-level attribute that stores one author string and hands it back unchanged through
' ToString.
Namespace Attributes
    <AttributeUsage(AttributeTargets.Class)>
    Public Class PluginAuthor
        Inherits System.Attribute

        Private _Author As String

        Public Sub New(author As String)
            _Author = author
        End Sub

        Public Overrides Function ToString() As String
            Return _Author
        End Function

    End Class
End Namespace
