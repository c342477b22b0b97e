' Stand-in for the Infragistics Windows Forms controls: the shared types of Infragistics.Win
' (appearances, value lists, UI elements and the enums the designers set).

Namespace Infragistics.Win

  Public Enum DefaultableBoolean
    [Default]
    [True]
    [False]
  End Enum

  Public Enum UIElementBorderStyle
    [Default]
    None
    Solid
    [Single]
    Dotted
    Dashed
    Inset
    Raised
    InsetSoft
    RaisedSoft
    Rounded1
    Rounded4
    Etched
  End Enum

  Public Enum GradientStyle
    [Default]
    None
    Vertical
    Horizontal
    BackwardDiagonal
    ForwardDiagonal
    Elliptical
    Rectangular
    Circular
    VerticalBump
    HorizontalBump
    GlassTop37
    GlassTop50
  End Enum

  Public Enum GradientAlignment
    [Default]
    Element
    Client
    Form
    Container
  End Enum

  Public Enum TextTrimming
    [Default]
    None
    Character
    Word
    EllipsisCharacter
    EllipsisWord
    EllipsisPath
  End Enum

  Public Enum HeaderStyle
    [Default]
    Standard
    WindowsXPCommand
    XPThemed
    WindowsVista
  End Enum

  Public Enum HAlign
    [Default]
    Left
    Center
    Right
  End Enum

  Public Enum VAlign
    [Default]
    Top
    Middle
    Bottom
  End Enum

  Public Enum TextRenderingMode
    [Default]
    GDI
    GDIPlus
  End Enum

  Public Enum EmbeddableElementDisplayStyle
    [Default]
    Standard
    Office2007
    WindowsVista
  End Enum

  Public Enum ButtonDisplayStyle
    Always
    Never
    OnMouseEnter
    OnMouseHover
    OnFocus
  End Enum

  Public Enum UIElementButtonStyle
    [Default]
    Button
    Button3D
    Flat
    FlatBorderless
    Office2003ToolbarButton
    Office2007RibbonButton
    WindowsVistaButton
  End Enum

  ''' <summary>Colours, image and alignment shared by the controls. Changed tells the owner to apply them.</summary>
  <TypeConverter(GetType(ExpandableObjectConverter))>
  Public Class Appearance

    Public Event Changed As EventHandler

    Private myBackColor As Color = Color.Empty
    Private myForeColor As Color = Color.Empty
    Private myImage As Object
    Private myTextHAlign As HAlign = HAlign.Default

    Public Sub New()
    End Sub

    Public Sub New(key As String)
      Me.Key = key
    End Sub

    Public Property Key As String

    Public Property BackColor As Color
      Get
        Return myBackColor
      End Get
      Set(value As Color)
        myBackColor = value
        RaiseEvent Changed(Me, EventArgs.Empty)
      End Set
    End Property

    Public Property ForeColor As Color
      Get
        Return myForeColor
      End Get
      Set(value As Color)
        myForeColor = value
        RaiseEvent Changed(Me, EventArgs.Empty)
      End Set
    End Property

    Public Property Image As Object
      Get
        Return myImage
      End Get
      Set(value As Object)
        myImage = value
        RaiseEvent Changed(Me, EventArgs.Empty)
      End Set
    End Property

    Public Property TextHAlign As HAlign
      Get
        Return myTextHAlign
      End Get
      Set(value As HAlign)
        myTextHAlign = value
        RaiseEvent Changed(Me, EventArgs.Empty)
      End Set
    End Property

    Public Property TextHAlignAsString As String
      Get
        Return myTextHAlign.ToString
      End Get
      Set(value As String)
        TextHAlign = CType([Enum].Parse(GetType(HAlign), value, True), HAlign)
      End Set
    End Property

    Public Property ImageBackground As Image
      Get
        Return myImageBackground
      End Get
      Set(value As Image)
        myImageBackground = value
        RaiseEvent Changed(Me, EventArgs.Empty)
      End Set
    End Property
    Private myImageBackground As Image

    Public Property ImageBackgroundStyle As ImageBackgroundStyle
      Get
        Return myImageBackgroundStyle
      End Get
      Set(value As ImageBackgroundStyle)
        myImageBackgroundStyle = value
        RaiseEvent Changed(Me, EventArgs.Empty)
      End Set
    End Property
    Private myImageBackgroundStyle As ImageBackgroundStyle

    Public Property BackColor2 As Color
    Public Property BackColorDisabled As Color
    Public Property BackColorDisabled2 As Color
    Public Property BorderColor2 As Color
    Public Property BorderColor3DBase As Color
    Public Property BorderAlpha As Alpha
    Public Property ForeColorDisabled As Color
    Public Property BorderColor As Color
    Public Property BackGradientStyle As GradientStyle
    Public Property BackGradientAlignment As GradientAlignment
    Public Property TextVAlign As VAlign
    Public Property TextTrimming As TextTrimming
    Public Property ImageHAlign As HAlign
    Public Property ImageVAlign As VAlign
    Public Property FontData As New FontData

    ''' <summary>The font the appearance gives: the base font with the FontData's name, size and styles set over it.</summary>
    Public Function CreateFont(baseFont As Font) As Font
      Dim style = baseFont.Style
      style = FontData.Apply(style, FontData.Bold, FontStyle.Bold)
      style = FontData.Apply(style, FontData.Italic, FontStyle.Italic)
      style = FontData.Apply(style, FontData.Underline, FontStyle.Underline)
      style = FontData.Apply(style, FontData.Strikeout, FontStyle.Strikeout)
      Dim name = If(String.IsNullOrEmpty(FontData.Name), baseFont.Name, FontData.Name)
      Dim size = If(FontData.SizeInPoints > 0, FontData.SizeInPoints, baseFont.SizeInPoints)
      Return New Font(name, size, style, GraphicsUnit.Point)
    End Function

    ''' <summary>Clears every setting.</summary>
    Public Sub Reset()
      ' This stub clears only the settings listed below. BackColorDisabled, BackColorDisabled2,
      ' BorderColor3DBase, BorderAlpha, ForeColorDisabled, BackGradientAlignment, TextTrimming,
      ' ImageHAlign, ImageVAlign and ImageBackgroundStyle keep their values, unlike the library's
      ' Reset, which returns every property to its default.
      myBackColor = Color.Empty
      myForeColor = Color.Empty
      myImage = Nothing
      myTextHAlign = HAlign.Default
      BackColor2 = Color.Empty
      BorderColor = Color.Empty
      BorderColor2 = Color.Empty
      myImageBackground = Nothing
      BackGradientStyle = GradientStyle.Default
      TextVAlign = VAlign.Default
      FontData = New FontData
      RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub

    ''' <summary>The image as a drawable Image, or Nothing.</summary>
    Friend Function GetImage() As Image
      Return TryCast(myImage, Image)
    End Function

    ''' <summary>Puts the colours and alignment that are set on a plain control.</summary>
    Friend Sub ApplyTo(ctrl As Control)
      If Not myBackColor.IsEmpty Then
        Try
          ctrl.BackColor = myBackColor
        Catch ex As ArgumentException
          ' A control that takes no transparent colour keeps its own.
        End Try
      End If
      If Not myForeColor.IsEmpty Then ctrl.ForeColor = myForeColor
      If myImageBackground IsNot Nothing Then
        ctrl.BackgroundImage = myImageBackground
        ctrl.BackgroundImageLayout = If(myImageBackgroundStyle = ImageBackgroundStyle.Stretched, ImageLayout.Stretch, If(myImageBackgroundStyle = ImageBackgroundStyle.Tiled, ImageLayout.Tile, ImageLayout.Center))
      End If
      Dim align As ContentAlignment
      Select Case myTextHAlign
        Case HAlign.Center : align = ContentAlignment.MiddleCenter
        Case HAlign.Right : align = ContentAlignment.MiddleRight
        Case HAlign.Left : align = ContentAlignment.MiddleLeft
        Case Else : Return
      End Select
      If TypeOf ctrl Is Label Then DirectCast(ctrl, Label).TextAlign = align
      If TypeOf ctrl Is ButtonBase Then DirectCast(ctrl, ButtonBase).TextAlign = align
      If TypeOf ctrl Is TextBox Then DirectCast(ctrl, TextBox).TextAlign = If(myTextHAlign = HAlign.Center, HorizontalAlignment.Center, If(myTextHAlign = HAlign.Right, HorizontalAlignment.Right, HorizontalAlignment.Left))
    End Sub

  End Class

  Public Class FontData
    Public Property Bold As DefaultableBoolean
    Public Property Italic As DefaultableBoolean
    Public Property Underline As DefaultableBoolean
    Public Property Strikeout As DefaultableBoolean
    Public Property Name As String
    Public Property SizeInPoints As Single

    ''' <summary>Sets or clears one style as the setting says; Default keeps the base font's.</summary>
    Friend Shared Function Apply(style As FontStyle, setting As DefaultableBoolean, flag As FontStyle) As FontStyle
      If setting = DefaultableBoolean.True Then Return style Or flag
      If setting = DefaultableBoolean.False Then Return style And Not flag
      Return style
    End Function
  End Class

  ''' <summary>Keeps an Appearance on a control: assigning one, or changing the one held, applies it.</summary>
  Friend Class AppearanceHolder
    Private ReadOnly myOwner As Control
    Private myAppearance As Appearance

    Public Sub New(owner As Control)
      myOwner = owner
    End Sub

    Public Property Value As Appearance
      Get
        If myAppearance Is Nothing Then Me.Value = New Appearance
        Return myAppearance
      End Get
      Set(v As Appearance)
        If myAppearance IsNot Nothing Then RemoveHandler myAppearance.Changed, AddressOf OnChanged
        myAppearance = v
        If myAppearance IsNot Nothing Then
          AddHandler myAppearance.Changed, AddressOf OnChanged
          OnChanged(myAppearance, EventArgs.Empty)
        End If
      End Set
    End Property

    Public Event Applied As EventHandler

    Private Sub OnChanged(sender As Object, e As EventArgs)
      myAppearance.ApplyTo(myOwner)
      RaiseEvent Applied(Me, EventArgs.Empty)
      myOwner.Invalidate()
    End Sub
  End Class

  ''' <summary>One entry of a value list: the value kept and the text shown.</summary>
  Public Class ValueListItem

    Public Sub New()
    End Sub

    Public Sub New(dataValue As Object)
      Me.New(dataValue, Nothing)
    End Sub

    Public Sub New(dataValue As Object, displayText As String)
      Me.DataValue = dataValue
      Me.DisplayText = displayText
    End Sub

    Public Property DataValue As Object
    Private myDisplayText As String
    Public Property DisplayText As String
      Get
        If myDisplayText Is Nothing AndAlso DataValue IsNot Nothing Then Return DataValue.ToString
        Return myDisplayText
      End Get
      Set(value As String)
        myDisplayText = value
      End Set
    End Property
    Public Property CheckState As CheckState
    Public Property Appearance As Appearance
    Public Property Tag As Object

    Public Overrides Function ToString() As String
      Return DisplayText
    End Function
  End Class

  Public Class ValueListItemsCollection
    Inherits System.Collections.ObjectModel.Collection(Of ValueListItem)

    Public Event ListChanged As EventHandler

    Public Overloads Function Add(dataValue As Object, displayText As String) As ValueListItem
      Dim item As New ValueListItem(dataValue, displayText)
      Add(item)
      Return item
    End Function

    Public Overloads Function Add(dataValue As Object) As ValueListItem
      Dim item As New ValueListItem(dataValue)
      Add(item)
      Return item
    End Function

    Public Sub AddRange(items() As ValueListItem)
      For Each it In items
        Add(it)
      Next
    End Sub

    Public Function ValueToIndex(value As Object) As Integer
      For i = 0 To Count - 1
        If Object.Equals(Me(i).DataValue, value) OrElse (Me(i).DataValue IsNot Nothing AndAlso value IsNot Nothing AndAlso Me(i).DataValue.ToString = value.ToString) Then Return i
      Next
      Return -1
    End Function

    Protected Overrides Sub InsertItem(index As Integer, item As ValueListItem)
      MyBase.InsertItem(index, item)
      RaiseEvent ListChanged(Me, EventArgs.Empty)
    End Sub
    Protected Overrides Sub RemoveItem(index As Integer)
      MyBase.RemoveItem(index)
      RaiseEvent ListChanged(Me, EventArgs.Empty)
    End Sub
    Protected Overrides Sub ClearItems()
      MyBase.ClearItems()
      RaiseEvent ListChanged(Me, EventArgs.Empty)
    End Sub
    Protected Overrides Sub SetItem(index As Integer, item As ValueListItem)
      MyBase.SetItem(index, item)
      RaiseEvent ListChanged(Me, EventArgs.Empty)
    End Sub
  End Class

  Public Class ValueList
    Public Sub New()
    End Sub
    Public Sub New(key As String)
      Me.Key = key
    End Sub
    Public Property Key As String
    Public Property DisplayStyle As ValueListDisplayStyle
    Public ReadOnly Property ValueListItems As New ValueListItemsCollection
  End Class

  Public Enum ValueListDisplayStyle
    [Default]
    DisplayText
    DataValue
    Picture
    DisplayTextAndPicture
  End Enum

  ''' <summary>A drawn part of a control, with its rectangle.</summary>
  Public Class UIElement
    Private myChildElements As UIElementsCollection

    Public Sub New(rect As Rectangle)
      Me.Rect = rect
    End Sub
    Public ReadOnly Property Rect As Rectangle

    Public ReadOnly Property ChildElements As UIElementsCollection
      Get
        If myChildElements Is Nothing Then myChildElements = New UIElementsCollection
        Return myChildElements
      End Get
    End Property

    ''' <summary>
    ''' In this stub this is always the same rectangle as Rect, whatever the border. The library's
    ''' element takes the width of its borders off.
    ''' </summary>
    Public Overridable ReadOnly Property RectInsideBorders As Rectangle
      Get
        Return Rect
      End Get
    End Property
  End Class

  Public Class UIElementsCollection
    Inherits List(Of UIElement)
  End Class

End Namespace
