Imports System.Data.SqlClient

''' <summary>
''' Asks for the customer's Spara kvittot account. Skicka on a saved receipt puts the account on the
''' receipt and leaves the sending to the caller (SendInBackground); with DontSendNow set by the
''' caller (the receipt is not saved yet) Skicka keeps the account for when it is. Skicka senare
''' keeps the account without sending (DontSendNow). Avbryt sends nothing.
''' </summary>
Public Class SparakvittotGuideDialog

    Private myBarCodeScannerPortWasOpen As Boolean = False

    Public ReceiptNumber As Long = 0
    Public ClientOrgNumber As String = ""
    Public CashierID As Integer = 0
    Public DontSendNow As Boolean = False
    Public SendInBackground As Boolean = False
    Public Sent As Boolean = False

    ''' <param name="barCodeScannerPortWasOpen">True when the till's bar code reader port was open;
    ''' the caller closes it while the dialog shows.</param>
    Public Sub New(barCodeScannerPortWasOpen As Boolean)
        InitializeComponent()
        myBarCodeScannerPortWasOpen = barCodeScannerPortWasOpen
    End Sub

    Private Sub SparakvittotGuideDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        AccountTextBox.Focus()
    End Sub

    Private Sub SparakvittotGuideDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Select Case DialogResult
                Case DialogResult.OK, DialogResult.Ignore
                    If AccountTextBox.Text.Trim.Length = 0 Then
                        MsgBox("Ange kundens konto!", MsgBoxStyle.Exclamation, Text)
                        AccountTextBox.Focus()
                        e.Cancel = True
                        Return
                    End If
                    AccountTextBox.Text = AccountTextBox.Text.Trim
                    If DialogResult = DialogResult.Ignore Then
                        DontSendNow = True
                    ElseIf Not DontSendNow Then
                        SetRecipientAccount()
                        SendInBackground = True
                    End If
                Case Else
                    DontSendNow = False
                    SendInBackground = False
            End Select
        Catch ex As Exception
            ErrorHandler(ex, "SparakvittotGuideDialog.FormClosing")
        End Try
    End Sub

    ''' <summary>
    ''' The receipt sent is the one with ReceiptNumber; its recipient is the account typed.
    ''' </summary>
    Private Sub SetRecipientAccount()
        Using connection As New SqlConnection(Globals.ConnectionString)
            connection.Open()
            Using command As New SqlCommand("UPDATE CashTable SET SparakvittotRecipientAccount=@account WHERE Number=@number", connection)
                command.Parameters.AddWithValue("@account", AccountTextBox.Text)
                command.Parameters.AddWithValue("@number", ReceiptNumber)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Class
