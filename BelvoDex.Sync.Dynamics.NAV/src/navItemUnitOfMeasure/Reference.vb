' Defines the data shapes a SOAP client exchanges with a page service in the itemunitofmeasure XML
' namespace: a record for one unit of measure of an item, a filter that pairs a field with a
' criteria string, and argument objects that carry the results of asynchronous calls.
' XmlSerializer maps the record and the filter to elements in that namespace. Each decimal on the
' record has a Specified flag that decides whether the element is written. Each completion class
' keeps an object array handed to its Friend constructor, and its result getter rethrows any
' stored error or cancellation before casting the first slot to the operation's return type.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItemUnitOfMeasure
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/itemunitofmeasure")>  _
    Partial Public Class ItemUnitOfMeasure
        
        ''' <summary>
        ''' Backing store for Key, passed through without checks, so Nothing or any string is kept
        ''' exactly as given.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' Backing store for Item_No; it is not checked against Code or Key, so the record keeps
        ''' whatever combination it is given.
        ''' </summary>
        Private item_NoField As String
        
        Private codeField As String
        
        ''' <summary>
        ''' A Decimal defaults to 0, so this field alone cannot tell an explicit zero from a value
        ''' that was never set; the flag that follows resolves that.
        ''' </summary>
        Private qty_per_Unit_of_MeasureField As Decimal
        
        ''' <summary>
        ''' XmlSerializer reads a public Boolean named &lt;Property&gt;Specified to decide whether
        ''' to emit that element, and sets it to True when the element is present on input. For
        ''' example, Qty_per_Unit_of_Measure = 12 with this flag left False sends no quantity
        ''' element at all.
        ''' </summary>
        Private qty_per_Unit_of_MeasureFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same value-and-flag pairing as the quantity: a Length of 0 is only sent when
        ''' LengthSpecified is True.
        ''' </summary>
        Private lengthField As Decimal
        
        Private lengthFieldSpecified As Boolean
        
        ''' <summary>
        ''' Width follows the same rule as Length; its flag must be set separately, since nothing
        ''' links the dimension flags.
        ''' </summary>
        Private widthField As Decimal
        
        Private widthFieldSpecified As Boolean
        
        ''' <summary>
        ''' Height is paired with its own flag; setting Height does not turn HeightSpecified on.
        ''' </summary>
        Private heightField As Decimal
        
        Private heightFieldSpecified As Boolean
        
        ''' <summary>
        ''' Cubage is stored as given; nothing here recomputes it from Length, Width and Height, so
        ''' a caller that changes a dimension must update Cubage itself if the values should agree.
        ''' </summary>
        Private cubageField As Decimal
        
        Private cubageFieldSpecified As Boolean
        
        ''' <summary>
        ''' Weight follows the same value-and-flag rule; an unset Weight is omitted rather than sent
        ''' as 0.
        ''' </summary>
        Private weightField As Decimal
        
        Private weightFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set
                ' Plain assignment with no trimming or length check, so any limits on the key are
                ' enforced only by the service.
                Me.keyField = value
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
        Public Property Code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Qty_per_Unit_of_Measure() As Decimal
            Get
                Return Me.qty_per_Unit_of_MeasureField
            End Get
            Set
                ' Assigning the quantity leaves Qty_per_Unit_of_MeasureSpecified unchanged;
                ' callers must set both for the value to reach the wire.
                Me.qty_per_Unit_of_MeasureField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Qty_per_Unit_of_MeasureSpecified() As Boolean
            Get
                ' Hidden from XML by XmlIgnore, so it is never an element itself; it only steers
                ' whether the quantity element is written.
                Return Me.qty_per_Unit_of_MeasureFieldSpecified
            End Get
            Set
                ' Setting this to False suppresses the quantity on output even when a nonzero
                ' value is stored.
                Me.qty_per_Unit_of_MeasureFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Length() As Decimal
            Get
                Return Me.lengthField
            End Get
            Set
                ' Stored as is; negative or zero lengths are not rejected here.
                Me.lengthField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property LengthSpecified() As Boolean
            Get
                Return Me.lengthFieldSpecified
            End Get
            Set
                ' After deserialization this is True only if the response contained a Length
                ' element.
                Me.lengthFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Width() As Decimal
            Get
                Return Me.widthField
            End Get
            Set
                ' Stored without validation, like the other dimensions.
                Me.widthField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property WidthSpecified() As Boolean
            Get
                Return Me.widthFieldSpecified
            End Get
            Set
                ' Must be True for Width to be serialized, whatever value Width holds.
                Me.widthFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Height() As Decimal
            Get
                Return Me.heightField
            End Get
            Set
                ' Stored without validation; HeightSpecified stays as it was.
                Me.heightField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property HeightSpecified() As Boolean
            Get
                Return Me.heightFieldSpecified
            End Get
            Set
                ' Controls emission of Height the same way the other flags do.
                Me.heightFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Cubage() As Decimal
            Get
                Return Me.cubageField
            End Get
            Set
                ' Assigning Cubage does not change any dimension field.
                Me.cubageField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CubageSpecified() As Boolean
            Get
                Return Me.cubageFieldSpecified
            End Get
            Set
                ' When False, Cubage is left out of the XML even if it was computed.
                Me.cubageFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Weight() As Decimal
            Get
                Return Me.weightField
            End Get
            Set
                ' Stored as is; no unit or range check is applied.
                Me.weightField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property WeightSpecified() As Boolean
            Get
                Return Me.weightFieldSpecified
            End Get
            Set
                ' Last of the six flags; every decimal on the record uses this same pattern.
                Me.weightFieldSpecified = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/itemunitofmeasure")>  _
    Partial Public Class ItemUnitOfMeasure_Filter
        
        ''' <summary>
        ''' Names which record property Criteria applies to; if it is never assigned, it holds the
        ''' enum's zero value rather than Nothing.
        ''' </summary>
        Private fieldField As ItemUnitOfMeasure_Fields
        
        ''' <summary>
        ''' Criteria is sent as an opaque string; this class neither parses nor checks it against
        ''' the chosen field.
        ''' </summary>
        Private criteriaField As String
        
        '''<remarks/>
        Public Property Field() As ItemUnitOfMeasure_Fields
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
    Public Partial Class ReadCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Filled once by the constructor; the Result getter reads only index 0, so any further
        ''' slots are ignored.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build one. Passing the exception and cancelled
        ''' flag to the base class is what lets the Result getter throw later.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ItemUnitOfMeasure
            Get
                ' If Error is set, this throws a TargetInvocationException that wraps it; if
                ' Cancelled is True, it throws InvalidOperationException. Reading Result therefore
                ' fails on a failed or cancelled call, so check Error and Cancelled first.
                Me.RaiseExceptionIfNecessary
                ' Casting Nothing yields Nothing, while a slot holding another type raises
                ' InvalidCastException.
                Return CType(Me.results(0),ItemUnitOfMeasure)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class ReadByRecIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Same layout as the Read arguments: a single-element array whose first slot holds the
            ' record.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ItemUnitOfMeasure
            Get
                Me.RaiseExceptionIfNecessary
                ' Same check-then-cast sequence as the Read result; a missing record comes back as
                ' Nothing.
                Return CType(Me.results(0),ItemUnitOfMeasure)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class ReadMultipleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' For this call, slot 0 is expected to hold an array of records rather than a single
            ' one.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As ItemUnitOfMeasure()
            Get
                Me.RaiseExceptionIfNecessary
                ' The array is returned as stored; an empty array and Nothing pass through
                ' unchanged, so callers should handle both.
                Return CType(Me.results(0),ItemUnitOfMeasure())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class IsUpdatedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Slot 0 holds a Boolean boxed as Object.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Under VB conversion rules, CType of a Nothing slot to Boolean gives False rather
                ' than throwing, so an absent value looks the same as a real False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class GetRecIdFromKeyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Slot 0 is expected to hold a string.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing slot converts to Nothing here, so callers must allow for a missing
                ' string.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class CreateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The constructor only keeps the array; no cast happens until the property is read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property ItemUnitOfMeasure() As ItemUnitOfMeasure
            Get
                Me.RaiseExceptionIfNecessary
                ' Follows the same raise-then-cast order as Result on the other classes.
                Return CType(Me.results(0),ItemUnitOfMeasure)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class CreateMultipleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Same storage pattern as the other completion classes.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property ItemUnitOfMeasure_List() As ItemUnitOfMeasure()
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the stored array reference as is; no copy is made in this getter.
                Return CType(Me.results(0),ItemUnitOfMeasure())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class UpdateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Array kept for the getter below.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property ItemUnitOfMeasure() As ItemUnitOfMeasure
            Get
                Me.RaiseExceptionIfNecessary
                ' An error or cancellation surfaces here as an exception; otherwise the record
                ' from slot 0 is returned.
                Return CType(Me.results(0),ItemUnitOfMeasure)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class UpdateMultipleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property ItemUnitOfMeasure_List() As ItemUnitOfMeasure()
            Get
                Me.RaiseExceptionIfNecessary
                ' Same array cast as the multiple-create result; an empty array passes through
                ' unchanged.
                Return CType(Me.results(0),ItemUnitOfMeasure())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class DeleteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Slot 0 holds a Boolean.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' As with IsUpdated, a Nothing slot converts to False, so a missing value cannot
                ' be told apart from a False reply.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace
