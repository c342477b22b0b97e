' Stand-in for the Infragistics Windows Forms controls: Infragistics.Win.UltraWinToolbars, the ribbon part
' (ribbon tabs and groups, container tools, the dock areas that show them, the event arguments).
' The top dock area shows the ribbon as a tab strip with a captioned box of tools per group; clicking a tool raises
' the manager's ToolClick with that tool.

Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinToolbars

  ''' <summary>
  ''' Imitates the ribbon part of the Infragistics toolbars manager with a TabControl of group boxes
  ''' and tool strips. The strips are rebuilt only when a text key built from the visible tabs,
  ''' groups and tool keys changes; otherwise the existing items are brought up to date. Group
  ''' layout settings, tab and group appearances and the file menu style are stored but not used.
  ''' </summary>
  Public Enum ToolbarStyle
    [Default]
    Office2003
    Office2007
    Office2010
    Office2013
    Office2016
  End Enum

  Public Enum FileMenuStyle
    [Default]
    ApplicationMenu
    ApplicationMenu2010
    None
  End Enum

  Public Enum ToolTipDisplayStyle
    [Default]
    Standard
    BalloonTip
    None
  End Enum

  Public Enum RibbonToolSize
    [Default]
    ImageOnly
    Normal
    Large
  End Enum

  Public Enum RibbonGroupLayoutAlignment
    [Default]
    Near
    VerticalTop
    VerticalCenter
  End Enum

  Public Enum RibbonGroupToolLayoutDirection
    [Default]
    Horizontal
    Vertical
  End Enum

  ''' <summary>Hosts a control (an editor, a user control) among the tools.</summary>
  Public Class ControlContainerTool
    Inherits ToolBase
    Public Sub New(key As String)
      MyBase.New(key)
    End Sub
    Public Property Control As Control
  End Class

  Public Class RibbonCaptionAreaUIElement
    Inherits UIElement
    Public Sub New(rect As Rectangle)
      MyBase.New(rect)
    End Sub
  End Class

  Public Class QatQuickCustomizeToolUIElement
    Inherits UIElement
    Public Sub New(rect As Rectangle)
      MyBase.New(rect)
    End Sub
  End Class

  Public Class RibbonGroupSettings
    Public Property CanCollapse As DefaultableBoolean
    Public Property Appearance As New Appearance
    Public Property CaptionAppearance As New Appearance
    Public Property HotTrackCaptionAppearance As New Appearance
    Public Property HotTrackGroupAppearance As New Appearance
    Public Property ToolAppearance As New Appearance
  End Class

  Public Class MenuSettings
    Public Property HotTrackAppearance As New Appearance
  End Class

  Public Class ResourceCustomizer
    Private ReadOnly myStrings As New Dictionary(Of String, String)

    ''' <summary>Replaces one of the strings the controls show of their own.</summary>
    Public Sub SetCustomizedString(name As String, value As String)
      myStrings(name) = value
    End Sub

    Public Function GetCustomizedString(name As String) As String
      Dim value As String = Nothing
      Return If(myStrings.TryGetValue(name, value), value, Nothing)
    End Function
  End Class

  Public Class RibbonGroup
    Private ReadOnly myTools As ToolsCollection

    Friend Sub New(manager As UltraToolbarsManager, key As String)
      Me.Key = key
      myTools = New ToolsCollection(manager)
    End Sub

    Public ReadOnly Property Key As String
    Public Property Caption As String
    Public Property Visible As Boolean = True
    Public Property PreferredToolSize As RibbonToolSize
    Public Property LayoutAlignment As RibbonGroupLayoutAlignment
    Public Property LayoutDirection As RibbonGroupToolLayoutDirection
    Public ReadOnly Property Settings As New RibbonGroupSettings

    Public ReadOnly Property Tools As ToolsCollection
      Get
        Return myTools
      End Get
    End Property
  End Class

  ''' <summary>A keyed list whose keys, as in the toolbars, match regardless of case.</summary>
  Public MustInherit Class KeyedList(Of T)
    Implements IEnumerable(Of T)

    Protected ReadOnly Items As New List(Of T)

    Protected MustOverride Function KeyOf(item As T) As String

    Protected Sub AddItem(item As T)
      If Exists(KeyOf(item)) Then Throw New ArgumentException("Key already exists: " & KeyOf(item))
      Items.Add(item)
    End Sub

    Public Function Exists(key As String) As Boolean
      Return Items.Any(Function(i) String.Equals(KeyOf(i), key, StringComparison.OrdinalIgnoreCase))
    End Function

    Default Public ReadOnly Property Item(key As String) As T
      Get
        For Each i In Items
          If String.Equals(KeyOf(i), key, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Throw New KeyNotFoundException("Key not found: " & key)
      End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As T
      Get
        Return Items(index)
      End Get
    End Property

    Public ReadOnly Property Count As Integer
      Get
        Return Items.Count
      End Get
    End Property

    Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
      Return Items.GetEnumerator
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  Public Class RibbonGroupsCollection
    Inherits KeyedList(Of RibbonGroup)

    Private ReadOnly myManager As UltraToolbarsManager

    Friend Sub New(manager As UltraToolbarsManager)
      myManager = manager
    End Sub

    Protected Overrides Function KeyOf(item As RibbonGroup) As String
      Return item.Key
    End Function

    Public Function Add(key As String) As RibbonGroup
      Dim group As New RibbonGroup(myManager, key)
      AddItem(group)
      Return group
    End Function
  End Class

  Public Class RibbonTabSettings
    Public Property Appearance As New Appearance
    Public Property SelectedAppearance As New Appearance
    Public Property TabItemAppearance As New Appearance
  End Class

  Public Class RibbonTab
    Friend Sub New(manager As UltraToolbarsManager, key As String)
      Me.Key = key
      Caption = key
      Groups = New RibbonGroupsCollection(manager)
    End Sub

    Public ReadOnly Property Key As String
    Public Property Caption As String
    Public Property Visible As Boolean = True
    Public ReadOnly Property Groups As RibbonGroupsCollection
    Public ReadOnly Property Settings As New RibbonTabSettings
  End Class

  Public Class RibbonTabsCollection
    Inherits KeyedList(Of RibbonTab)

    Private ReadOnly myManager As UltraToolbarsManager

    Friend Sub New(manager As UltraToolbarsManager)
      myManager = manager
    End Sub

    Protected Overrides Function KeyOf(item As RibbonTab) As String
      Return item.Key
    End Function

    Public Function Add(key As String) As RibbonTab
      Dim tab As New RibbonTab(myManager, key)
      AddItem(tab)
      Return tab
    End Function
  End Class

  Public Class Ribbon
    Private ReadOnly myManager As UltraToolbarsManager
    Private mySelectedTab As RibbonTab

    Friend Sub New(manager As UltraToolbarsManager)
      myManager = manager
      Tabs = New RibbonTabsCollection(manager)
    End Sub

    Public Property Visible As Boolean
    ''' <summary>
    ''' No application menu is shown for any style in this stub, while the real ribbon shows its
    ''' file menu button for the application menu styles.
    ''' </summary>
    Public Property FileMenuStyle As FileMenuStyle
    Public ReadOnly Property TabSettings As New RibbonTabSettings
    Public ReadOnly Property GroupSettings As New RibbonGroupSettings
    Public Property CaptionAreaAppearance As New Appearance
    Public Property CaptionAreaActiveAppearance As New Appearance
    Public Property TabAreaAppearance As New Appearance
    Public ReadOnly Property Tabs As RibbonTabsCollection

    ''' <summary>The shown tab; setting it asks BeforeRibbonTabSelected and, if not cancelled, raises AfterRibbonTabSelected.</summary>
    Public Property SelectedTab As RibbonTab
      Get
        If mySelectedTab Is Nothing Then mySelectedTab = Tabs.FirstOrDefault(Function(t) t.Visible)
        Return mySelectedTab
      End Get
      Set(value As RibbonTab)
        SelectTab(value)
      End Set
    End Property

    Friend Function SelectTab(tab As RibbonTab) As Boolean
      If tab Is mySelectedTab Then Return True
      Dim before As New BeforeRibbonTabSelectedEventArgs(tab)
      myManager.OnBeforeRibbonTabSelected(before)
      If before.Cancel Then Return False
      mySelectedTab = tab
      myManager.OnAfterRibbonTabSelected(New RibbonTabEventArgs(tab))
      Return True
    End Function
  End Class

  Public Class ToolClickEventArgs
    Inherits EventArgs
    Public Sub New(tool As ToolBase)
      Me.Tool = tool
    End Sub
    Public ReadOnly Property Tool As ToolBase
  End Class

  Public Class CancelableToolEventArgs
    Inherits CancelEventArgs
    Public Sub New(tool As ToolBase)
      Me.Tool = tool
    End Sub
    Public ReadOnly Property Tool As ToolBase
  End Class

  Public Class RibbonTabEventArgs
    Inherits EventArgs
    Public Sub New(tab As RibbonTab)
      Me.Tab = tab
    End Sub
    Public ReadOnly Property Tab As RibbonTab
  End Class

  Public Class BeforeRibbonTabSelectedEventArgs
    Inherits CancelEventArgs
    Public Sub New(tab As RibbonTab)
      Me.Tab = tab
    End Sub
    Public ReadOnly Property Tab As RibbonTab
  End Class

  ''' <summary>Raised before the context menu of a tool (right click) drops down.</summary>
  Public Class BeforeToolbarListDropdownEventArgs
    Inherits CancelEventArgs
    Public Sub New(tool As ToolBase)
      Me.Tool = tool
    End Sub
    Public ReadOnly Property Tool As ToolBase
    Public Property ShowMinimizeRibbonMenuItem As Boolean = True
    Public Property ShowQuickAccessToolbarPositionMenuItem As Boolean = True
    Public Property ShowQuickAccessToolbarAddRemoveMenuItem As Boolean = True
  End Class

  Public Delegate Sub ToolClickEventHandler(sender As Object, e As ToolClickEventArgs)
  Public Delegate Sub CancelableToolEventHandler(sender As Object, e As CancelableToolEventArgs)
  Public Delegate Sub RibbonTabEventHandler(sender As Object, e As RibbonTabEventArgs)
  Public Delegate Sub BeforeRibbonTabSelectedEventHandler(sender As Object, e As BeforeRibbonTabSelectedEventArgs)
  Public Delegate Sub BeforeToolbarListDropdownEventHandler(sender As Object, e As BeforeToolbarListDropdownEventArgs)

  ''' <summary>
  ''' Where the toolbars dock on the form. The top area shows the ribbon: a tab per visible ribbon tab,
  ''' and on it a captioned box per visible group with its tools. It follows the tools' captions, images,
  ''' enabled, visible and checked state as the code changes them.
  ''' </summary>
  Public Class UltraToolbarsDockArea
    Inherits Control
    Implements IMessageFilter

    Private ReadOnly myTabs As New TabControl With {.Dock = DockStyle.Fill, .Multiline = False}
    ''' <summary>
    ''' Changes the code makes to tools, tabs and the manager reach the shown strip only on this
    ''' tick, or once when the handle is created, unlike the real manager, which redraws as each
    ''' change is made.
    ''' </summary>
    Private ReadOnly mySync As New Timer With {.Interval = 250}
    Private myManager As UltraToolbarsManager
    Private myDockedPosition As DockedPosition
    Private myShape As String = ""
    Private myBuilding As Boolean
    Private ReadOnly myItems As New List(Of KeyValuePair(Of ToolStripItem, ToolBase))
    Private ReadOnly myStrips As New List(Of ToolStrip)

    Public Sub New()
      AddHandler myTabs.Selecting, AddressOf Tabs_Selecting
      AddHandler mySync.Tick, Sub() SyncWithManager()
    End Sub

    Public Property ToolbarsManager As UltraToolbarsManager
      Get
        Return myManager
      End Get
      Set(value As UltraToolbarsManager)
        myManager = value
      End Set
    End Property

    Public Property DockedPosition As DockedPosition
      Get
        Return myDockedPosition
      End Get
      Set(value As DockedPosition)
        myDockedPosition = value
        Select Case value
          Case DockedPosition.Top : Dock = DockStyle.Top
          Case DockedPosition.Bottom : Dock = DockStyle.Bottom
          Case DockedPosition.Left : Dock = DockStyle.Left
          Case DockedPosition.Right : Dock = DockStyle.Right
        End Select
      End Set
    End Property

    Private ReadOnly Property ShowsRibbon As Boolean
      Get
        Return myDockedPosition = DockedPosition.Top AndAlso myManager IsNot Nothing AndAlso myManager.Ribbon.Visible AndAlso myManager.Visible
      End Get
    End Property

    Protected Overrides Sub OnHandleCreated(e As EventArgs)
      MyBase.OnHandleCreated(e)
      ' Only the top area is ever filled: areas docked bottom, left or right stay empty controls
      ' in this stub, whereas the real dock areas show the toolbars docked there.
      If myDockedPosition = DockedPosition.Top Then
        mySync.Start()
        Application.AddMessageFilter(Me)
        SyncWithManager()
      End If
    End Sub

    Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
      mySync.Stop()
      Application.RemoveMessageFilter(Me)
      MyBase.OnHandleDestroyed(e)
    End Sub

    ''' <summary>Shortcut keys of the tools work while the keyboard is in the form that holds the ribbon.</summary>
    Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
      Const WM_KEYDOWN = &H100, WM_SYSKEYDOWN = &H104
      If (m.Msg <> WM_KEYDOWN AndAlso m.Msg <> WM_SYSKEYDOWN) OrElse Not ShowsRibbon Then Return False
      Dim owner = FindForm()
      Dim target = Control.FromChildHandle(m.HWnd)
      If owner Is Nothing OrElse target Is Nothing OrElse target.FindForm IsNot owner Then Return False
      Dim keyData = CType(m.WParam.ToInt32, Keys) Or Control.ModifierKeys
      Return myManager.PerformShortcut(keyData)
    End Function

    ''' <summary>Builds the tab strip anew when the tabs, groups or tools placed on them change, else updates the items.</summary>
    Friend Sub SyncWithManager()
      If Not ShowsRibbon Then
        If Height <> 0 AndAlso myDockedPosition = DockedPosition.Top Then Height = 0
        Exit Sub
      End If
      If myManager.IsUpdating Then Exit Sub
      If myTabs.Enabled <> myManager.Enabled Then myTabs.Enabled = myManager.Enabled
      Dim shape = RibbonShape()
      If shape <> myShape Then
        myShape = shape
        Rebuild()
      End If
      For Each pair In myItems
        UpdateItem(pair.Key, pair.Value)
      Next
      For Each strip In myStrips
        FitStrip(strip)
      Next
      Dim selected = myManager.Ribbon.SelectedTab
      If selected IsNot Nothing AndAlso (myTabs.SelectedTab Is Nothing OrElse myTabs.SelectedTab.Tag IsNot selected) Then
        Dim page = myTabs.TabPages.Cast(Of TabPage).FirstOrDefault(Function(p) p.Tag Is selected)
        If page IsNot Nothing Then
          myBuilding = True
          myTabs.SelectedTab = page
          myBuilding = False
        End If
      End If
    End Sub

    Private Function RibbonShape() As String
      Dim sb As New System.Text.StringBuilder
      For Each ribbonTab In myManager.Ribbon.Tabs.Where(Function(t) t.Visible)
        sb.Append("|T").Append(ribbonTab.Key).Append(":").Append(ribbonTab.Caption)
        For Each group In ribbonTab.Groups.Where(Function(g) g.Visible)
          sb.Append("|G").Append(group.Key).Append(":").Append(group.Caption)
          For Each tool In group.Tools
            sb.Append(",").Append(tool.Key)
            If TypeOf tool Is PopupMenuTool Then
              For Each entry In DirectCast(tool, PopupMenuTool).Tools
                sb.Append("/").Append(entry.Key)
              Next
            End If
          Next
        Next
      Next
      Return sb.ToString
    End Function

    Private Sub Rebuild()
      myBuilding = True
      Try
        For Each pair In myItems
          If pair.Value.ShownItem Is pair.Key Then pair.Value.ShownItem = Nothing
          ' A hosted control belongs to the code, not to the strip: it is taken off before the strip goes.
          If TypeOf pair.Key Is ToolStripControlHost AndAlso pair.Key.Owner IsNot Nothing Then
            Dim hosted = DirectCast(pair.Key, ToolStripControlHost).Control
            pair.Key.Owner.Items.Remove(pair.Key)
            If hosted IsNot Nothing AndAlso hosted.Parent IsNot Nothing Then hosted.Parent.Controls.Remove(hosted)
          End If
        Next
        myItems.Clear()
        myStrips.Clear()
        For Each page In myTabs.TabPages.Cast(Of TabPage).ToList
          page.Dispose()
        Next
        myTabs.TabPages.Clear()
        If myTabs.Parent Is Nothing Then Controls.Add(myTabs)
        Height = 128
        For Each ribbonTab In myManager.Ribbon.Tabs.Where(Function(t) t.Visible)
          Dim page As New TabPage(ribbonTab.Caption) With {.Tag = ribbonTab}
          ' Each group is a framed box with its caption, holding its tools in a tool strip.
          Dim groups As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = False, .AutoScroll = True}
          For Each group In ribbonTab.Groups.Where(Function(g) g.Visible)
            Dim box As New GroupBox With {.Text = group.Caption, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .Padding = New Padding(3, 2, 3, 3)}
            Dim strip As New ToolStrip With {.Dock = DockStyle.None, .AutoSize = False, .Location = New Point(3, 16), .GripStyle = ToolStripGripStyle.Hidden, .ImageScalingSize = New Size(32, 32), .CanOverflow = False, .RenderMode = ToolStripRenderMode.System}
            AddHandler strip.MouseUp, AddressOf Strip_MouseUp
            For Each placed In group.Tools
              Dim item = CreateItem(placed.Key, True)
              If item Is Nothing Then Continue For
              ' A hosted editor shows its caption ("Från:") in front of it.
              Dim caption = myManager.Tools(placed.Key).SharedProps.Caption
              If TypeOf item Is ToolStripControlHost AndAlso Not String.IsNullOrEmpty(caption) Then strip.Items.Add(New ToolStripLabel(caption))
              strip.Items.Add(item)
            Next
            FitStrip(strip)
            myStrips.Add(strip)
            box.Controls.Add(strip)
            groups.Controls.Add(box)
          Next
          page.Controls.Add(groups)
          myTabs.TabPages.Add(page)
        Next
      Finally
        myBuilding = False
      End Try
    End Sub

    ''' <summary>The item for the manager's tool with this key; on the ribbon or in a drop-down menu.</summary>
    Private Function CreateItem(key As String, onRibbon As Boolean) As ToolStripItem
      If Not myManager.Tools.Exists(key) Then Return Nothing
      Dim tool = myManager.Tools(key)
      Dim item As ToolStripItem
      If TypeOf tool Is PopupMenuTool Then
        Dim menu As ToolStripDropDownItem = If(onRibbon, CType(New ToolStripDropDownButton, ToolStripDropDownItem), New ToolStripMenuItem)
        Dim firstEntry = True
        For Each entry In DirectCast(tool, PopupMenuTool).Tools
          If entry.InstanceProps.IsFirstInGroup AndAlso Not firstEntry Then menu.DropDownItems.Add(New ToolStripSeparator)
          firstEntry = False
          Dim entryItem = CreateItem(entry.Key, False)
          If entryItem IsNot Nothing Then menu.DropDownItems.Add(entryItem)
        Next
        item = menu
      ElseIf TypeOf tool Is ControlContainerTool Then
        Dim hosted = DirectCast(tool, ControlContainerTool).Control
        If hosted Is Nothing OrElse (tool.ShownItem IsNot Nothing AndAlso myItems.Any(Function(p) p.Key Is tool.ShownItem)) Then Return Nothing
        If hosted.Parent IsNot Nothing Then hosted.Parent.Controls.Remove(hosted)
        hosted.Dock = DockStyle.None
        If hosted.Width < 60 Then hosted.Width = 120
        item = New ToolStripControlHost(hosted)
      ElseIf onRibbon Then
        item = New ToolStripButton
      Else
        item = New ToolStripMenuItem
      End If
      If Not TypeOf tool Is PopupMenuTool AndAlso Not TypeOf tool Is ControlContainerTool Then
        AddHandler item.Click, Sub() myManager.PerformToolClick(key)
      End If
      If onRibbon Then
        ' Every ribbon tool shows its image unscaled above its caption, whatever the group's
        ' PreferredToolSize, LayoutAlignment or LayoutDirection, which the real ribbon lays its
        ' tools out by.
        item.TextImageRelation = TextImageRelation.ImageAboveText
        item.ImageScaling = ToolStripItemImageScaling.None
      End If
      tool.ShownItem = item
      myItems.Add(New KeyValuePair(Of ToolStripItem, ToolBase)(item, tool))
      UpdateItem(item, tool)
      Return item
    End Function

    ''' <summary>Sizes a group's strip to its shown tools (the strip does not grow to its items' height of its own).</summary>
    Private Shared Sub FitStrip(strip As ToolStrip)
      Dim width = strip.Padding.Horizontal + 4, height = 25
      For Each item As ToolStripItem In strip.Items
        If Not item.Available Then Continue For
        Dim preferred = item.GetPreferredSize(Size.Empty)
        width += preferred.Width + item.Margin.Horizontal
        height = Math.Max(height, preferred.Height + item.Margin.Vertical + strip.Padding.Vertical + 2)
      Next
      Dim fitted As New Size(width, height)
      If strip.Size <> fitted Then strip.Size = fitted
    End Sub

    Private Sub UpdateItem(item As ToolStripItem, tool As ToolBase)
      Dim props = tool.SharedProps
      If TypeOf item IsNot ToolStripControlHost Then
        Dim caption = If(props.Caption, tool.Key)
        If item.Text <> caption Then item.Text = caption
        Dim image = TryCast(If(TypeOf item.Owner Is ToolStripDropDownMenu, If(props.AppearancesSmall.Appearance.Image, props.AppearancesLarge.Appearance.Image), If(props.AppearancesLarge.Appearance.Image, props.AppearancesSmall.Appearance.Image)), Image)
        If item.Image IsNot image Then item.Image = image
      End If
      If item.Enabled <> props.Enabled Then item.Enabled = props.Enabled
      If item.Available <> props.Visible Then item.Available = props.Visible
      If item.ToolTipText <> props.ToolTipText Then item.ToolTipText = props.ToolTipText
      Dim checkedState = TypeOf tool Is StateButtonTool AndAlso DirectCast(tool, StateButtonTool).Checked
      If TypeOf item Is ToolStripButton Then
        DirectCast(item, ToolStripButton).Checked = checkedState
      ElseIf TypeOf item Is ToolStripMenuItem Then
        DirectCast(item, ToolStripMenuItem).Checked = checkedState
      End If
    End Sub

    Private Sub Tabs_Selecting(sender As Object, e As TabControlCancelEventArgs)
      If myBuilding OrElse e.TabPage Is Nothing Then Exit Sub
      e.Cancel = Not myManager.Ribbon.SelectTab(DirectCast(e.TabPage.Tag, RibbonTab))
    End Sub

    Private Sub Strip_MouseUp(sender As Object, e As MouseEventArgs)
      If e.Button <> MouseButtons.Right Then Exit Sub
      Dim item = DirectCast(sender, ToolStrip).GetItemAt(e.Location)
      Dim pair = myItems.FirstOrDefault(Function(p) p.Key Is item)
      If pair.Key Is Nothing Then Exit Sub
      ' Only the event is raised: no context menu follows and the Show flags on the arguments are
      ' never read, whereas the real manager then shows its ribbon context menu.
      myManager.OnBeforeToolbarListDropdown(New BeforeToolbarListDropdownEventArgs(pair.Value))
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
      If disposing Then mySync.Dispose()
      MyBase.Dispose(disposing)
    End Sub
  End Class

End Namespace

Namespace Infragistics.Win.UltraWinToolbars

  ''' <summary>The strings the toolbars show of their own (menus of the ribbon); they may be replaced.</summary>
  Public NotInheritable Class Resources
    Private Sub New()
    End Sub

    Public Shared ReadOnly Property Customizer As New ResourceCustomizer
  End Class

End Namespace
