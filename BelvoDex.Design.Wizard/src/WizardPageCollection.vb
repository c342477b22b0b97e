Imports System.Windows.Forms

''' <summary>
'''	This collection contains pages that should be added to the wizard
''' </summary>
<System.ComponentModel.Designer("System.Windows.Forms.Design.ControlDesigner, System.Design", GetType(System.ComponentModel.Design.IDesigner)), Serializable()> _
Public Class WizardPageCollection
	Inherits System.Collections.CollectionBase

#Region "New, inherited Properties And Methods"

	''' <summary>
	'''	Typed array member for indexer. Raises the Changed event when set.
	''' </summary>
	Default Public Shadows Property Item(ByVal index As Integer) As WizardPage
		Get
			' Throws ArgumentOutOfRangeException when index is below zero or not less than
			' Count.
			Return CType(List(index), WizardPage)
		End Get

		Set(ByVal Value As WizardPage)
			' The write goes through CollectionBase, so its validation rejects Nothing before
			' Changed is raised.
			List(index) = Value
			OnChanged(Me, New EventArgs)
		End Set
	End Property 'Item

	''' <summary>
	'''	Adds a typed value to the end of the collection
	''' </summary>
	Public Function Add(ByVal value As WizardPage) As Integer
		' Any exception is swallowed. Passing Nothing makes CollectionBase throw, so the
		' result stays 0 and no event is raised.
		Try
			' Going through List runs OnInsertComplete, which raises Added before the page's
			' events are wired below.
			Add = List.Add(value)
			' Each page's events are routed through this collection, so the wizard subscribes
			' once here instead of on every page.
			AddHandler value.ItemChanged, AddressOf OnChanged
			AddHandler value.FinishButtonStateChange, AddressOf OnFinishButtonStateChange
			AddHandler value.NextButtonStateChange, AddressOf OnNextButtonStateChange
			AddHandler value.CancelButtonStateChange, AddressOf OnCancelButtonStateChange
			AddHandler value.PreviousButtonStateChange, AddressOf OnPreviousButtonStateChange
			' The sender of Changed is the collection here, while ItemRemoved passes the page
			' itself.
			OnChanged(Me, New EventArgs)
		Catch e As Exception
		End Try
	End Function

	''' <summary>
	'''	Finds first matching value
	''' </summary>
	Public Function IndexOf(ByVal value As WizardPage) As Integer
		' Returns -1 when the page is not in the collection.
		IndexOf = List.IndexOf(value)
	End Function

	''' <summary>
	'''	Determines if value is in the collection
	''' </summary>
	Public Function Contains(ByVal value As WizardPage) As Boolean
		Contains = List.Contains(value)
	End Function

	''' <summary>	
	''' An <see cref='Added'>Added</see> event delegate.
	''' </summary>
	Public Delegate Sub AddedEventHandler(sender As Object)
	''' <summary>
	''' Raised when a page has been added to the collection.
	''' </summary>
	Public Event Added As AddedEventHandler

	''' <summary>
	'''		Executes when a page is added to the collection.
	''' </summary>
	''' <remarks>
	'''     Raises the <see cref='Added'>Added</see> event.
	''' </remarks>
	Protected Friend Sub OnAdded(sender As Object)
		RaiseEvent Added(sender)
	End Sub

	Public Delegate Sub ChangedEventHandler(sender As Object, e As EventArgs)
	''' <summary>
	'''	Collection has been modified.
	'''	Handle this to be notified when someone changes the collection, then
	'''	you can: save the collection, evaluate collection members and create a chain of pages.
	''' </summary>
	Public Event Changed As ChangedEventHandler

	''' <summary>
	'''		Dispatches a notification event to all <see cref='Changed'>Changed</see> event handlers.
	''' </summary>
	Protected Friend Sub OnChanged(sender As Object, e As EventArgs)
		RaiseEvent Changed(sender, e)
	End Sub

	''' <summary>	
	''' An <see cref='ItemRemoved'>ItemRemoved</see> event delegate.
	''' </summary>
	Public Delegate Sub ItemRemovedEventHandler(sender As Object, e As EventArgs)
	''' <summary>
	''' Raised when a page is removed from the collection.
	''' </summary>
	Public Event ItemRemoved As ItemRemovedEventHandler

	''' <summary>
	'''		Executes when a page is removed from the collection.
	''' </summary>
	''' <remarks>
	'''     Raises the <see cref='ItemRemoved'>ItemRemoved</see> event.
	''' </remarks>
	Protected Friend Sub OnItemRemoved(sender As Object, e As EventArgs)
		' ItemRemoved comes before Changed, so removal handlers run before general change
		' handlers.
		RaiseEvent ItemRemoved(sender, e)
		RaiseEvent Changed(sender, e)
	End Sub

	''' <summary>	
	''' A <see cref='CancelButtonStateChange'>CancelButtonStateChange</see> event delegate.
	''' </summary>
	Public Delegate Sub CancelButtonStateChangeEventHandler(sender As Object, bEnabled As Boolean)
	''' <summary>
	''' Raised when the Cancel button state should be changed.
	''' </summary>
	Public Event CancelButtonStateChange As CancelButtonStateChangeEventHandler

	''' <summary>
	'''		Executes when the Cancel button state should be changed.
	''' </summary>
	''' <remarks>
	'''     Raises the <see cref='CancelButtonStateChange'>CancelButtonStateChange</see> event.
	''' </remarks>
	Protected Friend Sub OnCancelButtonStateChange(sender As Object, bEnabled As Boolean)
		RaiseEvent CancelButtonStateChange(sender, bEnabled)
	End Sub

	''' <summary>	
	''' A <see cref='NextButtonStateChange'>NextButtonStateChange</see> event delegate.
	''' </summary>
	Public Delegate Sub NextButtonStateChangeEventHandler(sender As Object, bEnabled As Boolean)
	''' <summary>
	''' Raised when the Next button state should be changed.
	''' </summary>
	Public Event NextButtonStateChange As NextButtonStateChangeEventHandler

	''' <summary>
	'''		Executes when the Next button state should be changed.
	''' </summary>
	''' <remarks>
	'''     Raises the <see cref='NextButtonStateChange'>NextButtonStateChange</see> event.
	''' </remarks>
	Protected Friend Sub OnNextButtonStateChange(sender As Object, bEnabled As Boolean)
		RaiseEvent NextButtonStateChange(sender, bEnabled)
	End Sub

	''' <summary>	
	''' A <see cref='PreviousButtonStateChange'>PreviousButtonStateChange</see> event delegate.
	''' </summary>
	Public Delegate Sub PreviousButtonStateChangeEventHandler(sender As Object, bEnabled As Boolean)
	''' <summary>
	''' Raised when the Previous button state should be changed.
	''' </summary>
	Public Event PreviousButtonStateChange As PreviousButtonStateChangeEventHandler

	''' <summary>
	'''		Executes when the Previous button state should be changed.
	''' </summary>
	''' <remarks>
	'''     Raises the <see cref='PreviousButtonStateChange'>PreviousButtonStateChange</see> event.
	''' </remarks>
	Protected Friend Sub OnPreviousButtonStateChange(sender As Object, bEnabled As Boolean)
		RaiseEvent PreviousButtonStateChange(sender, bEnabled)
	End Sub

	''' <summary>	
	''' A <see cref='FinishButtonStateChange'>FinishButtonStateChange</see> event delegate.
	''' </summary>
	Public Delegate Sub FinishButtonStateChangeEventHandler(sender As Object, bEnabled As Boolean)
	''' <summary>
	''' Raised when the Finish button state should be changed.
	''' </summary>
	Public Event FinishButtonStateChange As FinishButtonStateChangeEventHandler

	''' <summary>
	'''		Executes when the Finish button state should be changed.
	''' </summary>
	''' <remarks>
	'''     Raises the <see cref='FinishButtonStateChange'>FinishButtonStateChange</see> event.
	''' </remarks>
	Protected Friend Sub OnFinishButtonStateChange(sender As Object, bEnabled As Boolean)
		RaiseEvent FinishButtonStateChange(sender, bEnabled)
	End Sub

	''' <summary>
	'''	Inserts the value into the collection at given index
	''' </summary>
	Public Sub Insert(ByVal index As Integer, ByVal value As WizardPage)
		' Added comes from OnInsertComplete. Only Changed is raised here, after the list has
		' already shifted.
		List.Insert(index, value)
		AddHandler value.ItemChanged, AddressOf OnChanged
		AddHandler value.FinishButtonStateChange, AddressOf OnFinishButtonStateChange
		AddHandler value.NextButtonStateChange, AddressOf OnNextButtonStateChange
		AddHandler value.CancelButtonStateChange, AddressOf OnCancelButtonStateChange
		AddHandler value.PreviousButtonStateChange, AddressOf OnPreviousButtonStateChange
		OnChanged(Me, New EventArgs)
	End Sub

	Public Sub Remove(value As WizardPage)
		Try
			Try
				If value IsNot Nothing Then
					' The page is hidden before it leaves the collection, so it stops showing
					' even if it stays parented.
					value.Visible = False
					If value.Parent IsNot Nothing Then value.Parent.Controls.Remove(value)
				End If
			Catch e As Exception
			End Try
			' Events fire while the page is still in the list, so handlers can still find its
			' index.
			OnItemRemoved(value, New EventArgs) 'Event
			List.Remove(value)
			value = Nothing
		Catch e As Exception
		End Try
	End Sub

	''' <summary>
	'''	Called on this collection after a value has been inserted.
	''' </summary>
	Protected Overrides Sub OnInsertComplete(index As Integer, value As Object)
		' Runs for both Add and Insert, because both go through List. Insert relies on it for
		' its Added notification.
		RaiseEvent Added(value)
	End Sub

#End Region

End Class

''' <summary>
''' Enumeration for accessing the style of wizard pages in the collection
''' </summary>
Public Enum PageStyle
	''' <summary>
	''' Zero makes Interior the default value for any PageStyle field that is never set.
	''' </summary>
	eWPS_Interior = 0
	eWPS_Exterior = 1
End Enum
