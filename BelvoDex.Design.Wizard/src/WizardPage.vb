''' <summary>
'''	One page of a wizard. It tells its owner (through WizardPageCollection) which of the
'''	wizard's buttons it wants, and when its captions or style change.
''' </summary>
Public Class WizardPage
	Inherits Panel

	''' <summary>
	''' Raised by the Style and both caption setters with an empty EventArgs, so a listener re-reads
	''' all three from the page.
	''' </summary>
	Public Event ItemChanged As WizardPageCollection.ChangedEventHandler
	''' <summary>
	''' Each button event sends the page as sender and its new wanted state, so the owner changes
	''' just that button.
	''' </summary>
	Public Event FinishButtonStateChange As WizardPageCollection.FinishButtonStateChangeEventHandler
	Public Event NextButtonStateChange As WizardPageCollection.NextButtonStateChangeEventHandler
	Public Event CancelButtonStateChange As WizardPageCollection.CancelButtonStateChangeEventHandler
	Public Event PreviousButtonStateChange As WizardPageCollection.PreviousButtonStateChangeEventHandler

	''' <summary>
	''' By default a page wants Next, Cancel and Back but not Finish; a page must set
	''' HasFinishButton to get Finish.
	''' </summary>
	Private myStyle As PageStyle = PageStyle.eWPS_Interior
	Private myHeaderCaption As String = ""
	Private mySubHeaderCaption As String = ""
	Private myHasFinishButton As Boolean = False
	Private myHasNextButton As Boolean = True
	Private myHasCancelButton As Boolean = True
	Private myHasPreviousButton As Boolean = True

	Public Property Style() As PageStyle
		Get
			Return myStyle
		End Get
		Set(ByVal value As PageStyle)
			myStyle = value
			' Raised even when the value is unchanged; WizardTemplate refreshes its header only
			' for the page it shows.
			RaiseEvent ItemChanged(Me, New EventArgs)
		End Set
	End Property

	Public Property HeaderCaption() As String
		Get
			Return myHeaderCaption
		End Get
		Set(ByVal value As String)
			myHeaderCaption = value
			RaiseEvent ItemChanged(Me, New EventArgs)
		End Set
	End Property

	Public Property SubHeaderCaption() As String
		Get
			Return mySubHeaderCaption
		End Get
		Set(ByVal value As String)
			mySubHeaderCaption = value
			RaiseEvent ItemChanged(Me, New EventArgs)
		End Set
	End Property

	Public Property HasFinishButton() As Boolean
		Get
			Return myHasFinishButton
		End Get
		Set(ByVal value As Boolean)
			' The field is set before raising, so a handler reading HasFinishButton sees the new
			' value.
			myHasFinishButton = value
			RaiseEvent FinishButtonStateChange(Me, value)
		End Set
	End Property

	Public Property HasNextButton() As Boolean
		Get
			Return myHasNextButton
		End Get
		Set(ByVal value As Boolean)
			myHasNextButton = value
			' WizardTemplate still keeps Next disabled on the last page, whatever this is set to.
			RaiseEvent NextButtonStateChange(Me, value)
		End Set
	End Property

	Public Property HasCancelButton() As Boolean
		Get
			Return myHasCancelButton
		End Get
		Set(ByVal value As Boolean)
			myHasCancelButton = value
			RaiseEvent CancelButtonStateChange(Me, value)
		End Set
	End Property

	Public Property HasPreviousButton() As Boolean
		Get
			Return myHasPreviousButton
		End Get
		Set(ByVal value As Boolean)
			myHasPreviousButton = value
			' On the first page WizardTemplate keeps Back disabled even when this is True.
			RaiseEvent PreviousButtonStateChange(Me, value)
		End Set
	End Property

End Class
