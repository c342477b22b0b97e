Imports System.Runtime.CompilerServices

''' <summary>
''' Visma_eAccounting_Receipt calls DrawText of BelvoDex.Pos's PrintDocument and StarReceiptDocument with the position
''' left out: the text goes at the left edge (posLeft 0) and, on the print document, on the next row (LastEndPos).
''' </summary>
Friend Module PrintDocumentExtensions

    <Extension()>
    Friend Sub DrawText(document As BelvoDex.Pos.PrintDocument, text As String,
                        Optional posLeft As Single = 0,
                        Optional posTop As Single = Single.NaN,
                        Optional color As String = "",
                        Optional fontAttributes As FontStyle = FontStyle.Regular,
                        Optional fontName As String = "",
                        Optional fontSize As Single = 0,
                        Optional rightAlign As Boolean = False,
                        Optional centerAlign As Boolean = False)
        document.DrawText(text, posLeft, If(Single.IsNaN(posTop), document.LastEndPos, posTop), color, fontAttributes, fontName, fontSize, rightAlign, centerAlign)
    End Sub

    <Extension()>
    Friend Sub DrawText(document As BelvoDex.Pos.StarReceiptDocument, text As String,
                        Optional posLeft As Single = 0,
                        Optional posTop As Single = 0,
                        Optional fontAttributes As FontStyle = FontStyle.Regular,
                        Optional rightAlign As Boolean = False,
                        Optional centerAlign As Boolean = False,
                        Optional useFactor As Boolean = True,
                        Optional color As String = "Black")
        document.DrawText(text, posLeft, posTop, fontAttributes, rightAlign, centerAlign, useFactor, color)
    End Sub
End Module
