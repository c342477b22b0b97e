' Holds the data types a SOAP client for the item-variants page service exchanges: a filter
' condition, and one result container for each asynchronous operation's completed event. A filter
' pairs a field selector with a criteria string and is serialized into the page's XML namespace.
' Each completed-event class receives the raw response array together with any error, cancellation
' flag and caller state, passes the last three to AsyncCompletedEventArgs, and keeps the array.
' Its result property first rethrows any stored failure and then casts element 0, so the array's
' first slot always carries the operation's return value.
Option Strict Off
Option Explicit On


Namespace navItem_Variants
    
    ''' <summary>
    ''' Serializable, and typed into the item_variants XML namespace so the SOAP serializer reads
    ''' and writes it with the element names the service expects; one instance describes a single
    ''' filter condition.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_variants")>  _
    Public Class Item_Variants_Filter
        
        ''' <summary>
        ''' Backing store for Field; it keeps the default of its type until a value is assigned.
        ''' </summary>
        Private fieldField As Item_Variants_Fields
        
        ''' <summary>
        ''' Backing store for Criteria; it stays Nothing until set, and no check is made on its
        ''' contents.
        ''' </summary>
        Private criteriaField As String
        
        Public Property Field() As Item_Variants_Fields
            Get
                Return Me.fieldField
            End Get
            Set
                Me.fieldField = value
            End Set
        End Property
        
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
    ''' Completion data for a single-record read; callers should test Error and Cancelled, or be
    ''' ready to catch, before reading Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ReadCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The response array is kept by reference, not copied, so later changes to the caller's
        ''' array show through Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build one; the base class keeps the exception,
        ''' cancellation flag and user state.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Item_Variants
            Get
                ' Throws if the operation failed or was cancelled, so the cast below only runs on
                ' a successful response.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element yields Nothing; an element of another type throws
                ' InvalidCastException, and an empty array throws IndexOutOfRangeException.
                Return CType(Me.results(0),Item_Variants)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ReadByRecIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same layout as the single-read args: exception, cancelled and userState go to the base,
        ''' and the array is stored as is.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Item_Variants
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 must hold an Item_Variants, or be Nothing, for this cast to succeed.
                Return CType(Me.results(0),Item_Variants)
            End Get
        End Property
    End Class
    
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
        
        ''' <summary>
        ''' Returns the whole array from element 0 as one value, not the outer results array.
        ''' </summary>
        Public ReadOnly Property Result() As Item_Variants()
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast needs element 0 to be an Item_Variants array; a single record there
                ' throws InvalidCastException.
                Return CType(Me.results(0),Item_Variants())
            End Get
        End Property
    End Class
    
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
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' VB converts Nothing to Boolean as False, so an empty element 0 reads as False
                ' rather than throwing.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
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
        
        ''' <summary>
        ''' Gives back element 0 of the response as a string, after the same failure check as the
        ''' other result properties.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing element returns Nothing, not an empty string.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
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
        
        ''' <summary>
        ''' The property shares its name with the record type it returns, and it reads the record
        ''' from element 0 of the response.
        ''' </summary>
        Public ReadOnly Property Item_Variants() As Item_Variants
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Item_Variants)
            End Get
        End Property
    End Class
    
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
        
        ''' <summary>
        ''' Hands back the array stored in element 0 without copying it, so changes to its items are
        ''' seen by every reader of these args.
        ''' </summary>
        Public ReadOnly Property Item_Variants_List() As Item_Variants()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Item_Variants())
            End Get
        End Property
    End Class
    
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
        
        ''' <summary>
        ''' Same pattern as the create args: rethrow any stored failure, then cast element 0 to a
        ''' single record.
        ''' </summary>
        Public ReadOnly Property Item_Variants() As Item_Variants
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Item_Variants)
            End Get
        End Property
    End Class
    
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
        
        ''' <summary>
        ''' If element 0 is Nothing, this returns Nothing rather than an empty array.
        ''' </summary>
        Public ReadOnly Property Item_Variants_List() As Item_Variants()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Item_Variants())
            End Get
        End Property
    End Class
    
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
        
        ''' <summary>
        ''' As with IsUpdated, a Nothing element 0 converts to False, so a False result alone does
        ''' not tell an empty response from a real one.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace
