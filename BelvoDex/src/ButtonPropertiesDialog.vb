''' <summary>
''' Edits a kiosk button's text, font and colours; OK writes them to the button and saves it
''' through its panel.
''' </summary>
Public Class ButtonPropertiesDialog

    Private myButton As CashTouchUltraButton
    Private myPanel As CashButtonPanel
    ''' <summary>
    ''' The chosen font and colours stay in these fields until OK, so closing the dialog any other
    ''' way leaves the button as it was.
    ''' </summary>
    Private myFont As Font
    Private myForeColor As Color
    Private myBackColor As Color

    Public Sub New(button As CashTouchUltraButton, panel As CashButtonPanel)
        InitializeComponent()
        myButton = button
        myPanel = panel
    End Sub

    ''' <summary>
    ''' Load copies the button's current caption, font and colours, so each picker opens on the
    ''' value in use.
    ''' </summary>
    Private Sub ButtonPropertiesDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        CaptionTextBox.Text = myButton.Caption
        myFont = myButton.Font
        myForeColor = myButton.Appearance.ForeColor
        myBackColor = myButton.Appearance.BackColor
    End Sub

    Private Sub FontUltraButton_Click(sender As Object, e As EventArgs) Handles FontUltraButton.Click
        Using dialog As New FontDialog
            dialog.Font = myFont
            ' A cancelled picker keeps the earlier choice.
            If dialog.ShowDialog(Me) = DialogResult.OK Then myFont = dialog.Font
        End Using
    End Sub

    Private Sub ForeColorUltraButton_Click(sender As Object, e As EventArgs) Handles ForeColorUltraButton.Click
        Using dialog As New ColorDialog
            dialog.Color = myForeColor
            If dialog.ShowDialog(Me) = DialogResult.OK Then myForeColor = dialog.Color
        End Using
    End Sub

    Private Sub BackColorUltraButton_Click(sender As Object, e As EventArgs) Handles BackColorUltraButton.Click
        Using dialog As New ColorDialog
            dialog.Color = myBackColor
            If dialog.ShowDialog(Me) = DialogResult.OK Then myBackColor = dialog.Color
        End Using
    End Sub

    ''' <summary>
    ''' Caption, font and colours are written to the button before UpdateToTemplate, and only then
    ''' does the panel save it.
    ''' </summary>
    Private Sub OKUltraButton_Click(sender As Object, e As EventArgs) Handles OKUltraButton.Click
        Try
            With myButton
                .Caption = CaptionTextBox.Text
                ' A button with a picture shows no text.
                If .Appearance.ImageBackground Is Nothing Then .Text = .Caption
                .Font = myFont
                .Appearance.ForeColor = myForeColor
                .Appearance.BackColor = myBackColor
                .UpdateToTemplate()
            End With
            ' If a step throws, the error goes to ErrorHandler, and the steps already run are not
            ' undone.
            myPanel.SaveButton(myButton)
        Catch ex As Exception
            ErrorHandler(ex, "ButtonPropertiesDialog.OK")
        End Try
    End Sub

End Class
