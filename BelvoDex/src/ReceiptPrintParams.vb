' Bundles the options for one receipt print: the document, which sections to print, whether to
' send it to a printer, the copy, control-slip and refund modes, and card and signature options.
Imports BelvoDex.Pos

Public Class ReceiptPrintParams
    Public Receipt As StarReceiptDocument = Nothing
    ''' <summary>
    ''' The As clause is missing, so this property's type is Object.
    ''' </summary>
    Public Property id = Nothing
    Public Property printHeader As Boolean = True
    Public Property printRows As Boolean = True
    Public Property printFooter As Boolean = True

    Public Property printToPrinter As Boolean = True


    Public Property copyPrint As Boolean = False
    Public Property controlSlip As Boolean = False
    Public Property isRefund As Boolean = False
    Public Property printCardInfo As Boolean = True
    Public Property noCode As Boolean = False
    Public Property extraText As String = ""
    Public Property customerSignForInvoice As Boolean = False
    Public Property printerName As String = Nothing

End Class
