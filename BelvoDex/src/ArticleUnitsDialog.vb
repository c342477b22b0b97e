Imports BelvoDex.Core

''' <summary>
''' Lists the article units (FilterGrid1.Table, set by the caller) and lets the user pick one or
''' add a new one. ID and Description give the chosen unit after OK.
''' </summary>
Public Class ArticleUnitsDialog

    Private myID As Integer = 0

    Public Description As String = ""

    Public Property ID As Integer
        Get
            Return myID
        End Get
        Set(value As Integer)
            myID = value
            Description = ""
            If FilterGrid1.Table IsNot Nothing Then
                Dim rows() As DataRow = FilterGrid1.Table.Select(String.Format("ID={0}", value))
                If rows.Length > 0 Then Description = rows(0)("Description").ToString
            End If
        End Set
    End Property

    Private Sub FilterGrid1_SelectionChanged(ByRef row As DataRow) Handles FilterGrid1.SelectionChanged
        If row Is Nothing Then Return
        myID = CInt(row("ID"))
        Description = row("Description").ToString
        OKButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Saves a new unit with the name typed and chooses it.
    ''' </summary>
    Private Sub NewUltraButton_Click(sender As Object, e As EventArgs) Handles NewUltraButton.Click
        Try
            Dim name As String = InputBox("Namn på den nya enheten:", Text).Trim
            If name.Length = 0 Then Return
            Dim units As New SqlTable(Globals.ConnectionString, "ArticleUnitsTable", True, "*", "", "", True)
            Dim row As DataRow = units.NewRow
            row("Description") = name
            row("CreatedBy") = Environment.MachineName & "\" & Environment.UserName
            row("CreatedDateTime") = Now
            units.Rows.Add(row)
            units.Save(True)
            myID = CInt(row("ID"))
            Description = name
            DialogResult = DialogResult.OK
        Catch ex As Exception
            ErrorHandler(ex, "ArticleUnitsDialog.NewUltraButton.Click")
        End Try
    End Sub

End Class
