' Defines the XML-serializable record and filter shapes for the product_groups page schema, plus
' one completion-argument class per asynchronous operation. Each completion class receives the raw
' result array from whoever raises the completion event and keeps it unchanged. It exposes element
' 0 through a typed property. That property first calls RaiseExceptionIfNecessary, so reading a
' result after a failed or cancelled call throws instead of returning a value. Option Strict Off
' allows implicit narrowing and late binding throughout, though the casts here are written
' explicitly with CType.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navProduct_Groups
	
	''' <summary>
	''' One record of the product_groups page, mapped by XmlSerializer into the
	''' urn:microsoft-dynamics-schemas/page/product_groups namespace; every member is a plain string
	''' with no validation, so Nothing and empty values are stored and returned exactly as set.
	''' </summary>
	<System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
	 System.SerializableAttribute(),  _
	 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/product_groups"),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class Product_Groups
		
		''' <summary>
		''' Key is held like the other fields; nothing here derives it from Code or
		''' Item_Category_Code, so callers must carry it across calls themselves.
		''' </summary>
		Private keyField As String
		
		Private item_Category_CodeField As String
		
		Private codeField As String
		
		Private warehouse_Class_CodeField As String
		
		Private descriptionField As String
		
		'''<remarks/>
		Public Property Key() As String
			Get
				Return Me.keyField
			End Get
			Set
				Me.keyField = value
			End Set
		End Property
		
		'''<remarks/>
		Public Property Item_Category_Code() As String
			Get
				Return Me.item_Category_CodeField
			End Get
			Set
				Me.item_Category_CodeField = value
			End Set
		End Property
		
		'''<remarks/>
		Public Property Code() As String
			Get
				Return Me.codeField
			End Get
			Set
				Me.codeField = value
			End Set
		End Property
		
		'''<remarks/>
		Public Property Warehouse_Class_Code() As String
			Get
				Return Me.warehouse_Class_CodeField
			End Get
			Set
				Me.warehouse_Class_CodeField = value
			End Set
		End Property
		
		'''<remarks/>
		Public Property Description() As String
			Get
				Return Me.descriptionField
			End Get
			Set
				Me.descriptionField = value
			End Set
		End Property
	End Class
	
	''' <summary>
	''' Pairs a column selector with a criteria string. It is serialized into the same namespace as
	''' Product_Groups, and neither property is checked here for a missing or malformed value.
	''' </summary>
	<System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
	 System.SerializableAttribute(),  _
	 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/product_groups"),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class Product_Groups_Filter
		
		''' <summary>
		''' The Product_Groups_Fields value is stored unchanged; nothing here checks that it matches
		''' the Criteria text.
		''' </summary>
		Private fieldField As Product_Groups_Fields
		
		''' <summary>
		''' Criteria is kept verbatim and is only interpreted on the receiving side, so no syntax
		''' check happens before sending.
		''' </summary>
		Private criteriaField As String
		
		'''<remarks/>
		Public Property Field() As Product_Groups_Fields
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
				Me.criteriaField = value
			End Set
		End Property
	End Class
	
	''' <summary>
	''' Carries the outcome of a single-record read; the DebuggerStepThrough attribute makes the
	''' debugger step over its members.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class ReadCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		''' <summary>
		''' Holds the array handed to the constructor; Result reads only index 0, so an empty array
		''' makes Result throw IndexOutOfRangeException after the error check passes.
		''' </summary>
		Private results() As Object
		
		''' <summary>
		''' Friend limits construction to this assembly; exception, cancelled and userState go
		''' straight to AsyncCompletedEventArgs, which backs Error, Cancelled and UserState.
		''' </summary>
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As Product_Groups
			Get
				' Throws if Error is set or Cancelled is true, so a failed call never reaches the
				' cast below.
				Me.RaiseExceptionIfNecessary
				' A Nothing element casts to Nothing, so a read that returned no record yields
				' Nothing rather than an exception.
				Return CType(Me.results(0),Product_Groups)
			End Get
		End Property
	End Class
	
	''' <summary>
	''' Same shape as ReadCompletedEventArgs, used for the read-by-record-id operation.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class ReadByRecIdCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As Product_Groups
			Get
				Me.RaiseExceptionIfNecessary
				' Returns the single record at index 0; any other element type makes CType throw
				' InvalidCastException.
				Return CType(Me.results(0),Product_Groups)
			End Get
		End Property
	End Class
	
	''' <summary>
	''' Result for a multi-record read, where element 0 holds an entire array of records instead of
	''' one record.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class ReadMultipleCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As Product_Groups()
			Get
				Me.RaiseExceptionIfNecessary
				' The array is returned as the same reference that was stored, so changes a caller
				' makes to it are visible to every reader of these args.
				Return CType(Me.results(0),Product_Groups())
			End Get
		End Property
	End Class
	
	''' <summary>
	''' Boolean outcome of the is-updated check.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class IsUpdatedCompletedEventArgs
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
				' CType on a Nothing element yields False here instead of throwing, so a missing
				' value reads the same as a negative answer.
				Return CType(Me.results(0),Boolean)
			End Get
		End Property
	End Class
	
	''' <summary>
	''' Holds the string that the key-to-record-id lookup returns.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class GetRecIdFromKeyCompletedEventArgs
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
				' Nothing passes through as Nothing; a non-string element makes the cast throw.
				Return CType(Me.results(0),String)
			End Get
		End Property
	End Class
	
	''' <summary>
	''' The property is named Product_Groups rather than Result, so callers read the created record
	''' through that name.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class CreateCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Product_Groups() As Product_Groups
			Get
				Me.RaiseExceptionIfNecessary
				' Returns the record at index 0, which is not necessarily the instance the caller
				' passed in.
				Return CType(Me.results(0),Product_Groups)
			End Get
		End Property
	End Class
	
	''' <summary>
	''' Batch create; Product_Groups_List returns the array held in element 0.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class CreateMultipleCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Product_Groups_List() As Product_Groups()
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),Product_Groups())
			End Get
		End Property
	End Class
	
	''' <summary>
	''' Single update; like CreateCompletedEventArgs, the value is exposed under the Product_Groups
	''' name.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class UpdateCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Product_Groups() As Product_Groups
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),Product_Groups)
			End Get
		End Property
	End Class
	
	''' <summary>
	''' Batch update, mirroring CreateMultipleCompletedEventArgs with an array at index 0.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class UpdateMultipleCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Product_Groups_List() As Product_Groups()
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),Product_Groups())
			End Get
		End Property
	End Class
	
	''' <summary>
	''' Boolean outcome of a delete, read the same way as IsUpdatedCompletedEventArgs.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class DeleteCompletedEventArgs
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
				' A Nothing element converts to False, so a missing result cannot be told apart
				' from a delete that reported False.
				Return CType(Me.results(0),Boolean)
			End Get
		End Property
	End Class
End Namespace
