''' <summary>
''' The status box that a ribbon group shows for a connected device (the card terminal's and the
''' cash machine's): one line of text on a background whose colour tells the state.
''' </summary>
Public Class CashGuardUserControl

    Private myTheeme As XentaUserControl.ColorTheeme = XentaUserControl.ColorTheeme.Green

    ''' <summary>Green: ready or not in use, yellow: working, red: an error or not connected.</summary>
    Public Property Theeme As XentaUserControl.ColorTheeme
        Get
            Return myTheeme
        End Get
        Set(value As XentaUserControl.ColorTheeme)
            myTheeme = value
            Select Case value
                Case XentaUserControl.ColorTheeme.Red
                    BackColor = Color.FromArgb(255, 210, 210)
                    StatusLabel.ForeColor = Color.DarkRed
                Case XentaUserControl.ColorTheeme.Yellow
                    BackColor = Color.FromArgb(255, 245, 190)
                    StatusLabel.ForeColor = Color.SaddleBrown
                Case Else
                    BackColor = Color.FromArgb(215, 245, 215)
                    StatusLabel.ForeColor = Color.DarkGreen
            End Select
        End Set
    End Property

End Class
