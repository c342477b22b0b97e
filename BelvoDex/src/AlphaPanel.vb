Namespace Design

    ''' <summary>
    ''' A see-through panel that MainForm lays over a page to lock it (PIN lock, price question,
    ''' waiting while a receipt is saved). SetAlpha covers the parent and shows the panel's colour
    ''' with the given opacity, 0 (clear) to 255 (solid).
    ''' </summary>
    Public Class AlphaPanel
        Inherits System.Windows.Forms.Panel

        Private myBaseColor As Color = Color.DimGray

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Public Sub New(container As System.ComponentModel.IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>Covers the parent, in the panel's colour at this opacity, and shows the panel.</summary>
        Public Sub SetAlpha(alpha As Integer)
            alpha = Math.Max(0, Math.Min(255, alpha))
            If BackColor.A = 255 Then myBaseColor = BackColor
            BackColor = Color.FromArgb(alpha, myBaseColor)
            Dock = DockStyle.Fill
            Visible = True
            BringToFront()
        End Sub

    End Class

End Namespace
