Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' The history page: the receipts of CashTable in HistoryFilterGrid (MainForm fills it with
''' HistoryFilterGrid.Table.GetRows for today, today for all cashiers or yesterday) and the chosen
''' receipt's print preview in HistoryReceiptPictureBox. Rows are coloured by their State.
''' </summary>
Public Class HistoryReciptUserControl

    Public Event SelectionChanged(ByRef row As DataRow, ByVal rowCount As Integer)

    ''' <summary>The columns shown, in order, with their captions.</summary>
    Private Shared ReadOnly myColumns As String(,) = {{"Number", "Kvittonr"}, {"CreatedDateTime", "Datum"}, {"ModifiedDateTime", "Ändrad"}, {"CashierID", "Kassanr"}, {"UserName", "Kassör"}, {"CustomerName", "Kund"}, {"Total", "Summa"}, {"JournalNumber", "Journalnr"}}

    Private myConnectionString As String = ""

    Public Sub New()
        InitializeComponent()
        With HistoryFilterGrid
            .HideFilterComboBox()
            .UseTimer = True
        End With
        AddHandler HistoryFilterGrid.Grid.InitializeRow, AddressOf Grid_InitializeRow
    End Sub

    ''' <summary>The grid's table of CashTable, made again when the company's database changed.</summary>
    Friend Sub EnsureTable()
        If String.IsNullOrEmpty(Globals.ConnectionString) Then Return
        If HistoryFilterGrid.Table IsNot Nothing AndAlso myConnectionString = Globals.ConnectionString Then Return
        myConnectionString = Globals.ConnectionString
        HistoryFilterGrid.Table = New Core.SqlTable(Globals.ConnectionString, "CashTable", True, "*", "", "ID DESC", True)
    End Sub

    Private Sub HistoryReciptUserControl_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Return
        Try
            EnsureTable()
        Catch ex As Exception
            ErrorHandler(ex, "HistoryReciptUserControl.VisibleChanged")
        End Try
    End Sub

    ''' <summary>Reads the grid's receipts again as last asked for and chooses the receipt cashId (the first when 0 or not shown).</summary>
    Public Sub RefreshHistoryGrid(ByVal cashId As Integer)
        Try
            EnsureTable()
            Dim table = HistoryFilterGrid.Table
            If table Is Nothing Then Return
            If String.IsNullOrEmpty(table.LastSQL) Then table.GetRows("*", "", "ID DESC", False) Else table.GetRows(table.LastSQL, False)
            Dim chosen As UltraGridRow = Nothing
            For Each row As UltraGridRow In HistoryFilterGrid.DataRows
                If chosen Is Nothing Then chosen = row
                If cashId <> 0 AndAlso Equals(CLng(Val(If(row.Cells("ID").Value, 0).ToString)), CLng(cashId)) Then
                    chosen = row
                    Exit For
                End If
            Next
            If chosen IsNot Nothing Then
                chosen.Activate()
                chosen.Selected = True
            Else
                HistoryReceiptPictureBox.Image = Nothing
                RaiseEvent SelectionChanged(Nothing, 0)
            End If
        Catch ex As Exception
            ErrorHandler(ex, "HistoryReciptUserControl.RefreshHistoryGrid")
        End Try
    End Sub

    ''' <summary>Colours a receipt's row by its State: cancelled and test receipts grey, parked blue, corrected red, invoiced green.</summary>
    Public Sub SetRowState(ByVal row As UltraGridRow)
        Try
            If row Is Nothing OrElse Not row.Band.Columns.Exists("State") Then Return
            Dim value = row.Cells("State").Value
            Dim state As ReceiptStatus = ReceiptStatus.Normal
            If value IsNot Nothing AndAlso value IsNot DBNull.Value Then state = CType(CInt(value), ReceiptStatus)
            Dim look As New Appearance
            Select Case state
                Case ReceiptStatus.Cancelled, ReceiptStatus.TestMode
                    look.ForeColor = Color.Gray
                Case ReceiptStatus.Parked
                    look.ForeColor = Color.Blue
                Case ReceiptStatus.Corrected
                    look.ForeColor = Color.Red
                Case ReceiptStatus.Invoiced
                    look.ForeColor = Color.DarkGreen
                Case ReceiptStatus.Warning
                    look.ForeColor = Color.DarkOrange
            End Select
            row.Appearance = look
        Catch ex As Exception
            ErrorHandler(ex, "HistoryReciptUserControl.SetRowState")
        End Try
    End Sub

    Private Sub Grid_InitializeRow(sender As Object, e As InitializeRowEventArgs)
        SetRowState(e.Row)
    End Sub

    Private Sub HistoryFilterGrid_InitializeLayout(ByRef grid As UltraGrid) Handles HistoryFilterGrid.InitializeLayout
        Dim band = grid.DisplayLayout.Bands(0)
        For Each column As UltraGridColumn In band.Columns
            column.Hidden = True
        Next
        For i As Integer = 0 To myColumns.GetUpperBound(0)
            If band.Columns.Exists(myColumns(i, 0)) Then
                With band.Columns(myColumns(i, 0))
                    .Hidden = False
                    .Header.Caption = myColumns(i, 1)
                End With
            End If
        Next
        If band.Columns.Exists("Total") Then
            band.Columns("Total").Format = "N2"
            band.Columns("Total").CellAppearance.TextHAlign = HAlign.Right
        End If
        ' The receipts come in groups, one per ModifiedDateTime, which MainForm's history refresh sorts them by.
        grid.DisplayLayout.ViewStyleBand = ViewStyleBand.OutlookGroupBy
        With grid.DisplayLayout.Override
            .RowSelectors = DefaultableBoolean.False
            .CellClickAction = CellClickAction.RowSelect
            .AllowUpdate = DefaultableBoolean.False
            .SelectTypeRow = SelectType.Single
        End With
    End Sub

    Private Sub HistoryFilterGrid_SelectionChanged(ByRef row As DataRow) Handles HistoryFilterGrid.SelectionChanged
        RaiseEvent SelectionChanged(row, HistoryFilterGrid.RowCount)
    End Sub

    ''' <summary>Under Mono the picture paints into its double buffer, an X pixmap, and Mono copies that to the screen before
    ''' the drawing has reached the pixmap: flushed here first, the receipt is shown and not the white of the buffer.</summary>
    Private Sub HistoryReceiptPictureBox_Paint(sender As Object, e As PaintEventArgs) Handles HistoryReceiptPictureBox.Paint
        e.Graphics.Flush()
    End Sub

End Class
