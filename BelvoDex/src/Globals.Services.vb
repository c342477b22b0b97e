' The Valnonia ordering service's client, created with the others in MainForm.New.
Partial Public Class Globals

    Public Shared wsValnonia As wsValnonia.BelvoDex = Nothing

End Class
