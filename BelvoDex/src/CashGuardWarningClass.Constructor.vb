''' <summary>
''' The constructor MainForm's CashGuard level-warning callback uses: one warning with all its values.
''' </summary>
Partial Public Class CashGuardWarningClass

    Public Sub New(warningType As Int16, denomination As Integer, numberOf As Int16, typeString As String, denominationString As String, warningMessage As String, extInfo As String)
        Me.warningType = warningType
        Me.denomination = denomination
        Me.numberOf = numberOf
        Me.typeString = typeString
        Me.denominationString = denominationString
        Me.warningMessage = warningMessage
        Me.extInfo = extInfo
    End Sub

End Class
