' Holds the data types a SOAP client for the item card page service works with: a
' field-and-criteria filter that XML serialization writes in the page's namespace, and one
' event-argument class for each asynchronous operation (Read, ReadByRecId, ReadMultiple,
' IsUpdated, GetRecIdFromKey, Create, CreateMultiple, Update, UpdateMultiple, Delete). Each
' event-argument class takes the raw result array, any error, the cancel flag and the caller's
' state object. It passes the last three to AsyncCompletedEventArgs and keeps the array for
' itself. Its typed getter first lets the base class throw if the call failed or was cancelled,
' and only then casts element 0 to the operation's return type. Option Strict Off allows implicit
' narrowing conversions and late binding anywhere in this file.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItem_Card
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")>  _
    Partial Public Class Item_Card_Filter
        
        ''' <summary>
        ''' Names the item card field the filter applies to; together with criteriaField, one
        ''' instance carries exactly one field and one criteria string.
        ''' </summary>
        Private fieldField As Item_Card_Fields
        
        ''' <summary>
        ''' The class neither parses nor checks this text, so any string, including an empty string
        ''' or Nothing, is stored and returned unchanged.
        ''' </summary>
        Private criteriaField As String
        
        ''' <summary>
        ''' These are plain backing-field accessors; the XML serializer reads and writes only public
        ''' members, so the filter travels through these properties and not through the private
        ''' fields.
        ''' </summary>
        Public Property Field() As Item_Card_Fields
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ReadCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw return values of the completed call; the getter reads only element 0, which holds
        ''' the single typed result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend scope keeps construction inside this assembly, so code outside it can receive
        ''' these objects but cannot build them.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores the error, the cancellation flag and the user state;
            ' RaiseExceptionIfNecessary checks the first two later.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Item_Card
            Get
                ' Throws before the cast if the operation failed (TargetInvocationException
                ' wrapping Error) or was cancelled (InvalidOperationException), so a faulted call
                ' never hands back a result.
                Me.RaiseExceptionIfNecessary
                ' This is a reference-type cast: a Nothing element comes back as Nothing, an
                ' element of another type throws InvalidCastException, and an empty or Nothing
                ' array fails on the index.
                Return CType(Me.results(0),Item_Card)
            End Get
        End Property
    End Class
    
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
        
        Public ReadOnly Property Result() As Item_Card
            Get
                Me.RaiseExceptionIfNecessary
                ' Uses the same unwrap order as ReadCompletedEventArgs.Result: check the outcome
                ' first, then cast element 0 to a single card.
                Return CType(Me.results(0),Item_Card)
            End Get
        End Property
    End Class
    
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
        
        Public ReadOnly Property Result() As Item_Card()
            Get
                Me.RaiseExceptionIfNecessary
                ' The whole list arrives as one array object in element 0 and is not spread across
                ' the results array; for example, three cards come back as results(0) holding an
                ' Item_Card() of length 3.
                Return CType(Me.results(0),Item_Card())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class IsUpdatedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Converting Object to Boolean turns a Nothing element into False without
                ' throwing, so a missing value reads the same as a False from the server.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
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
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Converting Object to String turns a Nothing element into Nothing, and under VB
                ' conversion rules a boxed primitive, such as a number, becomes its text instead
                ' of being rejected.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class CreateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Named Item_Card rather than Result, so code that moves between the read and write event
        ''' classes must switch property names; the value is whatever card sits in element 0.
        ''' </summary>
        Public ReadOnly Property Item_Card() As Item_Card
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Item_Card)
            End Get
        End Property
    End Class
    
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
        
        ''' <summary>
        ''' Returns the received array whole; its length and order are exactly those of element 0.
        ''' </summary>
        Public ReadOnly Property Item_Card_List() As Item_Card()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Item_Card())
            End Get
        End Property
    End Class
    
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
        
        ''' <summary>
        ''' Works like the Create getter: the property is named Item_Card, the outcome is checked
        ''' first, and then element 0 is cast to a single card.
        ''' </summary>
        Public ReadOnly Property Item_Card() As Item_Card
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Item_Card)
            End Get
        End Property
    End Class
    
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
        
        ''' <summary>
        ''' Works like CreateMultiple's Item_Card_List: one array taken from element 0 after the
        ''' outcome check.
        ''' </summary>
        Public ReadOnly Property Item_Card_List() As Item_Card()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Item_Card())
            End Get
        End Property
    End Class
    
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
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Follows the same Boolean rule as IsUpdated: Nothing in element 0 reads as False,
                ' and an error or cancellation throws before the conversion.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace
