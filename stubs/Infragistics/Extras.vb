' Stand-in for the Infragistics Windows Forms controls: the enumerations and the one type that only the
' till's main window (BelvoDex's MainForm) names, in Infragistics.Win, .UltraWinGrid and .UltraWinMaskedEdit.

Namespace Infragistics.Win

  Public Enum Alpha
    [Default]
    UseAlphaLevel
    Opaque
    Transparent
  End Enum

  Public Enum ImageBackgroundStyle
    [Default]
    Centered
    Stretched
    Tiled
  End Enum

  ''' <summary>The editor that check boxes of the controls are drawn with.</summary>
  Public Class CheckEditor
  End Class

End Namespace

Namespace Infragistics.Win.UltraWinGrid

  Public Enum Scrollbars
    [Default]
    None
    Horizontal
    Vertical
    Both
    Automatic
  End Enum

  Public Enum FilterLogicalOperator
    [And]
    [Or]
  End Enum

  Public Enum UltraGridAction
    ExitEditMode
    EnterEditMode
    CommitRow
    UndoCell
    UndoRow
  End Enum

End Namespace

Namespace Infragistics.Win.UltraWinMaskedEdit

  Public Enum EditAsType
    UseSpecifiedMask
    [String]
    [Integer]
    [Double]
    [Date]
    [Time]
    Currency
  End Enum

End Namespace
