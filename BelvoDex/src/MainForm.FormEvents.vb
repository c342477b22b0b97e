' The main window's own events that no other part joins: a new article from a bar code and the size of the window.
Partial Public Class MainForm

    ''' <summary>A bar code that no article has becomes a new article on the Articles tab, as the scan there does.</summary>
    Private Sub MainForm_NewArticleFromBarCode(barCode As String) Handles Me.NewArticleFromBarCode
        Try
            FileUltraTabControl.SelectedTab = FileUltraTabControl.Tabs("Articles")
            With myArticlesUserControl
                .FilterGrid.FilterTextBox.Text = ""
                .Add(barCode)
            End With
        Catch ex As Exception
            ErrorHandler(ex, "MainForm.NewArticleFromBarCode")
        End Try
    End Sub

    ''' <summary>
    ''' The kiosk keeps the whole screen (the fullscreen assets); with a debugger attached it keeps the size
    ''' the kiosk set-up gives it.
    ''' </summary>
    Private Sub MainForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If ReceiptControl Is Nothing OrElse Not ReceiptControl.KioskMode OrElse Debugger.IsAttached Then Exit Sub
        If WindowState = FormWindowState.Minimized Then Exit Sub
        Bounds = New Rectangle(intLeft, intTop, intWidth, intHeight)
    End Sub

End Class
