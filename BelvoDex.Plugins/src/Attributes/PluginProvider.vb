' Class-level attribute that stores a provider string and exposes it only through ToString, which
' returns it unchanged.
Namespace Attributes
    <AttributeUsage(AttributeTargets.Class)>
    Public Class PluginProvider
        Inherits System.Attribute

        Private _Provider As String

        Public Sub New(provider As String)
            _Provider = provider
        End Sub

        Public Overrides Function ToString() As String
            Return _Provider
        End Function

    End Class
End Namespace
