' Supports SOAP calls to an item card page service. Item_Card_Filter holds one field-and-criteria
' pair, serialized in the item_card schema namespace. Each CompletedEventArgs class carries the
' outcome of one asynchronous call to its completion handler. Each one keeps the results array
' given to its Friend constructor and exposes slot 0, cast to that call's return type, through one
' read-only property. That getter calls RaiseExceptionIfNecessary before reading the array, so a
' handler should check Error or Cancelled first, or expect the property to throw.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItem_Card_2018
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")>  _
    Public Class Item_Card_Filter
        
        ''' <summary>
        ''' The page field this filter applies to; it is paired with Criteria, and the two are
        ''' serialized together as one filter.
        ''' </summary>
        Private fieldField As Item_Card_Fields
        
        ''' <summary>
        ''' Kept exactly as assigned, with no parsing or checks here; if never set it stays Nothing.
        ''' </summary>
        Private criteriaField As String
        
        '''<remarks/>
        Public Property Field() As Item_Card_Fields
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ReadCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw values from the finished call. Only index 0 is ever read, and the array reference
        ''' passed to the constructor is stored as is.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build one. The exception, cancelled flag and
        ''' userState go to the base class, which exposes them as Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Item_Card
            Get
                ' For a failed call this throws a TargetInvocationException wrapping Error, and
                ' for a cancelled call an InvalidOperationException, so the cast below runs only
                ' after a completed call.
                Me.RaiseExceptionIfNecessary
                ' A null or empty results array makes this line throw instead of returning;
                ' Nothing in slot 0 comes back as Nothing.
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
            ' Kept by reference; changes made to the passed array later are seen by Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Item_Card
            Get
                ' Same guard as the other getters: failure or cancellation is raised here before
                ' slot 0 is touched.
                Me.RaiseExceptionIfNecessary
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
            ' Slot 0 is expected to hold a whole Item_Card array rather than separate records
            ' spread over several slots.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Item_Card()
            Get
                Me.RaiseExceptionIfNecessary
                ' An array of some other element type in slot 0 makes CType throw
                ' InvalidCastException; Nothing passes through as Nothing.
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
                ' An error or cancellation surfaces here as an exception, not as a False result.
                Me.RaiseExceptionIfNecessary
                ' With Option Strict Off, CType goes through the VB runtime conversion, so Nothing
                ' in slot 0 gives False instead of an exception.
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
            ' Stored without any check; a missing or short array shows up only when Result is
            ' read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' A non-string in slot 0 goes through the VB string conversion, so a boxed 42
                ' would come back as "42"; Nothing stays Nothing.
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
            ' The single record returned by the call is expected at index 0.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Item_Card() As Item_Card
            Get
                Me.RaiseExceptionIfNecessary
                ' This reads slot 0 like the Result getters elsewhere, but under the name
                ' Item_Card, and it throws first if the call failed or was cancelled.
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
            ' The returned records arrive together as one array in slot 0.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Item_Card_List() As Item_Card()
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the array from slot 0 as is, with no copy, so changes to its elements
                ' are seen by anyone else holding the same array.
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
            ' Holds the results of one update call; it is read only through the Item_Card property
            ' below.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Item_Card() As Item_Card
            Get
                Me.RaiseExceptionIfNecessary
                ' The record in slot 0 is returned after the failure and cancellation checks; a
                ' null array throws NullReferenceException here.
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
            ' Same storage rule as the other classes: the reference only, indexed at 0 on every
            ' read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Item_Card_List() As Item_Card()
            Get
                Me.RaiseExceptionIfNecessary
                ' Every read casts slot 0 again, so repeated reads return the same array instance.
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
            ' Keeps the results of one delete call; the Boolean outcome sits at index 0.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Any error from the delete call is thrown here rather than being turned into a
                ' False result.
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 0 converts to False, so False alone does not tell an empty slot
                ' apart from a returned False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace
