Imports BelvoDex.Plugins

''' <summary>
''' One loaded plug-in: a public class in a Plugins\BelvoDex.Plugin*.DLL marked with the PluginKey attribute.
''' Core is the plug-in's own object, made with the host (New(host As IPluginHost)) where it has that constructor;
''' the till calls its members (KeyDown, ReceiptRowRemoved, ToolClick ...) late bound while Active.
''' </summary>
Public Class Plugin
    Public Property Key As String = ""
    Public Property Name As String = ""
    Public Property Description As String = ""
    Public Property Author As String = ""
    Public Property Provider As String = ""
    Public Property Version As String = ""
    Public Property FileName As String = ""
    Public Property Core As Object

    ''' <summary>Whether the till hands the plug-in its events; kept per key in the registry (Plugins).</summary>
    Public Property Active As Boolean
        Get
            ' Active also while the Plugins key itself is missing, where the registry read gives Nothing.
            Return CBool(If(Global.BelvoDex.Core.Tools.GetRegistryValue(Key, True, "Plugins", "BelvoDex"), True))
        End Get
        Set(value As Boolean)
            Global.BelvoDex.Core.Tools.SetRegistryValue(Key, value, "Plugins", "BelvoDex")
        End Set
    End Property
End Class
