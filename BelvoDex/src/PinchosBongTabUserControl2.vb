''' <summary>The kitchen tickets of the Pinchos till: the same list and events as the Valnonia till's.</summary>
Public Class PinchosBongTabUserControl2
    Inherits ValnoniaBongTabUserControl2

End Class
