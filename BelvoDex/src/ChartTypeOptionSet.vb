Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' The option set of the statistics chart's type buttons (the ribbon's "ChartType" set). MainForm keeps the set that the toolbars manager
''' holds in a field of this type; the conversion wraps that set, so SelectedTool reads and
''' turns the buttons of the ribbon's own set.
''' </summary>
Public Class ChartTypeOptionSet

    Private ReadOnly myOptionSet As OptionSet

    Public Sub New(optionSet As OptionSet)
        myOptionSet = optionSet
    End Sub

    Public ReadOnly Property OptionSet As OptionSet
        Get
            Return myOptionSet
        End Get
    End Property

    Public ReadOnly Property Key As String
        Get
            Return myOptionSet.Key
        End Get
    End Property

    ''' <summary>The button of the set that is down, or Nothing; setting it turns the others up.</summary>
    Public Property SelectedTool As StateButtonTool
        Get
            Return myOptionSet.SelectedTool
        End Get
        Set(value As StateButtonTool)
            myOptionSet.SelectedTool = value
        End Set
    End Property

    Public Shared Widening Operator CType(optionSet As OptionSet) As ChartTypeOptionSet
        If optionSet Is Nothing Then Return Nothing
        Return New ChartTypeOptionSet(optionSet)
    End Operator

End Class
