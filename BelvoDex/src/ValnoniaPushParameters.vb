''' <summary>
''' One push to a Valnonia guest's phone: the order category and number and the device token go in the push
''' address, the message in its body (MainForm.ValnoniaPushMessage2 takes it as its thread parameter).
''' </summary>
Public Class ValnoniaPushParameters
    Public Property Category As String = ""
    Public Property Number As String = ""
    Public Property DeviceToken As String = ""
    Public Property Message As String = ""
End Class
