Namespace Design

    ''' <summary>
    ''' Shows the steps of a job as a list: each step with a status mark, its text and a message,
    ''' and one large mark for the job as a whole (ProgressIcon). Steps are found by their key.
    ''' </summary>
    Public Class EventList
        Inherits System.Windows.Forms.UserControl

        ''' <summary>The state of one step, or of the whole job.</summary>
        Public Enum Status
            Empty = 0
            Start = 1
            Active = 2
            Executing = 3
            Done = 4
            [Error] = 5
            Errors = 6
        End Enum

        Private Class EventItem
            Public Key As String = ""
            Public Text As String = ""
            Public State As Status = Status.Empty
            Public Message As String = ""
        End Class

        Private Const IconSize As Integer = 48
        Private Const RowHeight As Integer = 24

        Private ReadOnly myItems As New List(Of EventItem)
        Private myProgressIcon As Status = Status.Empty
        Private myLastRefresh As DateTime = DateTime.MinValue

        ''' <summary>
        ''' Least number of milliseconds between two repaints when only a step's message changes.
        ''' A change of a step's state always repaints at once.
        ''' </summary>
        Public Property UpdateDelay As Integer = 0

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.White
            Font = New Font("Microsoft Sans Serif", 9.0!)
        End Sub

        ''' <summary>The mark shown for the whole job.</summary>
        Public Property ProgressIcon As Status
            Get
                Return myProgressIcon
            End Get
            Set(value As Status)
                myProgressIcon = value
                RepaintNow()
            End Set
        End Property

        ''' <summary>
        ''' Adds a step. A key that is already in the list gets the new text and starts over
        ''' empty, so running a job again does not list its steps twice.
        ''' </summary>
        Public Sub AddEvent(text As String, key As String)
            SyncLock myItems
                Dim item As EventItem = Find(key)
                If item Is Nothing Then
                    item = New EventItem With {.Key = key}
                    myItems.Add(item)
                End If
                item.Text = text
                item.State = Status.Empty
                item.Message = ""
            End SyncLock
            RepaintNow()
        End Sub

        ''' <summary>
        ''' Sets the state of the step with this key, and its message when one is given (a blank
        ''' message clears it). A key not in the list is ignored. updateDelay, when given, is used
        ''' instead of UpdateDelay for this call.
        ''' </summary>
        Public Sub SetEventStatus(key As String, state As Status, Optional message As String = Nothing, Optional updateDelay As Integer = -1)
            Dim stateChanged As Boolean
            SyncLock myItems
                Dim item As EventItem = Find(key)
                If item Is Nothing Then Exit Sub
                stateChanged = item.State <> state
                item.State = state
                If message IsNot Nothing Then item.Message = message.Trim
            End SyncLock

            Dim delay As Integer = If(updateDelay >= 0, updateDelay, Me.UpdateDelay)
            If stateChanged OrElse (DateTime.Now - myLastRefresh).TotalMilliseconds >= delay Then
                RepaintNow()
            End If
        End Sub

        ''' <summary>The state of the step with this key; Empty when there is none.</summary>
        Public Function GetEventStatus(key As String) As Status
            SyncLock myItems
                Dim item As EventItem = Find(key)
                Return If(item Is Nothing, Status.Empty, item.State)
            End SyncLock
        End Function

        ''' <summary>The message of the step with this key; empty when there is none.</summary>
        Public Function GetEventMessage(key As String) As String
            SyncLock myItems
                Dim item As EventItem = Find(key)
                Return If(item Is Nothing, "", item.Message)
            End SyncLock
        End Function

        Private Function Find(key As String) As EventItem
            For Each item As EventItem In myItems
                If String.Equals(item.Key, key, StringComparison.OrdinalIgnoreCase) Then Return item
            Next
            Return Nothing
        End Function

        ' The import runs on a worker thread; painting is handed to the control's own thread.
        Private Sub RepaintNow()
            myLastRefresh = DateTime.Now
            If Not IsHandleCreated Then Exit Sub
            If InvokeRequired Then
                BeginInvoke(New MethodInvoker(AddressOf Refresh))
            Else
                Refresh()
            End If
        End Sub

        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            Return New Size(Math.Max(proposedSize.Width, 300), IconSize + 16 + myItems.Count * RowHeight)
        End Function

        Private Shared Function StatusColor(state As Status) As Color
            Select Case state
                Case Status.Start : Return Color.Silver
                Case Status.Active, Status.Executing : Return Color.RoyalBlue
                Case Status.Done : Return Color.ForestGreen
                Case Status.Error, Status.Errors : Return Color.Firebrick
                Case Else : Return Color.Empty
            End Select
        End Function

        Private Shared Function StatusText(state As Status) As String
            Select Case state
                Case Status.Start : Return "Väntar"
                Case Status.Active : Return "Pågår"
                Case Status.Executing : Return "Arbetar..."
                Case Status.Done : Return "Klar"
                Case Status.Error : Return "Fel"
                Case Status.Errors : Return "Klar med fel"
                Case Else : Return ""
            End Select
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            ' The job's mark and its state in words.
            Dim jobColor As Color = StatusColor(myProgressIcon)
            If Not jobColor.IsEmpty Then
                Using b As New SolidBrush(jobColor)
                    g.FillEllipse(b, 8, 8, IconSize, IconSize)
                End Using
                Using f As New Font(Font.FontFamily, 12.0!, FontStyle.Bold)
                    TextRenderer.DrawText(g, StatusText(myProgressIcon), f, New Point(IconSize + 20, 8 + IconSize \ 2 - 10), ForeColor)
                End Using
            End If

            Dim top As Integer = IconSize + 16
            Dim items As EventItem()
            SyncLock myItems
                items = myItems.ToArray
            End SyncLock
            For Each item As EventItem In items
                Dim markColor As Color = StatusColor(item.State)
                If Not markColor.IsEmpty Then
                    Using b As New SolidBrush(markColor)
                        g.FillEllipse(b, 12, top + 6, 12, 12)
                    End Using
                End If
                Dim style As FontStyle = If(item.State = Status.Active OrElse item.State = Status.Executing, FontStyle.Bold, FontStyle.Regular)
                Using f As New Font(Font, style)
                    TextRenderer.DrawText(g, item.Text, f, New Point(32, top + 4), ForeColor)
                End Using
                If item.Message.Length > 0 Then
                    TextRenderer.DrawText(g, item.Message, Font, New Rectangle(32, top + 4, Width - 40, RowHeight), Color.DimGray, TextFormatFlags.Right)
                End If
                top += RowHeight
            Next
        End Sub

    End Class

End Namespace
