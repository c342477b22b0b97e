''' <summary>
''' The till's touch buttons: one CashTouchUltraButton per row of its ButtonTable
''' (CashButtonsTable or KioskButtonsTable), laid out on a grid of cells per layer (the row's
''' LayerSize "rows,cols", Position "row,col" and Size "rows,cols"). One layer shows at a time
''' (ShowLayer); a press raises CashButtonClick with the button and the mouse button, for the host
''' to run the button's command.
''' </summary>
Public Class CashButtonPanel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>The functions a button's command names (CashTouchUltraButton.Command.Function).</summary>
    Public Enum Functions
        NotAssigned = 0
        Macro
        ShowLayer
        ShowTabLayer
        GetArticleByID
        GetArticleByNumber
        GetArticleGroupByID
        GetArticleGroupByNumber
        GetVariantDynamicsNav2015
        CloseVariantPanelDynamicsNav2015
        GetDynamicsNav2015SalesOrderByNumber
        CancelReceipt
        ClearRow
        Payment
        PaymentDialog
        GiftCard
        GiftCardDialog
        GiftCardPaymentDialog
        PriceAndQuantity
        PriceAndQuantityDialog
        DiscountRowProcent
        DiscountDialog
        DescriptionAddText
        DescriptionAddTextDialog
        Refund
        RefundDialog
        SearchArticles
        SearchAllArticles
        CashierID
        AbstractionDialog
        OpenCashDrawer
        XentaEnglish
        Advertisement
        CouponDialog
        SetTextOnRow
        SetDiscountProcent
        SetDiscountProcentOnAllRows
        SortAllRowsOnLowestPrice
        PreviousRow
        NextRow
        MergeAllRows
        ShowPrice
        ShowQuantity
        Registration
        EnterBarCodeNumber
        TableNoteShowTableButtonLayer
        TableNoteSaveAndPrintBongs
        TableNoteSetTakeAwayVat
        TableNoteMoveUp
        TableNoteMoveDown
        TableNoteInsertDivider
        KioskPayment
        KioskShowPayment
        KioskCancelReceipt
        KioskSwishPayment
        KioskGiftcardPayment
        KioskCancelPayment
    End Enum

    Public Event CashButtonClick(ByRef button As CashTouchUltraButton, ByVal mouseButton As MouseButtons)

    ''' <summary>Every button of every layer loaded.</summary>
    Public ReadOnly Property Buttons As New List(Of CashTouchUltraButton)
    ''' <summary>The row whose look ResetButton gives an emptied button.</summary>
    Public Property CustomButtonTemplate As DataRow
    ''' <summary>The look of the navigation buttons between layers.</summary>
    Public Property NavigationTemplate As DataRow
    ''' <summary>When set, the next ButtonTable replaces every button and layer; otherwise only the layers it holds.</summary>
    Public Property RemovePreviousButtonsAndLayers As Boolean

    Private myButtonTable As DataTable
    Private myActiveLayerID As Integer
    Private Const myMargin As Integer = 2

    Public Sub New()
        DoubleBuffered = True
    End Sub

    Public ReadOnly Property ActiveLayerID As Integer
        Get
            Return myActiveLayerID
        End Get
    End Property

    ''' <summary>The rows of the buttons; setting it makes their buttons and shows the active layer (layer 0 at first).</summary>
    Public Property ButtonTable As DataTable
        Get
            Return myButtonTable
        End Get
        Set(value As DataTable)
            SuspendLayout()
            Try
                Dim layers As New HashSet(Of Integer)
                If value IsNot Nothing Then
                    For Each row As DataRow In value.Rows
                        If row.RowState <> DataRowState.Deleted Then layers.Add(CInt(Val(If(row("LayerID"), 0).ToString)))
                    Next
                End If
                ' A button the host took out of Buttons goes too.
                For Each control In Controls.OfType(Of CashTouchUltraButton).ToList
                    If RemovePreviousButtonsAndLayers OrElse Not Buttons.Contains(control) OrElse layers.Contains(control.LayerId) Then RemoveButton(control)
                Next
                RemovePreviousButtonsAndLayers = False
                myButtonTable = value
                If value IsNot Nothing Then
                    For Each row As DataRow In value.Rows
                        If row.RowState <> DataRowState.Deleted Then AddButton(row, "")
                    Next
                End If
                If Not Buttons.Any(Function(b) b.LayerId = myActiveLayerID) AndAlso Buttons.Count > 0 Then myActiveLayerID = Buttons.Min(Function(b) b.LayerId)
                ShowLayer(myActiveLayerID)
            Finally
                ResumeLayout()
            End Try
        End Set
    End Property

    ''' <summary>Adds the buttons of more layers (read when first needed); their rows join ButtonTable.</summary>
    Public Sub AddLayerButtons(ByVal layerTable As DataTable, ByVal imagePath As String)
        For Each row As DataRow In layerTable.Rows
            Dim target As DataRow = row
            If myButtonTable IsNot Nothing AndAlso row.Table IsNot myButtonTable Then
                myButtonTable.ImportRow(row)
                target = myButtonTable.Rows(myButtonTable.Rows.Count - 1)
            End If
            AddButton(target, imagePath)
        Next
        ShowLayer(myActiveLayerID)
    End Sub

    Private Sub AddButton(ByVal row As DataRow, ByVal imagePath As String)
        Dim button As New CashTouchUltraButton(row)
        ' A picture kept only as a file is read from the file (relative names from imagePath).
        If button.Photo Is Nothing AndAlso Not String.IsNullOrEmpty(button.ImageFileName) Then
            Dim file As String = button.ImageFileName
            If Not IO.Path.IsPathRooted(file) AndAlso Not String.IsNullOrEmpty(imagePath) Then file = IO.Path.Combine(imagePath, file)
            If IO.File.Exists(file) Then
                Try
                    button.Appearance.ImageBackground = Image.FromFile(file)
                    button.Text = ""
                Catch ex As Exception
                End Try
            End If
        End If
        button.Visible = False
        If button.ContextMenuStrip Is Nothing Then button.ContextMenuStrip = ContextMenuStrip
        AddHandler button.MouseUp, AddressOf Button_MouseUp
        Buttons.Add(button)
        Controls.Add(button)
    End Sub

    Private Sub RemoveButton(ByVal button As CashTouchUltraButton)
        RemoveHandler button.MouseUp, AddressOf Button_MouseUp
        Buttons.Remove(button)
        Controls.Remove(button)
        button.Dispose()
    End Sub

    ''' <summary>Shows the buttons of one layer and hides the rest.</summary>
    Public Sub ShowLayer(ByVal layerId As Integer)
        myActiveLayerID = layerId
        LayoutButtons()
        For Each button In Buttons
            button.Visible = button.LayerId = layerId
        Next
    End Sub

    ''' <summary>Takes away a layer's buttons and rows (saved when the table is the database's).</summary>
    Public Sub RemoveLayer(ByVal layerId As Integer)
        For Each button In Buttons.Where(Function(b) b.LayerId = layerId).ToList
            If button.Template IsNot Nothing AndAlso button.Template.RowState <> DataRowState.Deleted AndAlso button.Template.RowState <> DataRowState.Detached Then button.Template.Delete()
            RemoveButton(button)
        Next
        SaveTable()
        If myActiveLayerID = layerId Then ShowLayer(0)
    End Sub

    ''' <summary>Makes the button an empty one with the look of CustomButtonTemplate; its place and layer stay.</summary>
    Public Sub ResetButton(ByVal button As CashTouchUltraButton)
        If button.Template IsNot Nothing AndAlso CustomButtonTemplate IsNot Nothing Then
            For Each column As DataColumn In button.Template.Table.Columns
                Select Case column.ColumnName
                    Case "ID", "Name", "Size", "Position", "LayerID", "LayerParentID", "LayerSize", "CreatedBy", "CreatedDateTime"
                    Case Else
                        If CustomButtonTemplate.Table.Columns.Contains(column.ColumnName) Then button.Template(column.ColumnName) = CustomButtonTemplate(column.ColumnName)
                End Select
            Next
            button.Template("Command") = Functions.NotAssigned.ToString & "()"
            button.UpdateFromTemplate()
        Else
            With button
                .Caption = ""
                .Text = ""
                .MacroCode = Nothing
                .ImageFileName = ""
                .Photo = Nothing
                .Appearance.ImageBackground = Nothing
                .Command = New CashTouchUltraButton.ButtonCommand(Functions.NotAssigned.ToString & "()")
                .Type = CashTouchUltraButton.ButtonType.Command
                .UpdateToTemplate()
            End With
        End If
    End Sub

    ''' <summary>Writes the button into its row and saves the table.</summary>
    Public Sub SaveButton(ByVal button As CashTouchUltraButton)
        button.UpdateToTemplate()
        If button.Template IsNot Nothing AndAlso button.Template.RowState <> DataRowState.Detached AndAlso button.Template.Table IsNot myButtonTable Then
            SaveTable(button.Template.Table)
        Else
            SaveTable()
        End If
    End Sub

    ''' <summary>Writes every button into its row and saves the table.</summary>
    Public Sub Save()
        For Each button In Buttons
            button.UpdateToTemplate()
        Next
        SaveTable()
    End Sub

    Private Sub SaveTable(Optional ByVal table As DataTable = Nothing)
        Dim sqlTable = TryCast(If(table, myButtonTable), Core.SqlTable)
        If sqlTable Is Nothing OrElse sqlTable.GetChanges Is Nothing Then Return
        For Each row As DataRow In sqlTable.Rows
            If row.RowState = DataRowState.Modified OrElse row.RowState = DataRowState.Added Then
                If sqlTable.Columns.Contains("ModifiedDateTime") Then row("ModifiedDateTime") = Now
                If sqlTable.Columns.Contains("ModifiedBy") Then row("ModifiedBy") = Environment.UserName
            End If
        Next
        sqlTable.Save(False)
        sqlTable.AcceptChanges()
    End Sub

    ''' <summary>Places the active layer's buttons on its grid of cells, filling the panel.</summary>
    Private Sub LayoutButtons()
        Dim layer = Buttons.Where(Function(b) b.LayerId = myActiveLayerID).ToList
        If layer.Count = 0 Then Return
        Dim rows As Integer = 0, cols As Integer = 0
        For Each button In layer
            Dim size = Pair(button.LayerSize)
            rows = Math.Max(rows, size.Item1)
            cols = Math.Max(cols, size.Item2)
        Next
        ' Without a layer size the grid is as large as the buttons reach.
        For Each button In layer
            Dim place = Pair(button.Position), span = Pair(button.ButtonSize)
            rows = Math.Max(rows, place.Item1 + Math.Max(1, span.Item1) - 1)
            cols = Math.Max(cols, place.Item2 + Math.Max(1, span.Item2) - 1)
        Next
        If rows = 0 OrElse cols = 0 Then Return
        Dim cellWidth As Double = ClientSize.Width / cols, cellHeight As Double = ClientSize.Height / rows
        For Each button In layer
            Dim place = Pair(button.Position), span = Pair(button.ButtonSize)
            Dim left As Integer = CInt((Math.Max(1, place.Item2) - 1) * cellWidth)
            Dim top As Integer = CInt((Math.Max(1, place.Item1) - 1) * cellHeight)
            Dim right As Integer = CInt((Math.Max(1, place.Item2) - 1 + Math.Max(1, span.Item2)) * cellWidth)
            Dim bottom As Integer = CInt((Math.Max(1, place.Item1) - 1 + Math.Max(1, span.Item1)) * cellHeight)
            button.SetBounds(left + myMargin, top + myMargin, Math.Max(1, right - left - 2 * myMargin), Math.Max(1, bottom - top - 2 * myMargin))
        Next
    End Sub

    ''' <summary>"a,b" as two numbers (0 where unreadable).</summary>
    Private Shared Function Pair(ByVal text As String) As Tuple(Of Integer, Integer)
        Dim parts = If(text, "").Split(","c)
        Dim a, b As Integer
        If parts.Length > 0 Then Integer.TryParse(parts(0).Trim, a)
        If parts.Length > 1 Then Integer.TryParse(parts(1).Trim, b)
        Return Tuple.Create(a, b)
    End Function

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        LayoutButtons()
    End Sub

    Protected Overrides Sub OnContextMenuStripChanged(e As EventArgs)
        MyBase.OnContextMenuStripChanged(e)
        For Each button In Buttons
            button.ContextMenuStrip = ContextMenuStrip
        Next
    End Sub

    Private Sub Button_MouseUp(sender As Object, e As MouseEventArgs)
        Dim button = DirectCast(sender, CashTouchUltraButton)
        If Not button.Enabled OrElse Not button.ClientRectangle.Contains(e.Location) Then Return
        Try
            RaiseEvent CashButtonClick(button, e.Button)
        Catch ex As Exception
            ErrorHandler(ex, "CashButtonPanel.CashButtonClick " & button.Caption)
        End Try
    End Sub

End Class
