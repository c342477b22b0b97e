Imports BelvoDex.Core

''' <summary>
''' Till screens that a new user reads and finishes, through MainForm's own code on a company made for the run: the
''' import guide's pages, the backup guide's restore, the history's receipt preview, the Z report's backup question and
''' the article form. Needs the SQL Server stand-in (stubs/SqlServer/start.sh) and a display (Xvfb).
''' </summary>
Public Class TillScreensTests

    <Fact>
    Public Sub ImportGuide_SecondPageShowsTheChosenActionsFieldsInItsBox_WithDatePickersToClick()
        Dim seen As New List(Of Object)
        Using form = OpenTill("Guiden"), answerer As New DialogAnswerer(
            Sub(dialog)
                If TypeOf dialog IsNot ImportGuideDialog Then dialog.Close() : Return
                CType(Member(Member(dialog, "WizardTemplate1"), "btnNext"), Button).PerformClick()
                CType(Member(dialog, "ActionComboBox"), ComboBox).SelectedIndex = 2
                Dim box = CType(Member(dialog, "SieGroupBox"), GroupBox), from = CType(Member(dialog, "SieFromDateTimePicker"), DateTimePicker)
                Dim center As New Drawing.Point(from.Left + from.Width \ 2, from.Top + from.Height \ 2)
                seen.AddRange({from.Visible, CType(Member(dialog, "DataSourceFileNameTextBox"), TextBox).Visible, box.GetChildAtPoint(center) Is from,
                               box.ClientRectangle.Contains(from.Bounds), CType(Member(dialog, "SieFromDateLabel"), Label).Visible})
                dialog.Close()
            End Sub)
            Tool(form, "tabFile.Import")
        End Using
        Assert.Equal({True, False, True, True, True}, seen.ToArray)
    End Sub

    <Fact>
    Public Sub ZReport_FromTheHistory_AsksForABackupWhenTheDayIsClosed()
        UseCleanCash()
        Using form = OpenTill("Dagslut", CardArticles), answerer As New DialogAnswerer(Sub(f) f.DialogResult = If(f.Text = "Z dagrapport", DialogResult.Yes, DialogResult.OK))
            Press(form, "GetArticleByNumber(1001)")
            Press(form, "Payment(Cash)")
            ShowTodaysHistory(form)
            Tool(form, "tabFile.PrintZSlip")
            Assert.Equal(1, Query("SELECT * FROM CashTable WHERE JournalNumber=1").Rows.Count)
            Assert.Contains("Säkerhetskopiering", answerer.Titles)
        End Using
        CType(New DeviceJobsTests, IDisposable).Dispose()
    End Sub

End Class
