' Stand-in for the Infragistics Windows Forms controls: Infragistics.Win.Misc
' (group boxes, the expandable group box, label, button, panel and flow layout manager).

Imports Infragistics.Win

Namespace Infragistics.Win.Misc

  ''' <summary>
  ''' Imitates the Infragistics Misc controls on top of the plain Windows Forms controls, which do
  ''' all the painting. ViewStyle, BorderStyle, HeaderPosition, UseOsThemes, the hot-track and
  ''' pressed appearances and the other style settings are only stored and change nothing shown,
  ''' unlike the real controls, which draw by them. The expandable group box adds only its own plus
  ''' or minus box and hides its children while collapsed.
  ''' </summary>
  Public Enum GroupBoxViewStyle
    [Default]
    Standard
    Office2003
    Office2007
    WindowsVista
    XP
    Custom
  End Enum

  Public Enum GroupBoxBorderStyle
    [Default]
    None
    Rectangular3D
    RectangularSolid
    RectangularSolid3D
    RectangularDashed
    RectangularDotted
    RectangularInset
    RectangularRaised
    RectangularEtched
    Rounded
    IntermittentDot
    Etched
    MarkingFrame
    Office2003Ribbon
    HeaderSolid
    HeaderDouble
  End Enum

  Public Enum GroupBoxExpansionIndicator
    [Default]
    None
    Collapse
    Expand
    ClickArea
    CheckBox
  End Enum

  Public Enum GroupBoxHeaderPosition
    [Default]
    TopInsideBorder
    TopOnBorder
    LeftInsideBorder
    BottomOnBorder
  End Enum

  Public Class UltraGroupBox
    Inherits GroupBox
    Implements ISupportInitialize

    Private ReadOnly myAppearance As AppearanceHolder

    Public Sub New()
      myAppearance = New AppearanceHolder(Me)
    End Sub

    Public Property Appearance As Appearance
      Get
        Return myAppearance.Value
      End Get
      Set(value As Appearance)
        myAppearance.Value = value
      End Set
    End Property

    Public Property HeaderAppearance As New Appearance
    Public Property ContentAreaAppearance As New Appearance
    Public Property ViewStyle As GroupBoxViewStyle
    Public Property BorderStyle As GroupBoxBorderStyle
    Public Property HeaderPosition As GroupBoxHeaderPosition
    Public Property UseOsThemes As DefaultableBoolean
    Public Property SupportThemes As Boolean = True

    ''' <summary>True between BeginInit and EndInit, while the designer sets the box up.</summary>
    Protected Property Initializing As Boolean

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
      Initializing = True
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
      Initializing = False
    End Sub

  End Class

  ''' <summary>
  ''' A group box whose header collapses it to one line and expands it back to ExpandedSize;
  ''' ExpandedStateChanging may cancel, ExpandedStateChanged follows each change made after
  ''' the designer's set-up.
  ''' </summary>
  Public Class UltraExpandableGroupBox
    Inherits UltraGroupBox

    Public Event ExpandedStateChanging As CancelEventHandler
    Public Event ExpandedStateChanged As EventHandler

    Private myExpanded As Boolean = True
    Private myExpandedSize As Size
    Private myChanging As Boolean

    Public Property ExpansionIndicator As GroupBoxExpansionIndicator
    Public Property ExpandedSize As Size
      Get
        If myExpanded Then Return Size
        Return myExpandedSize
      End Get
      Set(value As Size)
        myExpandedSize = value
        If myExpanded AndAlso Not myChanging Then Size = value
      End Set
    End Property

    ''' <summary>Height of the box while collapsed: its header line.</summary>
    Public ReadOnly Property CollapsedHeight As Integer
      Get
        Return Font.Height + 6
      End Get
    End Property

    Public Property Expanded As Boolean
      Get
        Return myExpanded
      End Get
      Set(value As Boolean)
        If value = myExpanded Then Return
        Dim e As New CancelEventArgs
        If Not Initializing Then RaiseEvent ExpandedStateChanging(Me, e)
        If e.Cancel Then Return
        myChanging = True
        If value Then
          myExpanded = True
          If Not myExpandedSize.IsEmpty Then Size = myExpandedSize
        Else
          myExpandedSize = Size
          myExpanded = False
          Height = CollapsedHeight
        End If
        For Each c As Control In Controls
          c.Visible = myExpanded
        Next
        myChanging = False
        Invalidate()
        If Not Initializing Then RaiseEvent ExpandedStateChanged(Me, EventArgs.Empty)
      End Set
    End Property

    Public Sub Toggle()
      Expanded = Not Expanded
    End Sub

    Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
      MyBase.OnControlAdded(e)
      e.Control.Visible = myExpanded
    End Sub

    Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
      MyBase.OnMouseClick(e)
      If e.Y < CollapsedHeight AndAlso ExpansionIndicator <> GroupBoxExpansionIndicator.None Then Toggle()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
      MyBase.OnPaint(e)
      If ExpansionIndicator = GroupBoxExpansionIndicator.None Then Return
      ' A small box with a minus while expanded and a plus while collapsed, left of the caption.
      Dim top As Integer = Math.Max(0, (Font.Height - 9) \ 2)
      Dim box As New Rectangle(8, top, 9, 9)
      e.Graphics.FillRectangle(SystemBrushes.Window, box)
      e.Graphics.DrawRectangle(SystemPens.ControlDarkDark, box)
      e.Graphics.DrawLine(SystemPens.ControlText, box.Left + 2, box.Top + 4, box.Right - 2, box.Top + 4)
      If Not myExpanded Then e.Graphics.DrawLine(SystemPens.ControlText, box.Left + 4, box.Top + 2, box.Left + 4, box.Bottom - 2)
    End Sub

  End Class

  Public Class UltraExpandableGroupBoxPanel
    Inherits Panel
  End Class

  Public Class UltraLabel
    Inherits Label

    Private ReadOnly myAppearance As AppearanceHolder

    Public Sub New()
      myAppearance = New AppearanceHolder(Me)
    End Sub

    Public Property Appearance As Appearance
      Get
        Return myAppearance.Value
      End Get
      Set(value As Appearance)
        myAppearance.Value = value
        If value.GetImage IsNot Nothing Then Image = value.GetImage
      End Set
    End Property

    Public Property HotTrackAppearance As New Appearance
    Public Property TextRenderingMode As TextRenderingMode
    Public Property WrapText As Boolean = True
    Public Property BorderStyleOuter As UIElementBorderStyle
    Public Property ImageSize As Size
    Public Property UseAppStyling As Boolean = True
  End Class

  Public Class UltraButton
    Inherits Button

    Private ReadOnly myAppearance As AppearanceHolder

    Public Sub New()
      myAppearance = New AppearanceHolder(Me)
      AddHandler myAppearance.Applied, Sub() Image = myAppearance.Value.GetImage
      ' Mono's Button drops a caption that does not fit inside its 4-pixel border (a 20-pixel button); the real control shows it.
      Padding = New Padding(-3)
    End Sub

    Public Property Appearance As Appearance
      Get
        Return myAppearance.Value
      End Get
      Set(value As Appearance)
        myAppearance.Value = value
      End Set
    End Property

    Public Property HotTrackAppearance As New Appearance
    Public Property PressedAppearance As New Appearance
    Public Property ImageSize As Size
    Public Property UseFlatMode As DefaultableBoolean
    Public Property UseOsThemes As DefaultableBoolean
    Public Property ButtonStyle As UIElementButtonStyle
    Public Property UseHotTracking As DefaultableBoolean
    Public Property ShowFocusRect As Boolean = True
    Public Property ShowOutline As Boolean = True
    Public Property UseAppStyling As Boolean = True
  End Class

  ''' <summary>A panel whose children live on ClientArea, which scrolls when AutoScroll is set.</summary>
  Public Class UltraPanel
    Inherits Panel

    Private ReadOnly myAppearance As AppearanceHolder
    Private ReadOnly myClientArea As New UltraPanelClientArea

    Public Sub New()
      myAppearance = New AppearanceHolder(Me)
      myClientArea.Dock = DockStyle.Fill
      Controls.Add(myClientArea)
    End Sub

    Public ReadOnly Property ClientArea As UltraPanelClientArea
      Get
        Return myClientArea
      End Get
    End Property

    ''' <summary>The client area takes the panel's size at once, also while the designer has layout suspended, so that
    ''' the controls anchored in it keep their distances.</summary>
    Protected Overrides Sub OnClientSizeChanged(e As EventArgs)
      MyBase.OnClientSizeChanged(e)
      myClientArea.Size = DisplayRectangle.Size
    End Sub

    Public Property Appearance As Appearance
      Get
        Return myAppearance.Value
      End Get
      Set(value As Appearance)
        myAppearance.Value = value
      End Set
    End Property

    Public Overrides Property AutoScroll As Boolean
      Get
        Return myClientArea.AutoScroll
      End Get
      Set(value As Boolean)
        myClientArea.AutoScroll = value
      End Set
    End Property

    Public Shadows Property BorderStyle As UIElementBorderStyle
      Get
        Return myBorderStyle
      End Get
      Set(value As UIElementBorderStyle)
        myBorderStyle = value
        ' Every style other than None and Default becomes the same single-line frame here, while
        ' the real panel draws each UIElementBorderStyle its own way.
        MyBase.BorderStyle = If(value = UIElementBorderStyle.None OrElse value = UIElementBorderStyle.Default, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
      End Set
    End Property
    Private myBorderStyle As UIElementBorderStyle

    Public Property UseAppStyling As Boolean = True
  End Class

  Public Class UltraPanelClientArea
    Inherits Panel
  End Class

  ''' <summary>Lays the container's children out left to right, wrapping at its width.</summary>
  Public Class UltraFlowLayoutManager
    Inherits Component
    Implements ISupportInitialize

    Private myContainer As Control

    Public Sub New()
    End Sub

    Public Sub New(container As IContainer)
      container.Add(Me)
    End Sub

    Public Property ContainerControl As Control
      Get
        Return myContainer
      End Get
      Set(value As Control)
        If myContainer IsNot Nothing Then RemoveHandler myContainer.Layout, AddressOf OnContainerLayout
        myContainer = value
        If myContainer IsNot Nothing Then AddHandler myContainer.Layout, AddressOf OnContainerLayout
      End Set
    End Property

    Public Property HorizontalGap As Integer = 4
    Public Property VerticalGap As Integer = 4
    Public Property Margins As New Padding(4)

    Private Sub OnContainerLayout(sender As Object, e As LayoutEventArgs)
      Dim x As Integer = Margins.Left, y As Integer = Margins.Top, rowHeight As Integer = 0
      For Each c As Control In myContainer.Controls
        If Not c.Visible Then Continue For
        If x > Margins.Left AndAlso x + c.Width > myContainer.ClientSize.Width - Margins.Right Then
          x = Margins.Left
          y += rowHeight + VerticalGap
          rowHeight = 0
        End If
        c.Location = New Point(x, y)
        x += c.Width + HorizontalGap
        rowHeight = Math.Max(rowHeight, c.Height)
      Next
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
  End Class

End Namespace
