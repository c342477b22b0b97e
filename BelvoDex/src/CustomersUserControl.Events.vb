Imports System.Timers
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

' The customer register's handlers for the picture menu, the address link, the NAV sales order grid,
' the tabs and the sync message, in the style of the article register's.
Partial Public Class CustomersUserControl

    Private Sub AddressLinkLabel_Click(sender As Object, e As EventArgs) Handles AddressLinkLabel.Click
        ' The link moves focus into the address box so the address can be edited there.
        AddressCheckerTextBox1.Focus()
    End Sub

    Private Sub ImageChangeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImageChangeToolStripMenuItem.Click
        SelectPicture("Ändra bild på kunden")
    End Sub

    Private Sub ImageRemoveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImageRemoveToolStripMenuItem.Click
        Try
            With PhotoUltraPictureBox
                ' The old image is taken off the picture box before it is disposed, so the box
                ' never holds a disposed image.
                Dim oldImage As IDisposable = TryCast(.Image, IDisposable)
                .Image = Nothing
                If oldImage IsNot Nothing Then oldImage.Dispose()
                .Visible = False
            End With
            ImageUltraButton.Visible = True
            ' Save stores DBNull for the literal "nothing".
            myImageFileName = "nothing"
            ' The removal marks the form as edited unless a load is in progress.
            FormHasChanged()
        Catch ex As Exception
            ErrorHandler(ex, "CustomersUserControl.ImageRemoveToolStripMenuItem.Click")
        End Try
    End Sub

    Private Sub ImageCopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImageCopyToolStripMenuItem.Click
        Try
            ' Copying does nothing when no photo is shown.
            If PhotoUltraPictureBox.Image IsNot Nothing Then My.Computer.Clipboard.SetImage(PhotoUltraPictureBox.Image)
        Catch ex As Exception
            ErrorHandler(ex, "CustomersUserControl.ImageCopyToolStripMenuItem.Click")
        End Try
    End Sub

    Private Sub PhotoUltraPictureBox_MouseHover(sender As Object, e As EventArgs) Handles PhotoUltraPictureBox.MouseHover
        With PhotoUltraPictureBox
            ' The rounded border appears only while the pointer is over the photo; MouseLeave
            ' removes it.
            .BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
            .Appearance.BorderColor = Color.FromArgb(213, 223, 229)
        End With
    End Sub

    Private Sub PhotoUltraPictureBox_MouseLeave(sender As Object, e As EventArgs) Handles PhotoUltraPictureBox.MouseLeave
        PhotoUltraPictureBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
    End Sub

    Private Sub NavSalesOrderFilterGrid_InitializeLayout(ByRef grid As UltraGrid) Handles NavSalesOrderFilterGrid.InitializeLayout
        Try
            With grid.DisplayLayout.Override
                .MinRowHeight = 20
                .ActiveRowAppearance = GridActiveRowAppearance
                .SelectedRowAppearance = GridSelectedRowAppearance
                ' The order rows are shown read-only.
                .AllowUpdate = Infragistics.Win.DefaultableBoolean.False
            End With
        Catch ex As Exception
            ErrorHandler(ex, "NavSalesOrderFilterGrid.InitializeLayout")
        End Try
    End Sub

    Private Sub NavSalesOrderFilterGrid_SelectionChanged(ByRef row As DataRow) Handles NavSalesOrderFilterGrid.SelectionChanged
        ' The selected order row is passed on unchanged to whoever handles the event.
        RaiseEvent NavSalesOrderSelected(row)
    End Sub

    ''' <summary>The orders of the shown customer are fetched when their tab is opened, as on a new selection.</summary>
    Private Sub UltraTabControl1_SelectedTabChanged(sender As Object, e As SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged
        Try
            ' A new, unsaved customer has ID 0, so switching tabs fetches nothing for it.
            If e.Tab Is Nothing OrElse ID = 0 Then Exit Sub
            If e.Tab.Key = "Orders" AndAlso LicenseInfo.IsAppPresent("VISMAADMIN") Then
                GetOrders()
            ElseIf e.Tab.Key = "NAV2015" Then
                ' The NAV table is set up on first use only; each visit to the tab then asks again
                ' for the orders of the shown customer number.
                If NavSalesOrderTable Is Nothing Then NavSalesOrderInitialize()
                RaiseEvent NavFetchSalesOrderToGrid(NumberTextBox.Text)
            End If
        Catch ex As Exception
            ErrorHandler(ex, "CustomersUserControl.UltraTabControl1.SelectedTabChanged")
        End Try
    End Sub

    ''' <summary>Clears the sync message; the timer ticks on a pool thread, so the label is changed on the control's own.</summary>
    Private Sub SyncMessageTimer_Elapsed(sender As Object, e As ElapsedEventArgs) Handles SyncMessageTimer.Elapsed
        ' Turned off first, so each message is cleared once.
        SyncMessageTimer.Enabled = False
        ' BeginInvoke needs a window handle, so the message is left as it is when the control has
        ' none.
        If Not IsHandleCreated Then Exit Sub
        BeginInvoke(Sub()
                        MessageLabel.Text = ""
                        MessageLabel.ForeColor = ControlAppearance.ForeColor
                    End Sub)
    End Sub

End Class
