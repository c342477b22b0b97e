' Defines the XML shapes exchanged with a SOAP service for sales line discount records, plus the
' argument objects handed to handlers when its asynchronous calls finish. Sales_Line_Discounts
' carries one record. Sales_Line_Discounts_Filter pairs a field selector with a criteria string.
' Each *CompletedEventArgs class keeps the raw result array of a finished call. When its result is
' read, it first rethrows any error or cancellation and then casts element 0 to the record, record
' array, Boolean or String that the call returns. No state is shared between instances; each
' object owns only its own fields.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navSales_Line_Discounts
    
    ''' <summary>
    ''' XmlType places this record's elements in the service's schema namespace, so XmlSerializer
    ''' maps only elements in that namespace onto these properties. Serializable allows runtime
    ''' serialization of instances, and DebuggerStepThrough makes the debugger step over these
    ''' property bodies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_line_discounts")>  _
    Public Class Sales_Line_Discounts
        
        ''' <summary>
        ''' Holds the record key as an opaque string. Nothing in this class parses or checks it, so
        ''' it is sent back exactly as it was stored.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' These filter strings accept any text without checks. Like every string member here,
        ''' XmlSerializer leaves the element out when the value is Nothing, so an unset string is
        ''' absent from the XML rather than empty.
        ''' </summary>
        Private salesCodeFilterCtrlField As String
        
        Private startingDateFilterField As String
        
        Private codeFilterCtrlField As String
        
        Private salesCodeFilterCtrl2Field As String
        
        Private sales_TypeField As Sales_Type
        
        ''' <summary>
        ''' Value-typed members cannot be Nothing, so each one has a Specified flag. XmlSerializer
        ''' writes the element only when the flag is True, and sets the flag to True when it reads
        ''' the element. Setting Sales_Type alone leaves the flag False, and the value is not sent.
        ''' </summary>
        Private sales_TypeFieldSpecified As Boolean
        
        Private sales_CodeField As String
        
        Private typeField As Type
        
        ''' <summary>
        ''' If a record is read back with TypeSpecified False, the element was absent, and Type
        ''' holds its default value rather than a value from the service.
        ''' </summary>
        Private typeFieldSpecified As Boolean
        
        Private codeField As String
        
        Private variant_CodeField As String
        
        Private currency_CodeField As String
        
        Private unit_of_Measure_CodeField As String
        
        ''' <summary>
        ''' Decimal defaults to 0, so the value alone cannot tell an explicit zero from no value.
        ''' For example, a record read without this element has Minimum_Quantity 0 and
        ''' Minimum_QuantitySpecified False.
        ''' </summary>
        Private minimum_QuantityField As Decimal
        
        Private minimum_QuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' No range check is applied. Any Decimal, including a negative value or one above 100, is
        ''' stored and sent as given while its Specified flag is True.
        ''' </summary>
        Private line_Discount_PercentField As Decimal
        
        Private line_Discount_PercentFieldSpecified As Boolean
        
        ''' <summary>
        ''' The value is kept as a full Date, but it is written as xs:date because of the DataType
        ''' on its property, so only the calendar day travels. A time of 14:30 is dropped on send,
        ''' and the value read back carries a time of midnight.
        ''' </summary>
        Private starting_DateField As Date
        
        Private starting_DateFieldSpecified As Boolean
        
        ''' <summary>
        ''' The ending date follows the same date-only rule and Specified pairing. Nothing here
        ''' compares it with the starting date, so an end before the start passes through this class
        ''' unchanged.
        ''' </summary>
        Private ending_DateField As Date
        
        Private ending_DateFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set
                ' This is a plain assignment with no validation or change tracking. The setter
                ' runs during deserialization as well as from caller code.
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
        Public Property StartingDateFilter() As String
            Get
                Return Me.startingDateFilterField
            End Get
            Set
                Me.startingDateFilterField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CodeFilterCtrl() As String
            Get
                Return Me.codeFilterCtrlField
            End Get
            Set
                Me.codeFilterCtrlField = value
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
                ' The setter does not touch Sales_TypeSpecified. A caller who wants this value
                ' sent must also set that flag to True.
                Me.sales_TypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Sales_TypeSpecified() As Boolean
            Get
                ' XmlIgnore keeps the flag itself out of the XML. XmlSerializer still reads and
                ' writes it by name through the Specified naming convention.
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
                Me.sales_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Type() As Type
            Get
                Return Me.typeField
            End Get
            Set
                ' As with Sales_Type, assigning here leaves TypeSpecified unchanged.
                Me.typeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TypeSpecified() As Boolean
            Get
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
                ' Code, like the other string members, has no Specified flag; its presence in the
                ' XML depends only on whether it is Nothing.
                Me.codeField = value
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
                ' Setting Minimum_Quantity to 0 with Minimum_QuantitySpecified True sends an
                ' explicit zero. With the flag left False, nothing is sent.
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
                ' Clearing this flag after a read omits the discount from a later send, even
                ' though Line_Discount_Percent still holds its value.
                Me.line_Discount_PercentFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Starting_Date() As Date
            Get
                Return Me.starting_DateField
            End Get
            Set
                ' The date-only DataType applies on both write and read, so a time part assigned
                ' here stays in memory but is never sent.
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
                ' Without this flag set, an assigned Ending_Date is not written.
                Me.ending_DateFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_line_discounts")>  _
    Public Class Sales_Line_Discounts_Filter
        
        ''' <summary>
        ''' Field names which record field the criteria applies to. As an enum it always has a
        ''' value, zero when never set, and it has no Specified flag, so it is always written.
        ''' </summary>
        Private fieldField As Sales_Line_Discounts_Fields
        
        ''' <summary>
        ''' The criteria text passes through unchanged with no parsing, and a Nothing value is left
        ''' out of the XML.
        ''' </summary>
        Private criteriaField As String
        
        '''<remarks/>
        Public Property Field() As Sales_Line_Discounts_Fields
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
        ''' Holds the raw result array of the finished call, with the return value in element 0. It
        ''' is reachable only through Result, so errors are surfaced before any value is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The constructor is Friend, so only code in this assembly builds these objects. The
        ''' exception, cancelled and userState arguments go to the base class, which exposes them as
        ''' Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stores the caller's array reference without copying it, so later changes to that
            ' array show through Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Sales_Line_Discounts
            Get
                ' Throws a TargetInvocationException wrapping Error if the call failed, or an
                ' InvalidOperationException if it was cancelled. The cast below therefore runs
                ' only for a completed call.
                Me.RaiseExceptionIfNecessary
                ' Element 0 is cast directly. A Nothing element yields Nothing rather than an
                ' exception.
                Return CType(Me.results(0),Sales_Line_Discounts)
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
        Public ReadOnly Property Result() As Sales_Line_Discounts
            Get
                Me.RaiseExceptionIfNecessary
                ' The record is read from element 0 the same way as in ReadCompletedEventArgs,
                ' after the same error and cancellation check.
                Return CType(Me.results(0),Sales_Line_Discounts)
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
        Public ReadOnly Property Result() As Sales_Line_Discounts()
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 holds the whole array of records, not the first record. Its length and
                ' order come from the finished call and are not checked here.
                Return CType(Me.results(0),Sales_Line_Discounts())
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
                ' With Option Strict Off, CType of a Nothing element to Boolean yields False
                ' rather than throwing.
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
                ' Returns the string in element 0 as is; no parsing of its contents happens here.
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
        Public ReadOnly Property Sales_Line_Discounts() As Sales_Line_Discounts
            Get
                Me.RaiseExceptionIfNecessary
                ' The property is named Sales_Line_Discounts instead of Result, but it reads
                ' element 0 the same way after the same error and cancellation check.
                Return CType(Me.results(0),Sales_Line_Discounts)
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
        Public ReadOnly Property Sales_Line_Discounts_List() As Sales_Line_Discounts()
            Get
                Me.RaiseExceptionIfNecessary
                ' The array in element 0 is returned as is, and may be Nothing if that is what the
                ' call placed there.
                Return CType(Me.results(0),Sales_Line_Discounts())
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
        Public ReadOnly Property Sales_Line_Discounts() As Sales_Line_Discounts
            Get
                Me.RaiseExceptionIfNecessary
                ' Read like the Create result: the same check, then a cast of element 0 to a
                ' single record.
                Return CType(Me.results(0),Sales_Line_Discounts)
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
        Public ReadOnly Property Sales_Line_Discounts_List() As Sales_Line_Discounts()
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the array from element 0 unchanged, following the same rules as
                ' CreateMultipleCompletedEventArgs.
                Return CType(Me.results(0),Sales_Line_Discounts())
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
                ' The Boolean is read as in IsUpdatedCompletedEventArgs, so a Nothing element
                ' becomes False under CType.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
