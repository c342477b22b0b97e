''' <summary>
''' Sets what a cash button does: its text, its function (a name of CashButtonPanel.Functions) and
''' the function's arguments. Välj vara makes it sell an article. OK writes the choice to the
''' button; the caller saves it.
''' </summary>
Public Class ButtonWizardDialog

    Private myButton As CashTouchUltraButton
    Private myPanel As CashButtonPanel
    Private myArticles As DataTable

    ''' <param name="articles">The articles to name a chosen article from; may be Nothing.</param>
    Public Sub New(button As CashTouchUltraButton, panel As CashButtonPanel, articles As DataTable)
        InitializeComponent()
        myButton = button
        myPanel = panel
        myArticles = articles
    End Sub

    Private Sub ButtonWizardDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        FunctionComboBox.Items.AddRange([Enum].GetNames(GetType(CashButtonPanel.Functions)))
        CaptionTextBox.Text = myButton.Caption
        With myButton.Command
            FunctionComboBox.SelectedItem = .Function
            Argument1TextBox.Text = .Argument1
            Argument2TextBox.Text = .Argument2
        End With
    End Sub

    Private Sub ArticleUltraButton_Click(sender As Object, e As EventArgs) Handles ArticleUltraButton.Click
        Try
            Using dialog As New SearchArticlesDialog(True)
                If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
                If dialog.Number.Length > 0 Then
                    FunctionComboBox.SelectedItem = CashButtonPanel.Functions.GetArticleByNumber.ToString
                    Argument1TextBox.Text = String.Format("'{0}'", dialog.Number)
                Else
                    FunctionComboBox.SelectedItem = CashButtonPanel.Functions.GetArticleByID.ToString
                    Argument1TextBox.Text = dialog.ID.ToString
                End If
                Argument2TextBox.Text = ""
                CaptionTextBox.Text = dialog.Description
                If myArticles IsNot Nothing Then
                    Dim rows() As DataRow = myArticles.Select(String.Format("ID={0}", dialog.ID))
                    If rows.Length > 0 Then CaptionTextBox.Text = rows(0)("Description").ToString
                End If
            End Using
        Catch ex As Exception
            ErrorHandler(ex, "ButtonWizardDialog.ArticleUltraButton.Click")
        End Try
    End Sub

    Private Sub ButtonWizardDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK Then Return
        If FunctionComboBox.SelectedItem Is Nothing Then
            MsgBox("Välj knappens funktion!", MsgBoxStyle.Exclamation, Text)
            e.Cancel = True
            Return
        End If
        With myButton
            .Caption = CaptionTextBox.Text
            If .Appearance.ImageBackground Is Nothing Then .Text = .Caption
            ' The empty buttons of a new layer have their text in their back colour.
            If .Appearance.ForeColor = .Appearance.BackColor Then .Appearance.ForeColor = SystemColors.ControlText
            .Command.Function = FunctionComboBox.SelectedItem.ToString
            .Command.Argument1 = Argument1TextBox.Text
            .Command.Argument2 = Argument2TextBox.Text
            .UpdateToTemplate()
        End With
    End Sub

End Class
