''' <summary>
''' Holds a two-part version as Major and Minor, both defaulting to zero.
''' </summary>
Public Class AdkVersion

  Public Property Major As Int64 = 0

  Public Property Minor As Int64 = 0
End Class
