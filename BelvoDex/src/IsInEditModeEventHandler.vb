''' <summary>Raised by the register controls when a field is changed and the form is in edit mode.</summary>
Public Delegate Sub IsInEditModeEventHandler()
