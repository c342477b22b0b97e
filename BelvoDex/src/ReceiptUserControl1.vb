Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' The receipt being rung up: the header (HeaderLabel on Panel3, the kiosk's logotype as Panel3's
''' background), the receipt rows (UltraGrid1, bound by MainForm to CashRowsTable) with the total
''' (ReceiptTotal, the sum of TotalInclVat), and under them the payments (UltraGrid2, bound to
''' CashPayTable) with their sum (PaymentTotal) and what is left (RestAmountCalculator). In kiosk mode
''' a right click opens the kiosk menu, whose choices the control raises as events.
''' </summary>
Public Class ReceiptUserControl1

    Public Event AfterSelectChange(ByRef ultraGridRow As UltraGridRow)
    Public Event ClickRow(ByRef ultraGridRow As UltraGridRow)
    Public Event KioskChangeButtons()
    Public Event KioskCloseChangeButtons()
    Public Event KioskCloseEvent()
    Public Event KioskSetupEvent()
    Public Event KioskToolstripOpeningEvent()
    ''' <summary>Enter, which ends a barcode typed on the till's keyboard (the till keeps the typed code).</summary>
    Public Event BarCodeEnter()

    Private myReceiptTotal As SummarySettings
    Private myPaymentTotal As SummarySettings
    Private myKioskMode As Boolean
    Private ReadOnly myDrawFilter As New ReceiptSummaryLineDrawFilter
    Private ReadOnly myRestAmountCalculator As New RestAmountCalculator

    ''' <summary>The receipt rows' columns shown, in order, with their captions.</summary>
    Private Shared ReadOnly myRowColumns As String(,) = {{"Quantity", "Antal"}, {"Description", "Beskrivning"}, {"PriceInclVat", "Pris"}, {"CurrencyPrice", "Pris €"}, {"TotalInclVat", "Summa"}, {"CurrencyTotal", "Summa €"}}
    Private Shared ReadOnly myPaymentColumns As String(,) = {{"Payway", "Betalsätt"}, {"Amount", "Belopp"}}

    Public Sub New()
        InitializeComponent()
        UltraGrid1.DrawFilter = myDrawFilter
        UltraGrid2.DrawFilter = myDrawFilter
    End Sub

    ''' <summary>The receipt's total: the sum of the rows' TotalInclVat (UltraGrid1.Rows.SummaryValues).</summary>
    Public ReadOnly Property ReceiptTotal As SummarySettings
        Get
            Return myReceiptTotal
        End Get
    End Property

    ''' <summary>The sum of the payments' Amount (UltraGrid2.Rows.SummaryValues).</summary>
    Public ReadOnly Property PaymentTotal As SummarySettings
        Get
            Return myPaymentTotal
        End Get
    End Property

    ''' <summary>In kiosk mode the receipt has no header text and a right click opens the kiosk menu.</summary>
    Public Property KioskMode As Boolean
        Get
            Return myKioskMode
        End Get
        Set(value As Boolean)
            myKioskMode = value
            ContextMenuStrip = If(value, KioskContextMenuStrip, Nothing)
            UltraGrid1.ContextMenuStrip = ContextMenuStrip
            If Not value Then KioskChangeButtonsToolStripMenuItem.Checked = False
        End Set
    End Property

    ''' <summary>Numbers the receipt rows' RowID 1, 2, ... in the order shown; returns the next free RowID.</summary>
    Public Function SetNewIdOnRows() As Integer
        Dim id As Integer = 1
        For Each row As UltraGridRow In UltraGrid1.Rows
            Dim view = TryCast(row.ListObject, DataRowView)
            If view Is Nothing OrElse view.Row.RowState = DataRowState.Deleted OrElse view.Row.RowState = DataRowState.Detached Then Continue For
            If Not Equals(view.Row("RowID"), id) Then view.Row("RowID") = id
            id += 1
        Next
        Return id
    End Function

#Region "Layout"
    Private Sub UltraGrid1_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles UltraGrid1.InitializeLayout
        Try
            Dim band = e.Layout.Bands(0)
            ShowColumns(e.Layout, myRowColumns)
            For Each key In {"CurrencyPrice", "CurrencyTotal"}
                If band.Columns.Exists(key) Then band.Columns(key).Hidden = True
            Next
            For Each key In {"Quantity", "PriceInclVat", "CurrencyPrice", "TotalInclVat", "CurrencyTotal"}
                If band.Columns.Exists(key) Then
                    band.Columns(key).Format = If(key = "Quantity", "0.##", "N2")
                    band.Columns(key).CellAppearance.TextHAlign = HAlign.Right
                End If
            Next
            band.Summaries.Clear()
            myReceiptTotal = Nothing
            If band.Columns.Exists("TotalInclVat") Then
                Dim label = band.Summaries.Add("TotalLabel", SummaryType.Count, If(band.Columns.Exists("Description"), band.Columns("Description"), band.Columns("TotalInclVat")), SummaryPosition.UseSummaryPositionColumn)
                label.DisplayFormat = "Totalt"
                label.Appearance.TextHAlign = HAlign.Left
                myReceiptTotal = band.Summaries.Add("ReceiptTotal", SummaryType.Sum, band.Columns("TotalInclVat"), SummaryPosition.UseSummaryPositionColumn)
                myReceiptTotal.DisplayFormat = "{0:N2}"
            End If
            myRestAmountCalculator.Grid = UltraGrid1
            myRestAmountCalculator.ReceiptTotal = myReceiptTotal
            UltraGrid1_Resize(Nothing, Nothing)
        Catch ex As Exception
            ErrorHandler(ex, "ReceiptUserControl1.UltraGrid1.InitializeLayout")
        End Try
    End Sub

    Private Sub UltraGrid2_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles UltraGrid2.InitializeLayout
        Try
            Dim band = e.Layout.Bands(0)
            ShowColumns(e.Layout, myPaymentColumns)
            band.Summaries.Clear()
            myPaymentTotal = Nothing
            If band.Columns.Exists("Amount") Then
                band.Columns("Amount").Format = "N2"
                band.Columns("Amount").CellAppearance.TextHAlign = HAlign.Right
                Dim labelColumn = If(band.Columns.Exists("Payway"), band.Columns("Payway"), band.Columns("Amount"))
                Dim label = band.Summaries.Add("PaymentLabel", SummaryType.Count, labelColumn, SummaryPosition.UseSummaryPositionColumn)
                label.DisplayFormat = "Betalt"
                label.Appearance.TextHAlign = HAlign.Left
                myPaymentTotal = band.Summaries.Add("PaymentTotal", SummaryType.Sum, band.Columns("Amount"), SummaryPosition.UseSummaryPositionColumn)
                myPaymentTotal.DisplayFormat = "{0:N2}"
                Dim restLabel = band.Summaries.Add("RestAmountLabel", SummaryType.Count, labelColumn, SummaryPosition.UseSummaryPositionColumn)
                restLabel.DisplayFormat = "Rest"
                restLabel.Appearance.TextHAlign = HAlign.Left
                myRestAmountCalculator.RestAmountLabel = restLabel
                Dim rest = band.Summaries.Add("RestAmount", SummaryType.Custom, myRestAmountCalculator, band.Columns("Amount"), SummaryPosition.UseSummaryPositionColumn, band.Columns("Amount"))
                rest.DisplayFormat = "{0:N2}"
            End If
        Catch ex As Exception
            ErrorHandler(ex, "ReceiptUserControl1.UltraGrid2.InitializeLayout")
        End Try
    End Sub

    ''' <summary>Shows only the given columns, with their captions; rows are picked whole and edited on the till's own pages.</summary>
    Private Shared Sub ShowColumns(ByVal layout As UltraGridLayout, ByVal columns As String(,))
        Dim band = layout.Bands(0)
        For Each column As UltraGridColumn In band.Columns
            column.Hidden = True
        Next
        For i As Integer = 0 To columns.GetUpperBound(0)
            If band.Columns.Exists(columns(i, 0)) Then
                With band.Columns(columns(i, 0))
                    .Hidden = False
                    .Header.Caption = columns(i, 1)
                End With
            End If
        Next
        With layout.Override
            .RowSelectors = DefaultableBoolean.False
            .CellClickAction = CellClickAction.RowSelect
            .AllowUpdate = DefaultableBoolean.False
            .SelectTypeRow = SelectType.Single
            .ActiveRowAppearance = GridActiveRowAppearance
            .SelectedRowAppearance = GridSelectedRowAppearance
        End With
    End Sub

    ''' <summary>The description takes the width the other shown columns leave.</summary>
    Public Sub UltraGrid1_Resize(sender As Object, e As EventArgs) Handles UltraGrid1.Resize
        Try
            If UltraGrid1.DisplayLayout.Bands.Count = 0 Then Return
            Dim band = UltraGrid1.DisplayLayout.Bands(0)
            If Not band.Columns.Exists("Description") Then Return
            Dim others As Integer = 0
            For Each column As UltraGridColumn In band.Columns
                If Not column.Hidden AndAlso column.Key <> "Description" Then others += column.Width
            Next
            band.Columns("Description").Width = Math.Max(60, UltraGrid1.ClientSize.Width - others - SystemInformation.VerticalScrollBarWidth - 4)
        Catch ex As Exception
            ErrorHandler(ex, "ReceiptUserControl1.UltraGrid1_Resize")
        End Try
    End Sub
#End Region

#Region "Rows"
    ''' <summary>Enter is the receipt's own: it ends the barcode the till's keys have typed, and the grid does not move on.</summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            RaiseEvent BarCodeEnter()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub UltraGrid1_AfterSelectChange(sender As Object, e As AfterSelectChangeEventArgs) Handles UltraGrid1.AfterSelectChange
        Dim row As UltraGridRow = UltraGrid1.ActiveRow
        If UltraGrid1.Selected.Rows.Count > 0 Then row = UltraGrid1.Selected.Rows(0)
        RaiseEvent AfterSelectChange(row)
    End Sub

    Private Sub UltraGrid1_ClickCell(sender As Object, e As ClickCellEventArgs) Handles UltraGrid1.ClickCell
        Dim row As UltraGridRow = e.Cell.Row
        If row Is Nothing Then Return
        RaiseEvent ClickRow(row)
    End Sub
#End Region

#Region "Kiosk menu"
    Private Sub KioskContextMenuStrip_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles KioskContextMenuStrip.Opening
        If Not myKioskMode Then
            e.Cancel = True
            Return
        End If
        RaiseEvent KioskToolstripOpeningEvent()
    End Sub

    ''' <summary>A checked item means the kiosk buttons are being changed; the host may keep it checked when it refuses.</summary>
    Private Sub KioskChangeButtonsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KioskChangeButtonsToolStripMenuItem.Click
        If KioskChangeButtonsToolStripMenuItem.Checked Then
            KioskChangeButtonsToolStripMenuItem.Checked = False
            RaiseEvent KioskCloseChangeButtons()
        Else
            KioskChangeButtonsToolStripMenuItem.Checked = True
            RaiseEvent KioskChangeButtons()
        End If
    End Sub

    Private Sub KioskSetupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KioskSetupToolStripMenuItem.Click
        RaiseEvent KioskSetupEvent()
    End Sub

    Private Sub KioskCloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KioskCloseToolStripMenuItem.Click
        RaiseEvent KioskCloseEvent()
    End Sub
#End Region

End Class
