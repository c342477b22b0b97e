Imports Infragistics.Win.UltraWinGrid
''' <summary>
''' Summary calculator whose result is the sum of the payment rows minus the receipt total. For
''' example, a total of 100 with payments of 60 and 50 gives 10.
''' </summary>
Public Class RestAmountCalculator
    Implements ICustomSummaryCalculator
    Private Total As Double = 0


    Public Grid As UltraGrid

    ''' <summary>
    ''' Grid and ReceiptTotal must both be assigned before the grid computes this summary, because
    ''' BeginCustomSummary reads them.
    ''' </summary>
    Public ReceiptTotal As SummarySettings
    Public RestAmountLabel As SummarySettings

    Public Sub AggregateCustomSummary(ByVal summarySettings As SummarySettings, ByVal row As UltraGridRow) Implements ICustomSummaryCalculator.AggregateCustomSummary
        '>>row represents row to perform aggregate calculation on
        '                '>>SourceColumn identifies column to use for aggregate operation
        Total += row.Cells(summarySettings.SourceColumn).Value
    End Sub

    Public Sub BeginCustomSummary(ByVal summarySettings As SummarySettings, ByVal rows As RowsCollection) Implements ICustomSummaryCalculator.BeginCustomSummary
        '>>rows represents rows collection upon which to summarize data
        '                '>>SourceColumn identifies column to use for aggregate operation
        Total = Grid.Rows.SummaryValues(ReceiptTotal).Value * -1
    End Sub

    Public Function [EndCustomSummary](ByVal summarySettings As SummarySettings, ByVal rows As RowsCollection) As Object Implements ICustomSummaryCalculator.EndCustomSummary
        '>>rows represents rows collection upon which data was summarized
        '                '>>SourceColumn identifies column to use for aggregate operation
        If Total > 0 Then
            summarySettings.Appearance.ForeColor = Color.Green
            RestAmountLabel.Appearance.ForeColor = Color.Green
            RestAmountLabel.DisplayFormat = "Åter kund"
        ElseIf Total = 0 Then
            summarySettings.Appearance.ForeColor = Color.White
            RestAmountLabel.Appearance.ForeColor = Color.White
        Else
            summarySettings.Appearance.ForeColor = Color.Red
            RestAmountLabel.Appearance.ForeColor = Color.Red
            RestAmountLabel.DisplayFormat = "Rest"
        End If


        Return Total
    End Function
End Class
