' Records drawing commands for printed pages and replays them through a
' System.Drawing.Printing.PrintDocument in millimetre units. The Draw methods build PageItem
' values, shift them by the left and top margins, update LastStartPos and LastEndPos, check the
' bottom limit through InsideDoc and append them to the last page or to the page chosen by
' UseThisPage. Pages is a list of per-page lists, filled by the constructor and NewPage. Print,
' PrintDialog and ShowPreview start a job, and the PrintPage handler then draws one stored page
' per event, with CurrentPage stepping through them. Margins are applied when each item is
' recorded, so SetMargins must come before the draw calls it should affect.
Imports System.Drawing.Printing
Imports BelvoDex.Pos.Printing

Public Class PrintDocument

    ''' <summary>
    ''' Created in the constructor and assigned by Print; this controller prints without a progress
    ''' window.
    ''' </summary>
    Private StandardPrintController As System.Drawing.Printing.StandardPrintController = Nothing
    ''' <summary>
    ''' Each element is an ArrayList of PageItem values for one page; the constructor adds the first
    ''' page, so the last-page index used by the Draw methods is valid from the start.
    ''' </summary>
    Public Pages As New ArrayList
    ''' <summary>
    ''' Zero-based index of the page the PrintPage handler draws next; it goes back to 0 after the
    ''' last page so another print or preview starts at the first page.
    ''' </summary>
    Private CurrentPage As Integer = 0
    Public FontName As String = "Arial"
    Public FontSize As Integer = 10
    Public FontAttributes As FontStyle = FontStyle.Regular
    Public Color As String = "black"
    ''' <summary>
    ''' Declared without a type; the constructor overwrites the initial 1 with its PenWidth
    ''' argument, which defaults to 0.
    ''' </summary>
    Public PenWidth = 1
    Public RightAlign As Boolean = False
    Public CenterAlign As Boolean = False
    ''' <summary>
    ''' Extra vertical spacing in millimetres added below each text row when LastEndPos is computed;
    ''' InsideDoc subtracts it once, so the spacing of the last row may reach past the bottom limit.
    ''' </summary>
    Public CPI As Single = 0
    ''' <summary>
    ''' 0 sends new items to the last page; any other value is a 1-based page number, so 3 writes
    ''' into Pages(2).
    ''' </summary>
    Public UseThisPage As Integer = 0
    ''' <summary>
    ''' Both positions are measured from the top margin, not the page edge: after DrawBox(0, 20, 50,
    ''' 30) with TopMargin 10 they hold 20 and 50.
    ''' </summary>
    Public LastEndPos As Single = 0
    Public LastStartPos As Single = 0
    ''' <summary>
    ''' Page size in millimetres, matching the millimetre page unit used for drawing and measuring;
    ''' InsideDoc and text centring read these values, not the printer's paper size.
    ''' </summary>
    Public PageHeight As Single = 297 'A4
    Public PageWidth As Single = 210  'A4
    ''' <summary>
    ''' Left and top margins are added to item positions when items are recorded; right and bottom
    ''' only limit layout widths and heights and place the margin guide lines.
    ''' </summary>
    Private LeftMargin As Single = 0
    Public TopMargin As Single = 0
    Public BottomMargin As Single = 0
    Private RightMargin As Single = 0
    Private ShowMargin As Boolean = False
    ''' <summary>
    ''' Set after the last page of the first full print pass, so the margin guide lines appear in
    ''' that pass only.
    ''' </summary>
    Private showMarginDone As Boolean = False
    Public Dialog As New PrintPreviewDialog
    ''' <summary>
    ''' WithEvents lets PrintDoc_PrintPage handle this object's PrintPage event, which is where
    ''' stored items are actually drawn.
    ''' </summary>
    Public WithEvents Document As New System.Drawing.Printing.PrintDocument

    Public PrintControlDialog As New PrintDialog

    ''' <summary>
    ''' Sets the defaults that Draw calls fall back to when they get an empty color or font name, a
    ''' zero size or pen width, or FontStyle.Regular, then opens the first page.
    ''' </summary>
    Public Sub New(Optional ByVal FontName As String = "Arial", _
                   Optional ByVal FontSize As Integer = 10, _
                   Optional ByVal FontAttributes As FontStyle = FontStyle.Regular, _
                   Optional ByVal Color As String = "Black", _
                   Optional ByVal PenWidth As Single = 0)

        StandardPrintController = New System.Drawing.Printing.StandardPrintController

        Me.FontName = FontName
        Me.FontSize = FontSize
        Me.FontAttributes = FontAttributes
        Me.Color = Color
        Me.PenWidth = PenWidth

        ' Without this first page, Pages(Pages.Count - 1) in the Draw methods would fail.
        NewPage()

    End Sub

    ''' <summary>
    ''' Only stores the values; items already recorded keep the offsets they got when drawn, while
    ''' InsideDoc, DrawTextMulti and the guide lines read the current values.
    ''' </summary>
    Public Sub SetMargins(Optional ByVal left As Single = 0, _
                      Optional ByVal top As Single = 0, _
                      Optional ByVal bottom As Single = 0, _
                      Optional ByVal rightMargin As Single = 0, _
                      Optional showMargin As Boolean = False)

        LeftMargin = left
        TopMargin = top
        BottomMargin = bottom
        Me.ShowMargin = showMargin
        Me.RightMargin = rightMargin
    End Sub

    Public ReadOnly Property TotalPages() As Integer
        Get
            TotalPages = Pages.Count
        End Get
    End Property

    ''' <summary>
    ''' Later Draw calls with UseThisPage = 0 go to this page; resetting the positions lets flowing
    ''' content start again at the top margin.
    ''' </summary>
    Public Sub NewPage()

        Dim PageContent As New ArrayList
        Pages.Add(PageContent)
        LastStartPos = 0
        LastEndPos = 0

    End Sub

    ''' <summary>
    ''' On OK the chosen settings replace the document's and printing starts with the document's
    ''' current print controller; on cancel nothing prints and False is returned.
    ''' </summary>
    Public Function PrintDialog() As Boolean

        If PrintControlDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Document.PrinterSettings = PrintControlDialog.PrinterSettings
            Document.Print()
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' CShort throws OverflowException for counts above 32767.
    ''' </summary>
    Public Sub Print(Optional ByVal Copies As Integer = 1)

        Document.PrintController = StandardPrintController
        Document.PrinterSettings.Copies = CShort(Copies)
        Document.Print()

    End Sub

    ''' <summary>
    ''' Always returns True. Document and Dialog are disposed when the dialog closes and this class
    ''' does not create new ones.
    ''' </summary>
    Public Function ShowPreview() As Boolean

        ' AddMargins clears ShowMargin, so a second preview does not add a second set of guide
        ' items.
        If ShowMargin Then
            AddMargins()
        End If

        Dialog.Document = Document
        Dialog.Location = New Point(0, 0)
        Dialog.ShowDialog()
        Document.Dispose()
        Dialog.Dispose()
        Return True

    End Function

    ''' <summary>
    ''' Each page gets one "Margins" item carrying only a type and pen width; PrintPage draws the
    ''' guide lines from the margin fields. Since PageItem is a structure, each page receives its
    ''' own boxed copy.
    ''' </summary>
    Private Sub AddMargins()

        Dim Rect As New PageItem
        Rect.Type = "Margins"
        Rect.PenWidth = 0.05
        ShowMargin = False

        For i As Integer = 0 To Pages.Count - 1
            Pages(i).Add(Rect)
        Next

    End Sub

    ''' <summary>
    ''' Records a box whose corners are quarter-circle arcs of cornerRadius millimetres; PrintPage
    ''' draws four shortened sides and four arcs.
    ''' </summary>
    Public Sub DrawRoundedBox(posLeft As Single, _
                      posTop As Single, _
                      width As Single, _
                      height As Single, _
                      Optional ByVal Color As String = "", _
                      Optional ByVal PenWidth As Single = 0, Optional cornerRadius As Decimal = 1.5)

        Dim Rect As New PageItem
        Rect.Type = "RoundedBox"
        Rect.posLeft = posLeft + LeftMargin
        Rect.posTop = posTop + TopMargin
        Rect.Width = width
        Rect.Height = height
        Rect.cornerRadius = cornerRadius

        ' A zero pen width or an empty color means the document defaults are used; the same rule
        ' holds in every Draw method.
        If PenWidth > 0 Then
            Rect.PenWidth = PenWidth
        Else
            Rect.PenWidth = Me.PenWidth
        End If

        If Color.Length > 0 Then
            Rect.Color = Color
        Else
            Rect.Color = Me.Color
        End If

        ' As in the other shape methods, the positions are set before the bounds check, so when
        ' InsideDoc throws they already describe the rejected item.
        LastStartPos = posTop
        LastEndPos = Rect.posTop + height - TopMargin

        ' InsideDoc never returns False; an item past the bottom limit raises OutOfPageException
        ' and is not stored.
        If Not InsideDoc(LastEndPos) Then Exit Sub

        ' For UseThisPage outside 1 to Pages.Count the ArrayList indexer throws.
        If UseThisPage = 0 Then
            Pages(Pages.Count - 1).Add(Rect)
        Else
            Pages(UseThisPage - 1).Add(Rect)
        End If

    End Sub

    ''' <summary>
    ''' width and height are offsets from the start point, not end coordinates.
    ''' </summary>
    Public Sub DrawLine(posLeft As Single, _
                    posTop As Single, _
                    width As Single, _
                    height As Single, _
                    Optional ByVal Color As String = "", _
                    Optional ByVal PenWidth As Single = 0)

        Dim Line As New PageItem
        Line.Type = "Line"
        Line.posLeft = posLeft + LeftMargin
        Line.posTop = posTop + TopMargin
        Line.Width = width
        ' Stores the end y without the top margin; PrintPage adds TopMargin back. Example with
        ' TopMargin 10: DrawLine(5, 20, 100, 0) draws from (5 + LeftMargin, 30) to (105 +
        ' LeftMargin, 30).
        Line.Height = height + posTop

        If PenWidth > 0 Then
            Line.PenWidth = PenWidth
        Else
            Line.PenWidth = Me.PenWidth
        End If

        If Color.Length > 0 Then
            Line.Color = Color
        Else
            Line.Color = Me.Color
        End If

        LastStartPos = posTop
        ' Equals posTop + height, the line's lower end relative to the top margin.
        LastEndPos = Line.posTop + height - TopMargin

        If Not InsideDoc(LastEndPos) Then Exit Sub

        If UseThisPage = 0 Then
            Pages(Pages.Count - 1).Add(Line)
        Else
            Pages(UseThisPage - 1).Add(Line)
        End If

    End Sub

    Public Sub DrawBox(posLeft As Single, _
                       posTop As Single, _
                       width As Single, _
                       height As Single, _
                       Optional ByVal Color As String = "", _
                       Optional ByVal PenWidth As Single = 0)

        Dim Rect As New PageItem
        Rect.Type = "Box"
        Rect.posLeft = posLeft + LeftMargin
        Rect.posTop = posTop + TopMargin
        Rect.Width = width
        Rect.Height = height

        If PenWidth > 0 Then
            Rect.PenWidth = PenWidth
        Else
            Rect.PenWidth = Me.PenWidth
        End If

        If Color.Length > 0 Then
            Rect.Color = Color
        Else
            Rect.Color = Me.Color
        End If

        LastStartPos = posTop
        LastEndPos = Rect.posTop + height - TopMargin

        If Not InsideDoc(LastEndPos) Then Exit Sub

        If UseThisPage = 0 Then
            Pages(Pages.Count - 1).Add(Rect)
        Else
            Pages(UseThisPage - 1).Add(Rect)
        End If

    End Sub

    ''' <summary>
    ''' Records one line of text at posTop and sets LastEndPos to the measured line height plus CPI
    ''' below it, so the next row can be placed at LastEndPos. An empty string, 0, FontStyle.Regular
    ''' or False means the document default is used.
    ''' </summary>
    Public Sub DrawText(text As String, _
                  posLeft As Single, _
                  posTop As Single, _
                  Optional ByVal color As String = "", _
                  Optional ByVal fontAttributes As FontStyle = FontStyle.Regular, _
                  Optional ByVal FontName As String = "", _
                  Optional ByVal FontSize As Single = 0, _
                  Optional ByVal rightAlign As Boolean = False, _
                  Optional ByVal centerAlign As Boolean = False)

        LastStartPos = posTop

        Dim Item As New PageItem
        Item.Type = "Text"
        Item.Text = text
        Item.posLeft = posLeft + LeftMargin
        Item.posTop = posTop + TopMargin

        If color.Length > 0 Then
            Item.Color = color
        Else
            Item.Color = Me.Color
        End If

        If FontName.Length > 0 Then
            Item.FontName = FontName
        Else
            Item.FontName = Me.FontName
        End If

        If FontSize > 0 Then
            Item.FontSize = FontSize
        Else
            Item.FontSize = Me.FontSize
        End If

        ' FontStyle.Regular is 0, equal to Nothing, so passing Regular yields Me.FontAttributes.
        If fontAttributes <> Nothing Then
            Item.fontAttributes = fontAttributes
        Else
            Item.fontAttributes = Me.FontAttributes
        End If

        ' Only True overrides; False falls back to the document-wide setting.
        If rightAlign Then
            Item.rightAlign = rightAlign
        Else
            Item.rightAlign = Me.RightAlign
        End If

        If centerAlign Then
            Item.centerAlign = centerAlign
        Else
            Item.centerAlign = Me.CenterAlign
        End If

        ' Empty text is measured as a single space and never stored, so it only advances
        ' LastEndPos by one blank line of the chosen font.
        If text.Length = 0 Then
            Item.Text = " "
            ' Example: posTop 20, a measured height of 4.5 mm and CPI 1 give LastEndPos 25.5.
            LastEndPos = posTop + MeasureText(Item.Text, Item.FontName, Item.FontSize, Item.fontAttributes).Height + CPI
            If Not InsideDoc(LastEndPos) Then Exit Sub
        Else
            LastEndPos = posTop + MeasureText(Item.Text, Item.FontName, Item.FontSize, Item.fontAttributes).Height + CPI
            If Not InsideDoc(LastEndPos) Then Exit Sub

            If UseThisPage = 0 Then
                Pages(Pages.Count - 1).Add(Item)
            Else
                Pages(UseThisPage - 1).Add(Item)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Uses several Drawtext rows to insert text as a a paragraph of preferdwidth
    ''' Will throw an Out-Of-Memory Exception is page is full.
    ''' </summary>
    Public Function DrawTextMulti(ByVal text As String, _
                                  ByVal posLeft As Single, _
                                    ByVal posTop As Single, _
                                    Optional ByVal maxWidth As Single = 0, _
                                    Optional ByVal maxHeight As Single = 0, _
                                    Optional ByVal color As String = "", _
                                    Optional ByVal fontAttributes As FontStyle = FontStyle.Regular, _
                                    Optional ByVal FontName As String = "", _
                                    Optional ByVal FontSize As Single = 0, _
                                    Optional ByVal rightAlign As Boolean = False, _
                                    Optional ByVal centerAlign As Boolean = False, _
                                    Optional ByVal ReturnRowArray As Boolean = False) As ArrayList ' <== with byVal we can redefine text without affecting the calling text or variable. With ByRef text the calling text or variable will change

        'Divide text by line into several classes'

        If FontName.Length = 0 Then FontName = Me.FontName
        ' Nothing compares as 0 for the size and as Regular for the style, so these match
        ' DrawText's fallback rules.
        If FontSize = Nothing Then FontSize = Me.FontSize
        If fontAttributes = Nothing Then fontAttributes = Me.FontAttributes

        ' When rows are only returned, the height limit becomes 10000 mm whatever maxHeight was
        ' passed; otherwise 0 means the room left from posTop to the bottom margin, e.g. 297 - 30
        ' - (10 + 10) = 247 mm for posTop 30.
        If Not ReturnRowArray Then
            If maxHeight = Nothing Then maxHeight = Me.PageHeight - posTop - (Me.TopMargin + Me.BottomMargin)
        Else
            maxHeight = 10000
        End If

        ' 0 means the width from posLeft to the right margin, e.g. 210 - (15 + 15) - 20 = 160 mm
        ' for posLeft 20.
        If maxWidth = Nothing Then maxWidth = Me.PageWidth - (Me.LeftMargin + Me.RightMargin) - posLeft

        'Declare variables down here'
        Dim Leng As Single = 0 'lenght of all text that has been checked for "is too long to fit in one row"
        Dim index As Integer = 0 'index of the word, then of the row, being handled
        ' Words are split on single spaces only, so line breaks and tabs stay inside words and
        ' repeated spaces yield empty words.
        Dim arrText As Array = text.Split(" ") 'array variable that contains all words
        Dim newText As String = "" 'each new text that has passed checking'
        ' Rows are filled greedily: a word joins the current row while the measured width stays
        ' within maxWidth, otherwise the row is closed if its height still fits in maxHeight. If
        ' "one two" measures 35 mm and "one two three" 48 mm with maxWidth 40, row 1 is "one two "
        ' and "three " starts row 2.
        Dim textClasses As New ArrayList

        ' DrawText advances LastEndPos row by row from here; in row-array mode nothing is drawn
        ' and it stays at posTop.
        LastEndPos = posTop

        'check and divide'
        For index = 0 To arrText.Length - 1 'Go through all words 


            'Check lenght of unfinished text with the next word and see if it is lesser than maxWidth'                
            If MeasureText(newText & " " & arrText(index), FontName, FontSize, fontAttributes).Width <= maxWidth Then

                'add to previous words'
                newText &= arrText(index) & " "


            Else 'lenght is longer than maxWidth, then word is making the string longer than allowed. Therefore requested text cannot fit into one row

                'Check Leng string's lenght with maxHeight and se if it is the same or bigger                  
                If Leng + (MeasureText(newText, FontName, FontSize, fontAttributes).Height + CPI) <= maxHeight Then

                    'add up'
                    Leng += MeasureText(newText, FontName, FontSize, fontAttributes).Height + CPI


                    'save text to row'
                    textClasses.Add(newText)

                    'reset newText to only contain word that make the string too long'
                    newText = arrText(index) & " "

                Else 'if not lesser than maxHight then leave it as it is since maxHeight has been reached (or exceeded)'

                    ' The row that did not fit is measured again after the loop and rejected
                    ' again, so it and every later word are dropped.
                    Exit For

                End If

            End If

        Next

        'Then save all unfinished to end of textClasses'
        If newText.Length > 0 Then

            'see if it is still lesser than maxHeight and save remaining text to textClasses'
            If Leng <= maxHeight Then

                ' Leng includes this last row even when it is not added, and that total is what
                ' the page check below tests.
                Leng += MeasureText(newText, FontName, FontSize, fontAttributes).Height + CPI

                If Leng <= maxHeight Then textClasses.Add(newText)

            End If

        End If

        'add text to page'
        If Not ReturnRowArray Then
            ' Tests the block's bottom, posTop + Leng, against the page; InsideDoc raises
            ' OutOfPageException when it overflows, before any row is drawn.
            If InsideDoc(posTop + Leng) Then

                'adding fully divided text lines'
                For index = 0 To textClasses.Count - 1
                    ' Each row starts at the LastEndPos left by the previous row, so row tops are
                    ' spaced by measured height plus CPI.
                    Me.DrawText(textClasses(index), posLeft, Me.LastEndPos, color, fontAttributes, FontName, FontSize, rightAlign, centerAlign)
                Next

            Else

                Throw New System.OutOfMemoryException

            End If

            ' LastStartPos marks the top of the whole block while LastEndPos keeps the bottom of
            ' the last row; this branch returns Nothing.
            Me.LastStartPos = posTop

        Else


            Me.LastStartPos = posTop

            ' Returns the row strings, each ending with a space, without drawing or checking the
            ' page.
            Return textClasses

        End If
    End Function

    ''' <summary>
    ''' Records text drawn top to bottom; unlike the other Draw methods it does no bounds check and
    ''' leaves LastStartPos and LastEndPos unchanged.
    ''' </summary>
    Public Sub DrawTextVertical(text As String, _
              posLeft As Single, _
              posTop As Single, _
              Optional ByVal color As String = "", _
              Optional ByVal fontAttributes As FontStyle = FontStyle.Regular, _
              Optional ByVal FontName As String = "", _
              Optional ByVal FontSize As Single = 0, _
              Optional ByVal rightAlign As Boolean = False, _
              Optional ByVal centerAlign As Boolean = False, _
              Optional ByVal SaveLastEndPos As Boolean = True)

        Dim Item As New PageItem
        Item.Type = "VerticalText"
        Item.Text = text
        Item.posLeft = posLeft + LeftMargin
        Item.posTop = posTop + TopMargin

        If color.Length > 0 Then
            Item.Color = color
        Else
            Item.Color = Me.Color
        End If

        If FontName.Length > 0 Then
            Item.FontName = FontName
        Else
            Item.FontName = Me.FontName
        End If

        If FontSize > 0 Then
            Item.FontSize = FontSize
        Else
            Item.FontSize = Me.FontSize
        End If

        If fontAttributes <> Nothing Then
            Item.fontAttributes = fontAttributes
        Else
            Item.fontAttributes = Me.FontAttributes
        End If

        If rightAlign Then
            Item.rightAlign = rightAlign
        Else
            Item.rightAlign = Me.RightAlign
        End If

        If centerAlign Then
            Item.centerAlign = centerAlign
        Else
            Item.centerAlign = Me.CenterAlign
        End If


        If UseThisPage = 0 Then
            Pages(Pages.Count - 1).Add(Item)
        Else
            Pages(UseThisPage - 1).Add(Item)
        End If


    End Sub

    ''' <summary>
    ''' The image is stored by reference and drawn at print time, so it must not be disposed before
    ''' printing is done.
    ''' </summary>
    Public Sub DrawImage(posLeft As Single, ByVal posTop As Single, ByVal image As Image)

        Dim Img As New PageItem
        Img.Type = "Image"
        Img.posLeft = posLeft + LeftMargin
        Img.posTop = posTop + TopMargin
        Img.Image = image

        LastStartPos = posTop
        ' Converts pixel height to millimetres using the image's resolution. Example: 100 px at 96
        ' dpi gives 100 / 96 * 25.4 = 26.46 mm.
        LastEndPos = Img.posTop + (image.Height / image.VerticalResolution * 25.4) - TopMargin

        If Not InsideDoc(LastEndPos) Then Exit Sub

        If UseThisPage = 0 Then
            Pages(Pages.Count - 1).Add(Img)
        Else
            Pages(UseThisPage - 1).Add(Img)
        End If

    End Sub

    ''' <summary>
    ''' Runs once per printed or previewed page: draws Pages(CurrentPage) in the order items were
    ''' added, so later items paint over earlier ones, then advances CurrentPage or, on the last
    ''' page, ends the job and rewinds to page 0.
    ''' </summary>
    Private Sub PrintDoc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Document.PrintPage
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' PageItem is a structure, so each pagecontent is a copy; the placeholder replacement and
        ' alignment shifts below change only that copy, and a later pass starts again from the
        ' stored values.
        For Each pagecontent As PageItem In Pages(CurrentPage)
            If pagecontent.Type = "Box" Then
                Dim pen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.FromName(pagecontent.Color), pagecontent.PenWidth)
                e.Graphics.DrawRectangle(pen, pagecontent.posLeft, pagecontent.posTop, pagecontent.Width, pagecontent.Height)
                pen.Dispose()
            ElseIf pagecontent.Type = "RoundedBox" Then
                Dim pen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.FromName(pagecontent.Color), pagecontent.PenWidth)

                ' Each straight side is shortened by cornerRadius at both ends, leaving gaps that
                ' the arcs below fill.
                e.Graphics.DrawLine(pen, pagecontent.posLeft + pagecontent.cornerRadius, pagecontent.posTop, pagecontent.Width + pagecontent.posLeft - pagecontent.cornerRadius, pagecontent.posTop)
                e.Graphics.DrawLine(pen, pagecontent.posLeft, pagecontent.posTop + pagecontent.cornerRadius, pagecontent.posLeft, pagecontent.posTop + pagecontent.Height - pagecontent.cornerRadius)
                e.Graphics.DrawLine(pen, pagecontent.posLeft + pagecontent.Width, pagecontent.posTop + pagecontent.cornerRadius, pagecontent.posLeft + pagecontent.Width, pagecontent.posTop + pagecontent.Height - pagecontent.cornerRadius)
                e.Graphics.DrawLine(pen, pagecontent.posLeft + pagecontent.cornerRadius, pagecontent.Height + pagecontent.posTop, pagecontent.Width + pagecontent.posLeft - pagecontent.cornerRadius, pagecontent.Height + pagecontent.posTop)

                ' Each arc is a quarter circle inside a 2 × cornerRadius square at one corner;
                ' angles run clockwise from the positive x axis, so 180 to 270 is the top-left
                ' corner.
                e.Graphics.DrawArc(pen, pagecontent.posLeft, pagecontent.posTop, pagecontent.cornerRadius * 2, pagecontent.cornerRadius * 2, 180, 90)
                e.Graphics.DrawArc(pen, pagecontent.Width + pagecontent.posLeft - (pagecontent.cornerRadius * 2), pagecontent.posTop, pagecontent.cornerRadius * 2, pagecontent.cornerRadius * 2, 270, 90)
                e.Graphics.DrawArc(pen, pagecontent.posLeft, pagecontent.Height + pagecontent.posTop - (pagecontent.cornerRadius * 2), pagecontent.cornerRadius * 2, pagecontent.cornerRadius * 2, 90, 90)
                e.Graphics.DrawArc(pen, pagecontent.Width + pagecontent.posLeft - (pagecontent.cornerRadius * 2), pagecontent.Height + pagecontent.posTop - (pagecontent.cornerRadius * 2), pagecontent.cornerRadius * 2, pagecontent.cornerRadius * 2, 0, 90)
                pen.Dispose()

            ElseIf pagecontent.Type = "Line" Then
                Dim pen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.FromName(pagecontent.Color), pagecontent.PenWidth)
                ' The end point is posLeft + Width across and the stored Height plus TopMargin
                ' down; see DrawLine.
                e.Graphics.DrawLine(pen, pagecontent.posLeft, pagecontent.posTop, pagecontent.posLeft + pagecontent.Width, pagecontent.Height + Me.TopMargin)
                pen.Dispose()
            ElseIf pagecontent.Type = "Image" Then
                e.Graphics.DrawImage(pagecontent.Image, pagecontent.posLeft, pagecontent.posTop)
            ElseIf pagecontent.Type = "Text" Then
                ' With a debugger attached, a text item using the font name "Control" pauses
                ' execution here.
                If Debugger.IsAttached Then
                    If pagecontent.FontName = "Control" Then
                        Debugger.Break()
                    End If
                End If
                Dim font As Font
                If pagecontent.fontAttributes <> Nothing Then
                    ' A size of 0 becomes 10; font sizes are in points even though the page unit
                    ' is millimetres.
                    font = New Font(pagecontent.FontName, IIf(pagecontent.FontSize = Nothing, 10, pagecontent.FontSize), pagecontent.fontAttributes)
                Else
                    font = New Font(pagecontent.FontName, IIf(pagecontent.FontSize = Nothing, 10, pagecontent.FontSize))
                End If
                ' Example: on the second of three pages "Page %PAGENUM% of %PAGECOUNT%" prints
                ' "Page 2 of 3".
                pagecontent.Text = pagecontent.Text.Replace("%PAGENUM%", CurrentPage + 1).Replace("%PAGECOUNT%", Pages.Count)
                Dim brush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromName(pagecontent.Color))
                ' With right alignment posLeft is the right edge: a 30 mm wide string at posLeft
                ' 180 starts at 150.
                If pagecontent.rightAlign Then pagecontent.posLeft = pagecontent.posLeft - e.Graphics.MeasureString(pagecontent.Text, font).Width
                ' Centring adds half the free page width to posLeft, so with posLeft 0 and no left
                ' margin a 50 mm string on a 210 mm page starts at 80; a non-zero posLeft shifts
                ' it by that amount.
                If pagecontent.centerAlign Then pagecontent.posLeft = pagecontent.posLeft + ((PageWidth - e.Graphics.MeasureString(pagecontent.Text, font).Width) / 2)

                Using sf As New StringFormat
                    e.Graphics.DrawString(pagecontent.Text, font, brush, pagecontent.posLeft, pagecontent.posTop, sf)
                End Using
                font.Dispose()
                brush.Dispose()
            ElseIf pagecontent.Type = "VerticalText" Then
                Dim font As Font
                If pagecontent.fontAttributes <> Nothing Then
                    font = New Font(pagecontent.FontName, IIf(pagecontent.FontSize = Nothing, 10, pagecontent.FontSize), pagecontent.fontAttributes)
                Else
                    font = New Font(pagecontent.FontName, IIf(pagecontent.FontSize = Nothing, 10, pagecontent.FontSize))
                End If
                pagecontent.Text = pagecontent.Text.Replace("%PAGENUM%", CurrentPage + 1).Replace("%PAGECOUNT%", Pages.Count)
                Dim brush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromName(pagecontent.Color))
                If pagecontent.rightAlign Then pagecontent.posLeft = pagecontent.posLeft - e.Graphics.MeasureString(pagecontent.Text, font).Width
                ' Vertical text centres on posLeft itself, shifting left by half the measured
                ' width, unlike the page-wide centring for normal text.
                If pagecontent.centerAlign Then pagecontent.posLeft = pagecontent.posLeft - (e.Graphics.MeasureString(pagecontent.Text, font).Width / 2)

                Dim format As New StringFormat
                format.FormatFlags = StringFormatFlags.DirectionVertical

                e.Graphics.DrawString(pagecontent.Text, font, brush, pagecontent.posLeft, pagecontent.posTop, format)
                format.Dispose()
                font.Dispose()
                brush.Dispose()
            ElseIf pagecontent.Type = "Margins" And Not showMarginDone Then
                Dim pen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.LightGray, pagecontent.PenWidth)

                e.Graphics.DrawLine(pen, Me.LeftMargin, 0, Me.LeftMargin, e.PageBounds.Height)
                e.Graphics.DrawLine(pen, 0, Me.TopMargin, e.PageBounds.Width, Me.TopMargin)
                e.Graphics.DrawLine(pen, 0, Me.PageHeight - Me.BottomMargin, e.PageBounds.Width, Me.PageHeight - Me.BottomMargin)
                e.Graphics.DrawLine(pen, Me.PageWidth - Me.RightMargin, 0, Me.PageWidth - Me.RightMargin, Me.PageHeight)
                pen.Dispose()

            End If

        Next

        ' showMarginDone is set only after the whole last page, so every page of the first pass
        ' shows its guides.
        If CurrentPage = Pages.Count - 1 Then
            e.HasMorePages = False
            CurrentPage = 0
            showMarginDone = True
        Else
            CurrentPage += 1
            e.HasMorePages = True
        End If

    End Sub

    ''' <summary>
    ''' Measures in millimetres on a 1×1 bitmap so results share PrintPage's unit; a new font,
    ''' bitmap and graphics are made and disposed per call, and DrawTextMulti calls this at least
    ''' once per word.
    ''' </summary>
    Public Function MeasureText(ByVal text As String, ByVal FontName As String, ByVal FontSize As Single, ByVal fontAttributes As FontStyle) As SizeF
        Dim Font As Font
        Font = New Font(FontName, FontSize, fontAttributes)
        Dim bitmap As New Bitmap(1, 1, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Dim graphics As Graphics = Graphics.FromImage(bitmap)
        graphics.PageUnit = GraphicsUnit.Millimeter
        Dim size As SizeF = graphics.MeasureString(text, Font)
        graphics.Dispose()
        bitmap.Dispose()
        Font.Dispose()
        Return size
    End Function

    ''' <summary>
    ''' Example: with PageHeight 297 and top and bottom margins of 10, the limit is 277; a position
    ''' of 278 with CPI 0 throws OutOfPageException, while 278 with CPI 2 passes because 276 ≤ 277.
    ''' </summary>
    Private Function InsideDoc(ByVal CheckLastRowPos As Single) As Boolean

        If CheckLastRowPos - Me.CPI > Me.PageHeight - (Me.TopMargin + Me.BottomMargin) Then

            Throw New OutOfPageException

        End If

        Return True
    End Function

    ''' <summary>
    ''' Same test as InsideDoc but returns False instead of throwing, for callers that check a
    ''' position before drawing.
    ''' </summary>
    Public Function InsideDoument(ByVal CheckLastRowPos As Single) As Boolean

        If CheckLastRowPos - Me.CPI > Me.PageHeight - (Me.TopMargin + Me.BottomMargin) Then

            Return False

        End If

        Return True

    End Function

    ''' <summary>
    ''' One recorded drawing command; Type selects which fields PrintPage reads, and posLeft and
    ''' posTop already include the left and top margins.
    ''' </summary>
    Public Structure PageItem
        Public FontName As String
        Public FontSize As Single
        Public FontBold As Boolean
        Public FontUnderline As Boolean
        Public FontItalic As Boolean
        Public Text As String
        Public Name As String
        Public Left As Single
        Public Top As Single
        Public Height As Single
        Public Width As Single
        Public HCI As Single
        Public VCI As Single
        Public CharWidth As Single
        Public LineHeight As Single
        Public Points As Single
        Public PenWidth As Single
        Public Color As String
        Public Type As String
        Public Image As Image
        Public fontAttributes As FontStyle
        Public posTop, posLeft As Single
        Public rightAlign, centerAlign As Boolean
        Public cornerRadius As Decimal
    End Structure

End Class
