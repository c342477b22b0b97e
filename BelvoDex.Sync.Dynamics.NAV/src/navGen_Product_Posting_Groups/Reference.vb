' Defines the XML shapes exchanged with a SOAP page service in the gen_product_posting_groups
' namespace, plus the argument objects passed to completion handlers of its asynchronous calls.
' The record class and the filter class are field-backed property bags that XmlSerializer reads
' and writes through their public properties. Each completion class captures the raw results
' array, error, cancellation flag and caller state when it is constructed, and exposes slot 0 of
' that array as a typed value. Reading any typed result first rethrows a stored error or
' cancellation, so handlers should check Error or Cancelled before reading it.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navGen_Product_Posting_Groups
    
    ''' <summary>
    ''' One record of the page, serialized as an XML type in the page namespace. Each property only
    ''' stores and returns its backing field with no validation. A new instance has Nothing in every
    ''' string and False in both Booleans. XmlSerializer by default leaves out elements whose string
    ''' value is Nothing, so only the strings a caller has assigned are written.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/gen_product_posting_groups")>  _
    Public Class Gen_Product_Posting_Groups
        
        ''' <summary>
        ''' Opaque string held and returned unchanged; nothing in this class builds or checks it.
        ''' </summary>
        Private keyField As String
        
        Private codeField As String
        
        Private descriptionField As String
        
        Private def_VAT_Prod_Posting_GroupField As String
        
        ''' <summary>
        ''' Boolean members cannot be Nothing, so without a companion flag a False value could not
        ''' be told apart from a value that was never set.
        ''' </summary>
        Private auto_Insert_DefaultField As Boolean
        
        ''' <summary>
        ''' Backs Auto_Insert_DefaultSpecified, which XmlSerializer consults to decide whether
        ''' Auto_Insert_Default is written at all.
        ''' </summary>
        Private auto_Insert_DefaultFieldSpecified As Boolean
        
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property
        
        Public Property Code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        Public Property Def_VAT_Prod_Posting_Group() As String
            Get
                Return Me.def_VAT_Prod_Posting_GroupField
            End Get
            Set
                Me.def_VAT_Prod_Posting_GroupField = value
            End Set
        End Property
        
        Public Property Auto_Insert_Default() As Boolean
            Get
                Return Me.auto_Insert_DefaultField
            End Get
            Set
                Me.auto_Insert_DefaultField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps this flag out of the XML itself. By XmlSerializer's naming convention, a
        ''' False value here drops the Auto_Insert_Default element from the output. Setting
        ''' Auto_Insert_Default = True alone is therefore not sent unless this is also set to True.
        ''' When XML is read back, the serializer sets this flag to True whenever the element is
        ''' present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Auto_Insert_DefaultSpecified() As Boolean
            Get
                Return Me.auto_Insert_DefaultFieldSpecified
            End Get
            Set
                Me.auto_Insert_DefaultFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs a field selector with a criteria string. Both are passed through as assigned, with no
    ''' parsing or checking of Criteria here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/gen_product_posting_groups")>  _
    Public Class Gen_Product_Posting_Groups_Filter
        
        Private fieldField As Gen_Product_Posting_Groups_Fields
        
        Private criteriaField As String
        
        Public Property Field() As Gen_Product_Posting_Groups_Fields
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
    ''' Completion data for a single-record read. Result is the record stored in results(0).
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ReadCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in the same assembly can build these. The array reference is kept
        ''' as given, and only its first slot is ever read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Gen_Product_Posting_Groups
            Get
                ' From AsyncCompletedEventArgs: throws InvalidOperationException if Cancelled is
                ' True, or wraps Error in a TargetInvocationException if Error is set. No cast is
                ' attempted on a failed or cancelled call.
                Me.RaiseExceptionIfNecessary
                ' A reference cast. Nothing passes through as Nothing, and an object of another
                ' type raises InvalidCastException.
                Return CType(Me.results(0),Gen_Product_Posting_Groups)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same layout as ReadCompletedEventArgs: a guarded Result that casts results(0) to one record.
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
        
        Public ReadOnly Property Result() As Gen_Product_Posting_Groups
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Gen_Product_Posting_Groups)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for a multi-record read. results(0) holds the whole array of records, not
    ''' the first record.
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
        
        Public ReadOnly Property Result() As Gen_Product_Posting_Groups()
            Get
                Me.RaiseExceptionIfNecessary
                ' Casts slot 0 to the array type. If slot 0 is Nothing, Nothing is returned
                ' instead of an empty array.
                Return CType(Me.results(0),Gen_Product_Posting_Groups())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for a call whose answer is a single Boolean.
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
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' CType from Object to Boolean uses Visual Basic's runtime conversion. For
                ' example, a boxed True gives True, Nothing gives False rather than an error, and
                ' the string "true" is parsed to True.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for a call that returns a single string.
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
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Conversion from Object to String keeps Nothing as Nothing, and a boxed String is
                ' returned unchanged.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for a single-record create. Unlike the read classes, the record is exposed
    ''' under a property named after its type rather than Result.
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
        
        ''' <summary>
        ''' Guarded like Result in the other classes, so reading it after a failed call throws
        ''' instead of returning Nothing.
        ''' </summary>
        Public ReadOnly Property Gen_Product_Posting_Groups() As Gen_Product_Posting_Groups
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Gen_Product_Posting_Groups)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for a batch create. The list property casts results(0) to a record array.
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
        
        Public ReadOnly Property Gen_Product_Posting_Groups_List() As Gen_Product_Posting_Groups()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Gen_Product_Posting_Groups())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for a single-record update, shaped like CreateCompletedEventArgs.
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
        
        Public ReadOnly Property Gen_Product_Posting_Groups() As Gen_Product_Posting_Groups
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Gen_Product_Posting_Groups)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for a batch update, shaped like CreateMultipleCompletedEventArgs.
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
        
        Public ReadOnly Property Gen_Product_Posting_Groups_List() As Gen_Product_Posting_Groups()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Gen_Product_Posting_Groups())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for a delete. Result is the Boolean in results(0).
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
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Same Object-to-Boolean conversion as IsUpdatedCompletedEventArgs, so a Nothing
                ' slot reads as False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
