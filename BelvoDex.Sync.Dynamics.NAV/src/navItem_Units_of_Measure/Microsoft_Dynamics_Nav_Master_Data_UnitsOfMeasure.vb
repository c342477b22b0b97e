' Defines the record and filter shapes exchanged with an item units-of-measure web service page,
' plus the argument objects that deliver the results of its asynchronous calls. XmlSerializer maps
' Item_Units_of_Measure to and from elements in the page's XML namespace. Each decimal value
' travels with a companion Specified flag that decides whether the value is written and records
' whether it was read. Item_Units_of_Measure_Filter pairs a field selector with a criteria string.
' Each CompletedEventArgs class receives the raw result array, error, cancel flag and user state
' when an operation ends, and hands out element 0, cast to the operation's result type, only after
' rethrowing any stored failure.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItem_Units_of_Measure
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_units_of_measure")>  _
    Public Class Item_Units_of_Measure
        
        ''' <summary>
        ''' Kept as an opaque string: nothing in this class parses, checks or builds it, so whatever
        ''' value was read in is exactly what gets written back out.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' A string left as Nothing is omitted from the serialized XML, so the string members need
        ''' no Specified companion to mark them as unset.
        ''' </summary>
        Private item_NoField As String
        
        Private codeField As String
        
        ''' <summary>
        ''' Decimal cannot be Nothing and defaults to 0, so on its own a zero here cannot tell an
        ''' explicit 0 from a value that was never supplied; the flag below carries that difference.
        ''' </summary>
        Private qty_per_Unit_of_MeasureField As Decimal
        
        ''' <summary>
        ''' XmlSerializer reads this flag before writing the quantity and sets it to True when the
        ''' element is present on input; for example, setting the quantity to 12 while this stays
        ''' False sends no quantity element at all.
        ''' </summary>
        Private qty_per_Unit_of_MeasureFieldSpecified As Boolean
        
        ''' <summary>
        ''' Height, Width, Length, Cubage and Weight each repeat the value-plus-flag pairing, so
        ''' changing any of them takes two assignments: the value and its Specified flag.
        ''' </summary>
        Private heightField As Decimal
        
        Private heightFieldSpecified As Boolean
        
        Private widthField As Decimal
        
        Private widthFieldSpecified As Boolean
        
        Private lengthField As Decimal
        
        Private lengthFieldSpecified As Boolean
        
        ''' <summary>
        ''' Stored independently of the three dimensions: nothing in this class derives it, so
        ''' height 2, width 3 and length 4 leave cubage at whatever was set or read, not 24.
        ''' </summary>
        Private cubageField As Decimal
        
        Private cubageFieldSpecified As Boolean
        
        Private weightField As Decimal
        
        Private weightFieldSpecified As Boolean
        
        ''' <summary>
        ''' Plain string with no Specified companion, handled like the other strings: omitted when
        ''' Nothing.
        ''' </summary>
        Private itemUnitOfMeasureField As String
        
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
                Me.qty_per_Unit_of_MeasureField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Qty_per_Unit_of_MeasureSpecified() As Boolean
            Get
                ' Consulted by XmlSerializer before writing Qty_per_Unit_of_Measure; the XmlIgnore
                ' attribute keeps the flag from becoming an element of its own, while the
                ' Name-plus-Specified naming pattern still ties it to the quantity.
                Return Me.qty_per_Unit_of_MeasureFieldSpecified
            End Get
            Set
                ' XmlSerializer sets this on read only when the element appears; code that builds
                ' a record by hand must set it itself, or the value is dropped on write.
                Me.qty_per_Unit_of_MeasureFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Height() As Decimal
            Get
                Return Me.heightField
            End Get
            Set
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
                ' Same contract as the quantity flag: a height of 0 with this True is sent as 0,
                ' while any height with this False is not sent.
                Me.heightFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Width() As Decimal
            Get
                Return Me.widthField
            End Get
            Set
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
                Me.widthFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Length() As Decimal
            Get
                Return Me.lengthField
            End Get
            Set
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
                Me.lengthFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Cubage() As Decimal
            Get
                Return Me.cubageField
            End Get
            Set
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
                Me.cubageFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Weight() As Decimal
            Get
                Return Me.weightField
            End Get
            Set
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
                Me.weightFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ItemUnitOfMeasure() As String
            Get
                Return Me.itemUnitOfMeasureField
            End Get
            Set
                Me.itemUnitOfMeasureField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_units_of_measure")>  _
    Public Class Item_Units_of_Measure_Filter
        
        ''' <summary>
        ''' Together with Criteria it forms one filter entry: this selects the record field, and
        ''' Criteria gives the condition for it.
        ''' </summary>
        Private fieldField As Item_Units_of_Measure_Fields
        
        ''' <summary>
        ''' Passed along as a plain string; nothing here parses or validates it, so its syntax is
        ''' whatever the receiving service accepts, and Nothing is omitted from the XML.
        ''' </summary>
        Private criteriaField As String
        
        '''<remarks/>
        Public Property Field() As Item_Units_of_Measure_Fields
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
        ''' Result array for the finished call; only element 0 is ever read by this class.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build these arguments, each carrying the
        ''' outcome the operation ended with.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps exception, cancelled and userState; these back its Error,
            ' Cancelled and UserState properties and drive RaiseExceptionIfNecessary.
            MyBase.New(exception, cancelled, userState)
            ' Array assignment stores the reference, so the array is not copied.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Item_Units_of_Measure
            Get
                ' Throws before any result is touched: InvalidOperationException if the call was
                ' cancelled, or TargetInvocationException wrapping Error if it failed; handlers
                ' that want no exception should check Cancelled and Error first.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to one record; if that element is Nothing, the property returns
                ' Nothing rather than throwing.
                Return CType(Me.results(0),Item_Units_of_Measure)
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
        Public ReadOnly Property Result() As Item_Units_of_Measure
            Get
                Me.RaiseExceptionIfNecessary
                ' Same guard-then-cast as ReadCompletedEventArgs.Result; the record comes back in
                ' the same single-record shape.
                Return CType(Me.results(0),Item_Units_of_Measure)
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
        Public ReadOnly Property Result() As Item_Units_of_Measure()
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 holds the whole array of records, not one record; if it is Nothing the
                ' property returns Nothing, so handlers should allow for no array as well as an
                ' empty one.
                Return CType(Me.results(0),Item_Units_of_Measure())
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
                ' In VB, CType of Nothing to Boolean yields False, so an absent result reads the
                ' same as an explicit False once the failure guard has passed.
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
                ' Returns element 0 as a string; Nothing passes through unchanged instead of
                ' becoming an empty string.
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
        Public ReadOnly Property Item_Units_of_Measure() As Item_Units_of_Measure
            Get
                Me.RaiseExceptionIfNecessary
                ' Exposed as Item_Units_of_Measure rather than Result, so handlers read
                ' e.Item_Units_of_Measure; the same failure guard runs first.
                Return CType(Me.results(0),Item_Units_of_Measure)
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
        Public ReadOnly Property Item_Units_of_Measure_List() As Item_Units_of_Measure()
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 is returned as the whole array; its order and length are exactly those
                ' of the array stored there, and nothing here re-reads or merges records.
                Return CType(Me.results(0),Item_Units_of_Measure())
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
        Public ReadOnly Property Item_Units_of_Measure() As Item_Units_of_Measure
            Get
                Me.RaiseExceptionIfNecessary
                ' Same pattern as CreateCompletedEventArgs: rethrow any stored failure, then
                ' return the single record held in element 0.
                Return CType(Me.results(0),Item_Units_of_Measure)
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
        Public ReadOnly Property Item_Units_of_Measure_List() As Item_Units_of_Measure()
            Get
                Me.RaiseExceptionIfNecessary
                ' Mirrors CreateMultipleCompletedEventArgs: the guard runs first, then the whole
                ' array in element 0 is returned as is.
                Return CType(Me.results(0),Item_Units_of_Measure())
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
                ' Same Boolean handling as IsUpdatedCompletedEventArgs: after the failure guard, a
                ' Nothing in element 0 reads as False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
