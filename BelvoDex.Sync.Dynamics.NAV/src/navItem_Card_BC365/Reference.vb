' Defines the data shapes that a SOAP client for the item card page exchanges: a filter that pairs
' a field with a criteria string, serialized into the page's XML namespace, and one event-argument
' class per asynchronous operation. Each event-argument class takes the object array an
' asynchronous call finished with, plus any exception, the cancellation flag and the caller's
' state, and passes the last three to AsyncCompletedEventArgs. Its typed property first calls
' RaiseExceptionIfNecessary, so a failed or cancelled call throws instead of returning a value,
' and only then casts the array's first element. The constructors are Friend, so only code in this
' assembly can create these objects.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItem_Card_BC365
    
'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")>  _
Public Class Item_Card_Filter
    Inherits Object
    
    ''' <summary>
    ''' Backing store for Field; XmlSerializer reads and writes through the public property, not
    ''' through this private field.
    ''' </summary>
    Private fieldField As Item_Card_Fields
    
    ''' <summary>
    ''' The setter stores any string here, Nothing included, without checking or parsing it.
    ''' </summary>
    Private criteriaField As String
    
    '''<remarks/>
    Public Sub New()
        ' XmlSerializer needs a public parameterless constructor to create instances while
        ' deserializing, so this must stay even though it does nothing else.
        MyBase.New
    End Sub
    
    '''<remarks/>
    Public Property Field() As Item_Card_Fields
        Get
            ' Returns the stored value as is; nothing is computed.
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
            ' No validation happens here, so an empty or malformed criteria is only detected by
            ' whoever consumes the filter.
            Me.criteriaField = value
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
    ''' Values the completed call returned; the typed property reads only element 0.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Exception and cancelled decide whether Result may be read; userState is whatever object the
    ''' caller passed when starting the call, handed back unchanged.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        ' The base class keeps exception, cancelled and userState, and RaiseExceptionIfNecessary
        ' checks them on each read of the result.
        MyBase.New(exception, cancelled, userState)
        ' The array reference is kept as passed; nothing is copied.
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As Item_Card
        Get
            ' Throws a TargetInvocationException wrapping Error when the call failed, or an
            ' InvalidOperationException when it was cancelled, so check Error and Cancelled before
            ' reading Result.
            Me.RaiseExceptionIfNecessary
            ' An element of another type raises InvalidCastException, and an empty array raises
            ' IndexOutOfRangeException; a Nothing element yields Nothing.
            Return CType(Me.results(0),Item_Card)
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
    Public ReadOnly Property Result() As Item_Card
        Get
            Me.RaiseExceptionIfNecessary
            ' Same pattern as ReadCompletedEventArgs: check for failure or cancellation, then cast
            ' element 0.
            Return CType(Me.results(0),Item_Card)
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
    Public ReadOnly Property Result() As Item_Card()
        Get
            Me.RaiseExceptionIfNecessary
            ' Element 0 is itself the whole array, so results holding one three-item Item_Card
            ' array returns those three items, not three separate elements of results.
            Return CType(Me.results(0),Item_Card())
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
            ' For a Boolean target, CType turns a Nothing element into False instead of throwing,
            ' so a missing value reads the same as a genuine False.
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
            ' A Nothing element stays Nothing after the cast to String.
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
    Public ReadOnly Property Item_Card() As Item_Card
        Get
            ' The property is named Item_Card, like its type, rather than Result; callers read it
            ' by that name.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),Item_Card)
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
    Public ReadOnly Property Item_Card_List() As Item_Card()
        Get
            Me.RaiseExceptionIfNecessary
            ' Like ReadMultiple, element 0 holds the entire returned array.
            Return CType(Me.results(0),Item_Card())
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
    Public ReadOnly Property Item_Card() As Item_Card
        Get
            Me.RaiseExceptionIfNecessary
            ' The cast yields the single Item_Card in element 0, after the same failure and
            ' cancellation check.
            Return CType(Me.results(0),Item_Card)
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
    Public ReadOnly Property Item_Card_List() As Item_Card()
        Get
            Me.RaiseExceptionIfNecessary
            ' Returns the array held in element 0 only after the failure and cancellation check
            ' passes.
            Return CType(Me.results(0),Item_Card())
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
            ' As with IsUpdated, a Nothing element becomes False, so False alone does not tell a
            ' missing value from a real False.
            Return CType(Me.results(0),Boolean)
        End Get
    End Property
End Class

End Namespace
