''' <summary>
''' Shows the mobile numbers of the customers chosen for an SMS.
''' </summary>
Public Class SmsGuideDialog

    Private myNumbers As List(Of String)

    Public Sub New(mobileList As List(Of String))
        InitializeComponent()
        myNumbers = mobileList
    End Sub

    Private Sub SmsGuideDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        NumbersListBox.Items.Clear()
        For Each number As String In myNumbers
            NumbersListBox.Items.Add(number)
        Next
        CountLabel.Text = String.Format("{0} mottagare", myNumbers.Count)
    End Sub

End Class
