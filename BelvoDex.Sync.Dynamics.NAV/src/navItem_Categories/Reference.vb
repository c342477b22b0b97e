' Defines the XML shapes exchanged with an item-category web service page, plus the event-argument
' types that carry the results of its asynchronous calls back to handlers. Item_Categories is a
' flat record of strings and one costing-method value, and Item_Categories_Filter pairs a field
' selector with a criteria string. Each CompletedEventArgs class keeps the object array handed to
' its Friend constructor. When a result property is read, it first rethrows any error or
' cancellation, then casts element zero to that operation's type. Code in this assembly must build
' these arguments before a handler can read them.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItem_Categories
    
    ''' <summary>
    ''' The XmlType namespace makes the serializer write and expect this record's elements under the
    ''' page's urn, so XML in any other namespace will not bind to these properties.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_categories")>  _
    Public Class Item_Categories
        
        ''' <summary>
        ''' Key is held as an opaque string: nothing here parses or checks it, and it is stored and
        ''' returned exactly as set.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' Code and Description below follow the same pattern: a plain backing string with no
        ''' validation, where Nothing causes the serializer to leave the element out.
        ''' </summary>
        Private codeField As String
        
        Private descriptionField As String
        
        ''' <summary>
        ''' The three posting-group fields hold group codes as text only; no lookup or consistency
        ''' check between them happens in this class.
        ''' </summary>
        Private def_Gen_Prod_Posting_GroupField As String
        
        Private def_Inventory_Posting_GroupField As String
        
        Private def_VAT_Prod_Posting_GroupField As String
        
        ''' <summary>
        ''' Because this field is a value type, it always holds some value, even when the service
        ''' sent none, so it cannot show absence by itself.
        ''' </summary>
        Private def_Costing_MethodField As Def_Costing_Method
        
        ''' <summary>
        ''' XmlSerializer treats a Boolean named after a member plus "Specified" as that member's
        ''' presence flag. While it is False, the costing-method element is left out of outgoing
        ''' XML, even if Def_Costing_Method was assigned. When the element arrives in incoming XML,
        ''' the serializer sets it True.
        ''' </summary>
        Private def_Costing_MethodFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Def_Gen_Prod_Posting_Group() As String
            Get
                Return Me.def_Gen_Prod_Posting_GroupField
            End Get
            Set
                Me.def_Gen_Prod_Posting_GroupField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Def_Inventory_Posting_Group() As String
            Get
                Return Me.def_Inventory_Posting_GroupField
            End Get
            Set
                Me.def_Inventory_Posting_GroupField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Def_VAT_Prod_Posting_Group() As String
            Get
                Return Me.def_VAT_Prod_Posting_GroupField
            End Get
            Set
                Me.def_VAT_Prod_Posting_GroupField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Def_Costing_Method() As Def_Costing_Method
            Get
                Return Me.def_Costing_MethodField
            End Get
            Set
                Me.def_Costing_MethodField = Value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Def_Costing_MethodSpecified() As Boolean
            Get
                ' XmlIgnore on this property keeps the flag itself out of the XML; it only steers
                ' whether Def_Costing_Method is written.
                Return Me.def_Costing_MethodFieldSpecified
            End Get
            Set
                ' A caller that changes Def_Costing_Method and wants it sent must also set this to
                ' True; otherwise the new value is dropped without any error.
                Me.def_Costing_MethodFieldSpecified = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_categories")>  _
    Public Class Item_Categories_Filter
        
        ''' <summary>
        ''' Selects which record field the filter targets; as an enum it always carries a value, and
        ''' no Specified flag exists to omit it.
        ''' </summary>
        Private fieldField As Item_Categories_Fields
        
        ''' <summary>
        ''' The criteria text is passed through as an opaque string; this class applies no syntax
        ''' check, trimming or escaping.
        ''' </summary>
        Private criteriaField As String
        
        '''<remarks/>
        Public Property Field() As Item_Categories_Fields
            Get
                Return Me.fieldField
            End Get
            Set
                Me.fieldField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Criteria() As String
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ReadCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The array reference is kept, not copied, so the Result property reads whatever sits in
        ''' slot zero at the moment it is accessed.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend limits construction to this assembly. The base class exposes exception, cancelled
        ''' and userState as Error, Cancelled and UserState, which handlers can inspect before
        ''' touching Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Item_Categories
            Get
                ' RaiseExceptionIfNecessary throws InvalidOperationException when the call was
                ' cancelled, or TargetInvocationException wrapping Error when it failed. Reading
                ' Result after a failed call therefore throws instead of returning Nothing.
                Me.RaiseExceptionIfNecessary
                ' Only element zero is read. An empty array throws IndexOutOfRangeException, a
                ' Nothing element yields Nothing, and an element of another type throws
                ' InvalidCastException.
                Return CType(Me.results(0),Item_Categories)
            End Get
        End Property
    End Class
    
    '''<remarks/>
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
        Public ReadOnly Property Result() As Item_Categories
            Get
                ' Reading by record id shares the Read shape: the error and cancellation check
                ' runs first, then slot zero is cast to a single Item_Categories.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Item_Categories)
            End Get
        End Property
    End Class
    
    '''<remarks/>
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
        Public ReadOnly Property Result() As Item_Categories()
            Get
                ' A failed or cancelled multi-record read throws here rather than giving an empty
                ' array, so Error should be checked first when an exception is unwanted.
                Me.RaiseExceptionIfNecessary
                ' Slot zero must already be an Item_Categories array. A Nothing slot yields
                ' Nothing, not a zero-length array, so callers that loop over the result need a
                ' Nothing check.
                Return CType(Me.results(0),Item_Categories())
            End Get
        End Property
    End Class
    
    '''<remarks/>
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
                ' CType of a Nothing slot to Boolean gives False. A missing result is therefore
                ' indistinguishable from a real False answer unless the array contents are known.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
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
                ' The record id comes back as an untyped string; a Nothing slot stays Nothing, and
                ' any non-string object throws InvalidCastException.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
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
        Public ReadOnly Property Item_Categories() As Item_Categories
            Get
                ' Create exposes its result under the record-type name rather than Result, but it
                ' applies the same rethrow-then-cast sequence.
                Me.RaiseExceptionIfNecessary
                ' The returned record is whatever object sits in slot zero, and this property
                ' hands back that same reference on every read.
                Return CType(Me.results(0),Item_Categories)
            End Get
        End Property
    End Class
    
    '''<remarks/>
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
        Public ReadOnly Property Item_Categories_List() As Item_Categories()
            Get
                ' After the exception check, the whole array in slot zero is returned; its length
                ' and order are exactly as placed in results.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Item_Categories())
            End Get
        End Property
    End Class
    
    '''<remarks/>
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
        Public ReadOnly Property Item_Categories() As Item_Categories
            Get
                Me.RaiseExceptionIfNecessary
                ' Update returns the record from slot zero; a handler that keeps its own copy of
                ' the sent record must take any changes from this object instead.
                Return CType(Me.results(0),Item_Categories)
            End Get
        End Property
    End Class
    
    '''<remarks/>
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
        Public ReadOnly Property Item_Categories_List() As Item_Categories()
            Get
                Me.RaiseExceptionIfNecessary
                ' Like CreateMultiple, this returns the array from slot zero by reference, so
                ' changing an element changes what later reads of this property return.
                Return CType(Me.results(0),Item_Categories())
            End Get
        End Property
    End Class
    
    '''<remarks/>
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
                ' The delete outcome is cast from slot zero; as with IsUpdated, a Nothing slot
                ' reads as False after the error check passes.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
