''' <summary>Raised by CustomersUserControl to have the host fetch the customer's Dynamics NAV sales orders into the grid.</summary>
Public Delegate Sub NavFetchSalesOrderToGridEventHandler(ByVal customerNo As String)
