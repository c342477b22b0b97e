''' <summary>
'''	The frame of a wizard: a header with the current page's captions, the pages one at a time,
'''	and the Back, Next, Finish and Cancel buttons. Pages are added to Pages; each page tells
'''	through the collection which buttons it wants. Next raises OnMoveNext with the page about
'''	to be shown before showing it; a handler that calls GotoPage sends the wizard there instead.
''' </summary>
Public Class WizardTemplate
	Inherits System.Windows.Forms.UserControl

	''' <summary>Raised by Next with the page that is about to be shown.</summary>
	Public Event OnMoveNext(ByVal NextWizPanel As WizardPage)
	''' <summary>Raised by Back with the page that is about to be shown.</summary>
	Public Event OnMoveBack(ByVal PreviousWizPanel As WizardPage)
	Public Event CancelClick()
	Public Event FinishClick()

	Private WithEvents myPages As New WizardPageCollection
	Private myCurrentIndex As Integer = -1
	' Counts the page changes, so that Next and Back can tell whether a handler moved the wizard.
	Private myMoves As Integer = 0

	Public WithEvents HeaderPanel As System.Windows.Forms.Panel
	Public WithEvents HeaderLabel As System.Windows.Forms.Label
	Public WithEvents SubHeaderLabel As System.Windows.Forms.Label
	Public WithEvents PagePanel As System.Windows.Forms.Panel
	Public WithEvents ButtonPanel As System.Windows.Forms.FlowLayoutPanel
	Public WithEvents btnBack As System.Windows.Forms.Button
	Public WithEvents btnNext As System.Windows.Forms.Button
	Public WithEvents btnFinish As System.Windows.Forms.Button
	Public WithEvents btnCancel As System.Windows.Forms.Button

	Public Sub New()
		InitializeComponent()
	End Sub

	Private Sub InitializeComponent()
		Me.HeaderPanel = New System.Windows.Forms.Panel()
		Me.HeaderLabel = New System.Windows.Forms.Label()
		Me.SubHeaderLabel = New System.Windows.Forms.Label()
		Me.PagePanel = New System.Windows.Forms.Panel()
		Me.ButtonPanel = New System.Windows.Forms.FlowLayoutPanel()
		Me.btnBack = New System.Windows.Forms.Button()
		Me.btnNext = New System.Windows.Forms.Button()
		Me.btnFinish = New System.Windows.Forms.Button()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.HeaderPanel.SuspendLayout()
		Me.ButtonPanel.SuspendLayout()
		Me.SuspendLayout()
		'
		'HeaderPanel
		'
		Me.HeaderPanel.BackColor = System.Drawing.Color.White
		Me.HeaderPanel.Controls.Add(Me.SubHeaderLabel)
		Me.HeaderPanel.Controls.Add(Me.HeaderLabel)
		Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
		Me.HeaderPanel.Name = "HeaderPanel"
		Me.HeaderPanel.Size = New System.Drawing.Size(500, 60)
		'
		'HeaderLabel
		'
		Me.HeaderLabel.AutoSize = True
		Me.HeaderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
		Me.HeaderLabel.Location = New System.Drawing.Point(12, 10)
		Me.HeaderLabel.Name = "HeaderLabel"
		'
		'SubHeaderLabel
		'
		Me.SubHeaderLabel.AutoSize = True
		Me.SubHeaderLabel.Location = New System.Drawing.Point(24, 32)
		Me.SubHeaderLabel.Name = "SubHeaderLabel"
		'
		'PagePanel
		'
		Me.PagePanel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PagePanel.Name = "PagePanel"
		'
		'ButtonPanel
		'
		Me.ButtonPanel.Controls.Add(Me.btnCancel)
		Me.ButtonPanel.Controls.Add(Me.btnFinish)
		Me.ButtonPanel.Controls.Add(Me.btnNext)
		Me.ButtonPanel.Controls.Add(Me.btnBack)
		Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.ButtonPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
		Me.ButtonPanel.Name = "ButtonPanel"
		Me.ButtonPanel.Padding = New System.Windows.Forms.Padding(6)
		Me.ButtonPanel.Size = New System.Drawing.Size(500, 44)
		'
		'btnBack
		'
		Me.btnBack.Name = "btnBack"
		Me.btnBack.Size = New System.Drawing.Size(90, 26)
		Me.btnBack.Text = "< &Föregående"
		'
		'btnNext
		'
		Me.btnNext.Name = "btnNext"
		Me.btnNext.Size = New System.Drawing.Size(90, 26)
		Me.btnNext.Text = "&Nästa >"
		'
		'btnFinish
		'
		Me.btnFinish.Enabled = False
		Me.btnFinish.Name = "btnFinish"
		Me.btnFinish.Size = New System.Drawing.Size(90, 26)
		Me.btnFinish.Text = "&Slutför"
		'
		'btnCancel
		'
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(90, 26)
		Me.btnCancel.Text = "&Avbryt"
		'
		'WizardTemplate
		'
		Me.Controls.Add(Me.PagePanel)
		Me.Controls.Add(Me.ButtonPanel)
		Me.Controls.Add(Me.HeaderPanel)
		Me.Name = "WizardTemplate"
		Me.Size = New System.Drawing.Size(500, 380)
		Me.HeaderPanel.ResumeLayout(False)
		Me.HeaderPanel.PerformLayout()
		Me.ButtonPanel.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub

	''' <summary>The wizard's pages in the order Next walks them.</summary>
	<System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
	Public ReadOnly Property Pages As WizardPageCollection
		Get
			Return myPages
		End Get
	End Property

	''' <summary>The index of the page shown, or -1 before any page is added.</summary>
	Public ReadOnly Property CurrentPageIndex As Integer
		Get
			Return myCurrentIndex
		End Get
	End Property

	''' <summary>The page shown, or Nothing.</summary>
	Public ReadOnly Property CurrentPage As WizardPage
		Get
			If myCurrentIndex < 0 OrElse myCurrentIndex >= myPages.Count Then Return Nothing
			Return myPages(myCurrentIndex)
		End Get
	End Property

	''' <summary>Shows the page at this index without raising OnMoveNext or OnMoveBack.</summary>
	Public Sub GotoPage(ByVal index As Integer)
		If index < 0 OrElse index >= myPages.Count Then Throw New System.ArgumentOutOfRangeException(NameOf(index))
		myCurrentIndex = index
		myMoves += 1
		For i As Integer = 0 To myPages.Count - 1
			If i <> index Then myPages(i).Visible = False
		Next
		With myPages(index)
			.Visible = True
			.BringToFront()
		End With
		UpdateHeader()
		UpdateButtons()
	End Sub

	Private Sub UpdateHeader()
		Dim page As WizardPage = CurrentPage
		If page Is Nothing Then Exit Sub
		' An exterior page (welcome, last page) fills the whole frame without the header.
		HeaderPanel.Visible = page.Style <> PageStyle.eWPS_Exterior
		HeaderLabel.Text = page.HeaderCaption
		SubHeaderLabel.Text = page.SubHeaderCaption
	End Sub

	Private Sub UpdateButtons()
		Dim page As WizardPage = CurrentPage
		If page Is Nothing Then Exit Sub
		btnBack.Enabled = page.HasPreviousButton AndAlso myCurrentIndex > 0
		btnNext.Enabled = page.HasNextButton AndAlso myCurrentIndex < myPages.Count - 1
		btnFinish.Enabled = page.HasFinishButton
		btnCancel.Enabled = page.HasCancelButton
	End Sub

	Private Sub myPages_Added(sender As Object) Handles myPages.Added
		Dim page As WizardPage = TryCast(sender, WizardPage)
		' A page that is already here is not added again.
		If page Is Nothing OrElse PagePanel.Controls.Contains(page) Then Exit Sub
		page.Dock = System.Windows.Forms.DockStyle.Fill
		page.Visible = False
		PagePanel.Controls.Add(page)
		' The first page added is shown; while a later one is inserted, the index of the page
		' shown is looked up again.
		If myCurrentIndex < 0 Then
			GotoPage(myPages.IndexOf(page))
		ElseIf Not page Is CurrentPage Then
			Dim shown As WizardPage = Nothing
			For Each control As System.Windows.Forms.Control In PagePanel.Controls
				If control.Visible AndAlso TypeOf control Is WizardPage Then shown = DirectCast(control, WizardPage)
			Next
			If shown IsNot Nothing Then myCurrentIndex = myPages.IndexOf(shown)
			UpdateButtons()
		End If
	End Sub

	Private Sub myPages_ItemRemoved(sender As Object, e As System.EventArgs) Handles myPages.ItemRemoved
		Dim page As WizardPage = TryCast(sender, WizardPage)
		If page Is Nothing Then Exit Sub
		Dim wasShown As Boolean = page Is CurrentPage
		PagePanel.Controls.Remove(page)
		If wasShown Then myCurrentIndex = -1
	End Sub

	Private Sub myPages_Changed(sender As Object, e As System.EventArgs) Handles myPages.Changed
		' The collection passes on each page's ItemChanged with the page as sender.
		If sender Is CurrentPage Then UpdateHeader()
		If myCurrentIndex < 0 AndAlso myPages.Count > 0 Then GotoPage(0)
		If myCurrentIndex >= 0 Then UpdateButtons()
	End Sub

	Private Sub myPages_NextButtonStateChange(sender As Object, bEnabled As Boolean) Handles myPages.NextButtonStateChange
		If sender Is CurrentPage Then btnNext.Enabled = bEnabled AndAlso myCurrentIndex < myPages.Count - 1
	End Sub

	Private Sub myPages_PreviousButtonStateChange(sender As Object, bEnabled As Boolean) Handles myPages.PreviousButtonStateChange
		If sender Is CurrentPage Then btnBack.Enabled = bEnabled AndAlso myCurrentIndex > 0
	End Sub

	Private Sub myPages_FinishButtonStateChange(sender As Object, bEnabled As Boolean) Handles myPages.FinishButtonStateChange
		If sender Is CurrentPage Then btnFinish.Enabled = bEnabled
	End Sub

	Private Sub myPages_CancelButtonStateChange(sender As Object, bEnabled As Boolean) Handles myPages.CancelButtonStateChange
		If sender Is CurrentPage Then btnCancel.Enabled = bEnabled
	End Sub

	''' <summary>Shows the next page, unless a handler of OnMoveNext has already moved the wizard.</summary>
	Public Sub MoveNext()
		If myCurrentIndex < 0 OrElse myCurrentIndex >= myPages.Count - 1 Then Exit Sub
		Dim target As Integer = myCurrentIndex + 1
		Dim moves As Integer = myMoves
		RaiseEvent OnMoveNext(myPages(target))
		If moves = myMoves Then GotoPage(target)
	End Sub

	''' <summary>Shows the previous page, unless a handler of OnMoveBack has already moved the wizard.</summary>
	Public Sub MoveBack()
		If myCurrentIndex <= 0 Then Exit Sub
		Dim target As Integer = myCurrentIndex - 1
		Dim moves As Integer = myMoves
		RaiseEvent OnMoveBack(myPages(target))
		If moves = myMoves Then GotoPage(target)
	End Sub

	Private Sub btnNext_Click(sender As Object, e As System.EventArgs) Handles btnNext.Click
		MoveNext()
	End Sub

	Private Sub btnBack_Click(sender As Object, e As System.EventArgs) Handles btnBack.Click
		MoveBack()
	End Sub

	Private Sub btnFinish_Click(sender As Object, e As System.EventArgs) Handles btnFinish.Click
		RaiseEvent FinishClick()
	End Sub

	Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
		RaiseEvent CancelClick()
	End Sub

End Class
