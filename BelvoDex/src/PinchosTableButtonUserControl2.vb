''' <summary>
''' The table buttons of the Pinchos till: the same buttons and events as the Valnonia till's
''' (table codes and guest phones included).
''' </summary>
Public Class PinchosTableButtonUserControl2
    Inherits ValnoniaTableButtonUserControl2

End Class
