' Adds a dashed dark gray line across the top of the grid's special-row separator before the grid
' paints it. GetPhasesToFilter asks for the before-draw phase only for separators, and DrawElement
' then draws the line and sets a low alpha level.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Public Class ReceiptSummaryLineDrawFilter

    Implements IUIElementDrawFilter

    ''' <summary>
    ''' Returns False by falling through, so the grid still paints the element afterward.
    ''' </summary>
    Public Function DrawElement(drawPhase As DrawPhase, ByRef drawParams As UIElementDrawParams) As Boolean Implements IUIElementDrawFilter.DrawElement
        Try
            If drawPhase = Infragistics.Win.DrawPhase.BeforeDrawElement And TypeOf (drawParams.Element) Is SpecialRowSeparatorUIElement Then
                Dim size As Size = drawParams.Element.Rect.Size
                Dim point As Point = drawParams.Element.Rect.Location
                Dim StartPoint As Point = point
                ' A rect at (10, 50), 200 wide, gives a line from (10, 50) to (250, 50).
                Dim EndPoint As Point = New Point(point.X + size.Width + 40, point.Y)
                Using pen As New Pen(Color.FromArgb(77, 77, 77), 2)
                    pen.DashPattern = {3, 3, 3, 3}

                    drawParams.Graphics.DrawLine(pen, StartPoint, EndPoint)
                End Using
                drawParams.AppearanceData.AlphaLevel = 3S

            End If
        Catch ex As Exception

        End Try
    End Function
    Public Function GetPhasesToFilter(ByRef drawParams As UIElementDrawParams) As DrawPhase Implements IUIElementDrawFilter.GetPhasesToFilter
        Try

            ' Other elements fall through to the default DrawPhase.None.
            If TypeOf (drawParams.Element) Is SpecialRowSeparatorUIElement Then
                Return DrawPhase.BeforeDrawElement
            End If
        Catch ex As Exception
            Return DrawPhase.None
        End Try
    End Function

End Class
