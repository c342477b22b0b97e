' Defines the filter type used to query sales orders and the event-argument types that hand back
' the results of asynchronous service calls. A Sales_Order_Filter pairs one field with a criteria
' string and serializes in the sales_order page XML namespace. Each completed-event class keeps
' the raw results array passed in by code in the same assembly and exposes only its first element,
' cast to the type that operation returns. Every result property first calls
' RaiseExceptionIfNecessary, so a failed or cancelled call surfaces as an exception rather than as
' a value.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navSales_Order_BC365
	
	'''<remarks/>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
	 System.SerializableAttribute(),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code"),  _
	 System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:microsoft-dynamics-schemas/page/sales_order")>  _
	Partial Public Class Sales_Order_Filter
		
		''' <summary>
		''' The field the criteria applies to; the filter names exactly one field, so combining
		''' conditions on several fields takes several filter objects.
		''' </summary>
		Private fieldField As Sales_Order_Fields
		
		''' <summary>
		''' The criteria text is kept as given, with no parsing or checking here, so a malformed
		''' expression only shows up when the request is handled.
		''' </summary>
		Private criteriaField As String
		
		'''<remarks/>
		Public Property Field() As Sales_Order_Fields
			Get
				Return Me.fieldField
			End Get
			Set
				Me.fieldField = value
			End Set
		End Property
		
		'''<remarks/>
		Public Property Criteria() As String
			Get
				Return Me.criteriaField
			End Get
			Set
				' Assigning Nothing is accepted; nothing in this class enforces that a criteria is
				' present.
				Me.criteriaField = value
			End Set
		End Property
	End Class
	
	'''<remarks/>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Partial Public Class ReadCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		''' <summary>
		''' Holds the reference passed to the constructor, not a copy, so changes made by the caller
		''' to that array show through Result.
		''' </summary>
		Private results() As Object
		
		''' <summary>
		''' Friend scope means only code in this assembly can build these arguments; exception,
		''' cancelled and userState go straight to the base class, which reports them through Error,
		''' Cancelled and UserState.
		''' </summary>
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As Sales_Order
			Get
				' If Error is set, this throws a TargetInvocationException wrapping it, and if
				' Cancelled is true it throws InvalidOperationException, so a result is only
				' returned for a call that completed normally.
				Me.RaiseExceptionIfNecessary
				' Only element 0 is read; for a results array of {order, extra} the property
				' returns order, while an empty or Nothing array fails here with an index or
				' null-reference exception.
				Return CType(Me.results(0),Sales_Order)
			End Get
		End Property
	End Class
	
	'''<remarks/>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Partial Public Class ReadByRecIdCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As Sales_Order
			Get
				Me.RaiseExceptionIfNecessary
				' Same pattern as the Read result: error and cancellation checks come first, then
				' the first element is cast to Sales_Order.
				Return CType(Me.results(0),Sales_Order)
			End Get
		End Property
	End Class
	
	'''<remarks/>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Partial Public Class ReadMultipleCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As Sales_Order()
			Get
				Me.RaiseExceptionIfNecessary
				' The first element must itself be a Sales_Order array; with Option Strict Off the
				' cast happens at run time, so a value of any other type throws
				' InvalidCastException.
				Return CType(Me.results(0),Sales_Order())
			End Get
		End Property
	End Class
	
	'''<remarks/>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Partial Public Class IsUpdatedCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			' The array is stored without checking its length, so any problem with it appears only
			' when Result is read.
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As Boolean
			Get
				Me.RaiseExceptionIfNecessary
				' The first element is converted to Boolean at run time through CType, so the
				' value must convert to Boolean or the read throws.
				Return CType(Me.results(0),Boolean)
			End Get
		End Property
	End Class
	
	'''<remarks/>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Partial Public Class GetRecIdFromKeyCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				' Returns the first element as a String; the check before it still throws for an
				' error or a cancellation even if a string is present.
				Return CType(Me.results(0),String)
			End Get
		End Property
	End Class
	
	'''<remarks/>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Partial Public Class CreateCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			' Construction never throws on bad input; validation is deferred until the result
			' property is read.
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Sales_Order() As Sales_Order
			Get
				Me.RaiseExceptionIfNecessary
				' Here the result property is named Sales_Order rather than Result, but it applies
				' the same error check and first-element cast.
				Return CType(Me.results(0),Sales_Order)
			End Get
		End Property
	End Class
	
	'''<remarks/>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Partial Public Class CreateMultipleCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Sales_Order_List() As Sales_Order()
			Get
				Me.RaiseExceptionIfNecessary
				' Returns the whole Sales_Order array held in element 0, again exposed under a
				' name other than Result.
				Return CType(Me.results(0),Sales_Order())
			End Get
		End Property
	End Class
	
	'''<remarks/>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Partial Public Class UpdateCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Sales_Order() As Sales_Order
			Get
				Me.RaiseExceptionIfNecessary
				' The same checks apply as for the Create case: an error or a cancellation throws
				' before the cast is reached.
				Return CType(Me.results(0),Sales_Order)
			End Get
		End Property
	End Class
	
	'''<remarks/>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Partial Public Class UpdateMultipleCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Sales_Order_List() As Sales_Order()
			Get
				Me.RaiseExceptionIfNecessary
				' The array in element 0 is returned as the same reference held in the results
				' array, so changes to its entries are visible to anyone else holding that array.
				Return CType(Me.results(0),Sales_Order())
			End Get
		End Property
	End Class
	
	'''<remarks/>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Partial Public Class DeleteCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As Boolean
			Get
				Me.RaiseExceptionIfNecessary
				' A Boolean is read from element 0 only after RaiseExceptionIfNecessary passes, so
				' a false value here never stands in for a failed call.
				Return CType(Me.results(0),Boolean)
			End Get
		End Property
	End Class
	
	'''<remarks/>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Partial Public Class Delete_SalesLinesCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As Boolean
			Get
				Me.RaiseExceptionIfNecessary
				' Follows the same sequence as the Delete result: the exception check runs first,
				' then element 0 is converted to Boolean.
				Return CType(Me.results(0),Boolean)
			End Get
		End Property
	End Class
	
End Namespace
