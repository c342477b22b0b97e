Imports BelvoDex.Core

''' <summary>
''' Lists the article groups (FilterGrid1.Table, set by the caller) and lets the user pick one or
''' add a new one. ID and Description give the chosen group after OK.
''' </summary>
Public Class ArticleGroupsDialog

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

    ''' <summary>What was typed into the groups' grid (an account, a name) is saved when the dialog closes with OK.</summary>
    Private Sub ArticleGroupsDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If DialogResult <> DialogResult.OK OrElse FilterGrid1.Table Is Nothing Then Return
            FilterGrid1.Grid.UpdateData()
            If FilterGrid1.Table.GetChanges IsNot Nothing Then FilterGrid1.Table.Save(False)
        Catch ex As Exception
            ErrorHandler(ex, "ArticleGroupsDialog.FormClosing")
        End Try
    End Sub

    ''' <summary>
    ''' Saves a new group with the name typed and chooses it.
    ''' </summary>
    Private Sub NewUltraButton_Click(sender As Object, e As EventArgs) Handles NewUltraButton.Click
        Try
            Dim name As String = InputBox("Namn på den nya varugruppen:", Text).Trim
            If name.Length = 0 Then Return
            Dim groups As New SqlTable(Globals.ConnectionString, "ArticleGroupsTable", True, "*", "", "", True)
            Dim row As DataRow = groups.NewRow
            row("Number") = ""
            row("Description") = name
            ' Its accounts as the till's other new groups get them: sales 3051, cost 4010.
            row("SalesAccountNumber") = 3051
            row("CostAccountNumber") = 4010
            row("NotifyMessage") = ""
            ' A new group gets the first VAT rate.
            Dim vat As DataRow = GetVatRow(0)
            If vat IsNot Nothing Then row("VatID") = vat("ID")
            ' Take away as the groups made per VAT rate get it (Globals.CreateArticleGroupsByVat).
            row("TakeAwayVatID") = 1
            row("TakeAwaySalesAccountNumber") = 3051
            row("CreatedBy") = Environment.MachineName & "\" & Environment.UserName
            row("CreatedDateTime") = Now
            groups.Rows.Add(row)
            groups.Save(True)
            myID = CInt(row("ID"))
            Description = name
            DialogResult = DialogResult.OK
        Catch ex As Exception
            ErrorHandler(ex, "ArticleGroupsDialog.NewUltraButton.Click")
        End Try
    End Sub

End Class
