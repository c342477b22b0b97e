' Class-level attribute whose constructor argument, though named provider, is stored as the key
' and returned by ToString.
Namespace Attributes
    <AttributeUsage(AttributeTargets.Class)>
    Public Class PluginKey
        Inherits System.Attribute

        Private _Key As String

        Public Sub New(provider As String)
            _Key = provider
        End Sub

        Public Overrides Function ToString() As String
            Return _Key
        End Function

    End Class
End Namespace
