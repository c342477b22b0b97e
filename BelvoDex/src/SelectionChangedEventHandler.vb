''' <summary>Raised by the register controls when the grid's selected row changes: the row (Nothing when none) and the grid's row count.</summary>
Public Delegate Sub SelectionChangedEventHandler(ByRef row As System.Data.DataRow, ByVal count As Integer)
