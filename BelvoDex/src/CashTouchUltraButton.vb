Imports Infragistics.Win

''' <summary>
''' A touch button of the till, made from a row of CashButtonsTable or KioskButtonsTable (its
''' Template): text, font "name,size,bold", colours "r,g,b", place "row,col" and span "rows,cols"
''' on its layer, and its command "Function(argument1,argument2)", where Function is a name of
''' CashButtonPanel.Functions. UpdateFromTemplate shows the row; UpdateToTemplate writes the
''' button back into it.
''' </summary>
Public Class CashTouchUltraButton
    Inherits Infragistics.Win.Misc.UltraButton

    ''' <summary>The row's Type.</summary>
    Public Enum ButtonType
        Navigation = 0
        Command = 1
        Macro = 2
        KioskNormal = 3
    End Enum

    ''' <summary>A button's command: the function's name and its two arguments.</summary>
    Public Class ButtonCommand
        Public [Function] As String = CashButtonPanel.Functions.NotAssigned.ToString
        Public Argument1 As String = ""
        Public Argument2 As String = ""

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Reads "Function(argument1,argument2)". The arguments split at the first comma outside
        ''' quotes and brackets, so GetVariantDynamicsNav2015(S#M,1001) gives "S#M" and "1001".
        ''' </summary>
        Public Sub New(ByVal text As String)
            text = If(text, "").Trim
            If text.Length = 0 Then Return
            Dim open As Integer = text.IndexOf("("c)
            If open < 0 Then
                [Function] = text
                Return
            End If
            [Function] = text.Substring(0, open).Trim
            Dim close As Integer = text.LastIndexOf(")"c)
            Dim inner As String = If(close > open, text.Substring(open + 1, close - open - 1), text.Substring(open + 1))
            Dim depth As Integer = 0
            Dim quote As Char = Nothing
            For i As Integer = 0 To inner.Length - 1
                Dim ch As Char = inner(i)
                If quote <> Nothing Then
                    If ch = quote Then quote = Nothing
                ElseIf ch = "'"c OrElse ch = """"c Then
                    quote = ch
                ElseIf ch = "("c Then
                    depth += 1
                ElseIf ch = ")"c Then
                    depth -= 1
                ElseIf ch = ","c AndAlso depth = 0 Then
                    Argument1 = inner.Substring(0, i).Trim
                    Argument2 = inner.Substring(i + 1).Trim
                    Return
                End If
            Next
            Argument1 = inner.Trim
        End Sub

        Public Overrides Function ToString() As String
            Dim args As String = If(Argument1, "")
            If Not String.IsNullOrEmpty(Argument2) Then args &= "," & Argument2
            Return String.Format("{0}({1})", [Function], args)
        End Function
    End Class

    ''' <summary>The row the button is made from; Nothing for a button that stands for none, which is disabled.</summary>
    Public Property Template As DataRow
    Public Property Command As New ButtonCommand
    Public Property Type As ButtonType = ButtonType.Command
    ''' <summary>The button's text when it shows no picture.</summary>
    Public Property Caption As String = ""
    ''' <summary>"row,col" of the button's top left cell on its layer, from 1.</summary>
    Public Property Position As String = "1,1"
    ''' <summary>"rows,cols" the button spans.</summary>
    Public Property ButtonSize As String = "1,1"
    ''' <summary>"rows,cols" of the button's layer.</summary>
    Public Property LayerSize As String = ""
    Public Property LayerId As Integer
    Public Property LayerParentId As Integer = -1
    Public Property MacroCode As String
    Public Property ImageFileName As String = ""
    Public Property Photo As Image
    ''' <summary>The colours the row gives, for putting back after a payment greyed the buttons.</summary>
    Public Property BackColorOrgin As Color
    Public Property BackColor2Orgin As Color

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        Template = row
        If row IsNot Nothing Then
            UpdateFromTemplate()
        Else
            Command = New ButtonCommand("")
            Command.Function = ""
            Enabled = False
        End If
    End Sub

    ''' <summary>Shows the Template row on the button.</summary>
    Public Sub UpdateFromTemplate()
        If Template Is Nothing Then Return
        Name = Field("Name", Name)
        Caption = Field("Text", "")
        Command = New ButtonCommand(Field("Command", ""))
        MacroCode = If(Template.Table.Columns.Contains("MacroCode") AndAlso Template("MacroCode") IsNot DBNull.Value, Template("MacroCode").ToString, Nothing)
        If MacroCode IsNot Nothing AndAlso MacroCode.Length = 0 Then MacroCode = Nothing
        Dim typeValue As Integer
        Type = If(Integer.TryParse(Field("Type", "1"), typeValue), CType(typeValue, ButtonType), ButtonType.Command)
        Position = Field("Position", "1,1")
        ButtonSize = Field("Size", "1,1")
        LayerSize = Field("LayerSize", "")
        LayerId = CInt(Val(Field("LayerID", "0")))
        LayerParentId = CInt(Val(Field("LayerParentID", "-1")))
        Enabled = Field("Enabled", "True") <> "False" AndAlso Field("Enabled", "True") <> "0"
        Font = ParseFont(Field("Font", ""), Font)
        Dim look As New Appearance
        look.ForeColor = ParseColor(Field("ForeColor", ""), ForeColor)
        look.BackColor = ParseColor(Field("BackColor", ""), SystemColors.Control)
        look.BackColor2 = ParseColor(Field("BackColor2", ""), look.BackColor)
        look.BackGradientStyle = GradientStyle.Vertical
        BackColorOrgin = look.BackColor
        BackColor2Orgin = look.BackColor2
        ImageFileName = Field("ImageFilename", "")
        Photo = Nothing
        If Template.Table.Columns.Contains("Photo") AndAlso TypeOf Template("Photo") Is Byte() Then
            Try
                Photo = Image.FromStream(New IO.MemoryStream(DirectCast(Template("Photo"), Byte())))
            Catch ex As Exception
                Photo = Nothing
            End Try
        End If
        If Photo IsNot Nothing Then
            look.ImageBackground = Photo
            look.ImageBackgroundStyle = If(Photo.Width > Width * 4, ImageBackgroundStyle.Stretched, ImageBackgroundStyle.Centered)
            ImageSize = Photo.Size
            Text = ""
        Else
            Text = Caption
        End If
        Appearance = look
        ForeColor = look.ForeColor
    End Sub

    ''' <summary>Writes the button into its Template row.</summary>
    Public Sub UpdateToTemplate()
        If Template Is Nothing Then Return
        SetField("Name", Name)
        SetField("Text", Caption)
        SetField("Command", Command.ToString)
        SetField("MacroCode", If(MacroCode, ""))
        SetField("Type", CInt(Type))
        SetField("Position", Position)
        SetField("Size", ButtonSize)
        If LayerSize.Length > 0 Then SetField("LayerSize", LayerSize)
        SetField("LayerID", LayerId)
        SetField("LayerParentID", LayerParentId)
        SetField("Font", String.Format(Globalization.CultureInfo.InvariantCulture, "{0},{1},{2}", Font.Name, Font.Size, Font.Bold))
        SetField("ForeColor", ColorText(Appearance.ForeColor))
        SetField("BackColor", ColorText(Appearance.BackColor))
        SetField("BackColor2", ColorText(Appearance.BackColor2))
        SetField("ImageFilename", If(ImageFileName, ""))
        If Template.Table.Columns.Contains("Photo") Then
            If Photo Is Nothing Then
                Template("Photo") = DBNull.Value
            Else
                Using stream As New IO.MemoryStream
                    Photo.Save(stream, Imaging.ImageFormat.Png)
                    Template("Photo") = stream.ToArray
                End Using
            End If
        End If
        BackColorOrgin = Appearance.BackColor
        BackColor2Orgin = Appearance.BackColor2
    End Sub

    Private Function Field(ByVal column As String, ByVal defaultValue As String) As String
        If Not Template.Table.Columns.Contains(column) Then Return defaultValue
        Dim value = Template(column)
        If value Is Nothing OrElse value Is DBNull.Value Then Return defaultValue
        Return value.ToString
    End Function

    Private Sub SetField(ByVal column As String, ByVal value As Object)
        If Not Template.Table.Columns.Contains(column) Then Return
        If Not Equals(Template(column), value) Then Template(column) = value
    End Sub

    ''' <summary>"r,g,b" as a colour; the fallback for an empty or unreadable text.</summary>
    Friend Shared Function ParseColor(ByVal text As String, ByVal fallback As Color) As Color
        Dim parts = text.Split(","c)
        If parts.Length <> 3 Then Return fallback
        Dim r, g, b As Integer
        If Integer.TryParse(parts(0).Trim, r) AndAlso Integer.TryParse(parts(1).Trim, g) AndAlso Integer.TryParse(parts(2).Trim, b) Then
            Return Color.FromArgb(Math.Max(0, Math.Min(255, r)), Math.Max(0, Math.Min(255, g)), Math.Max(0, Math.Min(255, b)))
        End If
        Return fallback
    End Function

    Friend Shared Function ColorText(ByVal c As Color) As String
        Return String.Format("{0},{1},{2}", c.R, c.G, c.B)
    End Function

    ''' <summary>"name,size,bold" as a font; the fallback for an empty or unreadable text.</summary>
    Friend Shared Function ParseFont(ByVal text As String, ByVal fallback As Font) As Font
        Dim parts = text.Split(","c)
        If parts.Length < 2 Then Return fallback
        Dim size As Single
        If Not Single.TryParse(parts(1).Trim, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, size) AndAlso
           Not Single.TryParse(parts(1).Trim, size) OrElse size <= 0 Then Return fallback
        Dim bold As Boolean = parts.Length > 2 AndAlso parts(2).Trim.Equals("true", StringComparison.OrdinalIgnoreCase)
        Return New Font(parts(0).Trim, size, If(bold, FontStyle.Bold, FontStyle.Regular))
    End Function

End Class
