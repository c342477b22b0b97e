' Stand-in for the Infragistics Windows Forms controls: Infragistics.Win.UltraWinToolbars
' (the toolbars manager with its ribbon and events, its toolbars and tools, kept by key regardless of case).

Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinToolbars

  Public Enum DockedPosition
    Top
    Bottom
    Left
    Right
    Floating
  End Enum

  Public Enum ToolDisplayStyle
    [Default]
    ImageOnlyOnToolbars
    TextOnlyAlways
    TextOnlyInMenus
    ImageAndText
  End Enum

  Public Enum StateButtonMenuDisplayStyle
    [Default]
    DisplayCheckmark
    DisplayToolImage
  End Enum

  Public Class AppearancesSmall
    Public Property Appearance As New Appearance
  End Class

  ''' <summary>What every instance of a tool shares.</summary>
  Public Class SharedProps
    Public Property Caption As String
    Public Property Shortcut As Shortcut
    Public Property Enabled As Boolean = True
    Public Property Visible As Boolean = True
    Public Property ToolTipText As String
    Public Property Category As String
    Public Property AppearancesSmall As New AppearancesSmall
    Public Property AppearancesLarge As New AppearancesSmall
  End Class

  ''' <summary>What one placing of a tool on a toolbar or menu holds of its own.</summary>
  Public Class InstanceProps
    Public Property IsFirstInGroup As Boolean
    Public Property Caption As String
    Public Property PreferredSizeOnRibbon As RibbonToolSize
    Public Property MinimumSizeOnRibbon As RibbonToolSize
  End Class

  Public MustInherit Class ToolBase
    Private mySharedProps As New SharedProps
    Private myInstanceProps As New InstanceProps

    Protected Sub New(key As String)
      Me.Key = key
    End Sub

    Public ReadOnly Property Key As String
    Public Property Tag As Object

    Public ReadOnly Property SharedProps As SharedProps
      Get
        Return mySharedProps
      End Get
    End Property

    Public ReadOnly Property InstanceProps As InstanceProps
      Get
        Return myInstanceProps
      End Get
    End Property

    ''' <summary>A placing of this tool: the same shared properties, its own instance properties.</summary>
    Friend Overridable Function CreateInstance() As ToolBase
      Dim copy = DirectCast(MemberwiseClone(), ToolBase)
      copy.myInstanceProps = New InstanceProps
      Return copy
    End Function

    ''' <summary>The manager the tool was added to, if any.</summary>
    Friend Manager As UltraToolbarsManager

    ''' <summary>The item that shows this tool's key now, if any.</summary>
    Friend Property ShownItem As ToolStripItem

    ''' <summary>The drawn element of the tool while it is on screen, else Nothing.</summary>
    Public ReadOnly Property UIElement As UIElement
      Get
        If ShownItem Is Nothing OrElse ShownItem.Owner Is Nothing OrElse Not ShownItem.Visible Then Return Nothing
        Return New UIElement(ShownItem.Bounds)
      End Get
    End Property
  End Class

  Public Class ButtonTool
    Inherits ToolBase
    Public Sub New(key As String)
      MyBase.New(key)
    End Sub
  End Class

  ''' <summary>A set of state buttons of which at most one is down.</summary>
  Public Class OptionSet
    Public Sub New(key As String, allowAllUp As Boolean)
      Me.Key = key
      Me.AllowAllUp = allowAllUp
    End Sub
    Public ReadOnly Property Key As String
    Public Property AllowAllUp As Boolean

    ''' <summary>The button of this set that is down, or Nothing; setting it turns the others up.</summary>
    Public Property SelectedTool As StateButtonTool
      Get
        Return UltraToolbarsManager.StateButtonsOf(Me).FirstOrDefault(Function(t) t.Checked)
      End Get
      Set(value As StateButtonTool)
        For Each tool In UltraToolbarsManager.StateButtonsOf(Me)
          tool.Checked = tool Is value
        Next
      End Set
    End Property
  End Class

  Public Class StateButtonTool
    Inherits ToolBase
    Public Sub New(key As String)
      MyBase.New(key)
    End Sub
    Private myChecked As Boolean
    ' Every placing of the tool is down or up with the manager's own tool.
    Private ReadOnly myOwn As StateButtonTool = Me

    ''' <summary>Down or up; a change made in code raises the manager's ToolClick, as a click does.</summary>
    Public Property Checked As Boolean
      Get
        Return myOwn.myChecked
      End Get
      Set(value As Boolean)
        If value = myOwn.myChecked Then Exit Property
        myOwn.myChecked = value
        If Manager IsNot Nothing Then Manager.OnCheckedChanged(myOwn)
      End Set
    End Property
    Public Property MenuDisplayStyle As StateButtonMenuDisplayStyle
    Public Property OptionSet As OptionSet
  End Class

  Public Class PopupMenuTool
    Inherits ToolBase
    Public Sub New(key As String)
      MyBase.New(key)
    End Sub

    Private myTools As ToolsCollection

    Public ReadOnly Property Tools As ToolsCollection
      Get
        Return myTools
      End Get
    End Property

    Friend Sub Attach(manager As UltraToolbarsManager)
      If myTools Is Nothing Then myTools = New ToolsCollection(manager)
    End Sub
  End Class

  ''' <summary>The tools placed on one toolbar or menu, by key.</summary>
  Public Class ToolsCollection
    Implements IEnumerable(Of ToolBase)

    Private ReadOnly myManager As UltraToolbarsManager
    Private ReadOnly myTools As New List(Of ToolBase)

    Friend Sub New(manager As UltraToolbarsManager)
      myManager = manager
    End Sub

    ''' <summary>Places the manager's tool with this key; it must be in the manager's Tools.</summary>
    Public Function AddTool(key As String) As ToolBase
      Dim instance = myManager.Tools(key).CreateInstance
      myTools.Add(instance)
      Return instance
    End Function

    Default Public ReadOnly Property Item(key As String) As ToolBase
      Get
        Dim tool = myTools.FirstOrDefault(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
        If tool Is Nothing Then Throw New KeyNotFoundException("Key not found: " & key)
        Return tool
      End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As ToolBase
      Get
        Return myTools(index)
      End Get
    End Property

    Public ReadOnly Property Count As Integer
      Get
        Return myTools.Count
      End Get
    End Property

    Public Function Exists(key As String) As Boolean
      Return myTools.Any(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function GetEnumerator() As IEnumerator(Of ToolBase) Implements IEnumerable(Of ToolBase).GetEnumerator
      Return myTools.GetEnumerator
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function

    Public Sub Clear()
      myTools.Clear()
    End Sub
  End Class

  ''' <summary>The manager's own tools, each key once.</summary>
  Public Class RootToolsCollection
    Implements IEnumerable(Of ToolBase)

    Private ReadOnly myManager As UltraToolbarsManager
    Private ReadOnly myTools As New List(Of ToolBase)

    Friend Sub New(manager As UltraToolbarsManager)
      myManager = manager
    End Sub

    Public Sub Add(tool As ToolBase)
      If Exists(tool.Key) Then Throw New ArgumentException("Key already exists: " & tool.Key)
      If TypeOf tool Is PopupMenuTool Then DirectCast(tool, PopupMenuTool).Attach(myManager)
      tool.Manager = myManager
      myTools.Add(tool)
    End Sub

    Public Sub AddRange(tools() As ToolBase)
      For Each t In tools
        Add(t)
      Next
    End Sub

    Default Public ReadOnly Property Item(key As String) As ToolBase
      Get
        Dim tool = myTools.FirstOrDefault(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
        If tool Is Nothing Then Throw New KeyNotFoundException("Key not found: " & key)
        Return tool
      End Get
    End Property

    Public ReadOnly Property Count As Integer
      Get
        Return myTools.Count
      End Get
    End Property

    Public Function Exists(key As String) As Boolean
      Return myTools.Any(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function GetEnumerator() As IEnumerator(Of ToolBase) Implements IEnumerable(Of ToolBase).GetEnumerator
      Return myTools.GetEnumerator
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function

    Public Sub Remove(tool As ToolBase)
      myTools.Remove(tool)
    End Sub
  End Class

  Public Class ToolbarSettings
    Public Property ToolDisplayStyle As ToolDisplayStyle
    Public Property Appearance As New Appearance
  End Class

  Public Class UltraToolbar
    Private myTools As ToolsCollection

    Public Sub New(key As String)
      Me.Key = key
    End Sub

    Public ReadOnly Property Key As String
    Public Property Text As String
    Public Property IsMainMenuBar As Boolean
    Public Property DockedPosition As DockedPosition
    Public Property DockedRow As Integer
    Public Property DockedColumn As Integer
    Public Property Visible As Boolean = True
    Public Property Settings As New ToolbarSettings

    Public ReadOnly Property Tools As ToolsCollection
      Get
        Return myTools
      End Get
    End Property

    Friend Sub Attach(manager As UltraToolbarsManager)
      If myTools Is Nothing Then myTools = New ToolsCollection(manager)
    End Sub
  End Class

  Public Class ToolbarsCollection
    Implements IEnumerable(Of UltraToolbar)

    Private ReadOnly myManager As UltraToolbarsManager
    Private ReadOnly myToolbars As New List(Of UltraToolbar)

    Friend Sub New(manager As UltraToolbarsManager)
      myManager = manager
    End Sub

    Public Function AddToolbar(key As String) As UltraToolbar
      Dim toolbar As New UltraToolbar(key)
      Add(toolbar)
      Return toolbar
    End Function

    Public Sub Add(toolbar As UltraToolbar)
      If myToolbars.Any(Function(t) String.Equals(t.Key, toolbar.Key, StringComparison.OrdinalIgnoreCase)) Then Throw New ArgumentException("Key already exists: " & toolbar.Key)
      toolbar.Attach(myManager)
      myToolbars.Add(toolbar)
    End Sub

    Public Sub AddRange(toolbars() As UltraToolbar)
      For Each t In toolbars
        Add(t)
      Next
    End Sub

    Default Public ReadOnly Property Item(key As String) As UltraToolbar
      Get
        Dim toolbar = myToolbars.FirstOrDefault(Function(t) String.Equals(t.Key, key, StringComparison.OrdinalIgnoreCase))
        If toolbar Is Nothing Then Throw New KeyNotFoundException("Key not found: " & key)
        Return toolbar
      End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As UltraToolbar
      Get
        Return myToolbars(index)
      End Get
    End Property

    Public ReadOnly Property Count As Integer
      Get
        Return myToolbars.Count
      End Get
    End Property

    Public Function GetEnumerator() As IEnumerator(Of UltraToolbar) Implements IEnumerable(Of UltraToolbar).GetEnumerator
      Return myToolbars.GetEnumerator
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  Public Class OptionSetsCollection
    Private ReadOnly mySets As New Dictionary(Of String, OptionSet)(StringComparer.OrdinalIgnoreCase)

    Public Function Add(allowAllUp As Boolean, key As String) As OptionSet
      If mySets.ContainsKey(key) Then Throw New ArgumentException("Key already exists: " & key)
      Dim s As New OptionSet(key, allowAllUp)
      mySets(key) = s
      Return s
    End Function

    Default Public ReadOnly Property Item(key As String) As OptionSet
      Get
        Return mySets(key)
      End Get
    End Property

    Public Function Exists(key As String) As Boolean
      Return mySets.ContainsKey(key)
    End Function
  End Class

  Public Class UltraToolbarsManager
    Inherits Component
    Implements ISupportInitialize

    Public Sub New()
      Toolbars = New ToolbarsCollection(Me)
      Tools = New RootToolsCollection(Me)
    End Sub

    Public Sub New(container As IContainer)
      Me.New()
      container.Add(Me)
    End Sub

    Public ReadOnly Property Toolbars As ToolbarsCollection
    Public ReadOnly Property Tools As RootToolsCollection
    Public ReadOnly Property OptionSets As New OptionSetsCollection
    Public Property DockWithinContainer As Control

    ''' <summary>
    ''' Both this method and EndInit have empty bodies in this stub, so nothing is held back until
    ''' EndInit. The library's manager finishes its initialization in EndInit.
    ''' </summary>
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Private Shared ReadOnly Managers As New List(Of WeakReference(Of UltraToolbarsManager))
    Private ReadOnly myRegistered As Boolean = Register(Me)
    Private myRibbon As Ribbon
    Private myUpdating As Integer

    Private Shared Function Register(manager As UltraToolbarsManager) As Boolean
      SyncLock Managers
        Managers.RemoveAll(Function(w) Not w.TryGetTarget(Nothing))
        Managers.Add(New WeakReference(Of UltraToolbarsManager)(manager))
      End SyncLock
      Return True
    End Function

    ''' <summary>The state buttons of every manager that belong to this option set.</summary>
    Friend Shared Function StateButtonsOf(optionSet As OptionSet) As List(Of StateButtonTool)
      Dim result As New List(Of StateButtonTool)
      SyncLock Managers
        For Each w In Managers
          Dim manager As UltraToolbarsManager = Nothing
          If w.TryGetTarget(manager) Then result.AddRange(manager.Tools.OfType(Of StateButtonTool).Where(Function(t) t.OptionSet Is optionSet))
        Next
      End SyncLock
      Return result
    End Function

    ''' <summary>While the toolbars are disabled no tool can be clicked.</summary>
    Public Property Enabled As Boolean = True
    Public Property Visible As Boolean = True
    Public Property UseOsThemes As DefaultableBoolean
    Public ReadOnly Property MenuSettings As New MenuSettings
    Public ReadOnly Property ToolbarSettings As New ToolbarSettings

    ''' <summary>Holds back the redrawing of the ribbon until EndUpdate.</summary>
    Public Sub BeginUpdate()
      myUpdating += 1
    End Sub

    Public Sub EndUpdate()
      myUpdating = Math.Max(0, myUpdating - 1)
    End Sub

    Friend ReadOnly Property IsUpdating As Boolean
      Get
        Return myUpdating > 0
      End Get
    End Property

    Public ReadOnly Property Ribbon As Ribbon
      Get
        If myRibbon Is Nothing Then myRibbon = New Ribbon(Me)
        Return myRibbon
      End Get
    End Property

    Public Property Style As ToolbarStyle
    Public Property Office2007UICompatibility As Boolean
    Public Property UseLargeImagesOnMenu As Boolean
    Public Property ToolTipDisplayStyle As ToolTipDisplayStyle
    Public Property UseFlatMode As DefaultableBoolean
    Public Property DesignerFlags As Integer
    Public Property DockWithinContainerBaseType As Type
    Public Property ShowQuickCustomizeButton As Boolean
    Public Property ShowShortcutsInToolTips As Boolean
    Public Property CreationFilter As IUIElementCreationFilter

    Public Event ToolClick As ToolClickEventHandler
    Public Event BeforeToolActivate As CancelableToolEventHandler
    Public Event BeforeRibbonTabSelected As BeforeRibbonTabSelectedEventHandler
    Public Event AfterRibbonTabSelected As RibbonTabEventHandler
    Public Event BeforeToolbarListDropdown As BeforeToolbarListDropdownEventHandler
    Public Event PropertyChanged As PropertyChangedEventHandler

    Friend Sub OnBeforeRibbonTabSelected(e As BeforeRibbonTabSelectedEventArgs)
      RaiseEvent BeforeRibbonTabSelected(Me, e)
    End Sub

    Friend Sub OnAfterRibbonTabSelected(e As RibbonTabEventArgs)
      RaiseEvent AfterRibbonTabSelected(Me, e)
    End Sub

    Friend Sub OnBeforeToolbarListDropdown(e As BeforeToolbarListDropdownEventArgs)
      RaiseEvent BeforeToolbarListDropdown(Me, e)
    End Sub

    ''' <summary>
    ''' What a click on a tool does: BeforeToolActivate may cancel it; a state button turns over (in an
    ''' option set it turns the others up, and stays down unless the set allows all up); then ToolClick.
    ''' The manager's own tool is handed on, so its Checked and SharedProps are what the handler reads.
    ''' </summary>
    Public Sub PerformToolClick(key As String)
      Dim tool = Tools(key)
      If Not Enabled OrElse Not tool.SharedProps.Enabled Then Exit Sub
      Dim before As New CancelableToolEventArgs(tool)
      RaiseEvent BeforeToolActivate(Me, before)
      If before.Cancel Then Exit Sub
      myClicking = True
      Try
        If TypeOf tool Is StateButtonTool Then
          Dim state = DirectCast(tool, StateButtonTool)
          If state.OptionSet Is Nothing Then
            state.Checked = Not state.Checked
          ElseIf state.Checked Then
            If state.OptionSet.AllowAllUp Then state.Checked = False
          Else
            For Each other In Tools.OfType(Of StateButtonTool)()
              If other IsNot state AndAlso other.OptionSet Is state.OptionSet Then other.Checked = False
            Next
            state.Checked = True
          End If
        End If
      Finally
        myClicking = False
      End Try
      RaiseEvent ToolClick(Me, New ToolClickEventArgs(tool))
    End Sub

    Private myClicking As Boolean

    Friend Sub OnCheckedChanged(tool As StateButtonTool)
      If Not myClicking Then RaiseEvent ToolClick(Me, New ToolClickEventArgs(tool))
    End Sub

    ''' <summary>Clicks the enabled, visible tool whose shortcut is these keys; True if there was one.</summary>
    Friend Function PerformShortcut(keyData As Keys) As Boolean
      If keyData = Keys.None Then Return False
      For Each tool In Tools
        If CInt(tool.SharedProps.Shortcut) = CInt(keyData) AndAlso tool.SharedProps.Enabled AndAlso tool.SharedProps.Visible Then
          PerformToolClick(tool.Key)
          Return True
        End If
      Next
      Return False
    End Function
  End Class

End Namespace
