Imports BelvoDex.Data
Imports System.Windows.Forms
Imports System.Data
Imports System.Diagnostics

''' <summary>
''' Catches exceptions from Windows Forms UI threads and from the application domain, logs those
''' from UI threads to a file, and passes each one on through FormUnhandledError.
''' </summary>
Public Class ExceptionsHandler

    ''' <summary>
    ''' Listeners get the DataRow that ErrorHandler builds for the exception, not the exception
    ''' itself.
    ''' </summary>
    Public Event FormUnhandledError(ex As DataRow)
    Private _UnHandled As Boolean
    ''' <summary>
    ''' New
    ''' </summary>
    ''' <param name="unHandled">Throw UnhandledException instead of displaying the Exception Form</param>
    ''' <remarks></remarks>
    Sub New(Optional writeErrorsToLogAutomatic As Boolean = Nothing, Optional unHandled As Boolean = Nothing)
        ' _UnHandled is passed on to ErrorHandler by both handlers: as text from the thread
        ' handler, as a Boolean from the domain handler.
        _UnHandled = unHandled
        AddHandlers(False)
    End Sub
    ''' <summary>
    ''' Each handler is removed before it is added, so calling this more than once still leaves one
    ''' registration; RemoveHandler of a delegate that is not attached does nothing.
    ''' </summary>
    Sub AddHandlers(Optional blnConsoleApp As Boolean = Nothing)
        'Add Handlers catching Unhandled Application Exceptions
        RemoveHandler Application.ThreadException, AddressOf ThreadExceptionHandler
        AddHandler Application.ThreadException, AddressOf ThreadExceptionHandler
        RemoveHandler AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledExceptionHandler
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledExceptionHandler
    End Sub
    Private Sub ThreadExceptionHandler(sender As Object, e As Threading.ThreadExceptionEventArgs)
        Try
            ' The log folder comes from GetRegistryValue, which is given the BelvoDex\Företag
            ' folder under My Documents as one of its arguments.
            Dim location As String = GetRegistryValue("Path", System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\BelvoDex\Företag", "Log", "BelvoDex")
            ' StackTrace(2) skips this handler and its caller, so its frames 1 and 0 are the next
            ' two callers outward, and StackTrace(1) frame 0 is the direct caller; the text lists
            ' those three method names, outermost first, and then the full exception.
            Dim st = New StackTrace(2)
            Dim errorText = st.GetFrame(1).GetMethod().Name.ToString & vbNewLine & vbTab &
                      st.GetFrame(0).GetMethod().Name.ToString
            st = New StackTrace(1)

            errorText &= vbNewLine & vbTab & vbTab & st.GetFrame(0).GetMethod().Name.ToString
            errorText &= vbNewLine & vbTab & e.Exception.ToString()
            ' Entries are appended to one file per day named "BelvoDex yyyy-MM-dd.log", each as
            ' HH:mm:ss, a tab, the text and a newline.
            My.Computer.FileSystem.WriteAllText(location & String.Format("\BelvoDex {0:yyyy-MM-dd}.log", Now), String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, DateTime.Now, vbTab, errorText), True)
            ' Under a debugger, execution breaks here and the event is not raised.
            If Debugger.IsAttached Then
                Debugger.Break()
            Else
                RaiseEvent FormUnhandledError(ErrorHandler(e.Exception, My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Revision.ToString, Nothing, CStr(_UnHandled), "", False, ""))
            End If
        Catch ex As Exception
            ' If logging or ErrorHandler itself fails, the application shows the error and exits;
            ' under a debugger the failure is swallowed.
            If Not Debugger.IsAttached Then
                MsgBox("Fatal error in error-handling!" & vbNewLine & "(" & ex.ToString & ")", MsgBoxStyle.Critical, "BelvoDex - Fatal error")
                System.Windows.Forms.Application.Exit()
            End If
        End Try
    End Sub
    Private Sub UnhandledExceptionHandler(sender As System.Object, args As System.UnhandledExceptionEventArgs)
        Dim ex As Exception = CType(args.ExceptionObject, Exception)
        ' There is no Try here, and the event is raised even under a debugger; the version is
        ' prefixed with "20", so Major 5, Minor 1, Revision 3 gives "205.1.3", where the thread
        ' handler sends "5.1.3".
        RaiseEvent FormUnhandledError(ErrorHandler(ex, "20" & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Revision.ToString, "", "", "", _UnHandled, ""))
    End Sub
End Class
