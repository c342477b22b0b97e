Imports System.Drawing.Printing
Imports System.Reflection
Imports Xunit

Public Class PrintDocumentTests

    ''' <summary>
    ''' Runs the document's PrintPage event into a bitmap at 100 dpi, as a preview does: Mono's printer
    ''' ignores the page unit (README), so only a bitmap shows the millimetres.
    ''' </summary>
    Friend Shared Function PrintPageToBitmap(doc As System.Drawing.Printing.PrintDocument) As Bitmap
        ' 827 by 1169 pixels at 100 dpi is an A4 page, 8.27 by 11.69 inches.
        Dim page As New Bitmap(827, 1169)
        page.SetResolution(100, 100)
        Dim g As Graphics = Graphics.FromImage(page)
        g.Clear(Color.White)
        ' The margin and page bounds both span the whole bitmap, and no page settings are given.
        Dim e As New PrintPageEventArgs(g, New Rectangle(0, 0, 827, 1169), New Rectangle(0, 0, 827, 1169), Nothing)
        ' OnPrintPage is protected, so it is called by reflection. It raises PrintPage, which
        ' draws onto the bitmap's Graphics.
        GetType(System.Drawing.Printing.PrintDocument).GetMethod("OnPrintPage", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(doc, New Object() {e})
        ' The Graphics is disposed before the bitmap is returned, so nothing draws on it
        ' afterwards.
        g.Dispose()
        Return page
    End Function

    Private Shared Function IsInk(image As Bitmap, xMm As Single, yMm As Single) As Boolean
        ' Millimetres become pixels at 100 dpi; 10 mm is 10 * 100 / 25.4 ≈ 39.4, rounded to 39.
        Dim p = image.GetPixel(CInt(xMm * 100 / 25.4), CInt(yMm * 100 / 25.4))
        ' Only red is tested, and anything below 160 counts as ink, which covers black and
        ' smoothed grey edges.
        Return p.R < 160
    End Function

    <Fact>
    Public Sub LaysOutTextBoxAndLineInMillimetresAndDrawsThemIntoAPreviewImage()
        Dim doc As New BelvoDex.Pos.PrintDocument("Arial", 10)
        doc.SetMargins(10, 10, 10, 10)
        doc.DrawText("Kvitto", 0, 0)
        Assert.True(doc.LastEndPos > 0)
        doc.DrawBox(0, 20, 50, 30)
        ' The box has top 20 and height 30, so it ends at 50. LastEndPos leaves the margins out.
        Assert.Equal(50.0F, doc.LastEndPos)
        doc.DrawLine(0, 60, 100, 0)
        ' A line of zero height ends where it starts, at 60.
        Assert.Equal(60.0F, doc.LastEndPos)
        ' The text, the box and the line are three items on the first page.
        Assert.Equal(3, doc.Pages(0).Count)

        Dim image = PrintPageToBitmap(doc.Document)
        ' Box: left edge 10 mm in, top edge 30 mm down (margins added). Line: 70 mm down from 10 to 110 mm.
        Assert.True(IsInk(image, 10, 40), "box left edge")
        Assert.True(IsInk(image, 35, 30), "box top edge")
        ' A point 10 mm below the top edge, inside the outline, stays blank because the box is not
        ' filled.
        Assert.False(IsInk(image, 35, 40), "inside the box")
        Assert.True(IsInk(image, 100, 70), "line")
        Assert.False(IsInk(image, 100, 75), "below the line")
    End Sub

    <Fact>
    Public Sub AnImageEndsAtItsHeightInMillimetres()
        Dim doc As New BelvoDex.Pos.PrintDocument()
        doc.SetMargins(10, 10, 10, 10)
        ' 600 pixels at 300 dpi are two inches, 50.8 mm.
        Dim logo As New Bitmap(100, 600)
        logo.SetResolution(300, 300)
        doc.DrawImage(0, 20, logo)
        ' The image has top 20 and a height of 50.8 mm, so it ends at 70.8, compared to three
        ' decimals.
        Assert.Equal(70.8, doc.LastEndPos, 3)
        Assert.Equal(1, doc.Pages(0).Count)
    End Sub

    <Fact>
    Public Sub AnItemPastTheBottomMarginThrowsAndIsNotStored()
        Dim doc As New BelvoDex.Pos.PrintDocument()
        doc.SetMargins(0, 10, 10)
        ' 277 is still inside and 278 is not, so the limit itself counts as inside.
        Assert.True(doc.InsideDoument(277))
        Assert.False(doc.InsideDoument(278))
        ' A box at 270 that is 10 high would end at 280, past the limit, so it throws.
        Assert.Throws(Of BelvoDex.Pos.Printing.OutOfPageException)(Sub() doc.DrawBox(0, 270, 10, 10))
        ' The throw comes before storing, so the page stays empty.
        Assert.Equal(0, doc.Pages(0).Count)
    End Sub

    <Fact>
    Public Sub DrawTextMultiWrapsWordsIntoRowsWithinTheWidth()
        Dim doc As New BelvoDex.Pos.PrintDocument()
        ' The width fits two words with two spaces between them, plus one unit. So "aaaa bbbb "
        ' fits on a row, but a third word does not.
        Dim rowWidth As Single = doc.MeasureText("aaaa  bbbb", "Arial", 10, FontStyle.Regular).Width + 1
        doc.DrawTextMulti("aaaa bbbb cccc dddd", 0, 0, rowWidth)
        Dim rows = doc.Pages(0)
        ' Each row keeps a trailing space after its last word.
        Assert.Equal(2, rows.Count)
        Assert.Equal("aaaa bbbb ", CType(rows(0), BelvoDex.Pos.PrintDocument.PageItem).Text)
        Assert.Equal("cccc dddd ", CType(rows(1), BelvoDex.Pos.PrintDocument.PageItem).Text)
        ' The second row lies below the first.
        Assert.True(CType(rows(1), BelvoDex.Pos.PrintDocument.PageItem).posTop > 0)
    End Sub

End Class
