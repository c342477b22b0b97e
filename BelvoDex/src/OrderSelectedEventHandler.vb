''' <summary>Raised by CustomersUserControl when an order row is selected (Nothing when none).</summary>
Public Delegate Sub OrderSelectedEventHandler(ByVal row As System.Data.DataRow)
