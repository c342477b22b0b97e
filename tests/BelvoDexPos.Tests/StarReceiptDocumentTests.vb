Imports System.Globalization
Imports System.Threading
Imports Xunit

Public Class StarReceiptDocumentTests

    ''' <summary>
    ''' This collects the trimmed texts of Text items on page one in drawing order, skipping other
    ''' item types such as lines.
    ''' </summary>
    Private Shared Function Texts(receipt As BelvoDex.Pos.StarReceiptDocument) As List(Of String)
        Dim result As New List(Of String)
        For Each item As BelvoDex.Pos.PrintDocument.PageItem In receipt.PrintDocument.Pages(0)
            If item.Type = "Text" Then result.Add(item.Text.Trim())
        Next
        Return result
    End Function

    <Fact>
    Public Sub DrawsAReceiptRowWithQuantityAndDiscountOnPreviewAndDocument()
        ' The sv-SE culture prints decimals with a comma, as the expected strings need.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("sv-SE")
        Dim box As New PictureBox With {.Width = 300, .Height = 600}
        Dim receipt As New BelvoDex.Pos.StarReceiptDocument(box)
        receipt.PosTop = 10
        ' Quantity 2.5 at 20 is 50, and a 10 % discount of 5 leaves the total 45, as the expected
        ' strings show.
        receipt.DrawReceiptRow(2.5D, "Kaffe", 20D, 45D, "st", 10D)

        ' The texts come in order: total, description, quantity line, discount line.
        Assert.Equal(New String() {"45,00", "Kaffe", "2,5 st * 20,00", "10,00% rabatt med 5,00"}, Texts(receipt).ToArray())
        ' The row spans several lines, so PosTop moves more than two row spaces past its start of
        ' 10.
        Assert.True(receipt.PosTop > 10 + 2 * receipt.SpaceBetweenRows)
        ' The total is right-aligned against the receipt's width in the preview.
        Dim preview As Bitmap = CType(box.Image, Bitmap)
        Dim inkRight As Boolean = False
        ' The box covers the total's line: PosTop 10 at 4.2 px per mm is 42 px down, and it
        ' reaches to the 285.6 px right edge.
        For x = 200 To 285
            For y = 42 To 56
                If preview.GetPixel(x, y).R < 128 Then inkRight = True
            Next
        Next
        Assert.True(inkRight, "total not drawn at the right")
    End Sub

    <Fact>
    Public Sub AWholeQuantityOfOneDrawsOnlyTheDescriptionAndTotal()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("sv-SE")
        Dim receipt As New BelvoDex.Pos.StarReceiptDocument(New PictureBox With {.Width = 300, .Height = 600})
        receipt.DrawReceiptRow(1D, "Bulle", 15D, 15D)
        ' A whole quantity of one with no unit draws only the total and the description.
        Assert.Equal(New String() {"15,00", "Bulle"}, Texts(receipt).ToArray())
        receipt.DrawReceiptRow(3D, "Te", 10D, 30D, "st")
        ' Index 4 follows the first row's two texts and the second row's total and description. A
        ' whole quantity prints without decimals.
        Assert.Equal("3 st * 10,00", Texts(receipt)(4))
    End Sub

    <Fact>
    Public Sub ASeparatorLineIsHorizontalInPreviewAsInPrint()
        Dim box As New PictureBox With {.Width = 300, .Height = 600}
        Dim receipt As New BelvoDex.Pos.StarReceiptDocument(box)
        receipt.DrawLine(0, 50, receipt.PageWith, 0, 1, True)
        Dim preview As Bitmap = CType(box.Image, Bitmap)
        ' 50 * 4.2 = 210 px down, across the width.
        Assert.True(preview.GetPixel(100, 210).R < 128)
        Assert.True(preview.GetPixel(280, 210).R < 128)
        Dim line = CType(receipt.PrintDocument.Pages(0)(0), BelvoDex.Pos.PrintDocument.PageItem)
        ' The printed item keeps the 50 of the call in its Height.
        Assert.Equal(50.0F, line.Height)
    End Sub

    <Fact>
    Public Sub APictureIsPreviewedAtItsLeftAndTop()
        Dim box As New PictureBox With {.Width = 300, .Height = 600}
        Dim receipt As New BelvoDex.Pos.StarReceiptDocument(box)
        Dim dot As New Bitmap(8, 8)
        ' The 8 by 8 black dot at 96 dpi covers a few pixels. Pixel 212,44 lies 2 px inside its
        ' top-left corner at 210,42.
        dot.SetResolution(96, 96)
        Graphics.FromImage(dot).Clear(Color.Black)
        receipt.DrawPicture(dot, 10, 50)
        ' Left 50 * 4.2 = 210 px across, top 10 * 4.2 = 42 px down.
        Assert.True(CType(box.Image, Bitmap).GetPixel(212, 44).R < 128)
    End Sub

    <Fact>
    Public Sub TextInsideThePageHeightDoesNotThrowOutOfPage()
        Dim receipt As New BelvoDex.Pos.StarReceiptDocument(New PictureBox With {.Width = 300, .Height = 600})
        ' Position 50 lies within a page height of 100, so the text is stored.
        receipt.PageHeight = 100
        receipt.DrawText("x", 0, 50)
        Assert.Equal("x", Texts(receipt)(0))
    End Sub

    <Fact>
    Public Sub RightAlignedPreviewTextEndsAtItsRightEdge()
        Dim box As New PictureBox With {.Width = 300, .Height = 600}
        Dim receipt As New BelvoDex.Pos.StarReceiptDocument(box)
        receipt.DrawText("1234,00", receipt.PageWith, 10, FontStyle.Regular, True)
        ' The right edge is 68 * 4.2 = 285.6 px.
        Dim preview As Bitmap = CType(box.Image, Bitmap)
        ' Every column from 287 to 299 lies past the 285.6 px edge and must stay light over the
        ' row's height.
        For x = 287 To 299
            For y = 42 To 56
                Assert.True(preview.GetPixel(x, y).R >= 128, "ink past the right edge at " & x)
            Next
        Next
    End Sub

    <Fact>
    Public Sub DrawingPastThePageHeightThrowsOutOfPage()
        Dim receipt As New BelvoDex.Pos.StarReceiptDocument(New PictureBox With {.Width = 300, .Height = 600})
        receipt.PageHeight = 100
        ' Position 101 lies past the page height of 100, so drawing throws.
        Assert.Throws(Of BelvoDex.Pos.Printing.OutOfPageException)(Sub() receipt.DrawText("x", 0, 101))
    End Sub

End Class
