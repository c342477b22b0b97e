''' <summary>Raised by CustomersUserControl when a Dynamics NAV sales order row is selected.</summary>
Public Delegate Sub NavSalesOrderSelectedEventHandler(ByVal row As System.Data.DataRow)
