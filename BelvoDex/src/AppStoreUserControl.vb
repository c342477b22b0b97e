''' <summary>
''' The apps of the licence as a list of check boxes, one per app, checked when the app is on.
''' A change by the user is raised as AppChanged; SetApp changes one box without raising it.
''' </summary>
Public Class AppStoreUserControl
    Inherits System.Windows.Forms.UserControl

    Public Event AppChanged(ByVal appKey As String, ByVal isInstalled As Boolean)

    Friend WithEvents AppsCheckedListBox As System.Windows.Forms.CheckedListBox
    Private ReadOnly myKeys As New List(Of String)
    Private mySetting As Boolean = False

    Public Sub New()
        AppsCheckedListBox = New System.Windows.Forms.CheckedListBox With {
            .Dock = DockStyle.Fill,
            .CheckOnClick = True,
            .IntegralHeight = False,
            .Name = "AppsCheckedListBox"}
        Controls.Add(AppsCheckedListBox)
    End Sub

    ''' <summary>Lists the apps of the licence read at start (Globals.LicenseInfo).</summary>
    Public Sub SetApps()
        mySetting = True
        Try
            AppsCheckedListBox.Items.Clear()
            myKeys.Clear()
            If Globals.LicenseInfo Is Nothing Then Exit Sub
            For Each app As Core.License.LicenseInfo.AppInfo In Globals.LicenseInfo.AppDictionary.Values
                myKeys.Add(app.AppKey)
                AppsCheckedListBox.Items.Add(If(String.IsNullOrEmpty(app.AppName), app.AppKey, app.AppName), app.AppEnabled)
            Next
        Finally
            mySetting = False
        End Try
    End Sub

    ''' <summary>Checks or clears the box of this app, when it is listed.</summary>
    Public Sub SetApp(appKey As String, isInstalled As Boolean)
        Dim index As Integer = myKeys.FindIndex(Function(k) String.Equals(k, appKey, StringComparison.OrdinalIgnoreCase))
        If index < 0 Then Exit Sub
        mySetting = True
        Try
            AppsCheckedListBox.SetItemChecked(index, isInstalled)
        Finally
            mySetting = False
        End Try
    End Sub

    Private Sub AppsCheckedListBox_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles AppsCheckedListBox.ItemCheck
        If mySetting OrElse e.Index < 0 OrElse e.Index >= myKeys.Count Then Exit Sub
        Dim appKey As String = myKeys(e.Index)
        Dim isInstalled As Boolean = e.NewValue = CheckState.Checked
        ' ItemCheck comes before the box changes; the event is raised after it, so that a handler
        ' that calls SetApp has the last word.
        If IsHandleCreated Then
            BeginInvoke(Sub() RaiseEvent AppChanged(appKey, isInstalled))
        Else
            RaiseEvent AppChanged(appKey, isInstalled)
        End If
    End Sub

End Class
