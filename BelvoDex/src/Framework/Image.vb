' The image library the till asks by name (BelvoDex.Framework.UI.Images): the icon files are not part of
' the code, so every name gives a blank, transparent placeholder of the size the name ends with
' ("_32px" is 32 x 32, "_136x399px" is 136 x 399).
Imports System.Text.RegularExpressions

Namespace Framework.UI.Images

    Public Class Image

        Public Shared Function GetImageByName(ByVal name As String) As System.Drawing.Image
            Dim size As Drawing.Size = GetSizeFromName(If(name, ""))
            Return New Drawing.Bitmap(size.Width, size.Height)
        End Function

        Friend Shared Function GetSizeFromName(ByVal name As String) As Drawing.Size
            Dim m As Match = Regex.Match(name, "_(\d+)(?:x(\d+))?px$", RegexOptions.IgnoreCase)
            If Not m.Success Then Return New Drawing.Size(32, 32)
            Dim width As Integer = CInt(m.Groups(1).Value)
            Dim height As Integer = If(m.Groups(2).Success, CInt(m.Groups(2).Value), width)
            Return New Drawing.Size(width, height)
        End Function

    End Class

End Namespace
