Imports BelvoDex.Core

''' <summary>
''' Lists the articles and lets the user pick one; the list narrows to the rows whose number,
''' bar code or description contain the text typed. ID, Number and Description give the chosen article after OK.
''' </summary>
Public Class SearchArticlesDialog

    Private myArticles As DataView = Nothing
    Private myOnlyActive As Boolean = False

    ''' <summary>
    ''' The chosen article's ID, 0 while none is chosen.
    ''' </summary>
    Public ID As Integer = 0
    ''' <summary>
    ''' The chosen article's number.
    ''' </summary>
    Public Number As String = ""
    ''' <summary>
    ''' The chosen article's description.
    ''' </summary>
    Public Description As String = ""

    ''' <param name="onlyActive">True lists only the active articles.</param>
    Public Sub New(onlyActive As Boolean)
        InitializeComponent()
        myOnlyActive = onlyActive
    End Sub

    Private Sub SearchArticlesDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim table As New SqlTable(Globals.ConnectionString, "ArticlesTable", True, "ID,Active,Number,BarCode,Description,SellPriceInclVat", "", "Description", False)
            myArticles = New DataView(table)
            UltraGrid1.DataSource = myArticles
            With UltraGrid1.DisplayLayout.Bands(0)
                .Columns("ID").Hidden = True
                .Columns("Active").Hidden = True
                .Columns("Number").Header.Caption = "Nummer"
                .Columns("BarCode").Header.Caption = "Streckkod"
                .Columns("Description").Header.Caption = "Benämning"
                .Columns("SellPriceInclVat").Header.Caption = "Pris"
            End With
            RunFilter()
        Catch ex As Exception
            ErrorHandler(ex, "SearchArticlesDialog.Load")
        End Try
    End Sub

    Private Sub SearchUltraTextEditor_TextChanged(sender As Object, e As EventArgs) Handles SearchUltraTextEditor.TextChanged
        RunFilter()
    End Sub

    ''' <summary>
    ''' The text goes into a DataView filter with its quote and wildcard characters escaped.
    ''' </summary>
    Private Sub RunFilter()
        If myArticles Is Nothing Then Return
        Dim filter As String = If(myOnlyActive, "Active=True", "")
        Dim text As String = SearchUltraTextEditor.Text.Trim
        If text.Length > 0 Then
            Dim likeText As String = EscapeLike(text)
            If filter.Length > 0 Then filter &= " AND "
            filter &= String.Format("(Number LIKE '*{0}*' OR BarCode LIKE '*{0}*' OR Description LIKE '*{0}*')", likeText)
        End If
        myArticles.RowFilter = filter
        OKUltraButton.Enabled = myArticles.Count > 0
    End Sub

    Friend Shared Function EscapeLike(text As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each ch As Char In text
            Select Case ch
                Case "'"c : sb.Append("''")
                Case "*"c, "%"c, "["c, "]"c : sb.Append("[").Append(ch).Append("]")
                Case Else : sb.Append(ch)
            End Select
        Next
        Return sb.ToString
    End Function

    Private Sub UltraGrid1_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles UltraGrid1.DoubleClickRow
        If UltraGrid1.ActiveRow IsNot Nothing Then
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub SearchArticlesDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK Then Return
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = UltraGrid1.ActiveRow
        If row Is Nothing AndAlso UltraGrid1.Rows.Count > 0 Then row = UltraGrid1.Rows(0)
        If row Is Nothing Then
            e.Cancel = True
            Return
        End If
        ID = CInt(row.Cells("ID").Value)
        Number = row.Cells("Number").Value.ToString
        Description = row.Cells("Description").Value.ToString
    End Sub

End Class
