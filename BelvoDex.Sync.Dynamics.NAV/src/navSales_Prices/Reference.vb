' Defines the XML-serializable record and filter types for the sales_prices page schema namespace,
' plus the completion argument classes that carry the results of asynchronous service calls.
' Sales_Prices holds one price line as plain backing fields behind properties. XmlSerializer reads
' and writes those properties, and for each value-type property it checks a paired Specified flag
' to decide whether the element appears at all. Sales_Prices_Filter pairs a field selector with a
' criteria string. Each completion class keeps the result array handed to its Friend constructor
' and returns its first element, typed, only after re-raising any error or cancellation recorded
' by the base class.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navSales_Prices
    
    ''' <summary>
    ''' Every value-type property here (enum, Decimal, Date, Boolean) has a companion Specified
    ''' Boolean. XmlSerializer writes the element only when that flag is True, and sets the flag to
    ''' True when it reads the element. String properties need no flag, because a string left as
    ''' Nothing is simply not written. A caller that sets Unit_Price to 12.5 but leaves
    ''' Unit_PriceSpecified False produces XML with no price element, so the value never leaves this
    ''' object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_prices")>  _
    Public Class Sales_Prices
        
        ''' <summary>
        ''' Holds the record's Key element as an opaque string; nothing in this class builds, parses
        ''' or checks it.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' The filter-control and date-filter strings are carried as plain text exactly as
        ''' assigned; no parsing or validation happens in this class.
        ''' </summary>
        Private salesCodeFilterCtrlField As String
        
        Private itemNoFilterCtrlField As String
        
        Private startingDateFilterField As String
        
        Private salesCodeFilterCtrl2Field As String
        
        ''' <summary>
        ''' Enum value that is written only when sales_TypeFieldSpecified is True. Without that flag
        ''' an unset field would otherwise serialize as the enum's default member.
        ''' </summary>
        Private sales_TypeField As Sales_Type
        
        Private sales_TypeFieldSpecified As Boolean
        
        Private sales_CodeField As String
        
        Private item_NoField As String
        
        Private variant_CodeField As String
        
        Private currency_CodeField As String
        
        Private unit_of_Measure_CodeField As String
        
        ''' <summary>
        ''' A Decimal field starts at 0, which cannot be told apart from a real zero; the matching
        ''' Specified flag is what separates "zero" from "not supplied".
        ''' </summary>
        Private minimum_QuantityField As Decimal
        
        Private minimum_QuantityFieldSpecified As Boolean
        
        Private unit_PriceField As Decimal
        
        Private unit_PriceFieldSpecified As Boolean
        
        ''' <summary>
        ''' A Date field starts as Date.MinValue when nothing is assigned. Keep
        ''' starting_DateFieldSpecified False in that case so that placeholder is not written out as
        ''' a real date.
        ''' </summary>
        Private starting_DateField As Date
        
        Private starting_DateFieldSpecified As Boolean
        
        Private ending_DateField As Date
        
        Private ending_DateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Boolean fields default to False, so without their paired Specified flags a False value
        ''' and an absent element would look the same.
        ''' </summary>
        Private price_Includes_VATField As Boolean
        
        Private price_Includes_VATFieldSpecified As Boolean
        
        Private allow_Line_DiscField As Boolean
        
        Private allow_Line_DiscFieldSpecified As Boolean
        
        Private allow_Invoice_DiscField As Boolean
        
        Private allow_Invoice_DiscFieldSpecified As Boolean
        
        ''' <summary>
        ''' The last field has no Specified flag; like the other strings, it is left out of the XML
        ''' when it is Nothing.
        ''' </summary>
        Private vAT_Bus_Posting_Gr_PriceField As String
        
        '''<remarks/>
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set
                ' The setters in this class only store the reference they are given; none of them
                ' validates input or changes any related Specified flag.
                Me.keyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property SalesCodeFilterCtrl() As String
            Get
                Return Me.salesCodeFilterCtrlField
            End Get
            Set
                Me.salesCodeFilterCtrlField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ItemNoFilterCtrl() As String
            Get
                Return Me.itemNoFilterCtrlField
            End Get
            Set
                Me.itemNoFilterCtrlField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property StartingDateFilter() As String
            Get
                Return Me.startingDateFilterField
            End Get
            Set
                Me.startingDateFilterField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property SalesCodeFilterCtrl2() As String
            Get
                Return Me.salesCodeFilterCtrl2Field
            End Get
            Set
                Me.salesCodeFilterCtrl2Field = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Sales_Type() As Sales_Type
            Get
                Return Me.sales_TypeField
            End Get
            Set
                Me.sales_TypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Sales_TypeSpecified() As Boolean
            Get
                ' Marked XmlIgnore so the flag never appears as an element itself. XmlSerializer
                ' finds it through the property name plus the Specified suffix and reads it to
                ' decide whether Sales_Type is emitted.
                Return Me.sales_TypeFieldSpecified
            End Get
            Set
                ' Set this to True whenever Sales_Type is given a value that must be sent;
                ' assigning Sales_Type alone leaves this flag unchanged.
                Me.sales_TypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Sales_Code() As String
            Get
                Return Me.sales_CodeField
            End Get
            Set
                Me.sales_CodeField = value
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
        Public Property Variant_Code() As String
            Get
                Return Me.variant_CodeField
            End Get
            Set
                Me.variant_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Currency_Code() As String
            Get
                Return Me.currency_CodeField
            End Get
            Set
                Me.currency_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Unit_of_Measure_Code() As String
            Get
                Return Me.unit_of_Measure_CodeField
            End Get
            Set
                Me.unit_of_Measure_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Minimum_Quantity() As Decimal
            Get
                Return Me.minimum_QuantityField
            End Get
            Set
                ' Assigning Minimum_Quantity leaves Minimum_QuantitySpecified untouched, so both
                ' must be set together for the quantity to be serialized.
                Me.minimum_QuantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Minimum_QuantitySpecified() As Boolean
            Get
                Return Me.minimum_QuantityFieldSpecified
            End Get
            Set
                ' XmlSerializer also sets this to True when a Minimum_Quantity element is present
                ' in XML it reads, so readers can test it before relying on the Decimal value.
                Me.minimum_QuantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Unit_Price() As Decimal
            Get
                Return Me.unit_PriceField
            End Get
            Set
                Me.unit_PriceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Unit_PriceSpecified() As Boolean
            Get
                Return Me.unit_PriceFieldSpecified
            End Get
            Set
                ' Must be True for Unit_Price to be written; a price of 0 with this flag True is
                ' sent as zero, while this flag False omits the price whatever its value.
                Me.unit_PriceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Starting_Date() As Date
            Get
                ' Because of the date DataType above, XmlSerializer writes only the calendar part
                ' in xsd:date form. A value whose time is 14:30 is sent with that time dropped,
                ' and values read back carry a midnight time.
                Return Me.starting_DateField
            End Get
            Set
                Me.starting_DateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Starting_DateSpecified() As Boolean
            Get
                Return Me.starting_DateFieldSpecified
            End Get
            Set
                ' With this flag False, Starting_Date is omitted entirely, which is different from
                ' sending Date.MinValue as a date.
                Me.starting_DateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Ending_Date() As Date
            Get
                ' Serialized in the same date-only form as Starting_Date. Nothing here checks that
                ' Ending_Date falls on or after Starting_Date.
                Return Me.ending_DateField
            End Get
            Set
                Me.ending_DateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Ending_DateSpecified() As Boolean
            Get
                Return Me.ending_DateFieldSpecified
            End Get
            Set
                ' Works like Starting_DateSpecified: if it is False, no Ending_Date element is
                ' written.
                Me.ending_DateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Price_Includes_VAT() As Boolean
            Get
                Return Me.price_Includes_VATField
            End Get
            Set
                Me.price_Includes_VATField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Price_Includes_VATSpecified() As Boolean
            Get
                Return Me.price_Includes_VATFieldSpecified
            End Get
            Set
                ' With this flag False, Price_Includes_VAT is not written whatever its value, so
                ' sending an explicit False needs both the value and this flag set.
                Me.price_Includes_VATFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Allow_Line_Disc() As Boolean
            Get
                Return Me.allow_Line_DiscField
            End Get
            Set
                Me.allow_Line_DiscField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Allow_Line_DiscSpecified() As Boolean
            Get
                Return Me.allow_Line_DiscFieldSpecified
            End Get
            Set
                ' Same rule as the other Boolean flags: Allow_Line_Disc reaches the XML only while
                ' this is True.
                Me.allow_Line_DiscFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Allow_Invoice_Disc() As Boolean
            Get
                Return Me.allow_Invoice_DiscField
            End Get
            Set
                Me.allow_Invoice_DiscField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Allow_Invoice_DiscSpecified() As Boolean
            Get
                Return Me.allow_Invoice_DiscFieldSpecified
            End Get
            Set
                ' Allow_Invoice_Disc is written only while this flag is True, so setting a
                ' discount flag to False has no effect on output unless this is also True.
                Me.allow_Invoice_DiscFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property VAT_Bus_Posting_Gr_Price() As String
            Get
                Return Me.vAT_Bus_Posting_Gr_PriceField
            End Get
            Set
                Me.vAT_Bus_Posting_Gr_PriceField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_prices")>  _
    Public Class Sales_Prices_Filter
        
        ''' <summary>
        ''' Field has no Specified companion, so the enum is always written, even when it is still
        ''' at its default member.
        ''' </summary>
        Private fieldField As Sales_Prices_Fields
        
        ''' <summary>
        ''' Criteria is written exactly as given; nothing in this class parses or validates the
        ''' expression.
        ''' </summary>
        Private criteriaField As String
        
        '''<remarks/>
        Public Property Field() As Sales_Prices_Fields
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
        ''' Holds the array passed to the Friend constructor; only element 0 is ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build these arguments. The base constructor
        ''' records the error, the cancellation flag and the user state that Result checks.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Sales_Prices
            Get
                ' Throws a TargetInvocationException that wraps Error if one was recorded, or an
                ' InvalidOperationException if the call was cancelled, so a failed call never
                ' reaches the cast below.
                Me.RaiseExceptionIfNecessary
                ' Casts the first slot to a single record. If the array is Nothing or empty, this
                ' line throws instead of returning Nothing.
                Return CType(Me.results(0),Sales_Prices)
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
        
        ''' <summary>
        ''' Same shape as the Read arguments: the base class stores the outcome and this class keeps
        ''' the raw results.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Sales_Prices
            Get
                Me.RaiseExceptionIfNecessary
                ' Like Read, returns a single Sales_Prices only after the error and cancellation
                ' check. A Nothing element comes back as Nothing.
                Return CType(Me.results(0),Sales_Prices)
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
        Public ReadOnly Property Result() As Sales_Prices()
            Get
                ' Checks for an error or cancellation first, exactly as the single-record classes
                ' do, before the array is touched.
                Me.RaiseExceptionIfNecessary
                ' Element 0 must hold a Sales_Prices array. A Nothing element comes back as
                ' Nothing rather than an empty array, so callers should test for both.
                Return CType(Me.results(0),Sales_Prices())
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
                ' With Option Strict Off, CType turns a Nothing element into False instead of
                ' throwing, so a missing result reads the same as a False answer.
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
                ' A Nothing element passes through the cast as Nothing. Any other non-String value
                ' is converted by VB conversion rules rather than rejected.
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
            ' Stores the results like the other classes; only the name of the public accessor
            ' differs below.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Sales_Prices() As Sales_Prices
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the first result element under the name Sales_Prices rather than Result;
                ' the error and cancellation check is the same as in the Read arguments.
                Return CType(Me.results(0),Sales_Prices)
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
        Public ReadOnly Property Sales_Prices_List() As Sales_Prices()
            Get
                Me.RaiseExceptionIfNecessary
                ' Same cast as ReadMultiple: the array comes back exactly as element 0 held it,
                ' with no checks on its items.
                Return CType(Me.results(0),Sales_Prices())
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
        Public ReadOnly Property Sales_Prices() As Sales_Prices
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns one record from element 0 under the name Sales_Prices, after the same
                ' error and cancellation check.
                Return CType(Me.results(0),Sales_Prices)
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
        Public ReadOnly Property Sales_Prices_List() As Sales_Prices()
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the array in element 0 unchanged. Nothing, including a Nothing element,
                ' is returned as-is.
                Return CType(Me.results(0),Sales_Prices())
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
                ' As with IsUpdated, a Nothing element converts to False, which callers cannot
                ' tell apart from an explicit False result.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace
