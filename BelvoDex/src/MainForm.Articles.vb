' Drives the customer display over a serial port and manages the article tab of the main form:
' toolbar layout, grid navigation and article lookups. The serial port is opened on demand the
' first time text is sent while it is closed, using port settings read from the registry.
' ArticlesEnableForm switches the toolbar between a browse layout and an edit layout, and the
' article control's events call it. The three lookups load ArticlesTable on demand, store the
' matched row's ID in myRowArticleID, and then return CheckArticle's result; they return False
' when nothing matches or anything throws.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinToolbars
Imports BelvoDex.ArticleCategory

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents, BelvoDex.Plugins.IPluginHost

#Region "Kassa"

    ''' <summary>
    ''' The text is always logged to the console, but it only goes to the display when
    ''' DisplayCheckBox is checked. A failure does not propagate to the caller; it only changes the
    ''' status label.
    ''' </summary>
    Private Sub SendToDisplay(ByVal textToDisplay As String)
        belvoDex.Core.Tools.WriteConsole(textToDisplay)
        Try
            If DisplayCheckBox.Checked Then
                If Not myCustomerDisplaySerialPort.IsOpen Then
                    Dim vPortName As String
                    ' The port name comes from the Cash subkey. An empty name skips the whole port
                    ' setup, so the port stays closed.
                    vPortName = My.Computer.Registry.GetValue(BelvoDex.Globals.RegistryKeyName & "\Cash", "DisplayComPort", "")
                    If vPortName.Length > 0 Then
                        Dim vBaudRate As Integer
                        vBaudRate = My.Computer.Registry.GetValue(BelvoDex.Globals.RegistryKeyName & "\Cash", "DisplayBaudRate", 0)
                        ' A missing baud rate is read back as 0. In that case 9600 is written to
                        ' the registry, so the next call reads 9600 instead of falling back to the
                        ' default again.
                        If vBaudRate = 0 Then
                            My.Computer.Registry.SetValue(BelvoDex.Globals.RegistryKeyName & "\Cash", "DisplayBaudRate", 9600)
                            vBaudRate = 9600
                        End If

                        ' The port is set to 8 data bits, no parity and one stop bit, with DTR and
                        ' RTS raised. These settings only apply when the port was closed; an open
                        ' port keeps the settings it already has.
                        With myCustomerDisplaySerialPort
                            .PortName = vPortName
                            .BaudRate = vBaudRate
                            .DataBits = 8
                            .StopBits = IO.Ports.StopBits.One
                            .Parity = IO.Ports.Parity.None
                            .ReadTimeout = 1000
                            .DtrEnable = True
                            .RtsEnable = True
                            ' Only an IOException from Open gets a dialog. Any other exception
                            ' type skips this handler and ends in the outer Catch.
                            Try
                                .Open()
                            Catch vIoEx As IO.IOException
                                MsgBox(vIoEx.Message.ToString, MsgBoxStyle.Critical, "Det går inte att öppna serieporten")
                            End Try
                        End With
                    End If
                End If

                Dim textString As String = ""

                ' The StarMode flag defaults to True when the value is missing. When it is set,
                ' Chr converts the string "01" to character code 1 and puts that single character
                ' in front of the text.
                If CBool(BelvoDex.Core.Tools.GetRegistryValue("StarMode", True, "CustomerDisplay", "BelvoDex")) Then
                    'Activate StarMODE!

                    textString = textString & Chr("01")

                End If

                If CBool(BelvoDex.Core.Tools.GetRegistryValue("Swedish", True, "CustomerDisplay", "BelvoDex")) Then
                    'Activate TransCoding
                    textString = textString & ""
                End If

                ' Any prefix and the caller's text are sent together in one Write.
                textString = textString & textToDisplay

                myCustomerDisplaySerialPort.Write(textString)
            End If

        Catch ex As Exception
            ' Every exception in the block ends here, including one from Write. It is reduced to a
            ' status message and is not passed on or shown in a dialog.
            XentaUserControl.StatusLabel.Text = "Kunddisplay inte tillgänglig!"
        Finally

        End Try
    End Sub

#End Region

#Region "ArticleUserControl"
    Private Sub myArticlesUserControl_ArticlesEnable(ByVal enabled As Boolean) Handles myArticlesUserControl.ArticlesEnable
        ArticlesEnableForm(enabled)
    End Sub

    ''' <summary>
    ''' When the control reports that combination articles changed, the held view is dropped, so
    ''' myCombiArticlesView is Nothing afterwards.
    ''' </summary>
    Private Sub myArticlesUserControl_CombiArticles_HasChanged() Handles myArticlesUserControl.CombiArticles_HasChanged
        myCombiArticlesView = Nothing
    End Sub

    ''' <summary>
    ''' Only users with articleEdit access get the edit layout and an enabled Save button. Without
    ''' access, the toolbar stays in browse mode.
    ''' </summary>
    Private Sub myArticlesUserControl_IsInEditMode() Handles myArticlesUserControl.IsInEditMode
        If Me.UserHasAccess("articleEdit", True) Then
            Me.UltraToolbarsManager1.Tools("tabArticle.Save").SharedProps.Enabled = True
            ArticlesEnableForm(False)
        Else
            'Not allowed to edit
        End If
    End Sub

    ''' <summary>
    ''' This property has no declared type, so it is Object. Both accessors go straight to the Save
    ''' tool's Enabled flag.
    ''' </summary>
    Public Property ArticleSaveButtonEnabled
        Get
            Return Me.UltraToolbarsManager1.Tools("tabArticle.Save").SharedProps.Enabled
        End Get
        Set(value)
            Me.UltraToolbarsManager1.Tools("tabArticle.Save").SharedProps.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' The control switches client database first. The toolbar is set to browse mode only after
    ''' that succeeds, because an exception jumps to ErrorHandler and skips ArticlesEnableForm.
    ''' </summary>
    Private Sub InitializeArticles()
        belvoDex.Core.Tools.WriteConsole("")
        Try
            With myArticlesUserControl

                .ChangeClientDatabase()
            End With

            ArticlesEnableForm(True)

        Catch ex As Exception
            Call ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Passing True gives the browse layout and False gives the edit layout. For example, False
    ''' hides New and Delete, shows Save and Undo, and disables navigation, Import, Excel, Sell and
    ''' the grid. When EEKONOMI, FORTNOX or VISMANET is licensed, the method returns before touching
    ''' anything.
    ''' </summary>
    Public Sub ArticlesEnableForm(ByVal Enabled As Boolean)
        belvoDex.Core.Tools.WriteConsole("")
        Try
            If Globals.LicenseInfo.IsAppPresent("EEKONOMI") Then
                Exit Sub
            End If

            If Globals.LicenseInfo.IsAppPresent("FORTNOX") Then
                Exit Sub
            End If

            If Globals.LicenseInfo.IsAppPresent("VISMANET") Then
                Exit Sub
            End If

            With Me.UltraToolbarsManager1
                ' New and Delete are always left enabled. Only their visibility follows the mode.
                With .Tools("tabArticle.New").SharedProps
                    .Enabled = True
                    .Visible = Enabled
                End With
                With .Tools("tabArticle.Delete").SharedProps
                    .Enabled = True
                    .Visible = Enabled
                End With
                ' Save and Undo have the opposite visibility of New and Delete, so exactly one of
                ' the two pairs is shown.
                With .Tools("tabArticle.Save").SharedProps
                    .Visible = Not Enabled
                End With
                With .Tools("tabArticle.Undo").SharedProps
                    .Visible = Not Enabled
                End With
                .Tools("tabArticle.Refresh").SharedProps.Enabled = Enabled
                .Tools("tabArticle.First").SharedProps.Enabled = Enabled
                .Tools("tabArticle.PageUp").SharedProps.Enabled = Enabled
                .Tools("tabArticle.Previous").SharedProps.Enabled = Enabled
                .Tools("tabArticle.Next").SharedProps.Enabled = Enabled
                .Tools("tabArticle.PageDown").SharedProps.Enabled = Enabled
                .Tools("tabArticle.Last").SharedProps.Enabled = Enabled
                .Tools("tabFile.Import").SharedProps.Enabled = Enabled
                .Tools("tabArticle.Excel").SharedProps.Enabled = Enabled
                .Tools("tabArticle.Sell").SharedProps.Enabled = Enabled

            End With
            ' The guard covers a call made before the article control exists.
            If (Not (Me.myArticlesUserControl Is Nothing)) Then
                Me.myArticlesUserControl.FilterGrid.Enabled = Enabled
            End If
        Catch ex As InvalidOperationException
            ' An InvalidOperationException is reported under its own tag, so it can be told apart
            ' from other failures in the error handler.
            Call ErrorHandler(ex, "ArticlesEnableForm.System.InvalidOperationException")
        Catch ex As Exception
            Call ErrorHandler(ex, "ArticlesEnableForm")
        End Try
    End Sub

    ''' <summary>
    ''' The tool's Key picks the grid move. Keys that are not listed do nothing.
    ''' </summary>
    Private Sub ArticlesNavigate(ByVal ButtonTool As ButtonTool)
        belvoDex.Core.Tools.WriteConsole("")
        Try
            Select Case ButtonTool.Key
                Case Is = "tabArticle.First"
                    myArticlesUserControl.FilterGrid.MoveFirstRow()
                Case Is = "tabArticle.PageUp"
                    myArticlesUserControl.FilterGrid.MovePageUp()
                Case Is = "tabArticle.Previous"
                    myArticlesUserControl.FilterGrid.MovePreviousRow()
                Case Is = "tabArticle.Next"
                    myArticlesUserControl.FilterGrid.MoveNextRow()
                Case Is = "tabArticle.PageDown"
                    myArticlesUserControl.FilterGrid.MovePageDown()
                Case Is = "tabArticle.Last"
                    myArticlesUserControl.FilterGrid.MoveLastRow()
            End Select
        Catch ex As Exception
            Call ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' This runs on every selection change, so it resets toolbar state that ArticlesEnableForm
    ''' leaves alone when an external accounting app is licensed. Under any of those apps, New and
    ''' Delete are disabled; FORTNOX additionally hides Save and Undo.
    ''' </summary>
    Private Sub ArticlesFilterGrid_SelectionChanged(ByRef row As System.Data.DataRow, ByVal count As Integer) Handles myArticlesUserControl.SelectionChanged
        belvoDex.Core.Tools.WriteConsole("")
        Try
            With Me.UltraToolbarsManager1
                If Globals.LicenseInfo.IsAppPresent("EEKONOMI") Or Globals.LicenseInfo.IsAppPresent("FORTNOX") Or Globals.LicenseInfo.IsAppPresent("VISMANET") Then
                    .Tools("tabArticle.New").SharedProps.Enabled = False
                    .Tools("tabArticle.Delete").SharedProps.Enabled = False
                    If Globals.LicenseInfo.IsAppPresent("FORTNOX") Then
                        .Tools("tabArticle.Save").SharedProps.Visible = False
                        .Tools("tabArticle.Undo").SharedProps.Visible = False
                    End If
                End If
                ' Each navigation button follows its matching flag in FilterGrid.ButtonState.
                .Tools("tabArticle.First").SharedProps.Enabled = FilterGrid.ButtonState.FirstRow
                .Tools("tabArticle.PageUp").SharedProps.Enabled = FilterGrid.ButtonState.PageUp
                .Tools("tabArticle.Previous").SharedProps.Enabled = FilterGrid.ButtonState.PreviousRow
                .Tools("tabArticle.Next").SharedProps.Enabled = FilterGrid.ButtonState.NextRow
                .Tools("tabArticle.PageDown").SharedProps.Enabled = FilterGrid.ButtonState.PageDown
                .Tools("tabArticle.Last").SharedProps.Enabled = FilterGrid.ButtonState.LastRow
            End With
            ' Sell is enabled only while a row is selected. A row of Nothing disables it.
            Me.UltraToolbarsManager1.Tools("tabArticle.Sell").SharedProps.Enabled = CBool(IIf(Not IsNothing(row), True, False))
            With Me.myResultStatusPanel1
                ' The count is shown as a label, for example "Antal: 12".
                .Text = String.Format("Antal: {0}", count)
            End With
        Catch ex As Exception
            Call ErrorHandler(ex, "MainForm_ArticlesFilterGrid_SelectionChanged")
        End Try
    End Sub

    Private Sub myArticlesUserControl_StatusMessage(ByVal message As String) Handles myArticlesUserControl.StatusMessage
        Try
            SetStatusText(message)
        Catch ex As Exception
            Call ErrorHandler(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' An ID of 42 becomes the filter "ID=42". If several rows match, the first one wins.
    ''' </summary>
    Private Function GetArticleByID(ByVal ID As Integer) As Boolean
        belvoDex.Core.Tools.WriteConsole(ID.ToString)
        Try
            If ArticlesTable Is Nothing Then GetArticlesTable()
            Dim Rows() As Data.DataRow
            Rows = ArticlesTable.Select(String.Format("ID={0}", ID.ToString))
            If Rows.Length > 0 Then
                myRowArticleID = Rows(0)("ID")
                Return CheckArticle(Rows(0), "")
            End If
            Return False
        Catch ex As Exception
            ' Any exception, including one from CheckArticle, becomes False. The caller cannot
            ' tell this apart from a missing article.
            Return False
        End Try
    End Function

    Private Function GetArticleByNumber(ByVal Number As String) As Boolean
        belvoDex.Core.Tools.WriteConsole(Number)
        Try
            If ArticlesTable Is Nothing Then GetArticlesTable()
            ' Single quotes are doubled for the DataTable filter syntax. For example, O'Neil
            ' becomes Number='O''Neil'.
            Dim Rows() As Data.DataRow = ArticlesTable.Select(String.Format("Number='{0}'", Replace(Number, "'", "''")))
            If Rows.Length > 0 Then
                ' When the first match has a negative ID, the table is reloaded once and queried
                ' again. A row that still has a negative ID is then accepted anyway.
                ' Debugger.Break only pauses the program when a debugger is attached.
                If Rows(0)("ID") < 0 Then
                    If Debugger.IsAttached Then Debugger.Break()
                    GetArticlesTable()
                    Rows = ArticlesTable.Select(String.Format("Number='{0}'", Replace(Number, "'", "''")))
                    If Rows.Length > 0 Then
                        If Rows(0)("ID") < 0 Then
                            If Debugger.IsAttached Then Debugger.Break()
                        End If

                        myRowArticleID = Rows(0)("ID")
                        Return CheckArticle(Rows(0), "")


                    Else
                        ' If the row is gone after the reload, the lookup fails instead of using
                        ' the stale row.
                        Return False
                    End If

                Else
                    myRowArticleID = Rows(0)("ID")
                    Return CheckArticle(Rows(0), "")
                End If

            End If

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function GetArticleByBarcode(ByVal Number As String) As Boolean
        belvoDex.Core.Tools.WriteConsole(Number)

        Try
            If ArticlesTable Is Nothing Then GetArticlesTable()
            ' The quotes are escaped the same way as in the number lookup, but the filter is built
            ' by concatenation. When several articles share a barcode, the first row returned is
            ' used.
            Dim Rows() As Data.DataRow = ArticlesTable.Select("BarCode='" & Replace(Number, "'", "''") & "'")

            If Rows.Length > 0 Then
                myRowArticleID = Rows(0)("ID")
                Return CheckArticle(Rows(0), "")
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Class
