''' <summary>
''' Asks for a user's pin code to unlock the till (Locked: the dialog cannot be cancelled) or to
''' change user. UserID is the chosen user, before and after; OK only when the pin code is the user's.
''' </summary>
Public Class LoginDialog

    Private ReadOnly myUsersTable As DataTable

    Public Property Locked As Boolean

    Public Sub New(ByVal usersTable As DataTable)
        InitializeComponent()
        myUsersTable = usersTable
        UserComboBox.DisplayMember = "Name"
        UserComboBox.ValueMember = "ID"
        UserComboBox.DataSource = myUsersTable
    End Sub

    Public Property UserID As Integer
        Get
            If UserComboBox.SelectedValue Is Nothing Then Return 0
            Return CInt(UserComboBox.SelectedValue)
        End Get
        Set(value As Integer)
            UserComboBox.SelectedValue = value
        End Set
    End Property

    Private Sub LoginDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        CancelDialogButton.Enabled = Not Locked
        ControlBox = Not Locked
        PinTextBox.Focus()
    End Sub

    Private Function IsPinCodeOfUser(ByVal userID As Integer, ByVal pinCode As String) As Boolean
        Dim rows() As DataRow = myUsersTable.Select("ID=" & userID.ToString)
        If rows.Length = 0 Then Return False
        Return rows(0)("Password").ToString = pinCode
    End Function

    Private Sub OKDialogButton_Click(sender As Object, e As EventArgs) Handles OKDialogButton.Click
        If IsPinCodeOfUser(UserID, PinTextBox.Text) Then
            DialogResult = DialogResult.OK
        Else
            StatusLabel.Text = "Fel pinkod."
            PinTextBox.SelectAll()
            PinTextBox.Focus()
        End If
    End Sub

    Private Sub LoginDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A locked till is only opened with a pin code.
        If Locked AndAlso DialogResult <> DialogResult.OK AndAlso e.CloseReason = CloseReason.UserClosing Then e.Cancel = True
    End Sub

End Class
