' Translates the form's control captions using a database table whose "Owner" column holds keys of
' the form "FormName.ControlName". TranslateFromDb loads that table into a dictionary, GetControls
' flattens the control tree, and TranslateControls puts the two together to swap captions.
' TranslateToDb writes the rows that later feed TranslateFromDb, so both must build the Owner key
' the same way.
Imports BBS.BAXI
Imports System.IO
Imports Microsoft.Win32
Imports System.Threading
Imports BelvoDex.Core
Imports BelvoDex.MonitorUserControl
Imports BelvoDex.Plugins
Imports BelvoDex.Common
Imports BelvoDex.NAV
Imports BelvoDex.Sparakvittot

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IBaxiEvents, BelvoDex.Plugins.IPluginHost

    Private WithEvents myControlUnitUserControl As ControlUnitUserControl
    Public Event NewArticleFromBarCode As NewArticleFromBarCodeEventHandler
    Private Event CashTerminalStarted As CashTerminalStartedEventHandler
    Private Event CashTerminalStartedWithError As CashTerminalStartedWithErrorEventHandler
    Public WithEvents myCashButtonsPanel As CashButtonPanel
    Public WithEvents myKioskButtonsPanel As CashButtonPanel
    Private WithEvents myKioskUserControl As KioskUserControl
    ''' <summary>
    ''' Created with the form and hidden until something shows it.
    ''' </summary>
    Public WithEvents TableButtonUserControl As New TableButtonUserControl2 With {.Visible = False}
    Public WithEvents PinchosTableButtonUserControl As PinchosTableButtonUserControl2
    Public WithEvents myPaywayUserControl As PaywayUserControl
    Public WithEvents myPayAmountUserControl As PayAmountUserControl
    Public WithEvents myAmountAndQuantityUserControl As AmountAndQuantityUserControl2
    Private WithEvents myLogoutTimer As System.Windows.Forms.Timer
    Public WithEvents myArticlesUserControl As ArticleUserControl
    Private WithEvents LogfileWatcher As FileSystemWatcher
    Private WithEvents SqlFileWatcher As FileSystemWatcher
    Private WithEvents myChartShowUltraComboEditor As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Private WithEvents ShutDownTimer As System.Threading.Timer
    Private WithEvents myStathmosUserControl As StathmosUserControl
    Private WithEvents StathmosWeighthReader As New Stathmos
    Private WithEvents SieHandler As Sie
    Private Sub TranslateControls()
        Try
            Dim myTexts = Me.TranslateFromDb()
            Dim c As New List(Of Control)
            c.Add(Me)
            c = GetControls(Me)
            ' The list comes from GetControls, so only descendants of the form are visited.
            For Each myControl In c
                Try
                    ' Controls with empty text are skipped. A missing key or a Nothing dictionary
                    ' throws inside this inner Try, so that one control keeps its current text and
                    ' the loop moves on. For example, control "OkButton" on form "MainForm" looks
                    ' up "MainForm.OkButton".
                    If myControl.Text.Length > 0 Then
                        myControl.Text = myTexts(Me.Name & "." & myControl.Name)
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' Reads every row of Translations and maps Owner to the English text.
    ''' </summary>
    Private Function TranslateFromDb() As Dictionary(Of String, String)
        Try
            Dim ConnString As String = "Data Source=sqlhost.example\V2014;Initial Catalog=Translate;Integrated Security=True;"
            Dim Translations As New SqlTable(ConnString, "Translations", True, "*", "", "", False)
            Dim Returnvalue As New Dictionary(Of String, String)
            For Each row As DataRow In Translations.Rows
                ' Rows with a null "en" are left out, so their controls keep their text. A
                ' duplicate Owner makes Add throw, and the whole load falls through to the Catch.
                If Not IsDBNull(row("en")) Then Returnvalue.Add(row("Owner"), row("en"))
            Next
            Return Returnvalue
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
        ' Reached only after an error. Callers then get Nothing in place of a dictionary.
        Return Nothing
    End Function
    Private Sub TranslateFromBing()
        Try
            ' Runs only under an attached debugger.
            If Not Debugger.IsAttached Then Exit Sub

            Dim ToTranslateList As New List(Of Control)
            ToTranslateList.Add(Me)
            ToTranslateList = GetControls(Me)

            For Each myControl In ToTranslateList
                Try
                    ' Keeps non-empty, non-numeric captions other than "...". The type checks use
                    ' exact GetType equality, so subclasses of the listed controls do not match.
                    If myControl.Text.Length > 0 And Not IsNumeric(myControl.Text) And myControl.Text <> "..." Then
                        If myControl.GetType = GetType(Label) Or
                        myControl.GetType = GetType(CheckBox) Or
                        myControl.GetType = GetType(LinkLabel) Or
                        myControl.GetType = GetType(Button) Or
                        myControl.GetType = GetType(Infragistics.Win.Misc.UltraButton) Or
                        myControl.GetType = GetType(Infragistics.Win.Misc.UltraLabel) Or
                        myControl.GetType = GetType(Infragistics.Win.CheckEditor) Then

                        End If
                    End If
                Catch ex As Exception

                End Try

            Next
        Catch ex As Exception
            ErrorHandler(ex, "")
        End Try
    End Sub
    Private Sub TranslateToDb(ByVal formName As String, ByVal controlName As String, ByVal sv As String, ByVal en As String)
        Try
            Dim ConnString As String = "Data Source=sqlhost.example\V2014;Initial Catalog=Translate;Integrated Security=True;"
            ' Single quotes are doubled so that names containing an apostrophe still form a valid
            ' filter on FormName and ControlName.
            Dim translationsTable As New SqlTable(ConnString, "Translations", True, "*", $"FormName='{Replace(formName, "'", "''")}' AND ControlName='{Replace(controlName, "'", "''")}'", "", False)
            ' A row is inserted only when none exists, so existing translations are never
            ' overwritten.
            If translationsTable.Rows.Count = 0 Then
                Dim myNewRow = translationsTable.NewRow
                myNewRow("FormName") = formName
                myNewRow("ControlName") = controlName
                ' Built the same way as the lookup key in TranslateControls.
                myNewRow("Owner") = formName & "." & controlName
                myNewRow("sv") = sv
                myNewRow("en") = en
                translationsTable.Rows.Add(myNewRow)
                translationsTable.Save(False)
            End If
        Catch ex As Exception
            ' Errors break into the debugger rather than going to ErrorHandler.
            System.Diagnostics.Debugger.Break()
        End Try
    End Sub
    ''' <summary>
    ''' Walks the tree depth-first and adds each child before its own descendants. inControl itself
    ''' is not included. A form holding a panel that contains a button yields [panel, button].
    ''' </summary>
    Private Function GetControls(ByVal inControl As Control) As List(Of Control)
        Dim ret As New List(Of Control)
        For Each ctl As Control In inControl.Controls
            ret.Add(ctl)
            Dim subControls As List(Of Control) = GetControls(ctl)
            ret.AddRange(subControls)
        Next
        Return ret
    End Function

End Class
