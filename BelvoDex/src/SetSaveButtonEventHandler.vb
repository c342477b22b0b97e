''' <summary>Raised by the register controls to enable or disable the Save tool.</summary>
Public Delegate Sub SetSaveButtonEventHandler(ByVal enabled As Boolean)
