''' <summary>
''' Edits a cash button's macro code, one function call per line. MacroName is the function the
''' button's command gets for a macro.
''' </summary>
Public Class ButtonMacroDialog

    Public Property MacroCode As String
        Get
            Return MacroTextBox.Text
        End Get
        Set(value As String)
            MacroTextBox.Text = value
        End Set
    End Property

    Public ReadOnly Property MacroName As String
        Get
            Return CashButtonPanel.Functions.Macro.ToString
        End Get
    End Property

End Class
