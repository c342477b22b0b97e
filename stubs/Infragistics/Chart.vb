' Stand-in for the Infragistics Windows Forms controls: the chart (Infragistics.Win.UltraWinChart,
' Infragistics.UltraChart.Shared.Styles and Infragistics.UltraChart.Resources.Appearance).
' It draws a plain column, bar, line or area chart of its bound table; styling is accepted and ignored.

Imports System.Drawing.Drawing2D

Namespace Infragistics.UltraChart.Shared.Styles

  Public Enum ChartType
    AreaChart = 0
    BarChart = 1
    ColumnChart = 2
    LineChart = 3
    PieChart = 4
    AreaChart3D = 8
    BarChart3D = 9
    ColumnChart3D = 10
    LineChart3D = 11
  End Enum

  Public Enum TextOrientation
    Horizontal
    VerticalLeftFacing
    VerticalRightFacing
    Custom
  End Enum

  Public Enum LineDrawStyle
    Solid
    Dash
    DashDot
    DashDotDot
    Dot
  End Enum

  Public Enum AxisLabelLayoutBehaviors
    None
    Auto
    UseCollection
  End Enum

  Public Enum AxisTickStyle
    Percentage
    DataInterval
    Smart
  End Enum

  Public Enum ColorModels
    LinearRange
    CustomLinear
    CustomRandom
    PureRandom
    CustomSkin
    Office2007Style
  End Enum

  Public Enum LegendLocation
    Left
    Right
    Top
    Bottom
  End Enum

  Public Enum PaintElementType
    None
    SolidFill
    Gradient
    Hatch
    Image
    CustomBrush
  End Enum

End Namespace

Namespace Infragistics.UltraChart.Resources.Appearance

  Public Class PaintElement
    Public Property ElementType As Infragistics.UltraChart.Shared.Styles.PaintElementType
    Public Property Fill As Color
    Public Property FillStopColor As Color
    Public Property Stroke As Color
  End Class

  Public Class GradientEffect
    Public Property Enabled As Boolean = True
  End Class

  Public Class EffectsCollection
    Inherits List(Of Object)
  End Class

  Public Class EffectsAppearance
    Public ReadOnly Property Effects As New EffectsCollection
  End Class

  Public Class LabelLayout
    Public Property Behavior As Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors
  End Class

  Public Class AxisSeriesLabelAppearance
    Public Property Font As Font
    Public Property FontColor As Color
    Public Property FormatString As String
    Public Property HorizontalAlign As StringAlignment
    Public Property VerticalAlign As StringAlignment
    Public Property Orientation As Infragistics.UltraChart.Shared.Styles.TextOrientation
    Public Property Visible As Boolean = True
    Public ReadOnly Property Layout As New LabelLayout
  End Class

  Public Class AxisLabelAppearance
    Inherits AxisSeriesLabelAppearance
    Public Property ItemFormatString As String = "<ITEM_LABEL>"
    Public ReadOnly Property SeriesLabels As New AxisSeriesLabelAppearance
  End Class

  Public Class GridLinesAppearance
    Public Property AlphaLevel As Byte
    Public Property Color As Color
    Public Property DrawStyle As Infragistics.UltraChart.Shared.Styles.LineDrawStyle
    Public Property Visible As Boolean
  End Class

  Public Class AxisItem
    Public Property Visible As Boolean = True
    Public Property Extent As Integer
    Public Property LineThickness As Integer = 1
    Public Property TickmarkInterval As Double
    Public Property TickmarkStyle As Infragistics.UltraChart.Shared.Styles.AxisTickStyle
    Public ReadOnly Property Labels As New AxisLabelAppearance
    Public ReadOnly Property MajorGridLines As New GridLinesAppearance
    Public ReadOnly Property MinorGridLines As New GridLinesAppearance
  End Class

  Public Class LegendAppearance
    Public Property Visible As Boolean
    Public Property Location As Infragistics.UltraChart.Shared.Styles.LegendLocation = Infragistics.UltraChart.Shared.Styles.LegendLocation.Right
    Public Property BorderColor As Color
    Public Property SpanPercentage As Integer = 25
  End Class

  Public Class AxisAppearance
    Public Property BackColor As Color
    Public Property PE As PaintElement
    Public ReadOnly Property X As New AxisItem
    Public ReadOnly Property Y As New AxisItem
    Public ReadOnly Property Z As New AxisItem
    Public ReadOnly Property X2 As New AxisItem
    Public ReadOnly Property Y2 As New AxisItem
    Public ReadOnly Property Z2 As New AxisItem
  End Class

  Public Class ColorAppearance
    Public Property AlphaLevel As Byte = 255
    Public Property ColorBegin As Color = Color.SteelBlue
    Public Property ColorEnd As Color = Color.DarkBlue
    Public Property ModelStyle As Infragistics.UltraChart.Shared.Styles.ColorModels
    Public Property CustomPalette As Color()
  End Class

  Public Class BorderAppearance
    Public Property Thickness As Integer
  End Class

  Public Class TitleAppearance
    Public Property Visible As Boolean
    Public Property Text As String = ""
    Public Property FontColor As Color = Color.Black
    Public Property HorizontalAlign As StringAlignment
  End Class

  Public Class TooltipsAppearance
    Public Property HighlightFillColor As Color
    Public Property HighlightOutlineColor As Color
  End Class

  Public Class DataAppearance
    Public Property ZeroAligned As Boolean
    Public Property SwapRowsAndColumns As Boolean
  End Class

End Namespace

Namespace Infragistics.Win.UltraWinChart

  ''' <summary>
  ''' Draws its DataSource: the first text or date column labels the items, every numeric column is a
  ''' series (or, with Data.SwapRowsAndColumns, every row is an item of one series per numeric column).
  ''' </summary>
  Public Class UltraChart
    Inherits Control
    Implements ISupportInitialize

    Public Sub New()
      SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
      BackColor = Color.White
    End Sub

    Public Property ChartType As Infragistics.UltraChart.Shared.Styles.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.ColumnChart
    Public Property DataSource As Object
    Public Property BorderStyle As BorderStyle
    Public ReadOnly Property Axis As New Infragistics.UltraChart.Resources.Appearance.AxisAppearance
    Public ReadOnly Property ColorModel As New Infragistics.UltraChart.Resources.Appearance.ColorAppearance
    Public ReadOnly Property Border As New Infragistics.UltraChart.Resources.Appearance.BorderAppearance
    Public ReadOnly Property TitleTop As New Infragistics.UltraChart.Resources.Appearance.TitleAppearance
    Public ReadOnly Property Tooltips As New Infragistics.UltraChart.Resources.Appearance.TooltipsAppearance
    Public ReadOnly Property Effects As New Infragistics.UltraChart.Resources.Appearance.EffectsAppearance
    Public ReadOnly Property Data As New Infragistics.UltraChart.Resources.Appearance.DataAppearance
    Public ReadOnly Property Legend As New Infragistics.UltraChart.Resources.Appearance.LegendAppearance

    Public Sub DataBind()
      Invalidate()
    End Sub

    Public Sub CopyToClipboard()
      Using bmp As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
        DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
        Clipboard.SetImage(bmp)
      End Using
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Private Function GetTable() As DataTable
      If TypeOf DataSource Is DataTable Then Return DirectCast(DataSource, DataTable)
      If TypeOf DataSource Is DataView Then Return DirectCast(DataSource, DataView).ToTable
      Return Nothing
    End Function

    ''' <summary>The item labels and one value list per series.</summary>
    Friend Sub GetSeries(ByRef labels As List(Of String), ByRef series As List(Of KeyValuePair(Of String, Double())))
      labels = New List(Of String)
      series = New List(Of KeyValuePair(Of String, Double()))
      Dim table = GetTable()
      If table Is Nothing Then Exit Sub
      Dim labelColumn As DataColumn = Nothing
      Dim valueColumns As New List(Of DataColumn)
      For Each c As DataColumn In table.Columns
        Select Case Type.GetTypeCode(c.DataType)
          Case TypeCode.Decimal, TypeCode.Double, TypeCode.Single, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Byte
            valueColumns.Add(c)
          Case Else
            If labelColumn Is Nothing Then labelColumn = c
        End Select
      Next
      For Each r As DataRow In table.Rows
        labels.Add(If(labelColumn Is Nothing, "", FormatLabel(r(labelColumn))))
      Next
      For Each c In valueColumns
        Dim values(table.Rows.Count - 1) As Double
        For i = 0 To table.Rows.Count - 1
          If Not IsDBNull(table.Rows(i)(c)) Then values(i) = Convert.ToDouble(table.Rows(i)(c))
        Next
        series.Add(New KeyValuePair(Of String, Double())(c.ColumnName, values))
      Next
    End Sub

    Private Function FormatLabel(value As Object) As String
      If IsDBNull(value) Then Return ""
      Dim format = If(ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.BarChart OrElse ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.BarChart3D, Axis.Y, Axis.X).Labels.ItemFormatString
      If TypeOf value Is Date AndAlso format IsNot Nothing AndAlso format.StartsWith("<ITEM_LABEL:") Then
        Return DirectCast(value, Date).ToString(format.Substring(12).TrimEnd(">"c))
      End If
      Return value.ToString
    End Function

    Private Function SeriesColor(index As Integer, count As Integer) As Color
      If ColorModel.CustomPalette IsNot Nothing AndAlso ColorModel.CustomPalette.Length > 0 Then Return ColorModel.CustomPalette(index Mod ColorModel.CustomPalette.Length)
      Dim f = If(count <= 1, 0.0, index / (count - 1))
      Dim a = ColorModel.ColorBegin, b = ColorModel.ColorEnd
      Return Color.FromArgb(CInt(a.R + (CInt(b.R) - a.R) * f), CInt(a.G + (CInt(b.G) - a.G) * f), CInt(a.B + (CInt(b.B) - a.B) * f))
    End Function

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
      MyBase.OnPaint(e)
      Dim g = e.Graphics
      g.SmoothingMode = SmoothingMode.AntiAlias
      Dim top = 4
      If TitleTop.Visible AndAlso TitleTop.Text.Length > 0 Then
        Using b As New SolidBrush(TitleTop.FontColor)
          g.DrawString(TitleTop.Text, Font, b, New RectangleF(0, 2, Width, Font.Height + 2), New StringFormat With {.Alignment = TitleTop.HorizontalAlign})
        End Using
        top += Font.Height + 4
      End If
      Dim labels As List(Of String) = Nothing, series As List(Of KeyValuePair(Of String, Double())) = Nothing
      GetSeries(labels, series)
      If labels.Count = 0 OrElse series.Count = 0 Then Exit Sub
      Dim max = Math.Max(0, series.Max(Function(s) If(s.Value.Length = 0, 0, s.Value.Max)))
      Dim min = Math.Min(0, series.Min(Function(s) If(s.Value.Length = 0, 0, s.Value.Min)))
      If max = min Then max = min + 1
      Dim isBar = ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.BarChart OrElse ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.BarChart3D
      Dim isLine = ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.LineChart OrElse ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.LineChart3D
      Dim isArea = ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.AreaChart OrElse ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.AreaChart3D
      Dim plot As New Rectangle(If(isBar, Math.Max(Axis.Y.Extent, 60), Math.Max(Axis.Y.Extent, 50)), top, 0, 0)
      Dim legendHeight = If(Legend.Visible, Font.Height + 6, 0)
      plot.Width = Width - plot.X - 10
      plot.Height = Height - top - Math.Max(Axis.X.Extent, 20) - legendHeight
      If plot.Width < 10 OrElse plot.Height < 10 Then Exit Sub
      Dim n = labels.Count
      Using axisPen As New Pen(Color.DimGray), textBrush As New SolidBrush(Color.DimGray), small As New Font(Font.FontFamily, 7)
        g.DrawRectangle(axisPen, plot)
        Dim slot = If(isBar, plot.Height, plot.Width) / CDbl(n)
        Dim valueToPos = Function(v As Double) As Single
                           If isBar Then Return CSng(plot.X + (v - min) / (max - min) * plot.Width)
                           Return CSng(plot.Bottom - (v - min) / (max - min) * plot.Height)
                         End Function
        g.DrawString(max.ToString("0.##"), small, textBrush, If(isBar, plot.Right - 30, 2), If(isBar, plot.Bottom + 2, plot.Y))
        g.DrawString(min.ToString("0.##"), small, textBrush, If(isBar, plot.X, 2), If(isBar, plot.Bottom + 2, plot.Bottom - small.Height))
        For i = 0 To n - 1
          Dim p = If(isBar, plot.Y, plot.X) + slot * i
          If isBar Then
            g.DrawString(labels(i), small, textBrush, New RectangleF(0, CSng(p), plot.X - 2, CSng(slot)), New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center})
          ElseIf n <= 40 OrElse i Mod CInt(Math.Ceiling(n / 40.0)) = 0 Then
            g.DrawString(labels(i), small, textBrush, New RectangleF(CSng(p), plot.Bottom + 2, CSng(Math.Max(slot, 60)), small.Height + 2))
          End If
        Next
        For s = 0 To series.Count - 1
          Dim values = series(s).Value
          Using brush As New SolidBrush(Color.FromArgb(ColorModel.AlphaLevel, SeriesColor(s, series.Count))), pen As New Pen(SeriesColor(s, series.Count), 2)
            If isLine OrElse isArea Then
              Dim pts(n - 1) As PointF
              For i = 0 To n - 1
                pts(i) = New PointF(CSng(plot.X + slot * (i + 0.5)), valueToPos(values(i)))
              Next
              If isArea AndAlso n > 1 Then
                Dim poly = New List(Of PointF)(pts)
                poly.Add(New PointF(pts(n - 1).X, valueToPos(Math.Max(min, 0))))
                poly.Add(New PointF(pts(0).X, valueToPos(Math.Max(min, 0))))
                g.FillPolygon(brush, poly.ToArray)
              ElseIf n > 1 Then
                g.DrawLines(pen, pts)
              Else
                g.FillEllipse(brush, pts(0).X - 3, pts(0).Y - 3, 6, 6)
              End If
            Else
              Dim w = slot * 0.8 / series.Count
              For i = 0 To n - 1
                Dim start = valueToPos(Math.Max(min, 0)), stop1 = valueToPos(values(i))
                Dim offset = CSng((If(isBar, plot.Y, plot.X) + slot * i) + slot * 0.1 + w * s)
                If isBar Then
                  g.FillRectangle(brush, Math.Min(start, stop1), offset, Math.Abs(stop1 - start), CSng(w))
                Else
                  g.FillRectangle(brush, offset, Math.Min(start, stop1), CSng(w), Math.Abs(stop1 - start))
                End If
              Next
            End If
          End Using
        Next
        If Legend.Visible Then
          ' One coloured square and the series' name for each series, under the chart.
          Dim x = CSng(plot.X)
          For s = 0 To series.Count - 1
            Using brush As New SolidBrush(SeriesColor(s, series.Count))
              g.FillRectangle(brush, x, Height - legendHeight + 3, 10, 10)
            End Using
            g.DrawString(series(s).Key, Font, textBrush, x + 14, Height - legendHeight + 1)
            x += 24 + g.MeasureString(series(s).Key, Font).Width
          Next
        End If
      End Using
    End Sub
  End Class

End Namespace
