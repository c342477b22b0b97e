' Defines the XML shapes and asynchronous completion results for a SOAP page service that handles
' item cross-reference entries. Item_Cross_Reference_Entries is the record sent and received.
' XmlSerializer writes its String members whenever they are non-null, but writes its two
' value-typed members only when the matching Specified flag is True.
' Item_Cross_Reference_Entries_Filter pairs a field selector with a criteria string. Each
' CompletedEventArgs class keeps the object array from one finished operation and exposes element
' 0, cast to that operation's result type, after AsyncCompletedEventArgs has checked for an error
' or a cancellation.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItem_Cross_Reference_Entries
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_cross_reference_entries")>  _
    Partial Public Class Item_Cross_Reference_Entries
        
        ''' <summary>
        ''' Holds the key as an opaque string, passed in and out unchanged; nothing here checks its
        ''' format, and Nothing or an empty string is stored as given.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' An enum is a value type, so this is never Nothing; whether it is written depends only on
        ''' cross_Reference_TypeFieldSpecified, not on its value.
        ''' </summary>
        Private cross_Reference_TypeField As Cross_Reference_Type
        
        ''' <summary>
        ''' Presence flag for the enum above: XmlSerializer emits Cross_Reference_Type only when
        ''' this is True, and sets it to True when the element is read. Because it starts False, a
        ''' new record omits the type even after the enum is assigned, unless this flag is set too.
        ''' </summary>
        Private cross_Reference_TypeFieldSpecified As Boolean
        
        Private cross_Reference_Type_NoField As String
        
        Private cross_Reference_NoField As String
        
        Private variant_CodeField As String
        
        Private unit_of_MeasureField As String
        
        Private descriptionField As String
        
        Private item_NoField As String
        
        ''' <summary>
        ''' A Boolean that defaults to False cannot show whether False was chosen or never set, so
        ''' presence is tracked separately in the next field.
        ''' </summary>
        Private discontinue_Bar_CodeField As Boolean
        
        ''' <summary>
        ''' Same presence rule as for the type. For example, setting Discontinue_Bar_Code = True
        ''' while this stays False writes no element at all, so the outgoing XML carries no value
        ''' for the field.
        ''' </summary>
        Private discontinue_Bar_CodeFieldSpecified As Boolean
        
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
        Public Property Cross_Reference_Type() As Cross_Reference_Type
            Get
                Return Me.cross_Reference_TypeField
            End Get
            Set
                ' Assigning the enum here does not raise Cross_Reference_TypeSpecified; a caller
                ' that wants the value sent must set both properties.
                Me.cross_Reference_TypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Cross_Reference_TypeSpecified() As Boolean
            Get
                ' XmlIgnore keeps the flag itself out of the XML; the serializer finds it only
                ' through the "Specified" suffix on the matching property name.
                Return Me.cross_Reference_TypeFieldSpecified
            End Get
            Set
                Me.cross_Reference_TypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Cross_Reference_Type_No() As String
            Get
                Return Me.cross_Reference_Type_NoField
            End Get
            Set
                Me.cross_Reference_Type_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Cross_Reference_No() As String
            Get
                Return Me.cross_Reference_NoField
            End Get
            Set
                Me.cross_Reference_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Variant_Code() As String
            Get
                Return Me.variant_CodeField
            End Get
            Set
                Me.variant_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Unit_of_Measure() As String
            Get
                Return Me.unit_of_MeasureField
            End Get
            Set
                Me.unit_of_MeasureField = value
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
        
        '''<remarks/>
        Public Property Item_No() As String
            Get
                Return Me.item_NoField
            End Get
            Set
                Me.item_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Discontinue_Bar_Code() As Boolean
            Get
                Return Me.discontinue_Bar_CodeField
            End Get
            Set
                ' Like the type setter, this leaves Discontinue_Bar_CodeSpecified unchanged, so
                ' the new value is not serialized unless that flag is also True.
                Me.discontinue_Bar_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Discontinue_Bar_CodeSpecified() As Boolean
            Get
                Return Me.discontinue_Bar_CodeFieldSpecified
            End Get
            Set
                ' After deserialization this reads True only if the element was present in the
                ' incoming XML, which lets a reader tell a sent False apart from an absent one.
                Me.discontinue_Bar_CodeFieldSpecified = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_cross_reference_entries")>  _
    Partial Public Class Item_Cross_Reference_Entries_Filter
        
        ''' <summary>
        ''' Selects which record field the criteria apply to; because it is an enum, it can only
        ''' name one of that enum's declared fields.
        ''' </summary>
        Private fieldField As Item_Cross_Reference_Entries_Fields
        
        ''' <summary>
        ''' Holds the criteria text exactly as given, without parsing or validating it, so Nothing
        ''' or an empty string passes through unchanged.
        ''' </summary>
        Private criteriaField As String
        
        '''<remarks/>
        Public Property Field() As Item_Cross_Reference_Entries_Fields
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
    Partial Public Class ReadCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the array supplied when the operation finishes; Result reads only element 0. An
        ''' empty array makes Result throw IndexOutOfRangeException, and a Nothing array makes it
        ''' throw NullReferenceException.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend limits construction to this assembly; the base class stores the exception, the
        ''' cancellation flag and the caller's state object for later checks.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the array reference itself rather than a copy, so whatever the array holds
            ' when Result is read is what gets returned.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Item_Cross_Reference_Entries
            Get
                ' Runs before any cast. It throws a TargetInvocationException wrapping Error when
                ' an error was recorded, or an InvalidOperationException when the operation was
                ' cancelled.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 from Object. A value of another type raises
                ' InvalidCastException, while Nothing comes back as Nothing.
                Return CType(Me.results(0),Item_Cross_Reference_Entries)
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
        Public ReadOnly Property Result() As Item_Cross_Reference_Entries
            Get
                Me.RaiseExceptionIfNecessary
                ' Uses the same check-then-cast path as ReadCompletedEventArgs, so an error or
                ' cancellation surfaces here before element 0 is touched.
                Return CType(Me.results(0),Item_Cross_Reference_Entries)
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
        Public ReadOnly Property Result() As Item_Cross_Reference_Entries()
            Get
                Me.RaiseExceptionIfNecessary
                ' Casts to a record array. A Nothing element returns Nothing rather than an empty
                ' array, so a caller that loops over the result must check for Nothing first.
                Return CType(Me.results(0),Item_Cross_Reference_Entries())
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
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Under VB conversion rules, CType of Nothing to Boolean gives False. A Nothing in
                ' element 0 therefore reads as False instead of failing, while a boxed True
                ' returns True.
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
                ' The String cast leaves Nothing as Nothing, so an absent value comes back as
                ' Nothing rather than an empty string.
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
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Item_Cross_Reference_Entries() As Item_Cross_Reference_Entries
            Get
                Me.RaiseExceptionIfNecessary
                ' Exposes the result under the record's name instead of Result, but follows the
                ' same path: check for error or cancellation, then cast element 0.
                Return CType(Me.results(0),Item_Cross_Reference_Entries)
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
        Public ReadOnly Property Item_Cross_Reference_Entries_List() As Item_Cross_Reference_Entries()
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the created records as one array from element 0. Its length is whatever
                ' the completing call stored; nothing here compares it with the number of records
                ' sent.
                Return CType(Me.results(0),Item_Cross_Reference_Entries())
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
        Public ReadOnly Property Item_Cross_Reference_Entries() As Item_Cross_Reference_Entries
            Get
                Me.RaiseExceptionIfNecessary
                ' Follows the same check-then-cast path as the create result; the record returned
                ' is whatever object the completing call placed in element 0.
                Return CType(Me.results(0),Item_Cross_Reference_Entries)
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
        Public ReadOnly Property Item_Cross_Reference_Entries_List() As Item_Cross_Reference_Entries()
            Get
                Me.RaiseExceptionIfNecessary
                ' Same array unwrapping as CreateMultipleCompletedEventArgs, with the same
                ' behavior when element 0 is Nothing or is not a record array.
                Return CType(Me.results(0),Item_Cross_Reference_Entries())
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
                ' Uses the same Boolean conversion as IsUpdatedCompletedEventArgs: Nothing becomes
                ' False and a boxed value keeps its value, but only after
                ' RaiseExceptionIfNecessary has passed.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace
