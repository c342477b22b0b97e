''' <summary>
''' The project imports both Globals and BelvoDex.Core.Tools, and each has an ErrorHandler. The files mean this program's
''' own (Globals.ErrorHandler); a module member in the program's namespace is found before either import.
''' </summary>
Friend Module GlobalsModule
    Friend Sub ErrorHandler(ByVal ex As Exception, Optional ByVal Message As String = Nothing)
        Globals.ErrorHandler(ex, Message)
    End Sub
End Module
