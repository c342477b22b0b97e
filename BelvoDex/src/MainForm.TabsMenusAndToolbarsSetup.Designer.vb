Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim GradientEffect7 As Infragistics.UltraChart.Resources.Appearance.GradientEffect = New Infragistics.UltraChart.Resources.Appearance.GradientEffect()
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab12 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab13 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab14 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab15 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab16 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab17 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab18 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab19 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab20 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab21 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab22 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab23 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab24 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab25 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab26 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab27 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab28 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab29 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab30 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraChart1.Axis.X.Labels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.UltraChart1.Axis.X.Labels.Orientation = CType(0, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.FormatString = ""
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.Orientation = CType(0, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.X.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.X.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.X.Labels.Visible = True
        Me.UltraChart1.Axis.X.LineThickness = 1
        Me.UltraChart1.Axis.X.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.X.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.X.MajorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.UltraChart1.Axis.X.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.X.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.X.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.X.MinorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.UltraChart1.Axis.X.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.X.TickmarkStyle = CType(2, Infragistics.UltraChart.Shared.Styles.AxisTickStyle)
        Me.UltraChart1.Axis.X.Visible = True
        Me.UltraChart1.Axis.X2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.X2.Labels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.X2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.UltraChart1.Axis.X2.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.UltraChart1.Axis.X2.Labels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.UltraChart1.Axis.X2.Labels.Orientation = CType(0, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.FormatString = ""
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.Orientation = CType(0, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.X2.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.X2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.X2.Labels.Visible = False
        Me.UltraChart1.Axis.X2.LineThickness = 1
        Me.UltraChart1.Axis.X2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.X2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.X2.MajorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.UltraChart1.Axis.X2.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.X2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.X2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.X2.MinorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.UltraChart1.Axis.X2.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.X2.TickmarkStyle = CType(2, Infragistics.UltraChart.Shared.Styles.AxisTickStyle)
        Me.UltraChart1.Axis.X2.Visible = False
        Me.UltraChart1.Axis.Y.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Y.Labels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.Y.Labels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.UltraChart1.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.UltraChart1.Axis.Y.Labels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.UltraChart1.Axis.Y.Labels.Orientation = CType(2, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.FormatString = ""
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Far
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.Orientation = CType(2, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Y.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.Y.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Y.Labels.Visible = True
        Me.UltraChart1.Axis.Y.LineThickness = 1
        Me.UltraChart1.Axis.Y.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Y.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.Y.MajorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.UltraChart1.Axis.Y.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.Y.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Y.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.Y.MinorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.UltraChart1.Axis.Y.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.Y.TickmarkInterval = 40
        Me.UltraChart1.Axis.Y.TickmarkStyle = CType(2, Infragistics.UltraChart.Shared.Styles.AxisTickStyle)
        Me.UltraChart1.Axis.Y.Visible = True
        Me.UltraChart1.Axis.Y2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Y2.Labels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.Y2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.UltraChart1.Axis.Y2.Labels.ItemFormatString = "<DATA_VALUE:00.##>"
        Me.UltraChart1.Axis.Y2.Labels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.UltraChart1.Axis.Y2.Labels.Orientation = CType(2, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.FormatString = ""
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.Orientation = CType(2, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Y2.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.Y2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Y2.Labels.Visible = False
        Me.UltraChart1.Axis.Y2.LineThickness = 1
        Me.UltraChart1.Axis.Y2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Y2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.Y2.MajorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.UltraChart1.Axis.Y2.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.Y2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Y2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.Y2.MinorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.UltraChart1.Axis.Y2.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.Y2.TickmarkInterval = 40
        Me.UltraChart1.Axis.Y2.TickmarkStyle = CType(2, Infragistics.UltraChart.Shared.Styles.AxisTickStyle)
        Me.UltraChart1.Axis.Y2.Visible = False
        Me.UltraChart1.Axis.Z.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Z.Labels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.Z.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.UltraChart1.Axis.Z.Labels.ItemFormatString = ""
        Me.UltraChart1.Axis.Z.Labels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.UltraChart1.Axis.Z.Labels.Orientation = CType(2, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.FontColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.Orientation = CType(2, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Z.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.Z.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Z.Labels.Visible = True
        Me.UltraChart1.Axis.Z.LineThickness = 1
        Me.UltraChart1.Axis.Z.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Z.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.Z.MajorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.UltraChart1.Axis.Z.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.Z.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Z.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.Z.MinorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.UltraChart1.Axis.Z.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.Z.TickmarkStyle = CType(2, Infragistics.UltraChart.Shared.Styles.AxisTickStyle)
        Me.UltraChart1.Axis.Z.Visible = False
        Me.UltraChart1.Axis.Z2.Labels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Z2.Labels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.Z2.Labels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.UltraChart1.Axis.Z2.Labels.ItemFormatString = "<ITEM_LABEL>"
        Me.UltraChart1.Axis.Z2.Labels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.UltraChart1.Axis.Z2.Labels.Orientation = CType(2, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.Font = New System.Drawing.Font("Verdana", 7.0!)
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.FontColor = System.Drawing.Color.Gray
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.HorizontalAlign = System.Drawing.StringAlignment.Near
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.Layout.Behavior = CType(0, Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors)
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.Orientation = CType(2, Infragistics.UltraChart.Shared.Styles.TextOrientation)
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Z2.Labels.SeriesLabels.Visible = True
        Me.UltraChart1.Axis.Z2.Labels.VerticalAlign = System.Drawing.StringAlignment.Center
        Me.UltraChart1.Axis.Z2.Labels.Visible = False
        Me.UltraChart1.Axis.Z2.LineThickness = 1
        Me.UltraChart1.Axis.Z2.MajorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Z2.MajorGridLines.Color = System.Drawing.Color.Gainsboro
        Me.UltraChart1.Axis.Z2.MajorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.UltraChart1.Axis.Z2.MajorGridLines.Visible = True
        Me.UltraChart1.Axis.Z2.MinorGridLines.AlphaLevel = CType(255, Byte)
        Me.UltraChart1.Axis.Z2.MinorGridLines.Color = System.Drawing.Color.LightGray
        Me.UltraChart1.Axis.Z2.MinorGridLines.DrawStyle = CType(4, Infragistics.UltraChart.Shared.Styles.LineDrawStyle)
        Me.UltraChart1.Axis.Z2.MinorGridLines.Visible = False
        Me.UltraChart1.Axis.Z2.TickmarkStyle = CType(2, Infragistics.UltraChart.Shared.Styles.AxisTickStyle)
        Me.UltraChart1.Axis.Z2.Visible = False
        Me.UltraChart1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.UltraChart1.Border.Thickness = 0
        Me.UltraChart1.ColorModel.AlphaLevel = CType(150, Byte)
        Me.UltraChart1.ColorModel.ColorBegin = System.Drawing.Color.Pink
        Me.UltraChart1.ColorModel.ColorEnd = System.Drawing.Color.DarkRed
        Me.UltraChart1.ColorModel.ModelStyle = CType(4, Infragistics.UltraChart.Shared.Styles.ColorModels)
        Me.UltraChart1.ContextMenuStrip = Me.StatisticsChartContextMenuStrip
        Me.UltraChart1.Effects.Effects.Add(GradientEffect7)
        Me.UltraChart1.Location = New System.Drawing.Point(1, 1)
        Me.UltraChart1.Name = "UltraChart1"
        Me.UltraChart1.Size = New System.Drawing.Size(1040, 478)
        Me.UltraChart1.TabIndex = 0
        Me.UltraChart1.Tooltips.HighlightFillColor = System.Drawing.Color.DimGray
        Me.UltraChart1.Tooltips.HighlightOutlineColor = System.Drawing.Color.DarkGray
        '
        'StatisticsChartContextMenuStrip
        '
        Me.StatisticsChartContextMenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatisticsChartContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyChartToolStripMenuItem})
        Me.StatisticsChartContextMenuStrip.Name = "StatisticsChartContextMenuStrip"
        Me.StatisticsChartContextMenuStrip.Size = New System.Drawing.Size(115, 26)
        '
        'CopyChartToolStripMenuItem
        '
        Me.CopyChartToolStripMenuItem.Name = "CopyChartToolStripMenuItem"
        Me.CopyChartToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.CopyChartToolStripMenuItem.Text = "Kopiera"
        Me.CopyChartToolStripMenuItem.ToolTipText = "Kopierar diagram till Urklipp"
        '
        'SettingsUltraTabPageControl
        '
        Me.SettingsUltraTabPageControl.Controls.Add(Me.SettingsUltraTabControl)
        Me.SettingsUltraTabPageControl.Location = New System.Drawing.Point(-10000, -10000)
        Me.SettingsUltraTabPageControl.Name = "SettingsUltraTabPageControl"
        Me.SettingsUltraTabPageControl.Padding = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.SettingsUltraTabPageControl.Size = New System.Drawing.Size(1053, 672)
        '
        'SettingsUltraTabControl
        '
        Appearance93.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.SettingsUltraTabControl.Appearance = Appearance93
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl4)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl5)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl6)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl7)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl9)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl10)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl11)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl3)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl2)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl12)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl18)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl19)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl20)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl21)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl22)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl16)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl17)
        Me.SettingsUltraTabControl.Controls.Add(Me.UltraTabPageControl24)
        Me.SettingsUltraTabControl.Controls.Add(Me.SettingsOtherUltraTabPageControl)
        Me.SettingsUltraTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SettingsUltraTabControl.Location = New System.Drawing.Point(1, 1)
        Me.SettingsUltraTabControl.Name = "SettingsUltraTabControl"
        Me.SettingsUltraTabControl.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.SettingsUltraTabControl.Size = New System.Drawing.Size(1052, 671)
        Me.SettingsUltraTabControl.TabIndex = 0
        Me.SettingsUltraTabControl.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.LeftTop
        Me.SettingsUltraTabControl.TabPadding = New System.Drawing.Size(20, 1)
        UltraTab1.TabPage = Me.UltraTabPageControl5
        UltraTab1.Text = "Kvittoskrivare"
        UltraTab2.Key = "ReceiptDesign"
        UltraTab2.TabPage = Me.UltraTabPageControl12
        UltraTab2.Text = "Kvittodesign"
        UltraTab3.TabPage = Me.UltraTabPageControl7
        UltraTab3.Text = "Streckkodsläsare"
        UltraTab4.TabPage = Me.UltraTabPageControl4
        UltraTab4.Text = "Kunddisplay"
        UltraTab5.TabPage = Me.UltraTabPageControl6
        UltraTab5.Text = "Blankettskrivare"
        UltraTab6.TabPage = Me.UltraTabPageControl10
        UltraTab6.Text = "Användare"
        UltraTab7.TabPage = Me.UltraTabPageControl3
        UltraTab7.Text = "Företagsuppgifter"
        UltraTab8.TabPage = Me.UltraTabPageControl11
        UltraTab8.Text = "Redovisningskonton"
        UltraTab9.TabPage = Me.UltraTabPageControl24
        UltraTab9.Text = "Loggning"
        UltraTab10.TabPage = Me.SettingsOtherUltraTabPageControl
        UltraTab10.Text = "Övrigt"
        UltraTab11.Key = "xenta"
        UltraTab11.TabPage = Me.UltraTabPageControl9
        UltraTab11.Text = "Yomani kortterminal"
        UltraTab11.Visible = False
        UltraTab12.Key = "baxi"
        UltraTab12.TabPage = Me.UltraTabPageControl19
        UltraTab12.Text = "Nets kortterminal"
        UltraTab12.Visible = False
        UltraTab13.Key = "iphone"
        UltraTab13.TabPage = Me.UltraTabPageControl2
        UltraTab13.Text = "iPhone saldo"
        UltraTab13.Visible = False
        UltraTab14.Key = "allakvitton"
        UltraTab14.TabPage = Me.UltraTabPageControl18
        UltraTab14.Text = "Allakvitton"
        UltraTab14.Visible = False
        UltraTab15.Key = "seqr"
        UltraTab15.TabPage = Me.UltraTabPageControl20
        UltraTab15.Text = "SEQR - Seamless"
        UltraTab15.Visible = False
        UltraTab16.Key = "MagneticCard"
        UltraTab16.TabPage = Me.UltraTabPageControl21
        UltraTab16.Text = "Presentkort"
        UltraTab16.Visible = False
        UltraTab17.Key = "SAMPORT"
        UltraTab17.TabPage = Me.UltraTabPageControl22
        UltraTab17.Text = "Bambora kortterminal"
        UltraTab17.Visible = False
        UltraTab18.Key = "Klarna"
        UltraTab18.TabPage = Me.UltraTabPageControl16
        UltraTab18.Text = "Klarna"
        UltraTab19.Key = "Swish"
        UltraTab19.TabPage = Me.UltraTabPageControl17
        UltraTab19.Text = "Swish"
        Me.SettingsUltraTabControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab7, UltraTab8, UltraTab9, UltraTab10, UltraTab11, UltraTab12, UltraTab13, UltraTab14, UltraTab15, UltraTab16, UltraTab17, UltraTab18, UltraTab19})
        Me.SettingsUltraTabControl.TabStop = False
        Me.SettingsUltraTabControl.TextOrientation = Infragistics.Win.UltraWinTabs.TextOrientation.Horizontal
        Me.SettingsUltraTabControl.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(893, 669)
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.ExportUltraGrid)
        Me.UltraTabPageControl1.Controls.Add(Me.BongPrintPictureBox)
        Me.UltraTabPageControl1.Controls.Add(Me.AlphaPanel1)
        Me.UltraTabPageControl1.Controls.Add(Me.ReceiptPictureBox)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1053, 672)
        '
        'ExportUltraGrid
        '
        Appearance94.BackColor = System.Drawing.SystemColors.Window
        Appearance94.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ExportUltraGrid.DisplayLayout.Appearance = Appearance94
        Me.ExportUltraGrid.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ExportUltraGrid.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance95.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance95.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance95.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance95.BorderColor = System.Drawing.SystemColors.Window
        Me.ExportUltraGrid.DisplayLayout.GroupByBox.Appearance = Appearance95
        Appearance96.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ExportUltraGrid.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance96
        Me.ExportUltraGrid.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance97.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance97.BackColor2 = System.Drawing.SystemColors.Control
        Appearance97.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance97.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ExportUltraGrid.DisplayLayout.GroupByBox.PromptAppearance = Appearance97
        Me.ExportUltraGrid.DisplayLayout.MaxColScrollRegions = 1
        Me.ExportUltraGrid.DisplayLayout.MaxRowScrollRegions = 1
        Appearance98.BackColor = System.Drawing.SystemColors.Window
        Appearance98.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExportUltraGrid.DisplayLayout.Override.ActiveCellAppearance = Appearance98
        Appearance99.BackColor = System.Drawing.SystemColors.Highlight
        Appearance99.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ExportUltraGrid.DisplayLayout.Override.ActiveRowAppearance = Appearance99
        Me.ExportUltraGrid.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ExportUltraGrid.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance100.BackColor = System.Drawing.SystemColors.Window
        Me.ExportUltraGrid.DisplayLayout.Override.CardAreaAppearance = Appearance100
        Appearance101.BorderColor = System.Drawing.Color.Silver
        Appearance101.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ExportUltraGrid.DisplayLayout.Override.CellAppearance = Appearance101
        Me.ExportUltraGrid.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ExportUltraGrid.DisplayLayout.Override.CellPadding = 0
        Appearance102.BackColor = System.Drawing.SystemColors.Control
        Appearance102.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance102.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance102.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance102.BorderColor = System.Drawing.SystemColors.Window
        Me.ExportUltraGrid.DisplayLayout.Override.GroupByRowAppearance = Appearance102
        Appearance103.TextHAlignAsString = "Left"
        Me.ExportUltraGrid.DisplayLayout.Override.HeaderAppearance = Appearance103
        Me.ExportUltraGrid.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ExportUltraGrid.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance104.BackColor = System.Drawing.SystemColors.Window
        Appearance104.BorderColor = System.Drawing.Color.Silver
        Me.ExportUltraGrid.DisplayLayout.Override.RowAppearance = Appearance104
        Me.ExportUltraGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance105.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ExportUltraGrid.DisplayLayout.Override.TemplateAddRowAppearance = Appearance105
        Me.ExportUltraGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ExportUltraGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ExportUltraGrid.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ExportUltraGrid.Location = New System.Drawing.Point(861, 161)
        Me.ExportUltraGrid.Name = "ExportUltraGrid"
        Me.ExportUltraGrid.Size = New System.Drawing.Size(96, 189)
        Me.ExportUltraGrid.TabIndex = 12
        Me.ExportUltraGrid.Text = "UltraGrid1"
        '
        'BongPrintPictureBox
        '
        Me.BongPrintPictureBox.BackColor = System.Drawing.Color.White
        Me.BongPrintPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BongPrintPictureBox.Location = New System.Drawing.Point(426, 62)
        Me.BongPrintPictureBox.Name = "BongPrintPictureBox"
        Me.BongPrintPictureBox.Padding = New System.Windows.Forms.Padding(10)
        Me.BongPrintPictureBox.Size = New System.Drawing.Size(380, 4000)
        Me.BongPrintPictureBox.TabIndex = 11
        Me.BongPrintPictureBox.TabStop = False
        '
        'AlphaPanel1
        '
        Me.AlphaPanel1.BackColor = System.Drawing.Color.DimGray
        Me.AlphaPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AlphaPanel1.Location = New System.Drawing.Point(426, 20)
        Me.AlphaPanel1.Name = "AlphaPanel1"
        Me.AlphaPanel1.Size = New System.Drawing.Size(99, 22)
        Me.AlphaPanel1.TabIndex = 10
        Me.AlphaPanel1.Visible = False
        '
        'ReceiptPictureBox
        '
        Me.ReceiptPictureBox.BackColor = System.Drawing.Color.White
        Me.ReceiptPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ReceiptPictureBox.Location = New System.Drawing.Point(22, 20)
        Me.ReceiptPictureBox.Name = "ReceiptPictureBox"
        Me.ReceiptPictureBox.Padding = New System.Windows.Forms.Padding(10)
        Me.ReceiptPictureBox.Size = New System.Drawing.Size(380, 5000)
        Me.ReceiptPictureBox.TabIndex = 9
        Me.ReceiptPictureBox.TabStop = False
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(1053, 672)
        '
        'UltraTabPageControl13
        '
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(1053, 672)
        '
        'UltraTabPageControl23
        '
        Me.UltraTabPageControl23.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl23.Name = "UltraTabPageControl23"
        Me.UltraTabPageControl23.Size = New System.Drawing.Size(1053, 672)
        '
        'UltraTabPageControl15
        '
        Me.UltraTabPageControl15.Controls.Add(Me.MainTabControl)
        Me.UltraTabPageControl15.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl15.Name = "UltraTabPageControl15"
        Me.UltraTabPageControl15.Size = New System.Drawing.Size(1053, 672)
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.TabPage1)
        Me.MainTabControl.Controls.Add(Me.TabPage2)
        Me.MainTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabControl.Location = New System.Drawing.Point(0, 0)
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(1053, 672)
        Me.MainTabControl.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1045, 646)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1045, 646)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'FileUltraTabControl
        '
        Appearance106.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance106.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FileUltraTabControl.Appearance = Appearance106
        Me.FileUltraTabControl.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.FileUltraTabControl.Controls.Add(Me.UltraTabPageControl1)
        Me.FileUltraTabControl.Controls.Add(Me.SettingsUltraTabPageControl)
        Me.FileUltraTabControl.Controls.Add(Me.UltraTabPageControlForSplitControllerMain)
        Me.FileUltraTabControl.Controls.Add(Me.ArticlesUltraTabPageControl)
        Me.FileUltraTabControl.Controls.Add(Me.UltraTabPageControl14)
        Me.FileUltraTabControl.Controls.Add(Me.StatUltraTabPageControl)
        Me.FileUltraTabControl.Controls.Add(Me.FileUltraTabPageControl)
        Me.FileUltraTabControl.Controls.Add(Me.UltraTabPageControl8)
        Me.FileUltraTabControl.Controls.Add(Me.UltraTabPageControl13)
        Me.FileUltraTabControl.Controls.Add(Me.UltraTabPageControl23)
        Me.FileUltraTabControl.Controls.Add(Me.UltraTabPageControl15)
        Me.FileUltraTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileUltraTabControl.Location = New System.Drawing.Point(0, 0)
        Me.FileUltraTabControl.Name = "FileUltraTabControl"
        Me.FileUltraTabControl.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.FileUltraTabControl.Size = New System.Drawing.Size(1057, 698)
        Me.FileUltraTabControl.TabIndex = 0
        UltraTab20.Key = "File"
        UltraTab20.TabPage = Me.FileUltraTabPageControl
        UltraTab20.Text = "Arkiv"
        UltraTab21.Key = "Sale"
        UltraTab21.TabPage = Me.UltraTabPageControlForSplitControllerMain
        UltraTab21.Text = "Försäljning"
        UltraTab22.Key = "Articles"
        UltraTab22.TabPage = Me.ArticlesUltraTabPageControl
        UltraTab22.Text = "Artiklar"
        UltraTab23.Key = "History"
        UltraTab23.TabPage = Me.UltraTabPageControl14
        UltraTab23.Text = "History"
        UltraTab24.Key = "Stat"
        UltraTab24.TabPage = Me.StatUltraTabPageControl
        UltraTab24.Text = "Statistik"
        UltraTab25.Key = "Settings"
        UltraTab25.TabPage = Me.SettingsUltraTabPageControl
        UltraTab25.Text = "Inställningar"
        UltraTab26.Key = "HiddenControls"
        UltraTab26.TabPage = Me.UltraTabPageControl1
        UltraTab26.Text = "Dolda kontroller"
        UltraTab27.Key = "Bongs"
        UltraTab27.TabPage = Me.UltraTabPageControl8
        UltraTab27.Text = "Bongar"
        UltraTab27.Visible = False
        UltraTab28.Key = "Customers"
        UltraTab28.TabPage = Me.UltraTabPageControl13
        UltraTab28.Text = "Kunder"
        UltraTab29.Key = "Pinchos"
        UltraTab29.TabPage = Me.UltraTabPageControl23
        UltraTab29.Text = "Pinchos"
        UltraTab29.Visible = False
        UltraTab30.Key = "Plugins"
        UltraTab30.TabPage = Me.UltraTabPageControl15
        UltraTab30.Text = "Plugins"
        Me.FileUltraTabControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab20, UltraTab21, UltraTab22, UltraTab23, UltraTab24, UltraTab25, UltraTab26, UltraTab27, UltraTab28, UltraTab29, UltraTab30})
        Me.FileUltraTabControl.TabStop = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1053, 672)
        '
        'ArticlesPanel
        '
        Me.ArticlesPanel.Controls.Add(Me.UltraPanel1)
        Me.ArticlesPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ArticlesPanel.Location = New System.Drawing.Point(0, 0)
        Me.ArticlesPanel.Name = "ArticlesPanel"
        Me.ArticlesPanel.Size = New System.Drawing.Size(974, 629)
        Me.ArticlesPanel.TabIndex = 0
        '
        'UltraPanel1
        '
        Appearance107.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(247, Byte), Integer))
        Appearance107.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(195, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.UltraPanel1.Appearance = Appearance107
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Panel2)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(974, 629)
        Me.UltraPanel1.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(974, 629)
        Me.Panel2.TabIndex = 0
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        '
        'UltraStatusBar1
        '
        Me.UltraStatusBar1.Location = New System.Drawing.Point(0, 698)
        Me.UltraStatusBar1.Name = "UltraStatusBar1"
        Me.UltraStatusBar1.Size = New System.Drawing.Size(1057, 23)
        Me.UltraStatusBar1.TabIndex = 1
        Me.UltraStatusBar1.Text = "UltraStatusBar1"
        Me.UltraStatusBar1.ViewStyle = Infragistics.Win.UltraWinStatusBar.ViewStyle.Office2007
        '
        'MainForm_Fill_Panel
        '
        Me.MainForm_Fill_Panel.Controls.Add(Me.FileUltraTabControl)
        Me.MainForm_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.MainForm_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainForm_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.MainForm_Fill_Panel.Name = "MainForm_Fill_Panel"
        Me.MainForm_Fill_Panel.Size = New System.Drawing.Size(1057, 698)
        Me.MainForm_Fill_Panel.TabIndex = 2
        '
        'ButtonContextMenuStrip
        '
        Me.ButtonContextMenuStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ButtonContextMenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ButtonContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonChangePopUpToolStripMenuItem, Me.ButtonMacroToolStripMenuItem, Me.ButtonToolStripMenuItem1, Me.ButtonCopyToolStripMenuItem, Me.ButtonPasteToolStripMenuItem, Me.ButtonCutToolStripMenuItem, Me.ButtonToolStripMenuItem2, Me.ButtonRemovePopUpToolStripMenuItem, Me.ToolStripMenuItem7, Me.BackgroundStripMenuItem, Me.CreateTabToolStripMenuItem, Me.SkapaNyaKnapparToolStripMenuItem})
        Me.ButtonContextMenuStrip.Name = "ButtonContextMenuStrip"
        Me.ButtonContextMenuStrip.Size = New System.Drawing.Size(185, 220)
        '
        'ButtonChangePopUpToolStripMenuItem
        '
        Me.ButtonChangePopUpToolStripMenuItem.Name = "ButtonChangePopUpToolStripMenuItem"
        Me.ButtonChangePopUpToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ButtonChangePopUpToolStripMenuItem.Text = "Ändra knapp..."
        '
        'ButtonMacroToolStripMenuItem
        '
        Me.ButtonMacroToolStripMenuItem.Name = "ButtonMacroToolStripMenuItem"
        Me.ButtonMacroToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ButtonMacroToolStripMenuItem.Text = "Macro Editor..."
        '
        'ButtonToolStripMenuItem1
        '
        Me.ButtonToolStripMenuItem1.Name = "ButtonToolStripMenuItem1"
        Me.ButtonToolStripMenuItem1.Size = New System.Drawing.Size(181, 6)
        '
        'ButtonCopyToolStripMenuItem
        '
        Me.ButtonCopyToolStripMenuItem.Name = "ButtonCopyToolStripMenuItem"
        Me.ButtonCopyToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ButtonCopyToolStripMenuItem.Text = "Kopiera"
        '
        'ButtonPasteToolStripMenuItem
        '
        Me.ButtonPasteToolStripMenuItem.Name = "ButtonPasteToolStripMenuItem"
        Me.ButtonPasteToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ButtonPasteToolStripMenuItem.Text = "Klistra in"
        '
        'ButtonCutToolStripMenuItem
        '
        Me.ButtonCutToolStripMenuItem.Name = "ButtonCutToolStripMenuItem"
        Me.ButtonCutToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ButtonCutToolStripMenuItem.Text = "Klipp ut"
        '
        'ButtonToolStripMenuItem2
        '
        Me.ButtonToolStripMenuItem2.Name = "ButtonToolStripMenuItem2"
        Me.ButtonToolStripMenuItem2.Size = New System.Drawing.Size(181, 6)
        '
        'ButtonRemovePopUpToolStripMenuItem
        '
        Me.ButtonRemovePopUpToolStripMenuItem.Name = "ButtonRemovePopUpToolStripMenuItem"
        Me.ButtonRemovePopUpToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ButtonRemovePopUpToolStripMenuItem.Text = "Ta bort knapp..."
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(181, 6)
        '
        'BackgroundStripMenuItem
        '
        Me.BackgroundStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackgroundPickToolStripMenuItem, Me.BackgroundRemoveToolStripMenuItem})
        Me.BackgroundStripMenuItem.Name = "BackgroundStripMenuItem"
        Me.BackgroundStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.BackgroundStripMenuItem.Text = "Bakgrundsbild"
        '
        'BackgroundPickToolStripMenuItem
        '
        Me.BackgroundPickToolStripMenuItem.Name = "BackgroundPickToolStripMenuItem"
        Me.BackgroundPickToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.BackgroundPickToolStripMenuItem.Text = "Välj bild..."
        '
        'BackgroundRemoveToolStripMenuItem
        '
        Me.BackgroundRemoveToolStripMenuItem.Name = "BackgroundRemoveToolStripMenuItem"
        Me.BackgroundRemoveToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.BackgroundRemoveToolStripMenuItem.Text = "Ta bort bild..."
        '
        'CreateTabToolStripMenuItem
        '
        Me.CreateTabToolStripMenuItem.Name = "CreateTabToolStripMenuItem"
        Me.CreateTabToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.CreateTabToolStripMenuItem.Text = "Skapa flik av knapp..."
        '
        'SkapaNyaKnapparToolStripMenuItem
        '
        Me.SkapaNyaKnapparToolStripMenuItem.Name = "SkapaNyaKnapparToolStripMenuItem"
        Me.SkapaNyaKnapparToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.SkapaNyaKnapparToolStripMenuItem.Text = "Skapa nya knappar..."
        '
        'UsersContextMenuStrip
        '
        Me.UsersContextMenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.UsersContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UserAddToolStripMenuItem, Me.UserPropertiesToolStripMenuItem, Me.ToolStripMenuItem1, Me.UserRemoveToolStripMenuItem})
        Me.UsersContextMenuStrip.Name = "UsersContextMenuStrip"
        Me.UsersContextMenuStrip.Size = New System.Drawing.Size(200, 76)
        '
        'UserAddToolStripMenuItem
        '
        Me.UserAddToolStripMenuItem.Name = "UserAddToolStripMenuItem"
        Me.UserAddToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.UserAddToolStripMenuItem.Text = "Lägg till ny användare..."
        '
        'UserPropertiesToolStripMenuItem
        '
        Me.UserPropertiesToolStripMenuItem.Name = "UserPropertiesToolStripMenuItem"
        Me.UserPropertiesToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.UserPropertiesToolStripMenuItem.Text = "Egenskaper"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(196, 6)
        '
        'UserRemoveToolStripMenuItem
        '
        Me.UserRemoveToolStripMenuItem.Name = "UserRemoveToolStripMenuItem"
        Me.UserRemoveToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.UserRemoveToolStripMenuItem.Text = "Ta bort"
        '
        '_MainForm_Toolbars_Dock_Area_Left
        '
        Me._MainForm_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._MainForm_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._MainForm_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._MainForm_Toolbars_Dock_Area_Left.Name = "_MainForm_Toolbars_Dock_Area_Left"
        Me._MainForm_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 698)
        Me._MainForm_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UltraToolbarsManager1
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.DockWithinContainer = Me
        Me.UltraToolbarsManager1.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.UltraToolbarsManager1.ShowQuickCustomizeButton = False
        Me.UltraToolbarsManager1.ShowShortcutsInToolTips = True
        '
        '_MainForm_Toolbars_Dock_Area_Right
        '
        Me._MainForm_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._MainForm_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._MainForm_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1057, 0)
        Me._MainForm_Toolbars_Dock_Area_Right.Name = "_MainForm_Toolbars_Dock_Area_Right"
        Me._MainForm_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 698)
        Me._MainForm_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UltraToolbarsManager1
    End Sub

End Class
