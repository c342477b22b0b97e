Imports BelvoDex.Core

''' <summary>
''' Picks the customer, reference, marking, delivery date and kind (order or delivery note) of the
''' Dynamics NAV sales order made from the receipt. The customers are listed in FilterGrid.
''' CustomerID, CustomerNumber and CustomerName give the choice after OK.
''' </summary>
Public Class NavCreateOrderGuideDialog

    ''' <summary>
    ''' Zero means no customer is chosen; setting CustomerID to 0 also clears the number and name.
    ''' </summary>
    Private myCustomerID As Integer = 0
    Private myCustomerNumber As String = ""
    Private myCustomerName As String = ""
    ''' <summary>
    ''' True only while CustomersTable assigns FilterGrid.Table. FilterGrid_SelectionChanged uses it
    ''' to tell selections raised by the load itself apart from the user's clicks.
    ''' </summary>
    Private myLoading As Boolean = False

    ''' <summary>
    ''' True when the till's bar code reader port was open; the caller closes it while the dialog
    ''' shows.
    ''' </summary>
    Public Property UseBarCodeScanner As Boolean = False

    ''' <summary>
    ''' Setting an ID looks the customer up in the grid's table, which loads the table on first use.
    ''' If no row has that ID, the ID changes but the previous number and name stay. For example,
    ''' setting 0 clears both and leaves OK disabled.
    ''' </summary>
    Public Property CustomerID As Integer
        Get
            Return myCustomerID
        End Get
        Set(value As Integer)
            myCustomerID = value
            If value = 0 Then
                myCustomerNumber = ""
                myCustomerName = ""
            Else
                Dim rows() As DataRow = CustomersTable.Select(String.Format("ID={0}", value))
                If rows.Length > 0 Then
                    myCustomerNumber = rows(0)("Number").ToString
                    myCustomerName = rows(0)("Name").ToString
                End If
            End If
            ShowCustomer()
        End Set
    End Property

    Public Property CustomerNumber As String
        Get
            Return myCustomerNumber
        End Get
        Set(value As String)
            myCustomerNumber = value
            ShowCustomer()
        End Set
    End Property

    Public Property CustomerName As String
        Get
            Return myCustomerName
        End Get
        Set(value As String)
            myCustomerName = value
            ShowCustomer()
        End Set
    End Property

    ''' <summary>
    ''' Loads the customer table into FilterGrid the first time it is read, sorted by Name. Later
    ''' reads return the table already in the grid.
    ''' </summary>
    Private ReadOnly Property CustomersTable As DataTable
        Get
            If FilterGrid.Table Is Nothing Then
                ' Selection events raised while the table loads must not replace a customer the
                ' caller set before the dialog showed.
                myLoading = True
                FilterGrid.Table = New SqlTable(Globals.ConnectionString, "CustomersTable", True, "*", "", "Name", False)
                myLoading = False
            End If
            Return FilterGrid.Table
        End Get
    End Property

    Private Sub ShowCustomer()
        ' With number "10023" and name "Name", the label reads "10023 Name"; with no number it
        ' shows the name alone.
        CustomerNameLabel.Text = If(myCustomerNumber.Length > 0, String.Format("{0} {1}", myCustomerNumber, myCustomerName), myCustomerName)
        ' OK needs a customer number, so a name set on its own does not enable it.
        OKUltraButton.Enabled = myCustomerNumber.Length > 0
    End Sub

    Private Sub NavCreateOrderGuideDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Reading CustomersTable loads the grid if nothing has loaded it yet, then the label
            ' and OK state are refreshed.
            If CustomersTable IsNot Nothing Then ShowCustomer()
            ' The delivery date is never proposed earlier than today.
            If DeliveryDateTimePicker.Value < Date.Today Then DeliveryDateTimePicker.Value = Date.Today
            FilterGrid.FilterTextBox.Focus()
        Catch ex As Exception
            ErrorHandler(ex, "NavCreateOrderGuideDialog.Shown")
        End Try
    End Sub

    Private Sub FilterGrid_SelectionChanged(ByRef row As DataRow) Handles FilterGrid.SelectionChanged
        Try
            ' During the load, the grid's own selection is ignored only when a customer was
            ' already chosen. With none chosen, the row the load selects becomes the choice. A
            ' Nothing row is always ignored.
            If (myLoading AndAlso myCustomerNumber.Length > 0) OrElse row Is Nothing Then Return
            myCustomerID = CInt(row("ID"))
            myCustomerNumber = row("Number").ToString
            myCustomerName = row("Name").ToString
            ShowCustomer()
        Catch ex As Exception
            ErrorHandler(ex, "NavCreateOrderGuideDialog.FilterGrid.SelectionChanged")
        End Try
    End Sub

End Class
