<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMeeting2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MeetingNumberLabel = New System.Windows.Forms.Label()
        Me.MeetingNumberUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.MeetingDateLabel = New System.Windows.Forms.Label()
        Me.MeetingDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.CoachNumberLabel = New System.Windows.Forms.Label()
        Me.CoachNumberUltraNumericEditor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.OKUltraButton = New Infragistics.Win.Misc.UltraButton()
        Me.ErrorUltraButton = New Infragistics.Win.Misc.UltraButton()
        CType(Me.MeetingNumberUltraNumericEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CoachNumberUltraNumericEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MeetingNumberLabel
        '
        Me.MeetingNumberLabel.Location = New System.Drawing.Point(12, 15)
        Me.MeetingNumberLabel.Name = "MeetingNumberLabel"
        Me.MeetingNumberLabel.Size = New System.Drawing.Size(110, 20)
        Me.MeetingNumberLabel.TabIndex = 0
        Me.MeetingNumberLabel.Text = "Mötesnummer:"
        '
        'MeetingNumberUltraNumericEditor
        '
        Me.MeetingNumberUltraNumericEditor.Location = New System.Drawing.Point(130, 12)
        Me.MeetingNumberUltraNumericEditor.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Integer]
        Me.MeetingNumberUltraNumericEditor.Name = "MeetingNumberUltraNumericEditor"
        Me.MeetingNumberUltraNumericEditor.Size = New System.Drawing.Size(158, 20)
        Me.MeetingNumberUltraNumericEditor.TabIndex = 1
        '
        'MeetingDateLabel
        '
        Me.MeetingDateLabel.Location = New System.Drawing.Point(12, 41)
        Me.MeetingDateLabel.Name = "MeetingDateLabel"
        Me.MeetingDateLabel.Size = New System.Drawing.Size(110, 20)
        Me.MeetingDateLabel.TabIndex = 2
        Me.MeetingDateLabel.Text = "Datum:"
        '
        'MeetingDateTimePicker
        '
        Me.MeetingDateTimePicker.Location = New System.Drawing.Point(130, 38)
        Me.MeetingDateTimePicker.Name = "MeetingDateTimePicker"
        Me.MeetingDateTimePicker.Size = New System.Drawing.Size(158, 20)
        Me.MeetingDateTimePicker.TabIndex = 3
        '
        'CoachNumberLabel
        '
        Me.CoachNumberLabel.Location = New System.Drawing.Point(12, 67)
        Me.CoachNumberLabel.Name = "CoachNumberLabel"
        Me.CoachNumberLabel.Size = New System.Drawing.Size(110, 20)
        Me.CoachNumberLabel.TabIndex = 4
        Me.CoachNumberLabel.Text = "Coachnummer:"
        '
        'CoachNumberUltraNumericEditor
        '
        Me.CoachNumberUltraNumericEditor.Location = New System.Drawing.Point(130, 64)
        Me.CoachNumberUltraNumericEditor.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Integer]
        Me.CoachNumberUltraNumericEditor.Name = "CoachNumberUltraNumericEditor"
        Me.CoachNumberUltraNumericEditor.Size = New System.Drawing.Size(158, 20)
        Me.CoachNumberUltraNumericEditor.TabIndex = 5
        '
        'OKUltraButton
        '
        Me.OKUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKUltraButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OKUltraButton.Location = New System.Drawing.Point(102, 106)
        Me.OKUltraButton.Name = "OKUltraButton"
        Me.OKUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.OKUltraButton.TabIndex = 6
        Me.OKUltraButton.Text = "Öppna möte"
        '
        'ErrorUltraButton
        '
        Me.ErrorUltraButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorUltraButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ErrorUltraButton.Location = New System.Drawing.Point(198, 106)
        Me.ErrorUltraButton.Name = "ErrorUltraButton"
        Me.ErrorUltraButton.Size = New System.Drawing.Size(90, 32)
        Me.ErrorUltraButton.TabIndex = 7
        Me.ErrorUltraButton.Text = "Avbryt"
        '
        'frmMeeting2
        '
        Me.AcceptButton = Me.OKUltraButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ErrorUltraButton
        Me.ClientSize = New System.Drawing.Size(300, 150)
        Me.Controls.Add(Me.ErrorUltraButton)
        Me.Controls.Add(Me.OKUltraButton)
        Me.Controls.Add(Me.CoachNumberUltraNumericEditor)
        Me.Controls.Add(Me.CoachNumberLabel)
        Me.Controls.Add(Me.MeetingDateTimePicker)
        Me.Controls.Add(Me.MeetingDateLabel)
        Me.Controls.Add(Me.MeetingNumberUltraNumericEditor)
        Me.Controls.Add(Me.MeetingNumberLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMeeting2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Möte"
        CType(Me.MeetingNumberUltraNumericEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CoachNumberUltraNumericEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MeetingNumberLabel As System.Windows.Forms.Label
    Friend WithEvents MeetingNumberUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents MeetingDateLabel As System.Windows.Forms.Label
    Friend WithEvents MeetingDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents CoachNumberLabel As System.Windows.Forms.Label
    Friend WithEvents CoachNumberUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents OKUltraButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ErrorUltraButton As Infragistics.Win.Misc.UltraButton
End Class
