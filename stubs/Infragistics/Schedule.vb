' Stand-in for the Infragistics Windows Forms controls: Infragistics.Win.UltraWinSchedule
' (the drop-down calendar date editor and its shared look).

Namespace Infragistics.Win.UltraWinSchedule

  Public Enum ViewStyle
    [Default]
    Standard
    Office2003
    Office2007
    Office2010
  End Enum

  ''' <summary>The look several calendar controls share; styling only.</summary>
  Public Class UltraCalendarLook
    Inherits Component

    Public Sub New()
    End Sub

    Public Sub New(container As IContainer)
      container.Add(Me)
    End Sub

    Public Property ViewStyle As ViewStyle
  End Class

  ''' <summary>A date editor with a drop-down calendar; Value is the chosen date.</summary>
  Public Class UltraCalendarCombo
    Inherits DateTimePicker
    Implements ISupportInitialize

    Public Sub New()
      Format = DateTimePickerFormat.Short
    End Sub

    Public Property CalendarLook As UltraCalendarLook
    Public Property Appearance As New Appearance
    Public ReadOnly Property DateButtons As New List(Of CalendarCombo.DateButton)

    Public Property NonAutoSizeHeight As Integer
      Get
        Return Height
      End Get
      Set(value As Integer)
      End Set
    End Property

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
  End Class

End Namespace

Namespace Infragistics.Win.UltraWinSchedule.CalendarCombo

  ''' <summary>A shortcut button under the drop-down calendar (e.g. Today); styling only.</summary>
  Public Class DateButton
  End Class

End Namespace
