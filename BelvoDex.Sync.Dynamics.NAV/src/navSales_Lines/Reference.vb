' Defines the XML-serializable shapes exchanged with a SOAP page service in the sales_lines schema
' namespace: a sales line record, a filter entry made of a field choice plus criteria text, and
' one completed-event argument class per asynchronous operation. Each value-typed record member is
' paired with a Boolean flag that XmlSerializer reads to decide whether the element is written, so
' a caller must set both the value and its flag. Each event argument class keeps the raw results
' array given to its constructor. Its typed property returns the first element only after
' rethrowing any stored error or cancellation.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports Microsoft.VisualBasic
Imports System.Xml.Serialization

Namespace navSales_Lines
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_lines")>  _
    Partial Public Class Sales_Lines
        
        ''' <summary>
        ''' Reference-typed members such as this string carry no Specified flag, because
        ''' XmlSerializer already leaves the element out when the value is Nothing and writes it
        ''' otherwise.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' Enum members always hold some value, even the default one, so only the paired flag below
        ''' can mark whether a document type was really supplied.
        ''' </summary>
        Private document_TypeField As Document_Type
        
        ''' <summary>
        ''' When False at send time, XmlSerializer omits the Document_Type element even though the
        ''' enum holds a value. After deserializing a response, True means the element was present.
        ''' </summary>
        Private document_TypeFieldSpecified As Boolean
        
        Private document_NoField As String
        
        ''' <summary>
        ''' An Integer cannot be Nothing, so a line number of zero looks the same as an absent one
        ''' unless line_NoFieldSpecified is checked.
        ''' </summary>
        Private line_NoField As Integer
        
        Private line_NoFieldSpecified As Boolean
        
        Private typeField As Type
        
        Private typeFieldSpecified As Boolean
        
        Private noField As String
        
        ''' <summary>
        ''' Example: Quantity set to 5 with QuantitySpecified left False writes no quantity element
        ''' at all, so the 5 is never sent. Both must be set together.
        ''' </summary>
        Private quantityField As Decimal
        
        Private quantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' Decimal percentage with its own flag. A discount of 0 is sent only when the flag is
        ''' True, which keeps "set to zero" apart from "not given".
        ''' </summary>
        Private line_Discount_PercentField As Decimal
        
        Private line_Discount_PercentFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same pairing as Quantity. A price assigned without setting Unit_PriceSpecified is
        ''' dropped during serialization.
        ''' </summary>
        Private unit_PriceField As Decimal
        
        Private unit_PriceFieldSpecified As Boolean
        
        ''' <summary>
        ''' A string, so it has no flag. Nothing omits the element, while an empty string is still
        ''' written.
        ''' </summary>
        Private location_CodeField As String
        
        ''' <summary>
        ''' Pass-through with no validation or trimming. The string set here is serialized exactly
        ''' as given.
        ''' </summary>
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property
        
        Public Property Document_Type() As Document_Type
            Get
                Return Me.document_TypeField
            End Get
            Set
                Me.document_TypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. The serializer still finds it through
        ''' the Name plus "Specified" naming convention and uses it to gate the Document_Type
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Document_TypeSpecified() As Boolean
            Get
                Return Me.document_TypeFieldSpecified
            End Get
            Set
                Me.document_TypeFieldSpecified = value
            End Set
        End Property
        
        Public Property Document_No() As String
            Get
                Return Me.document_NoField
            End Get
            Set
                Me.document_NoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reads and writes only the number. Whether it is sent depends on Line_NoSpecified.
        ''' </summary>
        Public Property Line_No() As Integer
            Get
                Return Me.line_NoField
            End Get
            Set
                Me.line_NoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Gate for Line_No. Set it to True whenever a line number must be sent, including zero.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Line_NoSpecified() As Boolean
            Get
                Return Me.line_NoFieldSpecified
            End Get
            Set
                Me.line_NoFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Enum member gated by TypeSpecified, with the same rules as Document_Type.
        ''' </summary>
        Public Property Type() As Type
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Gate for the Type element, following the same Specified convention.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TypeSpecified() As Boolean
            Get
                Return Me.typeFieldSpecified
            End Get
            Set
                Me.typeFieldSpecified = value
            End Set
        End Property
        
        Public Property No() As String
            Get
                Return Me.noField
            End Get
            Set
                Me.noField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting Quantity does not set QuantitySpecified, so each caller has to raise the flag
        ''' itself.
        ''' </summary>
        Public Property Quantity() As Decimal
            Get
                Return Me.quantityField
            End Get
            Set
                Me.quantityField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Gate for Quantity. Reset it to False to leave the quantity out of a later serialization
        ''' of the same object.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property QuantitySpecified() As Boolean
            Get
                Return Me.quantityFieldSpecified
            End Get
            Set
                Me.quantityFieldSpecified = value
            End Set
        End Property
        
        Public Property Line_Discount_Percent() As Decimal
            Get
                Return Me.line_Discount_PercentField
            End Get
            Set
                Me.line_Discount_PercentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Gate for Line_Discount_Percent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Line_Discount_PercentSpecified() As Boolean
            Get
                Return Me.line_Discount_PercentFieldSpecified
            End Get
            Set
                Me.line_Discount_PercentFieldSpecified = value
            End Set
        End Property
        
        Public Property Unit_Price() As Decimal
            Get
                Return Me.unit_PriceField
            End Get
            Set
                Me.unit_PriceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Gate for Unit_Price.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Unit_PriceSpecified() As Boolean
            Get
                Return Me.unit_PriceFieldSpecified
            End Get
            Set
                Me.unit_PriceFieldSpecified = value
            End Set
        End Property
        
        Public Property Location_Code() As String
            Get
                Return Me.location_CodeField
            End Get
            Set
                Me.location_CodeField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_lines")>  _
    Partial Public Class Sales_Lines_Filter
        
        ''' <summary>
        ''' An enum with no Specified flag, so it is always serialized, even when left at its
        ''' default member.
        ''' </summary>
        Private fieldField As Sales_Lines_Fields
        
        ''' <summary>
        ''' Criteria is carried as free text. Nothing here parses or checks it, and a Nothing value
        ''' omits the element.
        ''' </summary>
        Private criteriaField As String
        
        Public Property Field() As Sales_Lines_Fields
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
        ''' Raw results of the completed call. Only index 0 is ever read, through Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build these arguments. The exception and
        ''' cancelled values go to the base class, which Result checks before returning anything.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Sales_Lines
            Get
                ' If an error was stored, this throws a TargetInvocationException wrapping it.
                ' Otherwise, if the call was cancelled, it throws an InvalidOperationException.
                ' The cast below therefore runs only for a completed, successful call.
                Me.RaiseExceptionIfNecessary
                ' A reference cast from Object. An element of another type raises
                ' InvalidCastException, and a Nothing element comes back as Nothing.
                Return CType(Me.results(0),Sales_Lines)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ReadByRecIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same layout as ReadCompletedEventArgs. Only the operation this class is named for
        ''' differs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Sales_Lines
            Get
                ' Rethrows a stored error or cancellation before the record is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Sales_Lines)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ReadMultipleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The first results element is expected to hold an array of records, not a single one.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Sales_Lines()
            Get
                ' Guards the array read the same way as the single-record classes.
                Me.RaiseExceptionIfNecessary
                ' Casts to an array of Sales_Lines. A Nothing element yields Nothing rather than
                ' an empty array, so callers should test for both.
                Return CType(Me.results(0),Sales_Lines())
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
        
        ''' <summary>
        ''' Boolean outcome of the update check, read from the first results element.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' CType to Boolean unboxes the value. A Nothing element converts to False instead
                ' of throwing.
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
        
        ''' <summary>
        ''' String outcome of the lookup.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast leaves a Nothing element as Nothing.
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
        ''' Named after the returned record instead of Result, but it runs the same error check and
        ''' reads the same index 0.
        ''' </summary>
        Public ReadOnly Property Sales_Lines() As Sales_Lines
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Sales_Lines)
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
        ''' Returns the record array from the first results element, after the same error and
        ''' cancellation check.
        ''' </summary>
        Public ReadOnly Property Sales_Lines_List() As Sales_Lines()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Sales_Lines())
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
        ''' Named after the record, like CreateCompletedEventArgs. The error check runs before the
        ''' cast.
        ''' </summary>
        Public ReadOnly Property Sales_Lines() As Sales_Lines
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Sales_Lines)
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
        ''' Array result of a multi-record update, read only after the base class confirms success.
        ''' </summary>
        Public ReadOnly Property Sales_Lines_List() As Sales_Lines()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Sales_Lines())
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
        
        ''' <summary>
        ''' Boolean outcome of the delete. As in IsUpdatedCompletedEventArgs, a Nothing element
        ''' becomes False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
