' Class-level attribute that keeps a plugin description string and returns it unchanged from
' ToString, its only way out.
Namespace Attributes
    <AttributeUsage(AttributeTargets.Class)>
    Public Class PluginDescription
        Inherits System.Attribute

        Private _Description As String

        Public Sub New(pluginDescription As String)
            _Description = pluginDescription
        End Sub

        Public Overrides Function ToString() As String
            Return _Description
        End Function

    End Class
End Namespace
