Namespace Design

    ''' <summary>
    ''' A text box for a postal address. The parts (Street, Zip, City, Country) are kept apart and
    ''' shown as lines: street, then zip code and city, then country. Text typed into the box is
    ''' read back into the parts; isValidated tells that the parts come from the user's text.
    ''' </summary>
    Public Class AddressCheckerTextBox
        Inherits System.Windows.Forms.TextBox
        Implements System.ComponentModel.ISupportInitialize

        Private myStreet As String = ""
        Private myZip As String = ""
        Private myCity As String = ""
        Private myCountry As String = ""
        Private myFormatting As Boolean = False
        Private myInitializing As Boolean = False
        Private myToolTip As ToolTip = Nothing

        ''' <summary>The caption of the box, shown as its tool tip.</summary>
        Public Property Header As String = ""

        ''' <summary>True once the parts have been read from text the user typed.</summary>
        Public Property isValidated As Boolean = False

        Public Property Street As String
            Get
                Return myStreet
            End Get
            Set(value As String)
                myStreet = If(value, "").Trim
            End Set
        End Property

        Public Property Zip As String
            Get
                Return myZip
            End Get
            Set(value As String)
                myZip = If(value, "").Trim
            End Set
        End Property

        Public Property City As String
            Get
                Return myCity
            End Get
            Set(value As String)
                myCity = If(value, "").Trim
            End Set
        End Property

        Public Property Country As String
            Get
                Return myCountry
            End Get
            Set(value As String)
                myCountry = If(value, "").Trim
            End Set
        End Property

        ''' <summary>
        ''' Writes the parts into the box, one per line when multiLine is True, else on one line
        ''' separated by commas. Empty parts are left out.
        ''' </summary>
        Public Sub FormatAddress(multiLine As Boolean)
            Dim lines As New List(Of String)
            If myStreet.Length > 0 Then lines.Add(myStreet)
            Dim zipCity As String = (myZip & " " & myCity).Trim
            If zipCity.Length > 0 Then lines.Add(zipCity)
            If myCountry.Length > 0 Then lines.Add(myCountry)
            myFormatting = True
            Try
                Text = String.Join(If(multiLine, vbCrLf, ", "), lines)
            Finally
                myFormatting = False
            End Try
        End Sub

        ''' <summary>
        ''' Reads the parts from an address written as lines (or comma-separated): the first is
        ''' the street, the line that starts with digits is "zip city" (a Swedish zip code may be
        ''' written "123 45"), and a line after it is the country.
        ''' </summary>
        Public Sub ParseAddress(address As String)
            Dim parts As String() = address.Split(New String() {vbCrLf, vbLf, vbCr, ","}, StringSplitOptions.RemoveEmptyEntries).Select(Function(p) p.Trim).Where(Function(p) p.Length > 0).ToArray
            Dim street As String = "", zip As String = "", city As String = "", country As String = ""
            Dim zipIndex As Integer = -1
            For i As Integer = 0 To parts.Length - 1
                Dim m = System.Text.RegularExpressions.Regex.Match(parts(i), "^(\d{3}\s?\d{2}|\d{4,5})\s+(.+)$")
                If m.Success Then
                    zip = m.Groups(1).Value
                    city = m.Groups(2).Value
                    zipIndex = i
                    Exit For
                End If
            Next
            If zipIndex < 0 Then
                If parts.Length > 0 Then street = parts(0)
                If parts.Length > 1 Then city = parts(1)
                If parts.Length > 2 Then country = parts(2)
            Else
                street = String.Join(" ", parts.Take(zipIndex))
                If parts.Length > zipIndex + 1 Then country = String.Join(" ", parts.Skip(zipIndex + 1))
            End If
            myStreet = street : myZip = zip : myCity = city : myCountry = country
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If Not myFormatting AndAlso Not myInitializing Then
                ParseAddress(Text)
                isValidated = True
            End If
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnEnter(e As EventArgs)
            If Header.Length > 0 AndAlso Not DesignMode Then
                If myToolTip Is Nothing Then myToolTip = New ToolTip
                myToolTip.SetToolTip(Me, Header)
            End If
            MyBase.OnEnter(e)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            myInitializing = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            myInitializing = False
        End Sub

    End Class

End Namespace
