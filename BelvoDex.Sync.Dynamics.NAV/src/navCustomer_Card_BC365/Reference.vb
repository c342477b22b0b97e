' Defines the data shapes for a SOAP client that reads and writes customer card records.
' Sales_Pr__Line_Disc_Part is an XmlSerializer-mapped record of one price or line-discount row,
' with a backing field and property per XML element. Each value-typed element is paired with a
' Boolean XxxSpecified flag that decides whether the element is written and records whether it was
' read. The CompletedEventArgs classes carry the outcome of asynchronous service calls, each
' holding a results array whose first slot is cast to that operation's return type. Reading that
' value rethrows any recorded error or cancellation first.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navCustomer_Card_BC365
    
    ''' <summary>
    ''' The XML type name contains an ampersand, which a VB identifier cannot hold, so TypeName maps
    ''' the CLR name to the schema name; renaming the class is harmless, but changing TypeName or
    ''' the urn namespace breaks matching against the service schema.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card", TypeName:="Sales_Pr_&_Line_Disc_Part")>  _
    Public Class Sales_Pr__Line_Disc_Part
        
        ''' <summary>
        ''' Key is a plain string with no Specified companion; like the other string members, a
        ''' Nothing value is left out of the XML rather than sent as empty.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' Holds the enum value, but the serializer only looks at it when line_TypeFieldSpecified
        ''' is True.
        ''' </summary>
        Private line_TypeField As Line_Type
        
        ''' <summary>
        ''' Companion flag for line_TypeField: Decimal, Date, Boolean and enum fields cannot be
        ''' Nothing, so this flag is the only way to tell "not sent" from the type's default value.
        ''' </summary>
        Private line_TypeFieldSpecified As Boolean
        
        Private sales_TypeField As Sales_Type
        
        Private sales_TypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Reference-typed, so it needs no Specified flag; Nothing means absent.
        ''' </summary>
        Private sales_CodeField As String
        
        ''' <summary>
        ''' Declared as the namespace-level Type, not System.Type, because the containing namespace
        ''' is searched before the imported System namespace.
        ''' </summary>
        Private typeField As Type
        
        Private typeFieldSpecified As Boolean
        
        Private codeField As String
        
        Private unit_of_Measure_CodeField As String
        
        ''' <summary>
        ''' Zero is a real quantity here, so whether 0 was meant or merely defaulted is carried by
        ''' minimum_QuantityFieldSpecified, not by this value.
        ''' </summary>
        Private minimum_QuantityField As Decimal
        
        Private minimum_QuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' For example, a 7.5 percent discount is only transmitted if the matching Specified flag
        ''' is also set to True.
        ''' </summary>
        Private line_Discount_PercentField As Decimal
        
        Private line_Discount_PercentFieldSpecified As Boolean
        
        Private unit_PriceField As Decimal
        
        Private unit_PriceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Serialized as an XML date, so any time-of-day part of the Date is dropped on the way out
        ''' and is midnight on the way in.
        ''' </summary>
        Private starting_DateField As Date
        
        Private starting_DateFieldSpecified As Boolean
        
        Private ending_DateField As Date
        
        Private ending_DateFieldSpecified As Boolean
        
        Private currency_CodeField As String
        
        ''' <summary>
        ''' Example: with this False and its flag False, no element is written and the service gets
        ''' no value; with the flag True, an explicit false is written.
        ''' </summary>
        Private price_Includes_VATField As Boolean
        
        Private price_Includes_VATFieldSpecified As Boolean
        
        Private allow_Invoice_DiscField As Boolean
        
        Private allow_Invoice_DiscFieldSpecified As Boolean
        
        ''' <summary>
        ''' String members like this one are sent whenever they are not Nothing, independent of any
        ''' flag.
        ''' </summary>
        Private vAT_Bus_Posting_Gr_PriceField As String
        
        Private variant_CodeField As String
        
        ''' <summary>
        ''' The last value-typed pair in the record; it follows the same rule that the value is
        ''' ignored unless the flag below is True.
        ''' </summary>
        Private allow_Line_DiscField As Boolean
        
        Private allow_Line_DiscFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property Key() As String
            Get
                ' Returns the stored string unchanged; there is no validation or trimming anywhere
                ' in this record.
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Line_Type() As Line_Type
            Get
                ' Plain accessor; reading it when Line_TypeSpecified is False yields the enum's
                ' default member, not a value from the service.
                Return Me.line_TypeField
            End Get
            Set
                Me.line_TypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Line_TypeSpecified() As Boolean
            Get
                ' During deserialization the serializer sets this to True when the Line_Type
                ' element is present, so callers can test it to see whether the response actually
                ' carried a line type.
                Return Me.line_TypeFieldSpecified
            End Get
            Set
                ' Setting the value alone does not send it; callers building a request must also
                ' set this to True.
                Me.line_TypeFieldSpecified = value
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
                ' XmlIgnore on these flags keeps them from being written as elements of their own
                ' while the serializer still consults them by the Specified naming convention.
                Return Me.sales_TypeFieldSpecified
            End Get
            Set
                Me.sales_TypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Sales_Code() As String
            Get
                Return Me.sales_CodeField
            End Get
            Set
                ' No Specified flag exists here, so assigning an empty string sends an empty
                ' element while assigning Nothing omits it.
                Me.sales_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Type() As Type
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TypeSpecified() As Boolean
            Get
                ' False after a read means the Type element was missing from the response.
                Return Me.typeFieldSpecified
            End Get
            Set
                Me.typeFieldSpecified = value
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
                ' Example: a response containing a Minimum_Quantity element with value 5 leaves
                ' this at 5 and Minimum_QuantitySpecified at True.
                Return Me.minimum_QuantityField
            End Get
            Set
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
                ' Leaving this False while setting Minimum_Quantity to 5 drops the 5 from the
                ' outgoing XML entirely.
                Me.minimum_QuantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Line_Discount_Percent() As Decimal
            Get
                Return Me.line_Discount_PercentField
            End Get
            Set
                Me.line_Discount_PercentField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Line_Discount_PercentSpecified() As Boolean
            Get
                Return Me.line_Discount_PercentFieldSpecified
            End Get
            Set
                Me.line_Discount_PercentFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Unit_Price() As Decimal
            Get
                ' Decimal values are written with invariant formatting by the serializer,
                ' regardless of the current culture.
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
                ' Must be True for a changed Unit_Price to reach the service.
                Me.unit_PriceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Starting_Date() As Date
            Get
                ' The DataType date attribute on this property means only the date portion
                ' round-trips.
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
                ' Without this set, Starting_Date is omitted even when assigned.
                Me.starting_DateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Ending_Date() As Date
            Get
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
                ' Same pairing as Starting_Date: assign the date and set this flag together.
                Me.ending_DateFieldSpecified = value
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
        Public Property Price_Includes_VAT() As Boolean
            Get
                ' False is also the default, so only Price_Includes_VATSpecified shows whether the
                ' service reported it.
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
                Me.price_Includes_VATFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Allow_Invoice_Disc() As Boolean
            Get
                Return Me.allow_Invoice_DiscField
            End Get
            Set
                ' A Boolean with two states plus the flag gives three outcomes on the wire: true,
                ' false, or no element.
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
                Me.allow_Invoice_DiscFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property VAT_Bus_Posting_Gr_Price() As String
            Get
                Return Me.vAT_Bus_Posting_Gr_PriceField
            End Get
            Set
                ' A string member, so it is omitted when Nothing and has no flag.
                Me.vAT_Bus_Posting_Gr_PriceField = value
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
        Public Property Allow_Line_Disc() As Boolean
            Get
                Return Me.allow_Line_DiscField
            End Get
            Set
                ' Assigning True here has no effect on the request until Allow_Line_DiscSpecified
                ' is also True.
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
                Me.allow_Line_DiscFieldSpecified = value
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
        ''' Slot 0 holds the operation's return value as an untyped object; the Result getter casts
        ''' it.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend limits construction to this assembly; the base class stores the error, cancel
        ''' flag and caller state that the getter checks.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Customer_Card
            Get
                ' Throws before the cast if the call failed or was cancelled: the stored exception
                ' is wrapped in a TargetInvocationException, and cancellation gives an
                ' InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                ' Read yields a single card; if slot 0 holds another type the cast throws
                ' InvalidCastException.
                Return CType(Me.results(0),Customer_Card)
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
            ' Keeps the caller's array itself, so later changes to that array show through Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Customer_Card
            Get
                Me.RaiseExceptionIfNecessary
                ' Same pattern as ReadCompletedEventArgs: error check first, then a single card
                ' from slot 0.
                Return CType(Me.results(0),Customer_Card)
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
            ' For ReadMultiple, slot 0 holds the whole array rather than one card per slot.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Customer_Card()
            Get
                Me.RaiseExceptionIfNecessary
                ' Casts to an array of cards; a Nothing in slot 0 gives Nothing, not an empty
                ' array, so callers should test for Nothing before looping.
                Return CType(Me.results(0),Customer_Card())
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
                ' CType of Nothing to Boolean gives False, so an empty slot reads as not updated
                ' rather than failing.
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
                ' Returns the record id as a string; a Nothing in slot 0 passes through as
                ' Nothing.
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
            ' Stores the array; its contents are not read until the Customer_Card getter is
            ' called.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Customer_Card() As Customer_Card
            Get
                ' Named Customer_Card rather than Result, so Create handlers read e.Customer_Card;
                ' the error check still runs first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Customer_Card)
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
            ' Stores the array for the Customer_Card_List getter below.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Customer_Card_List() As Customer_Card()
            Get
                Me.RaiseExceptionIfNecessary
                ' The list of created cards comes back as one array in slot 0, read only after the
                ' error check.
                Return CType(Me.results(0),Customer_Card())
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
        Public ReadOnly Property Customer_Card() As Customer_Card
            Get
                Me.RaiseExceptionIfNecessary
                ' Update also returns the card itself, read the same way as Create.
                Return CType(Me.results(0),Customer_Card)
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
        Public ReadOnly Property Customer_Card_List() As Customer_Card()
            Get
                Me.RaiseExceptionIfNecessary
                ' Mirrors CreateMultiple: a card array in slot 0, behind the same error check.
                Return CType(Me.results(0),Customer_Card())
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
            ' Stores the array; the Boolean is produced only when Result is read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' As with IsUpdated, a missing value becomes False, and a failed or cancelled
                ' delete throws here instead of returning.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
