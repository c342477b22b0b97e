' Stand-in for the Infragistics Windows Forms controls: Infragistics.Win.UltraWinEditors and
' Infragistics.Win.UltraWinMaskedEdit (text, numeric, date, combo, check, option set and picture editors).

Imports Infragistics.Win

Namespace Infragistics.Win

  Public Enum DropDownStyle
    [Default]
    DropDown
    DropDownList
  End Enum

End Namespace

Namespace Infragistics.Win.UltraWinEditors

  Public Enum NumericType
    [Integer]
    [Double]
    [Decimal]
  End Enum

  Public Enum SpinButtonDisplayStyle
    None
    OnLeft
    OnRight
  End Enum

  Public Class UltraTextEditor
    Inherits TextBox
    Implements ISupportInitialize

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Public Event AfterEnterEditMode As EventHandler
    Public Event AfterExitEditMode As EventHandler

    ''' <summary>A text box is always ready for typing.</summary>
    Public Property AlwaysInEditMode As Boolean

    Protected Overrides Sub OnEnter(e As EventArgs)
      MyBase.OnEnter(e)
      RaiseEvent AfterEnterEditMode(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnLeave(e As EventArgs)
      MyBase.OnLeave(e)
      RaiseEvent AfterExitEditMode(Me, EventArgs.Empty)
    End Sub

    ''' <summary>A menu strip set on the box opens on a right-click (Mono's text box shows its own menu before it).</summary>
    Protected Overrides Sub OnContextMenuStripChanged(e As EventArgs)
      MyBase.OnContextMenuStripChanged(e)
      If ContextMenuStrip IsNot Nothing Then ContextMenu = Nothing
    End Sub

    Private ReadOnly myAppearance As AppearanceHolder
    Private ReadOnly myImageBox As New PictureBox With {.Dock = DockStyle.Right, .Width = 18, .SizeMode = PictureBoxSizeMode.CenterImage, .Visible = False}
    Private myBorderStyle As UIElementBorderStyle

    ''' <summary>The appearance's image shows at the right end of the box.</summary>
    Public Sub New()
      myAppearance = New AppearanceHolder(Me)
      Controls.Add(myImageBox)
      AddHandler myAppearance.Applied, Sub()
                                         myImageBox.Image = myAppearance.Value.GetImage
                                         myImageBox.Visible = myImageBox.Image IsNot Nothing
                                       End Sub
    End Sub

    Public Property Appearance As Appearance
      Get
        Return myAppearance.Value
      End Get
      Set(value As Appearance)
        myAppearance.Value = value
      End Set
    End Property

    ''' <summary>The text, or Nothing while it is empty.</summary>
    Public Property Value As Object
      Get
        If Text.Length = 0 Then Return Nothing
        Return Text
      End Get
      Set(value As Object)
        If value Is Nothing OrElse value Is DBNull.Value Then
          Text = ""
        Else
          Text = value.ToString
        End If
      End Set
    End Property

    Public Shadows Property BorderStyle As UIElementBorderStyle
      Get
        Return myBorderStyle
      End Get
      Set(value As UIElementBorderStyle)
        myBorderStyle = value
        MyBase.BorderStyle = If(value = UIElementBorderStyle.None, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
      End Set
    End Property

    Public Property UseOsThemes As DefaultableBoolean
    Public Property Nullable As Boolean = True
    ''' <summary>
    ''' NullText is only stored in this stub, so an empty box shows nothing, unlike the Infragistics
    ''' editor, which shows this text while the value is null.
    ''' </summary>
    Public Property NullText As String
    Public Property DisplayStyle As EmbeddableElementDisplayStyle
    Public Property UseAppStyling As Boolean = True
  End Class

  ''' <summary>
  ''' A numeric box: Value is the number typed (Integer, Double or Decimal as NumericType says,
  ''' Decimal by default so decimals are kept), Nothing while empty, held between MinValue and MaxValue.
  ''' </summary>
  Public Class UltraNumericEditor
    Inherits TextBox
    Implements ISupportInitialize

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Public Event ValueChanged As EventHandler

    Private ReadOnly myAppearance As AppearanceHolder
    Private myBorderStyle As UIElementBorderStyle

    Public Sub New()
      myAppearance = New AppearanceHolder(Me)
      TextAlign = HorizontalAlignment.Right
    End Sub

    ''' <summary>A menu strip set on the box opens on a right-click (Mono's text box shows its own menu before it).</summary>
    Protected Overrides Sub OnContextMenuStripChanged(e As EventArgs)
      MyBase.OnContextMenuStripChanged(e)
      If ContextMenuStrip IsNot Nothing Then ContextMenu = Nothing
    End Sub

    Public Property Appearance As Appearance
      Get
        Return myAppearance.Value
      End Get
      Set(value As Appearance)
        myAppearance.Value = value
      End Set
    End Property

    Public Property NumericType As NumericType = NumericType.Decimal
    Public Property MinValue As Object
    Public Property MaxValue As Object
    Public Property Nullable As Boolean = True
    Public Property PromptChar As Char
    Public Property FormatString As String
    ''' <summary>
    ''' MaskInput, PromptChar and SpinButtonDisplayStyle are only stored in this stub: typing is
    ''' filtered by OnKeyPress alone and no spin buttons appear, unlike the Infragistics numeric
    ''' editor, which applies its mask and shows spin buttons when asked.
    ''' </summary>
    Public Property MaskInput As String
    Public Property SpinButtonDisplayStyle As SpinButtonDisplayStyle
    Public Property UseOsThemes As DefaultableBoolean
    Public Property DisplayStyle As EmbeddableElementDisplayStyle

    Public Shadows Property BorderStyle As UIElementBorderStyle
      Get
        Return myBorderStyle
      End Get
      Set(value As UIElementBorderStyle)
        myBorderStyle = value
        MyBase.BorderStyle = If(value = UIElementBorderStyle.None, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
      End Set
    End Property

    Public Property Value As Object
      Get
        Dim d As Decimal
        If Not Decimal.TryParse(Text.Trim, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, d) Then
          If Nullable Then Return Nothing
          d = 0
        End If
        If MinValue IsNot Nothing AndAlso d < Convert.ToDecimal(MinValue) Then d = Convert.ToDecimal(MinValue)
        If MaxValue IsNot Nothing AndAlso d > Convert.ToDecimal(MaxValue) Then d = Convert.ToDecimal(MaxValue)
        Select Case NumericType
          Case NumericType.Integer : Return CInt(Math.Round(d))
          Case NumericType.Double : Return CDbl(d)
          Case Else : Return d
        End Select
      End Get
      Set(value As Object)
        If value Is Nothing OrElse value Is DBNull.Value OrElse value.ToString.Length = 0 Then
          Text = If(Nullable, "", "0")
        Else
          Dim d = Convert.ToDecimal(value)
          If NumericType = NumericType.Integer Then d = Math.Round(d)
          Text = If(String.IsNullOrEmpty(FormatString), d.ToString(Globalization.CultureInfo.CurrentCulture), d.ToString(FormatString))
        End If
        mySelectOnClick = True
      End Set
    End Property

    Public Property ValueObject As Object
      Get
        Return Value
      End Get
      Set(value As Object)
        Me.Value = value
      End Set
    End Property

    Protected Overrides Sub OnTextChanged(e As EventArgs)
      MyBase.OnTextChanged(e)
      RaiseEvent ValueChanged(Me, EventArgs.Empty)
    End Sub

    Private mySelectOnClick As Boolean

    ''' <summary>A value the box is given or shows on taking the focus is selected, also by the click that follows (Mono's click
    ''' places the caret), so what is typed replaces it.</summary>
    Protected Overrides Sub OnEnter(e As EventArgs)
      MyBase.OnEnter(e)
      SelectAll()
      mySelectOnClick = True
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
      MyBase.OnMouseUp(e)
      If mySelectOnClick AndAlso SelectionLength = 0 Then SelectAll()
      mySelectOnClick = False
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
      ' Only digits, sign, separators and control keys are typed.
      If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso "-+.,".IndexOf(e.KeyChar) < 0 Then e.Handled = True
      mySelectOnClick = False
      MyBase.OnKeyPress(e)
    End Sub
  End Class

  ''' <summary>A numeric box for amounts: its Value is a Decimal, never empty.</summary>
  Public Class UltraCurrencyEditor
    Inherits UltraNumericEditor

    Public Sub New()
      Nullable = False
      FormatString = "0.00"
    End Sub
  End Class

  ''' <summary>A date box: Value is the date, or Nothing while empty (the box then shows no date).</summary>
  Public Class UltraDateTimeEditor
    Inherits DateTimePicker
    Implements ISupportInitialize

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Private myIsNull As Boolean
    Private myFormatString As String

    Public Sub New()
      Format = DateTimePickerFormat.Short
    End Sub

    Public Shadows Property Value As Object
      Get
        If myIsNull Then Return Nothing
        Return MyBase.Value
      End Get
      Set(value As Object)
        If value Is Nothing OrElse value Is DBNull.Value OrElse (TypeOf value Is Date AndAlso CDate(value) = Date.MinValue) Then
          If Not myIsNull Then
            myIsNull = True
            ShowFormat()
            MyBase.OnValueChanged(EventArgs.Empty)
          End If
        Else
          Dim d = CDate(value)
          Dim wasNull = myIsNull
          myIsNull = False
          ShowFormat()
          If d < MinDate Then d = MinDate
          If d > MaxDate Then d = MaxDate
          If MyBase.Value = d Then
            If wasNull Then OnValueChanged(EventArgs.Empty)
          Else
            MyBase.Value = d
          End If
        End If
      End Set
    End Property

    Public ReadOnly Property DateTime As Date
      Get
        Return MyBase.Value
      End Get
    End Property

    Public Property FormatString As String
      Get
        Return myFormatString
      End Get
      Set(value As String)
        myFormatString = value
        ShowFormat()
      End Set
    End Property

    Private Sub ShowFormat()
      If myIsNull Then
        Format = DateTimePickerFormat.Custom
        CustomFormat = " "
      ElseIf Not String.IsNullOrEmpty(myFormatString) Then
        Format = DateTimePickerFormat.Custom
        CustomFormat = myFormatString
      Else
        Format = DateTimePickerFormat.Short
      End If
    End Sub

    ' A date the user picks fills an empty editor, whether or not it has the focus.
    Protected Overrides Sub OnValueChanged(eventargs As EventArgs)
      If myIsNull Then
        myIsNull = False
        ShowFormat()
      End If
      MyBase.OnValueChanged(eventargs)
    End Sub

    Public Property Nullable As Boolean = True
    ''' <summary>
    ''' MaskInput is only stored in this stub, so the picker's own format governs entry, unlike the
    ''' Infragistics date editor, which edits through this mask.
    ''' </summary>
    Public Property MaskInput As String
    Public Property UseOsThemes As DefaultableBoolean
    Public Property Appearance As New Appearance
    Public Property BorderStyle As UIElementBorderStyle
    Public Property DisplayStyle As EmbeddableElementDisplayStyle
  End Class

  ''' <summary>
  ''' A drop-down of ValueListItems, or of its DataSource's rows. Value is the chosen item's
  ''' DataValue (ValueMember with a DataSource); with none chosen, the text typed, or Nothing.
  ''' </summary>
  Public Class UltraComboEditor
    Inherits ComboBox
    Implements ISupportInitialize

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Public Event ValueChanged As EventHandler
    Public Event BeforeDropDown As CancelEventHandler
    Public Event AfterDropDown As EventHandler

    Private ReadOnly myAppearance As AppearanceHolder
    Private ReadOnly myItems As New ValueListItemsCollection
    Private myDropDownStyle As DropDownStyle = DropDownStyle.DropDown
    Private myFilling As Boolean

    Public Sub New()
      myAppearance = New AppearanceHolder(Me)
      AddHandler myItems.ListChanged, AddressOf FillFromItems
      ' Its own binding context: combos over one list keep their own selection, as the real control does.
      BindingContext = New BindingContext
    End Sub

    Public Property Appearance As Appearance
      Get
        Return myAppearance.Value
      End Get
      Set(value As Appearance)
        myAppearance.Value = value
      End Set
    End Property

    Public Shadows ReadOnly Property Items As ValueListItemsCollection
      Get
        Return myItems
      End Get
    End Property

    Public Property ValueList As ValueList
      Get
        Dim list As New ValueList
        For Each item In myItems
          list.ValueListItems.Add(item)
        Next
        Return list
      End Get
      Set(value As ValueList)
        myItems.Clear()
        If value IsNot Nothing Then myItems.AddRange(value.ValueListItems.ToArray)
      End Set
    End Property

    Private Sub FillFromItems(sender As Object, e As EventArgs)
      If DataSource IsNot Nothing Then Return
      myFilling = True
      Dim selected = SelectedIndex
      MyBase.Items.Clear()
      For Each item In myItems
        MyBase.Items.Add(item)
      Next
      If selected < MyBase.Items.Count Then SelectedIndex = selected
      myFilling = False
    End Sub

    Public Shadows Property SelectedItem As Object
      Get
        Return MyBase.SelectedItem
      End Get
      Set(value As Object)
        MyBase.SelectedItem = value
      End Set
    End Property

    Public Property Value As Object
      Get
        If SelectedIndex >= 0 Then
          If DataSource IsNot Nothing Then
            If Not String.IsNullOrEmpty(ValueMember) Then Return SelectedValue
            Return MyBase.SelectedItem
          End If
          Return DirectCast(MyBase.SelectedItem, ValueListItem).DataValue
        End If
        If Text.Length = 0 Then Return Nothing
        Return Text
      End Get
      Set(value As Object)
        If value Is Nothing OrElse value Is DBNull.Value Then
          SelectedIndex = -1
          If DropDownStyle <> DropDownStyle.DropDownList Then Text = ""
          Return
        End If
        Dim index As Integer
        If DataSource IsNot Nothing Then
          index = -1
          Dim member = If(String.IsNullOrEmpty(ValueMember), DisplayMember, ValueMember)
          For i = 0 To MyBase.Items.Count - 1
            Dim item = MyBase.Items(i)
            Dim v As Object = item
            If Not String.IsNullOrEmpty(member) Then
              Dim pd = TypeDescriptor.GetProperties(item).Find(member, True)
              If pd IsNot Nothing Then v = pd.GetValue(item)
            End If
            If v IsNot Nothing AndAlso v.ToString = value.ToString Then
              index = i
              Exit For
            End If
          Next
        Else
          index = myItems.ValueToIndex(value)
        End If
        SelectedIndex = index
        If index < 0 AndAlso DropDownStyle <> DropDownStyle.DropDownList Then Text = value.ToString
      End Set
    End Property

    Public Shadows Property DropDownStyle As DropDownStyle
      Get
        Return myDropDownStyle
      End Get
      Set(value As DropDownStyle)
        myDropDownStyle = value
        MyBase.DropDownStyle = If(value = DropDownStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
      End Set
    End Property

    Public Property [ReadOnly] As Boolean
      Get
        Return myReadOnly
      End Get
      Set(value As Boolean)
        myReadOnly = value
        ' In this stub ReadOnly disables the whole control, so it greys out and cannot be focused
        ' or dropped down, unlike the Infragistics combo, which stays enabled and only blocks
        ' changes to the value.
        Enabled = Not value
      End Set
    End Property
    Private myReadOnly As Boolean

    Public Property BorderStyle As UIElementBorderStyle
    Public Property DisplayStyle As EmbeddableElementDisplayStyle
    Public Property UseOsThemes As DefaultableBoolean
    ''' <summary>
    ''' SortStyle is only stored in this stub, so items keep the order they were added in, unlike
    ''' the Infragistics combo, which sorts its items by this setting.
    ''' </summary>
    Public Property SortStyle As Integer
    ''' <summary>
    ''' NullText is only stored in this stub, so no text is shown while nothing is chosen, unlike
    ''' the Infragistics combo, which shows it while the value is null.
    ''' </summary>
    Public Property NullText As String
    Public Property UseAppStyling As Boolean = True

    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
      MyBase.OnSelectedIndexChanged(e)
      If Not myFilling Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
      MyBase.OnTextChanged(e)
      If Not myFilling AndAlso SelectedIndex < 0 Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnDropDown(e As EventArgs)
      ' A handler that sets Cancel on these arguments has no effect in this stub, since the list
      ' drops down anyway, unlike the Infragistics combo, where a cancelled BeforeDropDown keeps
      ' the list closed.
      RaiseEvent BeforeDropDown(Me, New CancelEventArgs)
      MyBase.OnDropDown(e)
      RaiseEvent AfterDropDown(Me, EventArgs.Empty)
    End Sub
  End Class

  Public Class UltraCheckEditor
    Inherits CheckBox
    Implements ISupportInitialize

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Private ReadOnly myAppearance As AppearanceHolder

    Public Sub New()
      myAppearance = New AppearanceHolder(Me)
    End Sub

    Public Shadows Property Appearance As Infragistics.Win.Appearance
      Get
        Return myAppearance.Value
      End Get
      Set(value As Infragistics.Win.Appearance)
        myAppearance.Value = value
      End Set
    End Property

    Public Property BackColorInternal As Color
      Get
        Return BackColor
      End Get
      Set(value As Color)
        BackColor = value
      End Set
    End Property

    Public Property CheckedValue As Object
      Get
        Return Checked
      End Get
      Set(value As Object)
        Checked = value IsNot Nothing AndAlso value IsNot DBNull.Value AndAlso CBool(value)
      End Set
    End Property

    Public Property UseOsThemes As DefaultableBoolean
    Public Property GlyphStyle As Integer
    Public Property UseAppStyling As Boolean = True
  End Class

  ''' <summary>A column of option buttons, one per item; Value is the checked item's DataValue.</summary>
  Public Class UltraOptionSet
    Inherits Panel
    Implements ISupportInitialize

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Public Event ValueChanged As EventHandler

    Private ReadOnly myAppearance As AppearanceHolder
    Private ReadOnly myItems As New ValueListItemsCollection
    Private ReadOnly myButtons As New List(Of RadioButton)
    Private myCheckedIndex As Integer = -1
    Private myBorderStyle As UIElementBorderStyle

    Public Sub New()
      myAppearance = New AppearanceHolder(Me)
      AddHandler myItems.ListChanged, AddressOf BuildButtons
    End Sub

    Public Property Appearance As Appearance
      Get
        Return myAppearance.Value
      End Get
      Set(value As Appearance)
        myAppearance.Value = value
      End Set
    End Property

    Public ReadOnly Property Items As ValueListItemsCollection
      Get
        Return myItems
      End Get
    End Property

    Public Property ItemSpacingVertical As Integer
    ''' <summary>
    ''' ItemSpacingHorizontal is only stored in this stub, as BuildButtons always stacks the buttons
    ''' in one column at the left edge.
    ''' </summary>
    Public Property ItemSpacingHorizontal As Integer
    Public Property UseOsThemes As DefaultableBoolean
    Public Property GlyphStyle As Integer

    Public Shadows Property BorderStyle As UIElementBorderStyle
      Get
        Return myBorderStyle
      End Get
      Set(value As UIElementBorderStyle)
        myBorderStyle = value
        MyBase.BorderStyle = If(value = UIElementBorderStyle.None OrElse value = UIElementBorderStyle.Default, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
      End Set
    End Property

    Private Sub BuildButtons(sender As Object, e As EventArgs)
      For Each b In myButtons
        Controls.Remove(b)
        b.Dispose()
      Next
      myButtons.Clear()
      Dim y As Integer = 2
      For i = 0 To myItems.Count - 1
        Dim b As New RadioButton With {.Text = myItems(i).DisplayText, .AutoSize = True, .Location = New Point(2, y), .Tag = i, .Checked = (i = myCheckedIndex)}
        AddHandler b.CheckedChanged, AddressOf ButtonCheckedChanged
        myButtons.Add(b)
        Controls.Add(b)
        y += b.PreferredSize.Height + ItemSpacingVertical
      Next
    End Sub

    Private Sub ButtonCheckedChanged(sender As Object, e As EventArgs)
      Dim b = DirectCast(sender, RadioButton)
      If b.Checked Then CheckedIndex = CInt(b.Tag)
    End Sub

    Public Property CheckedIndex As Integer
      Get
        Return myCheckedIndex
      End Get
      Set(value As Integer)
        If value >= myItems.Count Then value = -1
        If value = myCheckedIndex Then Return
        myCheckedIndex = value
        For i = 0 To myButtons.Count - 1
          myButtons(i).Checked = (i = value)
        Next
        RaiseEvent ValueChanged(Me, EventArgs.Empty)
      End Set
    End Property

    Public Property CheckedItem As ValueListItem
      Get
        If myCheckedIndex < 0 Then Return Nothing
        Return myItems(myCheckedIndex)
      End Get
      Set(value As ValueListItem)
        CheckedIndex = myItems.IndexOf(value)
      End Set
    End Property

    Public Property Value As Object
      Get
        If myCheckedIndex < 0 Then Return Nothing
        Return myItems(myCheckedIndex).DataValue
      End Get
      Set(value As Object)
        CheckedIndex = If(value Is Nothing OrElse value Is DBNull.Value, -1, myItems.ValueToIndex(value))
      End Set
    End Property
  End Class

  Public Class UltraPictureBox
    Inherits PictureBox
    Implements ISupportInitialize

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Private ReadOnly myAppearance As AppearanceHolder
    Private myBorderStyle As UIElementBorderStyle

    Public Sub New()
      myAppearance = New AppearanceHolder(Me)
      SizeMode = PictureBoxSizeMode.Zoom
    End Sub

    Public Property Appearance As Appearance
      Get
        Return myAppearance.Value
      End Get
      Set(value As Appearance)
        myAppearance.Value = value
      End Set
    End Property

    Public Shadows Property BorderStyle As UIElementBorderStyle
      Get
        Return myBorderStyle
      End Get
      Set(value As UIElementBorderStyle)
        myBorderStyle = value
        MyBase.BorderStyle = If(value = UIElementBorderStyle.None OrElse value = UIElementBorderStyle.Default, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
      End Set
    End Property

    Public Property BorderShadowColor As Color
    ''' <summary>
    ''' ScaleImage is only stored in this stub, where the image is always zoomed to fit, as set in
    ''' the constructor.
    ''' </summary>
    Public Property ScaleImage As Integer
    Public Property UseAppStyling As Boolean = True
  End Class

End Namespace

Namespace Infragistics.Win

  Public Enum AutoCompleteMode
    [Default]
    None
    Suggest
    Append
    SuggestAppend
  End Enum

End Namespace

Namespace Infragistics.Win.UltraWinMaskedEdit

  ''' <summary>A masked box: InputMask is its mask, Value its text.</summary>
  Public Class UltraMaskedEdit
    Inherits MaskedTextBox

    Private myInputMask As String = ""

    ''' <summary>The mask in the controls' own characters, put to the box's: # a digit, 9 and n an optional digit.</summary>
    Public Property InputMask As String
      Get
        Return myInputMask
      End Get
      Set(value As String)
        myInputMask = If(value, "")
        Dim built As New System.Text.StringBuilder
        Dim escaped = False
        For Each c In myInputMask
          If escaped Then
            built.Append(c)
            escaped = False
          ElseIf c = "\"c Then
            built.Append(c)
            escaped = True
          ElseIf c = "#"c Then
            built.Append("0"c)
          ElseIf c = "n"c OrElse c = "N"c Then
            built.Append("9"c)
          Else
            built.Append(c)
          End If
        Next
        Mask = built.ToString
      End Set
    End Property

    ''' <summary>
    ''' EditAs and NonAutoSizeHeight are only stored in this stub, so Value is always the box's
    ''' text, unlike the Infragistics masked editor, where EditAs decides what type the value is
    ''' edited as.
    ''' </summary>
    Public Property EditAs As EditAsType
    Public Property NonAutoSizeHeight As Integer

    ''' <summary>The space between the border and the text, the same on each side.</summary>
    Public Shadows Property Padding As Integer
      Get
        Return MyBase.Padding.Left
      End Get
      Set(value As Integer)
        MyBase.Padding = New Padding(value)
      End Set
    End Property

    Public Property Value As Object
      Get
        Return Text
      End Get
      Set(value As Object)
        Text = If(value Is Nothing OrElse value Is DBNull.Value, "", value.ToString)
      End Set
    End Property

    Public Property Appearance As New Appearance
    Public Property UseOsThemes As DefaultableBoolean
  End Class

End Namespace
