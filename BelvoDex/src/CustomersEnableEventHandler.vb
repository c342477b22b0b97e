''' <summary>Raised by CustomersUserControl to enable (True) or disable (False) the customer list and its tools.</summary>
Public Delegate Sub CustomersEnableEventHandler(ByVal enabled As Boolean)
