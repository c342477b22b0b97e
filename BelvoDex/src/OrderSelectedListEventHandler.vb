''' <summary>Raised by CustomersUserControl when an order from a list data source is selected (Nothing when none).</summary>
Public Delegate Sub OrderSelectedListEventHandler(ByVal item As Object)
