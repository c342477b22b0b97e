' Mirrors each receipt drawing call onto two targets: a white preview bitmap shown in a
' PictureBox, drawn at coordinates multiplied by Factor, and the PrintDocument, which receives the
' unscaled coordinates. InitPrintObject, run by the constructor, creates both targets, so it must
' run before any Draw method. PosTop is a shared vertical cursor: DrawTextMulti moves it to the
' end of its text, and DrawReceiptRow advances it by SpaceBetweenRows for each extra line. After
' drawing, the Draw methods check the position through InsideDoc, which throws OutOfPageException
' once it passes the usable page height.
Imports BelvoDex.Pos, System.Collections, System.ComponentModel, System.ComponentModel.Design, System.Data, System.Drawing, System.Drawing.Printing, System.Text, System.Windows.Forms, BelvoDex.Pos.Printing

Public Class StarReceiptDocument

    Public PrintDocument As PrintDocument
    Public PosLeft As Integer = 0
    Public PosTop As Integer = 0
    Public Graphics As System.Drawing.Graphics
    ''' <summary>
    ''' Scale from document units to preview pixels; with 4.2, a position of 10 lands at pixel 42.
    ''' </summary>
    Public Factor As Decimal = 4.2D
    Public FontName As String = "Arial"
    Public FontSize As Integer = 8
    ''' <summary>
    ''' Added to FontSize for the preview font only, giving 12-pixel text by default; the
    ''' PrintDocument gets FontSize alone.
    ''' </summary>
    Public FontSizeFactor As Integer = 4
    Public SpaceBetweenRows As Integer = 4
    ''' <summary>
    ''' Right edge used for right-aligned totals in DrawReceiptRow and, minus 10, as the description
    ''' width there.
    ''' </summary>
    Public PageWith As Integer = 68
    Public PageHeight As Integer = 118200
    Public PictureWidth As Integer = 300
    Public PictureHeight As Integer = 500
    ''' <summary>
    ''' Scale chosen by the most recent public draw call, 1 when that call passed useFactor False;
    ''' DrawTextOnPic reads it to convert its pixel position back to document units.
    ''' </summary>
    Private UseFactor As Decimal = 0
    Public PreviewPictureBox As System.Windows.Forms.PictureBox
    Private myDocumentName As String = ""

    ''' <summary>
    ''' The picture box's image is replaced by a new blank bitmap, and DocumentName, "Kvitto" unless
    ''' given, becomes the print document's name.
    ''' </summary>
    Sub New(ByRef receiptPrintPreviewPictureBox As System.Windows.Forms.PictureBox, Optional ByVal DocumentName As String = "Kvitto")

        Me.PreviewPictureBox = receiptPrintPreviewPictureBox
        myDocumentName = DocumentName
        InitPrintObject()

    End Sub

    Sub InitPrintObject()

        ' A box still at exactly 200 by 100 pixels gets a 300 by 500 bitmap from PictureWidth and
        ' PictureHeight; any other size is used as it is, so 250 by 100 gives 250 by 500.
        Dim bitmapWidth As Integer = IIf(Me.PreviewPictureBox.Width = 200, PictureWidth, Me.PreviewPictureBox.Width)
        Dim bitmapHeight As Integer = IIf(Me.PreviewPictureBox.Height = 100, PictureHeight, Me.PreviewPictureBox.Height)

        Dim picture As New Bitmap(bitmapWidth, bitmapHeight, Imaging.PixelFormat.Format24bppRgb)
        Dim pictureGraphics As Graphics = Graphics.FromImage(picture)
        pictureGraphics.Clear(Color.White)
        Me.PreviewPictureBox.Image = picture

        ' A second Graphics on the same image, kept in the Graphics field, lets later draw calls
        ' paint straight into what the box shows.
        Me.Graphics = Graphics.FromImage(Me.PreviewPictureBox.Image)

        Me.PrintDocument = New PrintDocument("Arial", 10, FontStyle.Regular, "Black", 0)

        With Me.PrintDocument
            .PageWidth = Me.PageWith
            .PageHeight = Me.PageHeight
            .Document.DocumentName = myDocumentName
            .SetMargins(2, 0, 0, 0, True)
            ' PageWidth is set again after the margins, so 66 is the width in effect rather than
            ' PageWith.
            .PageWidth = 66
        End With

    End Sub

    ''' <summary>
    ''' Unlike InitPrintObject, this passes False as the final flag of PrintDocument.SetMargins.
    ''' </summary>
    Public Sub SetMargins(Optional ByVal left As Single = 0, Optional ByVal top As Single = 0, Optional ByVal bottom As Single = 0, Optional ByVal rightMargin As Single = 0)

        Me.PrintDocument.SetMargins(left, top, bottom, rightMargin, False)

    End Sub

    Public Sub DrawPicture(ByVal image As Image _
                  , ByVal posTop As Integer _
                  , ByVal posLeft As Integer _
                  , Optional ByVal useFactor As Boolean = True)

        ' Only the position is scaled for the preview; the image is drawn at its own size. The
        ' parameters take top before left, while PrintDocument.DrawImage takes left first.
        If useFactor Then Me.UseFactor = Me.Factor Else Me.UseFactor = 1

        Me.Graphics.DrawImage(image, posLeft * Me.UseFactor, posTop * Me.UseFactor)

        Me.PrintDocument.DrawImage(posLeft, posTop, image)

        Me.PreviewPictureBox.Refresh()

        ' InsideDoc matters only for the OutOfPageException it can throw; otherwise it returns
        ' True.
        If Not InsideDoc(posTop) Then
        End If

    End Sub

    Public Sub DrawLine(ByVal posLeft As Single _
                        , ByVal posTop As Single _
                        , ByVal width As Single _
                        , ByVal height As Single _
                        , Optional ByVal PenWidth As Single = 1 _
                        , Optional ByVal useFactor As Boolean = True)

        If useFactor Then Me.UseFactor = Me.Factor Else Me.UseFactor = 1

        ' Width and height are the distances to the end point, as PrintDocument.DrawLine takes them.
        Me.Graphics.DrawLine(New Pen(Color.Black, PenWidth), posLeft * Me.UseFactor, posTop * Me.UseFactor, (posLeft + width) * Me.UseFactor, (posTop + height) * Me.UseFactor)

        Me.PrintDocument.DrawLine(posLeft, posTop, width, height, "", PenWidth)

        Me.PreviewPictureBox.Refresh()

        If Not InsideDoc(posTop) Then
        End If

    End Sub

    Public Sub DrawBox(ByVal posLeft As Single _
                       , ByVal posTop As Single _
                       , ByVal width As Single _
                       , ByVal height As Single _
                       , Optional ByVal PenWidth As Single = 1 _
                       , Optional ByVal useFactor As Boolean = True)

        If useFactor Then Me.UseFactor = Me.Factor Else Me.UseFactor = 1

        ' Rectangle holds whole pixels, so scaled values are rounded: a left of 3 at factor 4.2
        ' gives 12.6 and then 13.
        Me.Graphics.DrawRectangle(New Pen(Color.Black, PenWidth), New Rectangle(posLeft * Me.UseFactor, posTop * Me.UseFactor, width * Me.UseFactor, height * Me.UseFactor))

        Me.PrintDocument.DrawBox(posLeft, posTop, width, height, "", PenWidth)

        Me.PreviewPictureBox.Refresh()

        If Not InsideDoc(posTop) Then
        End If

    End Sub

    ''' <summary>
    ''' Receives positions already in pixels. Right alignment shifts the start left by the measured
    ''' width so the text ends at posLeft; centering shifts by half, so 40 pixels of text centered
    ''' at 100 starts at 80.
    ''' </summary>
    Private Sub DrawTextOnPic(ByVal text As String _
                        , ByVal posLeft As Single _
                        , ByVal posTop As Single _
                        , Optional ByVal fontAttributes As FontStyle = FontStyle.Regular _
                        , Optional ByVal rightAlign As Boolean = False _
                        , Optional ByVal centerAlign As Boolean = False)

        If rightAlign Then
            posLeft -= Me.Graphics.MeasureString(text, New Font(FontName, FontSize + FontSizeFactor, fontAttributes, GraphicsUnit.Pixel)).Width
        End If

        If centerAlign Then
            posLeft -= Me.Graphics.MeasureString(text, New Font(FontName, FontSize + FontSizeFactor, fontAttributes, GraphicsUnit.Pixel)).Width / 2
        End If

        Me.Graphics.DrawString(text, New Font(FontName, FontSize + FontSizeFactor, fontAttributes, GraphicsUnit.Pixel), Brushes.Black, posLeft, posTop)

        ' Divides by UseFactor to check in document units, which relies on the calling method
        ' having set UseFactor first; 42 at factor 4.2 is checked as 10.
        If Not InsideDoc(posTop / Me.UseFactor) Then
        End If

    End Sub

    Public Sub DrawText(ByVal text As String _
                      , ByVal posLeft As Single _
                      , ByVal posTop As Single _
                      , Optional ByVal fontAttributes As FontStyle = FontStyle.Regular _
                      , Optional ByVal rightAlign As Boolean = False _
                      , Optional ByVal centerAlign As Boolean = False _
                      , Optional ByVal useFactor As Boolean = True _
                      , Optional ByVal Color As String = "Black")

        ' Does not move PosTop, so callers place the next line themselves.
        If useFactor Then Me.UseFactor = Me.Factor Else Me.UseFactor = 1

        DrawTextOnPic(text, posLeft * Me.UseFactor, posTop * Me.UseFactor _
                  , fontAttributes, rightAlign, centerAlign)

        ' The print document gets the unscaled position, the colour name and FontSize without
        ' FontSizeFactor.
        Me.PrintDocument.DrawText(text, posLeft, posTop, Color, fontAttributes, FontName _
                                  , FontSize, rightAlign, centerAlign)

        Me.PreviewPictureBox.Refresh()

        If Not InsideDoc(posTop) Then
        End If

    End Sub

    Public Sub DrawTextMulti(ByVal text As String _
                        , ByVal posLeft As Single _
                        , ByVal posYTop As Single _
                        , ByVal maxWidth As Single _
                        , Optional ByVal fontAttributes As FontStyle = FontStyle.Regular _
                        , Optional ByVal rightAlign As Boolean = False _
                        , Optional ByVal centerAlign As Boolean = False _
                        , Optional ByVal useFactor As Boolean = True _
                        , Optional ByVal Color As String = "Black" _
                        , Optional ByVal fontSize As Integer = 8)

        If useFactor Then Me.UseFactor = Me.Factor Else Me.UseFactor = 1

        ' Both targets draw at the shared PosTop cursor. The preview draws the text on one line in
        ' regular style without alignment, while the print document also gets maxWidth, style and
        ' alignment.
        DrawTextOnPic(text, posLeft * Me.UseFactor, Me.PosTop * Me.UseFactor, FontStyle.Regular, False, False)

        Me.PrintDocument.DrawTextMulti(text, posLeft, Me.PosTop, maxWidth, 0, Color, fontAttributes _
                            , FontName, fontSize, rightAlign, centerAlign, False)

        ' Moving the cursor to the print document's LastEndPos makes the next row start below this
        ' text.
        Me.PosTop = Me.PrintDocument.LastEndPos

        Me.PreviewPictureBox.Refresh()

        If Not InsideDoc(Me.PosTop) Then
        End If

    End Sub

    Public Sub DrawReceiptRow(ByVal quantity As Decimal _
                            , ByVal description As String _
                            , ByVal price As Decimal _
                            , ByVal totalPrice As Decimal _
                            , Optional ByVal unit As String = "" _
                            , Optional ByVal discount As Decimal = 0 _
                            , Optional ByVal disountText As String = "rabatt med")

        ' DrawText leaves PosTop unchanged, so the right-aligned total shares the first line of
        ' the description drawn next.
        DrawText(String.Format("{0:0.00}", totalPrice) _
                        , PageWith, PosTop, FontStyle.Regular, True, False, True, "Black")

        ' The description width is PageWith minus 10, that is 58, and this call advances PosTop
        ' past the description.
        DrawTextMulti(description, 0, PosTop _
                        , PageWith - 10 _
                        , FontStyle.Regular, False, False, True, "Black", 8)

        ' A quantity of exactly 1 gets no quantity line.
        If quantity <> 1 Then

            Dim decimals = quantity.ToString

            ' Only a comma is looked for as the decimal separator. Without one, there are no decimals.
            If decimals.IndexOf(",") > 0 Then

                decimals = decimals.Substring(decimals.IndexOf(",") + 1)

            Else

                decimals = ""

            End If

            Dim StringForCount As String = ""

            ' Scans from the end for the last nonzero digit so trailing zeros are dropped: 1,250
            ' gives decimals 250 and keeps 25, two places.
            For b = decimals.Length - 1 To 0 Step -1

                If decimals.Substring(b, 1) <> "0" Then

                    StringForCount = decimals.Substring(0, b + 1)

                    Exit For

                End If

            Next

            ' The count of significant decimals picks the format: 3 prints as 3 and 1,25 with two
            ' places; five or more places fall back to two.
            Select Case StringForCount.Length

                Case 0

                    DrawText(String.Format("{0:0.} {1} * {2:0.00}", quantity, unit, price), 0, PosTop, FontStyle.Regular, False, False, True, "Black")

                Case 1

                    DrawText(String.Format("{0:0.0} {1} * {2:0.00}", quantity, unit, price), 0, PosTop, FontStyle.Regular, False, False, True, "Black")

                Case 2

                    DrawText(String.Format("{0:0.00} {1} * {2:0.00}", quantity, unit, price), 0, PosTop, FontStyle.Regular, False, False, True, "Black")

                Case 3

                    DrawText(String.Format("{0:0.000} {1} * {2:0.00}", quantity, unit, price), 0, PosTop, FontStyle.Regular, False, False, True, "Black")

                Case 4

                    DrawText(String.Format("{0:0.0000} {1} * {2:0.00}", quantity, unit, price), 0, PosTop, FontStyle.Regular, False, False, True, "Black")

                Case Else

                    DrawText(String.Format("{0:0.00} {1} * {2:0.00}", quantity, unit, price), 0, PosTop, FontStyle.Regular, False, False, True, "Black")

            End Select

            ' The quantity line advances the cursor by SpaceBetweenRows only.
            PosTop += SpaceBetweenRows

        End If

        If discount <> 0 Then

            ' The amount is quantity times price minus totalPrice, placed after the text because
            ' {2} comes before {1}: discount 10, quantity 2, price 10 and total 18 give 10.00%
            ' rabatt med 2.00, with the culture's decimal separator.
            DrawText(String.Format("{0:0.00}% {2} {1:0.00}", discount, (quantity * price) - totalPrice, disountText), 0, PosTop, FontStyle.Regular, False, False, True, "Black")

            PosTop += SpaceBetweenRows

        End If

        If Not InsideDoc(PosTop) Then
        End If

    End Sub

    ''' <summary>
    ''' Throws once the position minus PrintDocument.CPI is larger than PageHeight less the top and
    ''' bottom margins; with margins summing to 0 that limit is 118200 by default.
    ''' </summary>
    Private Function InsideDoc(CheckLastRowPos As Single) As Boolean

        If CheckLastRowPos - PrintDocument.CPI > PageHeight - (PrintDocument.TopMargin + PrintDocument.BottomMargin) Then
            Throw New Printing.OutOfPageException
        End If

        Return True

    End Function

End Class
