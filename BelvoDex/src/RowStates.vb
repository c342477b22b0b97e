''' <summary>
''' The state of a receipt row (CashRowsTable.State) as to where it came from: a row taken from an
''' accounting order (Order) becomes an ordinary receipt row (Reciept) once it is edited. Order is 0 and
''' Reciept 1, the values MainForm.ReceiptRowCalculation.vb's row edit moves between (2 marks a removed row, 3 a new one).
''' </summary>
Public Enum RowStates As Integer
    Order = 0
    Reciept = 1
End Enum
