' Stand-in for the Infragistics Windows Forms controls: Infragistics.Win.UltraWinTabControl and
' Infragistics.Win.UltraWinTabs (a tab control drawing its own strip of tabs over its pages).

Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinTabs

  Public Enum TabOrientation
    [Default]
    TopLeft
    TopRight
    BottomLeft
    BottomRight
    LeftTop
    LeftBottom
    RightTop
    RightBottom
  End Enum

  Public Enum TextOrientation
    [Default]
    Horizontal
    Vertical
  End Enum

End Namespace

Namespace Infragistics.Win.UltraWinTabControl

  Public Enum UltraTabControlStyle
    [Default]
    Flat
    Office2003
    Office2007Ribbon
    VisualStudio
    PropertyPage
    Wizard
  End Enum

  Public Enum ViewStyle
    [Default]
    Standard
    Office2003
    Office2007
    VisualStudio2005
  End Enum

  Public Class UltraTabPageControl
    Inherits Panel

    Public Property Tab As UltraTab
  End Class

  ''' <summary>Holds the controls shown on every page; they move onto the page that is selected.</summary>
  Public Class UltraTabSharedControlsPage
    Inherits Panel
  End Class

  Public Class UltraTab
    Private myVisible As Boolean = True
    Private myText As String

    Public Sub New()
    End Sub

    Public Sub New(key As String)
      Me.Key = key
    End Sub

    Public Property Key As String
    Public Property TabPage As UltraTabPageControl
    Public Property Tag As Object
    Public Property Enabled As Boolean = True
    Public Property Appearance As New Appearance
    ''' <summary>
    ''' ToolTipText is stored only, so this stub shows no tooltip over a tab, unlike Infragistics.
    ''' </summary>
    Public Property ToolTipText As String
    Friend Property Owner As UltraTabControl

    Public Property Text As String
      Get
        Return myText
      End Get
      Set(value As String)
        myText = value
        If Owner IsNot Nothing Then Owner.Invalidate()
      End Set
    End Property

    Public Property Visible As Boolean
      Get
        Return myVisible
      End Get
      Set(value As Boolean)
        myVisible = value
        If Owner IsNot Nothing Then Owner.OnTabVisibleChanged(Me)
      End Set
    End Property

    Public ReadOnly Property Index As Integer
      Get
        If Owner Is Nothing Then Return -1
        Return Owner.Tabs.IndexOf(Me)
      End Get
    End Property

    Public Property Selected As Boolean
      Get
        Return Owner IsNot Nothing AndAlso Owner.SelectedTab Is Me
      End Get
      Set(value As Boolean)
        If value AndAlso Owner IsNot Nothing Then Owner.SelectedTab = Me
      End Set
    End Property

    Public Property Active As Boolean
      Get
        Return Selected
      End Get
      Set(value As Boolean)
        Selected = value
      End Set
    End Property
  End Class

  Public Class UltraTabsCollection
    Implements IEnumerable(Of UltraTab)

    Private ReadOnly myOwner As UltraTabControl
    Private ReadOnly myTabs As New List(Of UltraTab)

    Friend Sub New(owner As UltraTabControl)
      myOwner = owner
    End Sub

    Public Sub AddRange(tabs() As UltraTab)
      For Each t In tabs
        Add(t)
      Next
    End Sub

    Public Function Add(tab As UltraTab) As UltraTab
      tab.Owner = myOwner
      myTabs.Add(tab)
      If tab.TabPage Is Nothing Then
        tab.TabPage = New UltraTabPageControl
        myOwner.Controls.Add(tab.TabPage)
      End If
      tab.TabPage.Tab = tab
      myOwner.OnTabsChanged()
      Return tab
    End Function

    Public Function Add(key As String, text As String) As UltraTab
      Return Add(New UltraTab(key) With {.Text = text})
    End Function

    Public Function Add(key As String) As UltraTab
      Return Add(New UltraTab(key))
    End Function

    Default Public ReadOnly Property Item(index As Integer) As UltraTab
      Get
        Return myTabs(index)
      End Get
    End Property

    Default Public ReadOnly Property Item(key As String) As UltraTab
      Get
        Dim tab = myTabs.FirstOrDefault(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
        If tab Is Nothing Then Throw New KeyNotFoundException("Key not found: " & key)
        Return tab
      End Get
    End Property

    Public ReadOnly Property Count As Integer
      Get
        Return myTabs.Count
      End Get
    End Property

    Public Function Exists(key As String) As Boolean
      Return myTabs.Any(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function IndexOf(tab As UltraTab) As Integer
      Return myTabs.IndexOf(tab)
    End Function

    Public Function GetEnumerator() As IEnumerator(Of UltraTab) Implements IEnumerable(Of UltraTab).GetEnumerator
      Return myTabs.GetEnumerator
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  Public Class SelectedTabChangedEventArgs
    Inherits EventArgs
    Public Sub New(tab As UltraTab, previousSelectedTab As UltraTab)
      Me.Tab = tab
      Me.PreviousSelectedTab = previousSelectedTab
    End Sub
    Public ReadOnly Property Tab As UltraTab
    Public ReadOnly Property PreviousSelectedTab As UltraTab
  End Class

  Public Delegate Sub SelectedTabChangedEventHandler(sender As Object, e As SelectedTabChangedEventArgs)

  Public Class SelectedTabChangingEventArgs
    Inherits CancelEventArgs
    Public Sub New(tab As UltraTab)
      Me.Tab = tab
    End Sub
    Public ReadOnly Property Tab As UltraTab
  End Class

  Public Delegate Sub SelectedTabChangingEventHandler(sender As Object, e As SelectedTabChangingEventArgs)

  Public Class ActiveTabChangingEventArgs
    Inherits CancelEventArgs
    Public Sub New(tab As UltraTab)
      Me.Tab = tab
    End Sub
    Public ReadOnly Property Tab As UltraTab
  End Class

  Public Delegate Sub ActiveTabChangingEventHandler(sender As Object, e As ActiveTabChangingEventArgs)

  Public Class ActiveTabChangedEventArgs
    Inherits EventArgs
    Public Sub New(tab As UltraTab, previousActiveTab As UltraTab)
      Me.Tab = tab
      Me.PreviousActiveTab = previousActiveTab
    End Sub
    Public ReadOnly Property Tab As UltraTab
    Public ReadOnly Property PreviousActiveTab As UltraTab
  End Class

  Public Delegate Sub ActiveTabChangedEventHandler(sender As Object, e As ActiveTabChangedEventArgs)

  ''' <summary>
  ''' Draws a strip with one tab per visible UltraTab (at the bottom for the bottom orientations)
  ''' and shows the selected tab's page in the rest; a click on a tab selects it.
  ''' </summary>
  Public Class UltraTabControl
    Inherits Control
    Implements ISupportInitialize

    Public Event SelectedTabChanging As SelectedTabChangingEventHandler
    Public Event SelectedTabChanged As SelectedTabChangedEventHandler
    Public Event ActiveTabChanging As ActiveTabChangingEventHandler
    Public Event ActiveTabChanged As ActiveTabChangedEventHandler

    Private mySelected As UltraTab
    Private myTabOrientation As UltraWinTabs.TabOrientation
    Private ReadOnly mySharedControls As New List(Of Control)

    Public Sub New()
      Tabs = New UltraTabsCollection(Me)
      SharedControls = New SharedControlsCollection(Me)
      SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
      Size = New Size(200, 100)
    End Sub

    Public ReadOnly Property Tabs As UltraTabsCollection
    Public ReadOnly Property SharedControls As SharedControlsCollection
    Public Property SharedControlsPage As UltraTabSharedControlsPage
    Public Property Appearance As New Appearance
    Public Property ActiveTabAppearance As New Appearance
    Public Property SelectedTabAppearance As New Appearance
    Public Property HotTrackAppearance As New Appearance
    Public Property TabHeaderAreaAppearance As New Appearance
    ''' <summary>
    ''' Style, ViewStyle, TabPadding, TextOrientation, UseOsThemes and the Appearance properties are
    ''' stored but never used, so every style paints the same plain tabs with horizontal text.
    ''' </summary>
    Public Property Style As UltraTabControlStyle
    Public Property ViewStyle As ViewStyle
    Public Property TabPadding As Size
    Public Property TextOrientation As UltraWinTabs.TextOrientation
    Public Property UseOsThemes As DefaultableBoolean

    ''' <summary>
    ''' Only BottomLeft and BottomRight move the strip; the left and right orientations still draw
    ''' the tabs across the top here, whereas Infragistics draws them down the side.
    ''' </summary>
    Public Property TabOrientation As UltraWinTabs.TabOrientation
      Get
        Return myTabOrientation
      End Get
      Set(value As UltraWinTabs.TabOrientation)
        myTabOrientation = value
        PerformLayout()
        Invalidate()
      End Set
    End Property

    Private ReadOnly Property RowHeight As Integer
      Get
        Return Font.Height + 8
      End Get
    End Property

    ''' <summary>The strip wraps its tabs onto more rows where they don't fit the control's width, so that every tab can be reached.</summary>
    Private ReadOnly Property StripHeight As Integer
      Get
        Return RowHeight * Math.Max(1, TabRows().Count)
      End Get
    End Property

    ''' <summary>The visible tabs with their widths, in rows that fit the control's width.</summary>
    Private Function TabRows() As List(Of List(Of KeyValuePair(Of UltraTab, Integer)))
      Dim rows As New List(Of List(Of KeyValuePair(Of UltraTab, Integer)))
      Dim x As Integer = 2
      For Each t In Tabs
        If Not t.Visible Then Continue For
        Dim w = TextRenderer.MeasureText(If(t.Text, ""), Font).Width + 14
        If rows.Count = 0 OrElse (x + w > Width - 2 AndAlso rows.Last.Count > 0) Then
          rows.Add(New List(Of KeyValuePair(Of UltraTab, Integer)))
          x = 2
        End If
        rows.Last.Add(New KeyValuePair(Of UltraTab, Integer)(t, w))
        x += w + 1
      Next
      Return rows
    End Function

    Private ReadOnly Property StripAtBottom As Boolean
      Get
        Return myTabOrientation = UltraWinTabs.TabOrientation.BottomLeft OrElse myTabOrientation = UltraWinTabs.TabOrientation.BottomRight
      End Get
    End Property

    Public ReadOnly Property PageArea As Rectangle
      Get
        Dim top = If(StripAtBottom, 0, StripHeight)
        Return New Rectangle(1, top + 1, Math.Max(0, Width - 2), Math.Max(0, Height - StripHeight - 2))
      End Get
    End Property

    Public Property SelectedTab As UltraTab
      Get
        Return mySelected
      End Get
      Set(value As UltraTab)
        If value Is mySelected Then Return
        If value IsNot Nothing Then
          Dim changing As New SelectedTabChangingEventArgs(value)
          RaiseEvent SelectedTabChanging(Me, changing)
          Dim activeChanging As New ActiveTabChangingEventArgs(value)
          RaiseEvent ActiveTabChanging(Me, activeChanging)
          If changing.Cancel OrElse activeChanging.Cancel Then Return
        End If
        Dim previous = mySelected
        mySelected = value
        ShowSelectedPage()
        RaiseEvent SelectedTabChanged(Me, New SelectedTabChangedEventArgs(value, previous))
        RaiseEvent ActiveTabChanged(Me, New ActiveTabChangedEventArgs(value, previous))
      End Set
    End Property

    ''' <summary>
    ''' ActiveTab is the same as SelectedTab in this stub, and one change raises both pairs of
    ''' events, while Infragistics keeps the active tab apart from the selected one.
    ''' </summary>
    Public Property ActiveTab As UltraTab
      Get
        Return SelectedTab
      End Get
      Set(value As UltraTab)
        SelectedTab = value
      End Set
    End Property

    ''' <summary>The first visible tab is selected when tabs are added, without raising the change events.</summary>
    Friend Sub OnTabsChanged()
      If mySelected Is Nothing Then mySelected = Tabs.FirstOrDefault(Function(t) t.Visible)
      ShowSelectedPage()
    End Sub

    Friend Sub OnTabVisibleChanged(tab As UltraTab)
      If Not tab.Visible AndAlso tab Is mySelected Then
        SelectedTab = Tabs.FirstOrDefault(Function(t) t.Visible)
      ElseIf tab.Visible AndAlso mySelected Is Nothing Then
        SelectedTab = tab
      End If
      ShowSelectedPage()
    End Sub

    ''' <summary>Shows the selected page over the page area, hides the others, moves the shared controls onto it.</summary>
    Private Sub ShowSelectedPage()
      For Each t In Tabs
        If t.TabPage Is Nothing Then Continue For
        If t Is mySelected Then
          t.TabPage.Bounds = PageArea
          t.TabPage.Visible = True
          For Each c In mySharedControls
            If c.Parent IsNot t.TabPage Then t.TabPage.Controls.Add(c)
          Next
          t.TabPage.BringToFront()
        Else
          t.TabPage.Visible = False
        End If
      Next
      If SharedControlsPage IsNot Nothing Then SharedControlsPage.Visible = False
      Invalidate()
    End Sub

    Friend Sub AddShared(c As Control)
      mySharedControls.Add(c)
      ShowSelectedPage()
    End Sub

    Private Function TabRects() As List(Of KeyValuePair(Of UltraTab, Rectangle))
      Dim list As New List(Of KeyValuePair(Of UltraTab, Rectangle))
      Dim y As Integer = If(StripAtBottom, Height - StripHeight, 0)
      For Each row In TabRows()
        Dim x As Integer = 2
        For Each pair In row
          list.Add(New KeyValuePair(Of UltraTab, Rectangle)(pair.Key, New Rectangle(x, y, pair.Value, RowHeight - 1)))
          x += pair.Value + 1
        Next
        y += RowHeight
      Next
      Return list
    End Function

    Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
      MyBase.OnLayout(levent)
      If mySelected IsNot Nothing AndAlso mySelected.TabPage IsNot Nothing Then mySelected.TabPage.Bounds = PageArea
    End Sub

    Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
      MyBase.OnControlAdded(e)
      If TypeOf e.Control Is UltraTabPageControl Then e.Control.Visible = mySelected IsNot Nothing AndAlso mySelected.TabPage Is e.Control
      If TypeOf e.Control Is UltraTabSharedControlsPage Then e.Control.Visible = False
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
      MyBase.OnPaint(e)
      e.Graphics.DrawRectangle(SystemPens.ControlDark, New Rectangle(0, If(StripAtBottom, 0, StripHeight), Width - 1, Height - StripHeight - 1))
      For Each pair In TabRects()
        Dim r = pair.Value
        Dim selected = pair.Key Is mySelected
        e.Graphics.FillRectangle(If(selected, SystemBrushes.Window, SystemBrushes.Control), r)
        e.Graphics.DrawRectangle(SystemPens.ControlDark, r)
        TextRenderer.DrawText(e.Graphics, pair.Key.Text, Font, r, If(Enabled AndAlso pair.Key.Enabled, ForeColor, SystemColors.GrayText), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
      Next
    End Sub

    Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
      MyBase.OnMouseClick(e)
      For Each pair In TabRects()
        If pair.Value.Contains(e.Location) AndAlso pair.Key.Enabled Then
          SelectedTab = pair.Key
          Exit For
        End If
      Next
    End Sub

    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
      MyBase.OnEnabledChanged(e)
      Invalidate()
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
      ShowSelectedPage()
    End Sub
  End Class

  Public Class SharedControlsCollection
    Private ReadOnly myOwner As UltraTabControl

    Friend Sub New(owner As UltraTabControl)
      myOwner = owner
    End Sub

    Public Sub AddRange(controls() As Control)
      For Each c In controls
        myOwner.AddShared(c)
      Next
    End Sub

    Public Sub Add(c As Control)
      myOwner.AddShared(c)
    End Sub
  End Class

End Namespace

Namespace Infragistics.Win.UltraWinToolTip

  Public Enum ToolTipImage
    [Default]
    None
    Info
    Warning
    [Error]
  End Enum

  Public Class UltraToolTipInfo
    Public Sub New()
    End Sub
    Public Sub New(toolTipText As String, toolTipImage As ToolTipImage, toolTipTitle As String, enabled As DefaultableBoolean)
      Me.ToolTipText = toolTipText
      Me.ToolTipImage = toolTipImage
      Me.ToolTipTitle = toolTipTitle
      Me.Enabled = enabled
    End Sub
    Public Property ToolTipText As String
    Public Property ToolTipTitle As String
    ''' <summary>
    ''' ToolTipImage is stored but no icon is shown in this stub, unlike Infragistics.
    ''' </summary>
    Public Property ToolTipImage As ToolTipImage
    Public Property Enabled As DefaultableBoolean
  End Class

  ''' <summary>Shows each control's UltraToolTipInfo text (titled) as a tooltip.</summary>
  Public Class UltraToolTipManager
    Inherits Component

    Private ReadOnly myToolTip As New ToolTip
    Private ReadOnly myInfos As New Dictionary(Of Control, UltraToolTipInfo)

    Public Sub New()
    End Sub

    Public Sub New(container As IContainer)
      container.Add(Me)
    End Sub

    ''' <summary>
    ''' ContainingControl, InitialDelay and AutoPopDelay are never passed to the inner ToolTip, so
    ''' it keeps its own default delays.
    ''' </summary>
    Public Property ContainingControl As Control
    Public Property InitialDelay As Integer = 500
    Public Property AutoPopDelay As Integer = 5000

    Public Sub SetUltraToolTip(control As Control, info As UltraToolTipInfo)
      myInfos(control) = info
      Dim text = If(info Is Nothing OrElse info.Enabled = DefaultableBoolean.False, Nothing, info.ToolTipText)
      myToolTip.SetToolTip(control, text)
      ' The title is set on the one shared ToolTip, so every control shows the title given last;
      ' Infragistics keeps a title for each control.
      If info IsNot Nothing Then myToolTip.ToolTipTitle = If(info.ToolTipTitle, "")
    End Sub

    Public Function GetUltraToolTip(control As Control) As UltraToolTipInfo
      ' The returned info is not tied to the tooltip: changing its text shows nothing until it is
      ' passed back through SetUltraToolTip, whereas Infragistics applies edits to it directly.
      If Not myInfos.ContainsKey(control) Then myInfos(control) = New UltraToolTipInfo
      Return myInfos(control)
    End Function

    Protected Overrides Sub Dispose(disposing As Boolean)
      If disposing Then myToolTip.Dispose()
      MyBase.Dispose(disposing)
    End Sub
  End Class

End Namespace
