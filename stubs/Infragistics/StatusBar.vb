' Stand-in for the Infragistics Windows Forms controls: Infragistics.Win.UltraWinStatusBar
' (a status bar whose panels show their text, the time, Num Lock or a hosted control).

Namespace Infragistics.Win.UltraWinStatusBar

  Public Enum ViewStyle
    [Default]
    Standard
    Office2007
    VisualStudio2005
  End Enum

  Public Enum PanelStyle
    [Default]
    Text
    AutoStatusText
    Button
    StateButton
    ControlContainer
    [Date]
    Time
    CapsLock
    NumLock
    ScrollLock
    Insert
    Progress
  End Enum

  Public Enum PanelSizingMode
    [Default]
    Fixed
    Adjustable
    Automatic
    Spring
  End Enum

  Public Class UltraStatusPanel
    Private ReadOnly myOwner As UltraStatusBar
    Private myText As String = ""
    Private myControl As Control
    Private myStyle As PanelStyle
    Private myWidth As Integer = 100
    Private myIndex As Integer
    Private mySizingMode As PanelSizingMode
    Private myVisible As Boolean = True

    Friend Sub New(owner As UltraStatusBar)
      myOwner = owner
    End Sub

    Public Property Key As String
    Public Property Appearance As New Appearance

    Public Property Text As String
      Get
        Return myText
      End Get
      Set(value As String)
        myText = If(value, "")
        myOwner.Invalidate()
      End Set
    End Property

    Public Property Style As PanelStyle
      Get
        Return myStyle
      End Get
      Set(value As PanelStyle)
        myStyle = value
        myOwner.LayoutPanels()
      End Set
    End Property

    Public Property SizingMode As PanelSizingMode
      Get
        Return mySizingMode
      End Get
      Set(value As PanelSizingMode)
        mySizingMode = value
        myOwner.LayoutPanels()
      End Set
    End Property

    Public Property Width As Integer
      Get
        Return myWidth
      End Get
      Set(value As Integer)
        myWidth = value
        myOwner.LayoutPanels()
      End Set
    End Property

    ''' <summary>The panel's place from the left.</summary>
    Public Property Index As Integer
      Get
        Return myIndex
      End Get
      Set(value As Integer)
        myIndex = value
        myOwner.LayoutPanels()
      End Set
    End Property

    Public Property Visible As Boolean
      Get
        Return myVisible
      End Get
      Set(value As Boolean)
        myVisible = value
        myOwner.LayoutPanels()
      End Set
    End Property

    ''' <summary>The control a ControlContainer panel shows.</summary>
    Public Property Control As Control
      Get
        Return myControl
      End Get
      Set(value As Control)
        If myControl IsNot Nothing Then myOwner.Controls.Remove(myControl)
        myControl = value
        If value IsNot Nothing Then myOwner.Controls.Add(value)
        myOwner.LayoutPanels()
      End Set
    End Property

    Friend Property Bounds As Rectangle

    ''' <summary>What the panel shows now.</summary>
    Friend Function DisplayText() As String
      Select Case myStyle
        Case PanelStyle.Time : Return Date.Now.ToShortTimeString
        Case PanelStyle.Date : Return Date.Today.ToShortDateString
        Case PanelStyle.NumLock : Return If(System.Windows.Forms.Control.IsKeyLocked(Keys.NumLock), "NUM", "")
        Case PanelStyle.CapsLock : Return If(System.Windows.Forms.Control.IsKeyLocked(Keys.CapsLock), "CAPS", "")
        Case PanelStyle.ControlContainer : Return ""
        ' ScrollLock, Insert, Progress and the button styles land here and draw only Text, while
        ' the Infragistics bar shows the key state, a progress bar or a pressable button for them.
        Case Else : Return myText
      End Select
    End Function
  End Class

  Public Class StatusPanelsCollection
    Implements IEnumerable(Of UltraStatusPanel)

    Private ReadOnly myOwner As UltraStatusBar
    Private ReadOnly myPanels As New List(Of UltraStatusPanel)

    Friend Sub New(owner As UltraStatusBar)
      myOwner = owner
    End Sub

    Public Function Add() As UltraStatusPanel
      Dim panel As New UltraStatusPanel(myOwner)
      myPanels.Add(panel)
      panel.Index = myPanels.Count - 1
      Return panel
    End Function

    Default Public ReadOnly Property Item(index As Integer) As UltraStatusPanel
      Get
        Return myPanels(index)
      End Get
    End Property

    Default Public ReadOnly Property Item(key As String) As UltraStatusPanel
      Get
        Dim panel = myPanels.FirstOrDefault(Function(p) p.Key = key)
        If panel Is Nothing Then Throw New KeyNotFoundException("Key not found: " & key)
        Return panel
      End Get
    End Property

    Public ReadOnly Property Count As Integer
      Get
        Return myPanels.Count
      End Get
    End Property

    Public Function GetEnumerator() As IEnumerator(Of UltraStatusPanel) Implements IEnumerable(Of UltraStatusPanel).GetEnumerator
      Return myPanels.GetEnumerator
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  ''' <summary>Docks at the bottom and draws its panels left to right by Index.</summary>
  Public Class UltraStatusBar
    Inherits Control
    Implements ISupportInitialize

    Private ReadOnly myClock As New Timer With {.Interval = 1000}

    Public Sub New()
      Panels = New StatusPanelsCollection(Me)
      Dock = DockStyle.Bottom
      Height = 23
      SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
      ' Only Time and NumLock panels are repainted each second, so a CapsLock panel in this stub
      ' changes only on some other repaint, while the Infragistics bar updates it when the key is
      ' toggled.
      AddHandler myClock.Tick, Sub() If Panels.Any(Function(p) p.Style = PanelStyle.Time OrElse p.Style = PanelStyle.NumLock) Then Invalidate()
      myClock.Start()
    End Sub

    Public ReadOnly Property Panels As StatusPanelsCollection
    Public Property ViewStyle As ViewStyle
    ''' <summary>
    ''' SizeGripVisible, UseOsThemes, ViewStyle and Appearance are stored but never read, so this
    ''' stub draws no size grip and always paints plain sunken borders.
    ''' </summary>
    Public Property SizeGripVisible As DefaultableBoolean
    Public Property UseOsThemes As DefaultableBoolean
    Public Property Appearance As Appearance

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Friend Sub LayoutPanels()
      Dim ordered = Panels.Where(Function(p) p.Visible).OrderBy(Function(p) p.Index).ToList
      Dim fixedWidth = ordered.Where(Function(p) p.SizingMode <> PanelSizingMode.Spring).Sum(Function(p) p.Width)
      Dim springs = ordered.Where(Function(p) p.SizingMode = PanelSizingMode.Spring).Count
      Dim springWidth = If(springs = 0, 0, Math.Max(20, (ClientSize.Width - fixedWidth - 16) \ springs))
      Dim x = 0
      For Each p In ordered
        ' Fixed, Adjustable and Automatic panels all keep their Width here, whereas Infragistics
        ' sizes an Automatic panel to its content and lets the user drag an Adjustable one.
        Dim w = If(p.SizingMode = PanelSizingMode.Spring, springWidth, p.Width)
        p.Bounds = New Rectangle(x, 1, w, ClientSize.Height - 2)
        If p.Control IsNot Nothing Then p.Control.Bounds = Rectangle.Inflate(p.Bounds, -2, -2)
        x += w
      Next
      For Each p In Panels.Where(Function(q) Not q.Visible AndAlso q.Control IsNot Nothing)
        p.Control.Visible = False
      Next
      Invalidate()
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
      MyBase.OnResize(e)
      LayoutPanels()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
      MyBase.OnPaint(e)
      For Each p In Panels.Where(Function(q) q.Visible)
        ControlPaint.DrawBorder3D(e.Graphics, p.Bounds, Border3DStyle.SunkenOuter)
        TextRenderer.DrawText(e.Graphics, p.DisplayText, Font, Rectangle.Inflate(p.Bounds, -3, 0), ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
      Next
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
      If disposing Then myClock.Dispose()
      MyBase.Dispose(disposing)
    End Sub
  End Class

End Namespace
