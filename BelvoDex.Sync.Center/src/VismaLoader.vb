' Hooks assembly resolution for the current AppDomain so that AdkNetWrapper is loaded from the
' folder named by the AdkDll value under the SpcsAdm.exe App Paths key. adk.dll is first loaded
' natively from that same folder. Initialize must run before any code needs the wrapper types.
Imports Microsoft.Win32
Imports BelvoDex.Core

Friend Class VismaLoader
    Private Declare Auto Function LoadLibrary Lib "kernel32.dll" (ByVal lpFileName As String) As IntPtr
    Private Shared _adk As IntPtr
    Private Shared _adkWrapper As Reflection.Assembly = Nothing

    Private Shared Function LoadVisma(sender As Object, args As ResolveEventArgs) As System.Reflection.Assembly
        Try
            Dim Result As System.Reflection.Assembly = Nothing
            Console.WriteLine("LoadVisma: " & args.Name)
            ' Only names starting with AdkNetWrapper are served. Any other name returns Nothing,
            ' so the runtime goes on with its normal resolution failure.
            If args.Name.StartsWith("AdkNetWrapper", StringComparison.InvariantCultureIgnoreCase) Then
                Dim RegAdm As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\SpcsAdm.exe", False)
                If RegAdm IsNot Nothing Then
                    Dim AdkDll As String = DirectCast(RegAdm.GetValue("AdkDll"), String)
                    RegAdm.Close()
                    ' The native library is loaded before the managed wrapper, so it is already in
                    ' the process when the wrapper calls into it.
                    _adk = LoadLibrary(IO.Path.Combine(AdkDll, "adk.dll"))
                    _adkWrapper = System.Reflection.Assembly.LoadFrom(IO.Path.Combine(AdkDll, "AdkNetWrapper.dll"))
                    Result = _adkWrapper
                Else
                    Result = Nothing
                End If
            End If
            Return Result
        Catch ex As Exception
            ErrorHandler(ex, "Cash.App.LoadVisma")
        End Try
    End Function

    Friend Shared Sub Initialize()
        Tools.WriteConsole("")

        Dim domain As AppDomain = AppDomain.CurrentDomain
        AddHandler domain.AssemblyResolve, AddressOf LoadVisma
    End Sub

End Class
