Imports System.IO
Imports System.Reflection
Imports BelvoDex.Plugins
Imports BelvoDex.Plugins.Attributes

''' <summary>
''' Loads the plug-ins in the program's Plugins folder (BelvoDex.Plugin*.DLL), hands each the IPluginHost of the
''' form it sits on (MainForm), and lists them; the check box turns a plug-in on or off.
''' </summary>
Public Class PluginManager

    Public Property EventPluginContainer As New List(Of Plugin)

    Private myLoading As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>The folder the plug-ins are loaded from.</summary>
    Public Property PluginPath As String = Path.Combine(My.Application.Info.DirectoryPath, "Plugins")

    ''' <summary>Loads every plug-in class of the folder's BelvoDex.Plugin*.DLL files; returns how many were loaded.</summary>
    Public Function LoadPlugins() As Integer
        Dim host As IPluginHost = TryCast(Me.FindForm(), IPluginHost)
        If host Is Nothing Then host = Application.OpenForms.OfType(Of IPluginHost)().FirstOrDefault()
        EventPluginContainer.Clear()
        If Directory.Exists(PluginPath) Then
            ' Matched without regard to case, as Windows does (Mono on Linux would match "*.DLL" only in capitals).
            For Each file As String In Directory.GetFiles(PluginPath).Where(Function(f) Path.GetFileName(f).StartsWith("BelvoDex.Plugin", StringComparison.OrdinalIgnoreCase) AndAlso f.EndsWith(".dll", StringComparison.OrdinalIgnoreCase))
                Try
                    Dim asm As Assembly = Assembly.LoadFrom(file)
                    For Each t As Type In asm.GetExportedTypes()
                        If t.IsAbstract OrElse Not t.IsClass Then Continue For
                        Dim key As PluginKey = CType(Attribute.GetCustomAttribute(t, GetType(PluginKey)), PluginKey)
                        If key Is Nothing Then Continue For
                        Dim core As Object
                        If t.GetConstructor(New Type() {GetType(IPluginHost)}) IsNot Nothing Then
                            core = Activator.CreateInstance(t, host)
                        Else
                            core = Activator.CreateInstance(t)
                        End If
                        EventPluginContainer.Add(New Plugin With {
                            .Key = key.ToString,
                            .Name = t.Name,
                            .Description = AttributeText(t, GetType(PluginDescription)),
                            .Author = AttributeText(t, GetType(PluginAuthor)),
                            .Provider = AttributeText(t, GetType(PluginProvider)),
                            .Version = asm.GetName.Version.ToString,
                            .FileName = file,
                            .Core = core})
                    Next
                Catch ex As Exception
                    Globals.ErrorHandler(ex, "LoadPlugins " & file)
                End Try
            Next
        End If
        ShowPlugins()
        Return EventPluginContainer.Count
    End Function

    Private Shared Function AttributeText(t As Type, attributeType As Type) As String
        Dim a As Attribute = Attribute.GetCustomAttribute(t, attributeType)
        Return If(a Is Nothing, "", a.ToString)
    End Function

    Private Sub ShowPlugins()
        myLoading = True
        Try
            PluginsListView.Items.Clear()
            For Each p As Plugin In EventPluginContainer
                Dim item As New ListViewItem(New String() {p.Name, p.Description, p.Author, p.Provider, p.Version}) With {.Tag = p, .Checked = p.Active}
                PluginsListView.Items.Add(item)
            Next
        Finally
            myLoading = False
        End Try
    End Sub

    Private Sub PluginsListView_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles PluginsListView.ItemChecked
        If myLoading Then Exit Sub
        CType(e.Item.Tag, Plugin).Active = e.Item.Checked
    End Sub

End Class
