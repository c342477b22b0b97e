' Stand-in for the Infragistics Windows Forms controls: the draw and creation filters of
' Infragistics.Win, the property-change event, and the summaries of UltraWinGrid's bands.

Namespace Infragistics.Win

  <Flags>
  Public Enum DrawPhase
    None = 0
    BeforeDrawElement = 1
    BeforeDrawBackColor = 2
    AfterDrawBackColor = 4
    BeforeDrawForeground = 8
    AfterDrawForeground = 16
    BeforeDrawBorders = 32
    AfterDrawBorders = 64
    AfterDrawElement = 128
  End Enum

  ''' <summary>The appearance values an element is about to be drawn with.</summary>
  Public Class AppearanceData
    Public Property AlphaLevel As Short
    Public Property BackColor As Color
    Public Property ForeColor As Color
  End Class

  ''' <summary>What a draw filter gets: the element, where to draw and with what.</summary>
  Public Class UIElementDrawParams
    Public Sub New(element As UIElement, graphics As Graphics)
      Me.Element = element
      Me.Graphics = graphics
    End Sub
    Public ReadOnly Property Element As UIElement
    Public ReadOnly Property Graphics As Graphics
    Public ReadOnly Property AppearanceData As New AppearanceData
  End Class

  ''' <summary>Lets the owner of a control draw chosen elements itself.</summary>
  Public Interface IUIElementDrawFilter
    Function GetPhasesToFilter(ByRef drawParams As UIElementDrawParams) As DrawPhase
    Function DrawElement(drawPhase As DrawPhase, ByRef drawParams As UIElementDrawParams) As Boolean
  End Interface

  ''' <summary>Lets the owner of a control change the elements a control builds.</summary>
  Public Interface IUIElementCreationFilter
    Sub AfterCreateChildElements(parent As UIElement)
    Function BeforeCreateChildElements(parent As UIElement) As Boolean
  End Interface

  Public Class PropertyChangedEventArgs
    Inherits EventArgs
    Public Sub New(propertyName As String)
      Me.PropertyName = propertyName
    End Sub
    Public ReadOnly Property PropertyName As String
  End Class

  Public Delegate Sub PropertyChangedEventHandler(sender As Object, e As PropertyChangedEventArgs)

End Namespace

Namespace Infragistics.Win.UltraWinGrid

  ''' <summary>Computes a summary of a grid column the grid itself does not know.</summary>
  Public Interface ICustomSummaryCalculator
    Sub BeginCustomSummary(summarySettings As SummarySettings, rows As RowsCollection)
    Sub AggregateCustomSummary(summarySettings As SummarySettings, row As UltraGridRow)
    Function EndCustomSummary(summarySettings As SummarySettings, rows As RowsCollection) As Object
  End Interface

  Public Enum SummaryType
    Average
    Count
    Custom
    Maximum
    Minimum
    Sum
  End Enum

  Public Enum SummaryPosition
    Left
    Center
    Right
    UseSummaryPositionColumn
  End Enum

  ''' <summary>One summary of a band: its key, the column it sums, how it sums and how it is shown.</summary>
  Public Class SummarySettings
    Public Sub New()
    End Sub

    Friend Sub New(key As String, summaryType As SummaryType, calculator As ICustomSummaryCalculator, sourceColumn As UltraGridColumn, position As SummaryPosition, positionColumn As UltraGridColumn)
      Me.Key = key
      Me.SummaryType = summaryType
      CustomSummaryCalculator = calculator
      Me.SourceColumn = sourceColumn
      SummaryPosition = position
      SummaryPositionColumn = positionColumn
    End Sub

    Public Property Key As String
    Public Property SummaryType As SummaryType
    Public Property SourceColumn As UltraGridColumn
    Public Property CustomSummaryCalculator As ICustomSummaryCalculator
    Public Property SummaryPosition As SummaryPosition = SummaryPosition.UseSummaryPositionColumn
    Public Property SummaryPositionColumn As UltraGridColumn
    Public Property DisplayFormat As String = "{0}"
    Public Property Appearance As New Appearance
    Public Property Hidden As Boolean
    Public Property Tag As Object

    ''' <summary>
    ''' The summary of the rows that pass the band's filters: Sum, Average, Minimum and Maximum of the
    ''' source column's values (empty cells left out; decimal unless the column holds floating point),
    ''' Count of the rows, Custom through the calculator's Begin, Aggregate per row and End.
    ''' </summary>
    Friend Function Compute(rows As RowsCollection) As Object
      Dim shown = rows.DataRows.Where(Function(r) Not r.IsFilteredOut).ToList
      If SummaryType = SummaryType.Custom Then
        If CustomSummaryCalculator Is Nothing Then Return Nothing
        CustomSummaryCalculator.BeginCustomSummary(Me, rows)
        For Each row In shown
          CustomSummaryCalculator.AggregateCustomSummary(Me, row)
        Next
        Return CustomSummaryCalculator.EndCustomSummary(Me, rows)
      End If
      If SummaryType = SummaryType.Count Then Return shown.Count
      Dim values = shown.Select(Function(r) r.Cells(SourceColumn).Value).Where(Function(v) v IsNot Nothing AndAlso v IsNot DBNull.Value).ToList
      Dim floating = SourceColumn.DataType Is GetType(Double) OrElse SourceColumn.DataType Is GetType(Single)
      Select Case SummaryType
        Case SummaryType.Sum
          If floating Then Return values.Sum(Function(v) Convert.ToDouble(v))
          Return values.Sum(Function(v) Convert.ToDecimal(v))
        Case SummaryType.Average
          If values.Count = 0 Then Return DBNull.Value
          If floating Then Return values.Average(Function(v) Convert.ToDouble(v))
          Return values.Average(Function(v) Convert.ToDecimal(v))
        Case Else
          If values.Count = 0 Then Return DBNull.Value
          Dim ordered = values.OrderBy(Function(v) v, Comparer(Of Object).Default).ToList
          Return If(SummaryType = SummaryType.Minimum, ordered.First, ordered.Last)
      End Select
    End Function
  End Class

  ''' <summary>The summaries of a band, by key.</summary>
  Public Class SummarySettingsCollection
    Implements IEnumerable(Of SummarySettings)

    Private ReadOnly myBand As UltraGridBand
    Private ReadOnly myItems As New List(Of SummarySettings)

    Friend Sub New(band As UltraGridBand)
      myBand = band
    End Sub

    Public Function Add(key As String, summaryType As SummaryType, calculator As ICustomSummaryCalculator, sourceColumn As UltraGridColumn, position As SummaryPosition, positionColumn As UltraGridColumn) As SummarySettings
      If key IsNot Nothing AndAlso Exists(key) Then Throw New ArgumentException("Key already exists: " & key)
      Dim settings As New SummarySettings(key, summaryType, calculator, sourceColumn, position, positionColumn)
      myItems.Add(settings)
      myBand.Grid.OnSummariesChanged()
      Return settings
    End Function

    Public Function Add(summaryType As SummaryType, calculator As ICustomSummaryCalculator, sourceColumn As UltraGridColumn, position As SummaryPosition, positionColumn As UltraGridColumn) As SummarySettings
      Return Add(Nothing, summaryType, calculator, sourceColumn, position, positionColumn)
    End Function

    Public Function Add(key As String, summaryType As SummaryType, sourceColumn As UltraGridColumn, position As SummaryPosition) As SummarySettings
      Return Add(key, summaryType, Nothing, sourceColumn, position, sourceColumn)
    End Function

    Public Function Add(key As String, summaryType As SummaryType, sourceColumn As UltraGridColumn) As SummarySettings
      Return Add(key, summaryType, Nothing, sourceColumn, SummaryPosition.UseSummaryPositionColumn, sourceColumn)
    End Function

    Public Function Add(summaryType As SummaryType, sourceColumn As UltraGridColumn) As SummarySettings
      Return Add(Nothing, summaryType, Nothing, sourceColumn, SummaryPosition.UseSummaryPositionColumn, sourceColumn)
    End Function

    Default Public ReadOnly Property Item(key As String) As SummarySettings
      Get
        Dim settings = myItems.FirstOrDefault(Function(s) String.Equals(s.Key, key, StringComparison.OrdinalIgnoreCase))
        If settings Is Nothing Then Throw New ArgumentException("Key not found: " & key, NameOf(key))
        Return settings
      End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As SummarySettings
      Get
        Return myItems(index)
      End Get
    End Property

    Public ReadOnly Property Count As Integer
      Get
        Return myItems.Count
      End Get
    End Property

    Public Function Exists(key As String) As Boolean
      Return myItems.Any(Function(s) String.Equals(s.Key, key, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Sub Remove(settings As SummarySettings)
      myItems.Remove(settings)
      myBand.Grid.OnSummariesChanged()
    End Sub

    Public Sub Clear()
      myItems.Clear()
      myBand.Grid.OnSummariesChanged()
    End Sub

    Public Function GetEnumerator() As IEnumerator(Of SummarySettings) Implements IEnumerable(Of SummarySettings).GetEnumerator
      Return myItems.ToList.GetEnumerator
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
  End Class

  ''' <summary>A summary's value over a rows collection, worked out when read.</summary>
  Public Class SummaryValue
    Private ReadOnly myRows As RowsCollection

    Friend Sub New(settings As SummarySettings, rows As RowsCollection)
      SummarySettings = settings
      myRows = rows
    End Sub

    Public ReadOnly Property SummarySettings As SummarySettings

    Public ReadOnly Property Value As Object
      Get
        Return SummarySettings.Compute(myRows)
      End Get
    End Property

    ''' <summary>The value put through the summary's DisplayFormat.</summary>
    Public ReadOnly Property SummaryText As String
      Get
        Return String.Format(If(SummarySettings.DisplayFormat, "{0}"), Value)
      End Get
    End Property
  End Class

  ''' <summary>The values of the band's summaries over one rows collection.</summary>
  Public Class SummaryValuesCollection
    Private ReadOnly myRows As RowsCollection

    Friend Sub New(rows As RowsCollection)
      myRows = rows
    End Sub

    Default Public ReadOnly Property Item(settings As SummarySettings) As SummaryValue
      Get
        If settings Is Nothing Then Throw New ArgumentNullException(NameOf(settings))
        Return New SummaryValue(settings, myRows)
      End Get
    End Property

    Default Public ReadOnly Property Item(key As String) As SummaryValue
      Get
        Return Item(myRows.Band.Summaries(key))
      End Get
    End Property

    Public ReadOnly Property Count As Integer
      Get
        Return myRows.Band.Summaries.Count
      End Get
    End Property
  End Class

  ''' <summary>The separator line drawn between the rows and their summaries.</summary>
  Public Class SpecialRowSeparatorUIElement
    Inherits UIElement
    Public Sub New(rect As Rectangle)
      MyBase.New(rect)
    End Sub
  End Class

End Namespace

Namespace Infragistics.Win.UltraWinGrid

  ''' <summary>The strings the grid shows of its own; they may be replaced.</summary>
  Public NotInheritable Class Resources
    Private Sub New()
    End Sub

    Public Shared ReadOnly Property Customizer As New Infragistics.Win.UltraWinToolbars.ResourceCustomizer
  End Class

End Namespace
