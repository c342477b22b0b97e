' Defines the XML shapes and async result wrappers that a SOAP client for a sales order list page
' uses to exchange records. Sales_Order_List holds one order row as plain fields and properties
' that XmlSerializer maps to elements in the page's urn namespace. Sales_Order_List_Filter pairs a
' field selector with a criteria string for queries. Each CompletedEventArgs class carries the
' results array of one finished asynchronous call, and its Result property raises any stored error
' or cancellation before casting the first element to the operation's return type.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navSales_Order_List
    
    ''' <summary>
    ''' One order row as it travels in SOAP messages. XmlType puts its elements in the
    ''' sales_order_list urn namespace, so a document using another namespace will not bind to these
    ''' properties. The Serializable attribute also allows runtime serialization of the private
    ''' fields.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:microsoft-dynamics-schemas/page/sales_order_list")>  _
    Public Class Sales_Order_List
        
        ''' <summary>
        ''' Opaque string kept with the row and sent back as given.
        ''' GetRecIdFromKeyCompletedEventArgs below returns a string result for calls made with such
        ''' a key.
        ''' </summary>
        Private keyField As String
        
        Private noField As String
        
        Private sell_to_Customer_NoField As String
        
        Private sell_to_Customer_NameField As String
        
        ''' <summary>
        ''' A Date is a value type and cannot be Nothing, so this field alone cannot tell "no order
        ''' date" apart from Date.MinValue.
        ''' </summary>
        Private order_DateField As Date
        
        ''' <summary>
        ''' Presence flag for order_DateField. XmlSerializer sets it to True when the element is
        ''' read and writes the element only when it is True.
        ''' </summary>
        Private order_DateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds 0D when the element was absent, which matches a real zero amount;
        ''' amountFieldSpecified is the only way to tell the two apart.
        ''' </summary>
        Private amountField As Decimal
        
        Private amountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Amount_Including_VAT follows the same value-plus-flag rule as amountField, with
        ''' amount_Including_VATFieldSpecified beside it.
        ''' </summary>
        Private amount_Including_VATField As Decimal
        
        Private amount_Including_VATFieldSpecified As Boolean
        
        ''' <summary>
        ''' String fields like this one stay Nothing when their element is missing, and
        ''' XmlSerializer leaves a Nothing string out of the output, so they need no Specified flag.
        ''' </summary>
        Private external_Document_NoField As String
        
        Private sell_to_Post_CodeField As String
        
        Private sell_to_Country_Region_CodeField As String
        
        Private sell_to_ContactField As String
        
        Private bill_to_Customer_NoField As String
        
        Private bill_to_NameField As String
        
        Private bill_to_Post_CodeField As String
        
        Private bill_to_Country_Region_CodeField As String
        
        Private bill_to_ContactField As String
        
        Private ship_to_CodeField As String
        
        Private ship_to_NameField As String
        
        Private ship_to_Post_CodeField As String
        
        Private ship_to_Country_Region_CodeField As String
        
        Private ship_to_ContactField As String
        
        ''' <summary>
        ''' Same value-plus-flag pattern as order_DateField, paired with posting_DateFieldSpecified.
        ''' </summary>
        Private posting_DateField As Date
        
        Private posting_DateFieldSpecified As Boolean
        
        Private shortcut_Dimension_1_CodeField As String
        
        Private shortcut_Dimension_2_CodeField As String
        
        Private location_CodeField As String
        
        Private salesperson_CodeField As String
        
        Private assigned_User_IDField As String
        
        Private currency_CodeField As String
        
        ''' <summary>
        ''' Same value-plus-flag pattern as order_DateField, paired with
        ''' document_DateFieldSpecified.
        ''' </summary>
        Private document_DateField As Date
        
        Private document_DateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds a value of the Status type. When the element is absent it keeps that type's
        ''' default value, so statusFieldSpecified says whether a real status was received.
        ''' </summary>
        Private statusField As Status
        
        ''' <summary>
        ''' Without this flag set to True, an assigned status is silently left out of the XML that
        ''' is sent.
        ''' </summary>
        Private statusFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property Key() As String
            Get
                ' Returned unchanged; the property does no trimming or validation.
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property No() As String
            Get
                Return Me.noField
            End Get
            Set
                Me.noField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Sell_to_Customer_No() As String
            Get
                Return Me.sell_to_Customer_NoField
            End Get
            Set
                Me.sell_to_Customer_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Sell_to_Customer_Name() As String
            Get
                Return Me.sell_to_Customer_NameField
            End Get
            Set
                Me.sell_to_Customer_NameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Order_Date() As Date
            Get
                ' Returns the stored date even when Order_DateSpecified is False. For a fresh
                ' instance that is Date.MinValue, so check the flag before using the value.
                Return Me.order_DateField
            End Get
            Set
                ' Setting the date does not set Order_DateSpecified. A caller who assigns only
                ' Order_Date sends no date element.
                Me.order_DateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Order_DateSpecified() As Boolean
            Get
                ' XmlIgnore keeps the flag out of the XML; XmlSerializer still reads it by its
                ' name pattern to decide whether Order_Date is written.
                Return Me.order_DateFieldSpecified
            End Get
            Set
                Me.order_DateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Amount() As Decimal
            Get
                ' Reads 0 both for a true zero and for an absent element, so AmountSpecified
                ' decides which one applies.
                Return Me.amountField
            End Get
            Set
                ' To send an amount, set AmountSpecified = True as well, or the element is
                ' omitted.
                Me.amountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property AmountSpecified() As Boolean
            Get
                Return Me.amountFieldSpecified
            End Get
            Set
                Me.amountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Amount_Including_VAT() As Decimal
            Get
                ' Follows the Amount rules and is paired with Amount_Including_VATSpecified.
                Return Me.amount_Including_VATField
            End Get
            Set
                Me.amount_Including_VATField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Amount_Including_VATSpecified() As Boolean
            Get
                Return Me.amount_Including_VATFieldSpecified
            End Get
            Set
                Me.amount_Including_VATFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property External_Document_No() As String
            Get
                Return Me.external_Document_NoField
            End Get
            Set
                Me.external_Document_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Sell_to_Post_Code() As String
            Get
                Return Me.sell_to_Post_CodeField
            End Get
            Set
                Me.sell_to_Post_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Sell_to_Country_Region_Code() As String
            Get
                Return Me.sell_to_Country_Region_CodeField
            End Get
            Set
                Me.sell_to_Country_Region_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Sell_to_Contact() As String
            Get
                Return Me.sell_to_ContactField
            End Get
            Set
                Me.sell_to_ContactField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Bill_to_Customer_No() As String
            Get
                Return Me.bill_to_Customer_NoField
            End Get
            Set
                Me.bill_to_Customer_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Bill_to_Name() As String
            Get
                Return Me.bill_to_NameField
            End Get
            Set
                Me.bill_to_NameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Bill_to_Post_Code() As String
            Get
                Return Me.bill_to_Post_CodeField
            End Get
            Set
                Me.bill_to_Post_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Bill_to_Country_Region_Code() As String
            Get
                Return Me.bill_to_Country_Region_CodeField
            End Get
            Set
                Me.bill_to_Country_Region_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Bill_to_Contact() As String
            Get
                Return Me.bill_to_ContactField
            End Get
            Set
                Me.bill_to_ContactField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ship_to_Code() As String
            Get
                Return Me.ship_to_CodeField
            End Get
            Set
                Me.ship_to_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ship_to_Name() As String
            Get
                Return Me.ship_to_NameField
            End Get
            Set
                Me.ship_to_NameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ship_to_Post_Code() As String
            Get
                Return Me.ship_to_Post_CodeField
            End Get
            Set
                Me.ship_to_Post_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ship_to_Country_Region_Code() As String
            Get
                Return Me.ship_to_Country_Region_CodeField
            End Get
            Set
                Me.ship_to_Country_Region_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ship_to_Contact() As String
            Get
                Return Me.ship_to_ContactField
            End Get
            Set
                Me.ship_to_ContactField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Posting_Date() As Date
            Get
                ' DataType "date" makes XmlSerializer write only the date part, and read it back
                ' with a midnight time.
                Return Me.posting_DateField
            End Get
            Set
                Me.posting_DateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Posting_DateSpecified() As Boolean
            Get
                ' Posting_Date is written only when this returns True.
                Return Me.posting_DateFieldSpecified
            End Get
            Set
                Me.posting_DateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Shortcut_Dimension_1_Code() As String
            Get
                Return Me.shortcut_Dimension_1_CodeField
            End Get
            Set
                Me.shortcut_Dimension_1_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Shortcut_Dimension_2_Code() As String
            Get
                Return Me.shortcut_Dimension_2_CodeField
            End Get
            Set
                Me.shortcut_Dimension_2_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Location_Code() As String
            Get
                Return Me.location_CodeField
            End Get
            Set
                Me.location_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Salesperson_Code() As String
            Get
                Return Me.salesperson_CodeField
            End Get
            Set
                Me.salesperson_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Assigned_User_ID() As String
            Get
                Return Me.assigned_User_IDField
            End Get
            Set
                Me.assigned_User_IDField = value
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
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Document_Date() As Date
            Get
                ' Same date-only mapping and MinValue default as Order_Date.
                Return Me.document_DateField
            End Get
            Set
                Me.document_DateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Document_DateSpecified() As Boolean
            Get
                ' Document_Date is written only when this returns True.
                Return Me.document_DateFieldSpecified
            End Get
            Set
                Me.document_DateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Status() As Status
            Get
                ' Returns the stored enum value. It is meaningful only when StatusSpecified is
                ' True, because an unset status reads as the type's default.
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property StatusSpecified() As Boolean
            Get
                ' Status is written only when this returns True, and it turns True after a status
                ' element has been deserialized.
                Return Me.statusFieldSpecified
            End Get
            Set
                Me.statusFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:microsoft-dynamics-schemas/page/sales_order_list")>  _
    Public Class Sales_Order_List_Filter
        
        ''' <summary>
        ''' Selects the column the filter applies to, as a value of the fields enumeration.
        ''' </summary>
        Private fieldField As Sales_Order_List_Fields
        
        ''' <summary>
        ''' Kept as free text and sent as is; this class does not parse or check it.
        ''' </summary>
        Private criteriaField As String
        
        '''<remarks/>
        Public Property Field() As Sales_Order_List_Fields
            Get
                ' The filter is only as complete as its two properties: Field names the column and
                ' Criteria limits its values.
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
        ''' Array from the finished call. The Result property reads only index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend scope means only code in the same assembly can create these arguments. The base
        ''' constructor records the error, cancel flag and caller state that
        ''' RaiseExceptionIfNecessary checks later.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Sales_Order_List
            Get
                ' Throws InvalidOperationException if the call was cancelled, or
                ' TargetInvocationException wrapping Error if it failed. The cast below therefore
                ' runs only for a successful call.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to a single order row. If the service sent no row, the element
                ' is Nothing and so is the result.
                Return CType(Me.results(0),Sales_Order_List)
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
        ''' Same contract as ReadCompletedEventArgs: the base keeps the error and cancel state, and
        ''' results holds the reply.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Sales_Order_List
            Get
                ' Reading Result on a failed or cancelled call throws here instead of returning a
                ' partial value.
                Me.RaiseExceptionIfNecessary
                ' Element 0 is expected to be one Sales_Order_List. Any other type makes CType
                ' throw InvalidCastException.
                Return CType(Me.results(0),Sales_Order_List)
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
        
        ''' <summary>
        ''' Stores the reply for a call whose return value is an array of rows.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Sales_Order_List()
            Get
                ' Error and cancel checks come first, so a caller can test Error or Cancelled up
                ' front and avoid the exception.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to an array of rows. A Nothing element gives a Nothing array, so
                ' check for it before indexing.
                Return CType(Me.results(0),Sales_Order_List())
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
        
        ''' <summary>
        ''' Holds the reply of a call whose return value is a Boolean.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws for a failed or cancelled call, so a False below is a real reply and not
                ' a default.
                Me.RaiseExceptionIfNecessary
                ' CType of an Object holding Nothing to Boolean gives False. An empty element 0
                ' therefore reads the same as an explicit False.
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
        
        ''' <summary>
        ''' Holds the reply of a call whose return value is a string.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws first for errors or cancellation, so an exception from the service is
                ' never mistaken for an empty result.
                Me.RaiseExceptionIfNecessary
                ' CType to String passes Nothing through unchanged, so a missing value comes back
                ' as Nothing rather than an empty string.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
