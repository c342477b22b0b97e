Imports System.Data.SqlClient

''' <summary>
''' The table buttons of the table-note till: a number pad for the table number, the open tables
''' as buttons, and the functions open, new, move, split, print bong and proforma. A function is
''' chosen first and done with OK, or done at once when a number is already typed. The functions
''' are handed to MainForm as events, and after each but open (which MainForm ends by hiding the
''' control once the table is found) the control hides itself, giving the till back; SetTableNumber
''' tells the control the table whose note is in the till.
''' </summary>
Public Class TableButtonUserControl2

    ''' <summary>The function waiting for a table number.</summary>
    Public Enum SelectedButton
        None = 0
        Open = 1
        Add = 2
        Move = 3
        Split = 4
        PrintBong = 5
    End Enum

    Public Event AddTable(ByVal tableNumber As Decimal)
    Public Event MoveTable(ByVal fromTableNumber As Decimal, ByVal toTableNumber As Decimal)
    Public Event OpenTable(ByVal tableNumber As Decimal)
    Public Event SplitTable(ByVal tableNumber As Decimal)
    Public Event PrintBong(ByVal tableNumber As Decimal)
    Public Event Proforma()

    Private myButtonState As SelectedButton = SelectedButton.None
    ' The table whose note is in the till; 0 when none.
    Private myCurrentTableNumber As Decimal = 0
    Protected NickName As String = ""
    ' True while the number shown is the current table's, not one typed.
    Private myShowingCurrentTable As Boolean = False

    ''' <summary>The text over the buttons that tells the user what to do next.</summary>
    Public Property Instruction As String
        Get
            Return InstructionLabel.Text
        End Get
        Set(value As String)
            InstructionLabel.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The function waiting for a number. Setting None clears the number typed and forgets the
    ''' current table, so that SetTableNumber starts from a clean control.
    ''' </summary>
    Public Property ButtonState As SelectedButton
        Get
            Return myButtonState
        End Get
        Set(value As SelectedButton)
            myButtonState = value
            If value = SelectedButton.None Then
                TableNumberTextBox.Text = ""
                myShowingCurrentTable = False
                myCurrentTableNumber = 0
                NickName = ""
                MoveUltraButton.Enabled = False
                SplitUltraButton.Enabled = False
                PrintBongUltraButton.Enabled = False
            End If
        End Set
    End Property

    ''' <summary>The number typed, or the current table's when none is typed; 0 when neither.</summary>
    Public ReadOnly Property TableNumber As Decimal
        Get
            Dim typed As Decimal = TypedNumber()
            Return If(typed > 0, typed, myCurrentTableNumber)
        End Get
    End Property

    ''' <summary>
    ''' Tells the control the table whose note is in the till. Split is offered only when
    ''' splitEnabled is True (the note holds more than one item).
    ''' </summary>
    Public Sub SetTableNumber(tableNumber As Decimal, splitEnabled As Boolean, Optional nickName As String = "")
        myCurrentTableNumber = tableNumber
        Me.NickName = If(nickName, "")
        TableNumberTextBox.Text = DecimalToIntegerIfNoDecimal(tableNumber).ToString
        myShowingCurrentTable = True
        MoveUltraButton.Enabled = True
        SplitUltraButton.Enabled = splitEnabled
        PrintBongUltraButton.Enabled = True
    End Sub

    Private Function TypedNumber() As Decimal
        Dim value As Decimal
        If Decimal.TryParse(TableNumberTextBox.Text.Replace(".", ","), Globalization.NumberStyles.Number, Globalization.CultureInfo.GetCultureInfo("sv-SE"), value) Then Return value
        Return 0
    End Function

    Private Sub TableButtonUserControl2_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible AndAlso Not DesignMode Then LoadOpenTables()
    End Sub

    ''' <summary>Lists the open tables (notes parked as tables) as buttons.</summary>
    Protected Overridable Sub LoadOpenTables()
        Try
            OpenTablesFlowLayoutPanel.Controls.Clear()
            If String.IsNullOrEmpty(Globals.ConnectionString) Then Exit Sub
            Using connection As New SqlConnection(Globals.ConnectionString)
                connection.Open()
                Using command As New SqlCommand("SELECT ID, TableNumber, TableState FROM CashTable WHERE TableState > @closed AND TableNumber IS NOT NULL ORDER BY TableNumber", connection)
                    command.Parameters.AddWithValue("@closed", 0)
                    Using reader As SqlDataReader = command.ExecuteReader()
                        While reader.Read()
                            Dim number As Decimal = Convert.ToDecimal(reader(1))
                            Dim caption As String = $"{If(Not reader.IsDBNull(2) AndAlso Convert.ToInt32(reader(2)) = 2, "Take away", Translate("Table"))} {DecimalToIntegerIfNoDecimal(number)}"
                            AddTableButton(caption, number, Sub() TableButtonClicked(number))
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ErrorHandler(ex, $"{Name}.LoadOpenTables")
        End Try
    End Sub

    Protected Sub AddTableButton(caption As String, tableNumber As Decimal, onClick As Action)
        Dim button As New Infragistics.Win.Misc.UltraButton With {
            .Size = New Size(120, 54),
            .Text = caption,
            .Tag = tableNumber}
        AddHandler button.Click, Sub() onClick()
        OpenTablesFlowLayoutPanel.Controls.Add(button)
    End Sub

    ' A table button does the waiting function on that table; with none waiting it opens the table.
    Private Sub TableButtonClicked(tableNumber As Decimal)
        myShowingCurrentTable = False
        TableNumberTextBox.Text = DecimalToIntegerIfNoDecimal(tableNumber).ToString
        If myButtonState = SelectedButton.None Then myButtonState = SelectedButton.Open
        Execute()
    End Sub

    ''' <summary>Does the waiting function with the number typed.</summary>
    Protected Sub Execute()
        Dim number As Decimal = TypedNumber()
        Dim state As SelectedButton = myButtonState
        Select Case state
            Case SelectedButton.Open
                If number <= 0 Then Instruction = "Ange bordsnummer och tryck OK" : Exit Sub
                Reset()
                RaiseEvent OpenTable(number)
            Case SelectedButton.Add
                If number <= 0 Then Instruction = "Ange numret på det nya bordet och tryck OK" : Exit Sub
                Reset()
                OnAddTable(number)
            Case SelectedButton.Move
                If myCurrentTableNumber <= 0 Then Instruction = "Öppna bordet som skall flyttas först" : Exit Sub
                If number <= 0 OrElse number = myCurrentTableNumber Then Instruction = "Ange bordet som notan skall flyttas till och tryck OK" : Exit Sub
                Dim fromTable As Decimal = myCurrentTableNumber
                Reset()
                RaiseEvent MoveTable(fromTable, number)
            Case SelectedButton.Split
                Dim table As Decimal = If(myCurrentTableNumber > 0, myCurrentTableNumber, number)
                If table <= 0 Then Instruction = "Öppna bordet som skall delas först" : Exit Sub
                Reset()
                RaiseEvent SplitTable(table)
            Case SelectedButton.PrintBong
                Dim table As Decimal = If(myCurrentTableNumber > 0, myCurrentTableNumber, number)
                If table <= 0 Then Instruction = "Ange bordsnummer och tryck OK" : Exit Sub
                Reset()
                RaiseEvent PrintBong(table)
            Case Else
                ' OK with no function chosen opens the table typed.
                If number > 0 Then
                    myButtonState = SelectedButton.Open
                    Execute()
                End If
        End Select
        If state <> SelectedButton.None AndAlso state <> SelectedButton.Open Then Visible = False
    End Sub

    Private Sub Reset()
        myShowingCurrentTable = False
        myButtonState = SelectedButton.None
        Instruction = ""
        TableNumberTextBox.Text = ""
    End Sub

    ''' <summary>Raises AddTable; the Valnonia control adds a table code.</summary>
    Protected Overridable Sub OnAddTable(tableNumber As Decimal)
        RaiseEvent AddTable(tableNumber)
    End Sub

    Protected Sub RaiseOpenTable(tableNumber As Decimal)
        RaiseEvent OpenTable(tableNumber)
    End Sub

    ' Chooses a function: with a number already typed (or for split and bong, a current table) it
    ' is done at once, else the control waits for the number.
    Private Sub Choose(state As SelectedButton, instructionText As String)
        myButtonState = state
        Instruction = instructionText
        Dim ready As Boolean = TypedNumber() > 0 AndAlso Not (state = SelectedButton.Move AndAlso TypedNumber() = myCurrentTableNumber)
        If state = SelectedButton.Split OrElse (state = SelectedButton.PrintBong AndAlso myCurrentTableNumber > 0) Then ready = True
        If ready Then Execute()
    End Sub

    Private Sub OpenUltraButton_Click(sender As Object, e As EventArgs) Handles OpenUltraButton.Click
        Choose(SelectedButton.Open, "Ange bordsnummer och tryck OK")
    End Sub

    Private Sub AddUltraButton_Click(sender As Object, e As EventArgs) Handles AddUltraButton.Click
        If myShowingCurrentTable Then TableNumberTextBox.Text = "" : myShowingCurrentTable = False
        Choose(SelectedButton.Add, "Ange numret på det nya bordet och tryck OK")
    End Sub

    Private Sub MoveUltraButton_Click(sender As Object, e As EventArgs) Handles MoveUltraButton.Click
        TableNumberTextBox.Text = ""
        myShowingCurrentTable = False
        Choose(SelectedButton.Move, $"Ange bordet som {Translate("Table").ToLower} {DecimalToIntegerIfNoDecimal(myCurrentTableNumber)} skall flyttas till och tryck OK")
    End Sub

    Private Sub SplitUltraButton_Click(sender As Object, e As EventArgs) Handles SplitUltraButton.Click
        Choose(SelectedButton.Split, "")
    End Sub

    Private Sub PrintBongUltraButton_Click(sender As Object, e As EventArgs) Handles PrintBongUltraButton.Click
        Choose(SelectedButton.PrintBong, "Ange bordsnummer och tryck OK")
    End Sub

    Private Sub ProformaUltraButton_Click(sender As Object, e As EventArgs) Handles ProformaUltraButton.Click
        Reset()
        RaiseEvent Proforma()
        Visible = False
    End Sub

    Private Sub KeyButton_Click(sender As Object, e As EventArgs) Handles Key0Button.Click, Key1Button.Click, Key2Button.Click, Key3Button.Click, Key4Button.Click, Key5Button.Click, Key6Button.Click, Key7Button.Click, Key8Button.Click, Key9Button.Click, KeyCommaButton.Click
        Dim key As String = DirectCast(sender, Button).Text
        ' A number shown for the current table is replaced by the first key.
        If myShowingCurrentTable Then TableNumberTextBox.Text = ""
        myShowingCurrentTable = False
        If key = "," AndAlso (TableNumberTextBox.Text.Contains(",") OrElse TableNumberTextBox.Text.Length = 0) Then Exit Sub
        If TableNumberTextBox.Text.Length < 8 Then TableNumberTextBox.Text &= key
    End Sub

    Private Sub KeyClearButton_Click(sender As Object, e As EventArgs) Handles KeyClearButton.Click
        TableNumberTextBox.Text = ""
        myShowingCurrentTable = False
    End Sub

    Private Sub KeyOkButton_Click(sender As Object, e As EventArgs) Handles KeyOkButton.Click
        Execute()
    End Sub

End Class
