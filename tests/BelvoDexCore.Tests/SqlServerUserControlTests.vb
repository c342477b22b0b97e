Imports System.Reflection
Imports BelvoDex.Core

' Needs a display (xvfb-run) and the SQL Server stand-in.
<Collection("Database"), Trait("Category", "Database")>
Public Class SqlServerUserControlTests

    ''' <summary>Closes each message box the control shows and keeps its text.</summary>
    Private Shared Function CloseMessageBoxes(messages As List(Of String)) As Timer
        ' A Windows Forms timer ticks on the UI thread. Every 100 ms it therefore runs inside the
        ' modal loop of whichever message box a click has opened, and it can close that box from
        ' there.
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick,
            Sub()
                ' Boxes are matched by their type name. ToList copies the matches first, because
                ' closing a form removes it from Application.OpenForms while the loop is still
                ' running.
                For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm").ToList
                    ' The message is read from the private msgbox_text field. When the box type
                    ' has no such field, its caption is kept instead.
                    Dim text As FieldInfo = box.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                    messages.Add(If(text IsNot Nothing, CStr(text.GetValue(box)), box.Text))
                    box.Close()
                Next
            End Sub
        closer.Start()
        Return closer
    End Function

    <Fact>
    Public Sub TestButtonReportsWhetherTheServerAnswers()
        Dim messages As New List(Of String)
        Dim closer As Timer = CloseMessageBoxes(messages)
        Using form As New Form With {.ClientSize = New Drawing.Size(540, 390)}
            Dim control As New SqlServerUserControl(CompanyDatabase.NewFolder())
            form.Controls.Add(control)
            form.Show()
            Application.DoEvents()
            Dim testButton As Button = DirectCast(control.Controls.Find("TestConnectionButton", True).Single, Button)

            control.ServerNameComboBox.Text = CompanyDatabase.DataSource
            control.AuthenticateSQLRadioButton.Checked = True
            control.UserNameTextBox.Text = CompanyDatabase.UserID
            control.PasswordTextBox.Text = CompanyDatabase.Password
            ' Cleared just before each click, so that Single then proves the click showed exactly
            ' one box.
            messages.Clear()
            testButton.PerformClick()
            Assert.Equal("Anslutning mot servern lyckades!", messages.Single)

            ' In a data source, host,port names the port, so this points at port 1 on the same
            ' host, where the test expects no success text.
            control.ServerNameComboBox.Text = "127.0.0.1,1"
            messages.Clear()
            testButton.PerformClick()
            Assert.NotEqual("Anslutning mot servern lyckades!", messages.Single)
        End Using
        ' Disposing the timer stops the polling started by CloseMessageBoxes.
        closer.Dispose()
    End Sub

End Class
