''' <summary>Raised by the register controls when the user's unsaved changes are dropped.</summary>
Public Delegate Sub CancelChangesEventHandler()
