' Defines the data shapes that an XML web-service client exchanges for item ledger entry records,
' plus the result payloads for its asynchronous calls. Item_Ledger_Entries holds one record as
' private backing fields behind plain get/set properties, and XmlSerializer maps each public
' property to an element in the page's XML namespace. Most value-type members have an XmlIgnore'd
' ...Specified flag: the serializer checks it to decide whether to write the element, and sets it
' when it reads one. Callers building a record must therefore set both the value and its flag.
' Item_Ledger_Entries_Filter pairs a field selector with a criteria string. The five
' ...CompletedEventArgs classes each keep the results array passed to their Friend constructor and
' return its first slot, typed, after rethrowing any stored error or cancellation.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItem_Ledger_Entries
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:microsoft-dynamics-schemas/page/item_ledger_entries")>  _
    Partial Public Class Item_Ledger_Entries
        
        ''' <summary>
        ''' Backs Key. As a reference type it needs no companion flag: when it is Nothing,
        ''' XmlSerializer leaves the element out by default, so an unset key is simply not sent.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' A Date defaults to Date.MinValue when nothing is assigned. That value cannot be told
        ''' apart from a real date, which is why posting_DateFieldSpecified exists beside it.
        ''' </summary>
        Private posting_DateField As Date
        
        ''' <summary>
        ''' Read by XmlSerializer through Posting_DateSpecified. It stays False until a caller sets
        ''' it or a response containing the element is deserialized, and while False the posting
        ''' date is not written at all.
        ''' </summary>
        Private posting_DateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds the Entry_Type value. An enum field starts at its zero member, so
        ''' entry_TypeFieldSpecified is what records whether a value was actually supplied or
        ''' received.
        ''' </summary>
        Private entry_TypeField As Entry_Type
        
        Private entry_TypeFieldSpecified As Boolean
        
        Private document_TypeField As Document_Type
        
        Private document_TypeFieldSpecified As Boolean
        
        Private document_NoField As String
        
        ''' <summary>
        ''' An Integer starts at 0, so a genuine line number of 0 and an absent one look the same
        ''' here. document_Line_NoFieldSpecified carries that difference.
        ''' </summary>
        Private document_Line_NoField As Integer
        
        Private document_Line_NoFieldSpecified As Boolean
        
        ''' <summary>
        ''' String fields such as this one have no Specified partner, because Nothing already marks
        ''' them as absent. An empty string, by contrast, is written as an empty element.
        ''' </summary>
        Private item_NoField As String
        
        Private variant_CodeField As String
        
        Private descriptionField As String
        
        Private return_Reason_CodeField As String
        
        Private global_Dimension_1_CodeField As String
        
        Private global_Dimension_2_CodeField As String
        
        ''' <summary>
        ''' Same pairing as the posting date: the Date value plus expiration_DateFieldSpecified,
        ''' which decides whether the element is emitted.
        ''' </summary>
        Private expiration_DateField As Date
        
        Private expiration_DateFieldSpecified As Boolean
        
        Private serial_NoField As String
        
        Private lot_NoField As String
        
        Private location_CodeField As String
        
        ''' <summary>
        ''' The first of a run of Decimal amount and quantity fields. Each is paired with its own
        ''' Specified flag, because 0D is both the default and a legitimate quantity.
        ''' </summary>
        Private quantityField As Decimal
        
        Private quantityFieldSpecified As Boolean
        
        Private invoiced_QuantityField As Decimal
        
        Private invoiced_QuantityFieldSpecified As Boolean
        
        Private remaining_QuantityField As Decimal
        
        Private remaining_QuantityFieldSpecified As Boolean
        
        Private shipped_Qty_Not_ReturnedField As Decimal
        
        Private shipped_Qty_Not_ReturnedFieldSpecified As Boolean
        
        Private reserved_QuantityField As Decimal
        
        Private reserved_QuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' A unit-of-measure factor received as a Decimal. No arithmetic in this class uses it, so
        ''' any conversion between quantities happens elsewhere.
        ''' </summary>
        Private qty_per_Unit_of_MeasureField As Decimal
        
        Private qty_per_Unit_of_MeasureFieldSpecified As Boolean
        
        Private sales_Amount_ExpectedField As Decimal
        
        Private sales_Amount_ExpectedFieldSpecified As Boolean
        
        Private sales_Amount_ActualField As Decimal
        
        Private sales_Amount_ActualFieldSpecified As Boolean
        
        Private cost_Amount_ExpectedField As Decimal
        
        Private cost_Amount_ExpectedFieldSpecified As Boolean
        
        Private cost_Amount_ActualField As Decimal
        
        Private cost_Amount_ActualFieldSpecified As Boolean
        
        Private cost_Amount_Non_InvtblField As Decimal
        
        Private cost_Amount_Non_InvtblFieldSpecified As Boolean
        
        Private cost_Amount_Expected_ACYField As Decimal
        
        Private cost_Amount_Expected_ACYFieldSpecified As Boolean
        
        Private cost_Amount_Actual_ACYField As Decimal
        
        Private cost_Amount_Actual_ACYFieldSpecified As Boolean
        
        Private cost_Amount_Non_Invtbl_ACYField As Decimal
        
        Private cost_Amount_Non_Invtbl_ACYFieldSpecified As Boolean
        
        ''' <summary>
        ''' Boolean fields start out False. Without completely_InvoicedFieldSpecified, an explicit
        ''' False and an unsent value would be identical on the wire.
        ''' </summary>
        Private completely_InvoicedField As Boolean
        
        Private completely_InvoicedFieldSpecified As Boolean
        
        Private openField As Boolean
        
        Private openFieldSpecified As Boolean
        
        Private drop_ShipmentField As Boolean
        
        Private drop_ShipmentFieldSpecified As Boolean
        
        Private assemble_to_OrderField As Boolean
        
        Private assemble_to_OrderFieldSpecified As Boolean
        
        Private applied_Entry_to_AdjustField As Boolean
        
        Private applied_Entry_to_AdjustFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds the Order_Type enum value. Like the other enums, it is sent only while
        ''' order_TypeFieldSpecified is True.
        ''' </summary>
        Private order_TypeField As Order_Type
        
        Private order_TypeFieldSpecified As Boolean
        
        Private order_NoField As String
        
        Private order_Line_NoField As Integer
        
        Private order_Line_NoFieldSpecified As Boolean
        
        Private prod_Order_Comp_Line_NoField As Integer
        
        Private prod_Order_Comp_Line_NoFieldSpecified As Boolean
        
        ''' <summary>
        ''' Record number as an Integer. Its flag, entry_NoFieldSpecified, tells whether the value
        ''' came from the service or is just the default 0.
        ''' </summary>
        Private entry_NoField As Integer
        
        Private entry_NoFieldSpecified As Boolean
        
        ''' <summary>
        ''' The last two string fields have no flags, so each is written whenever it is not Nothing.
        ''' </summary>
        Private job_NoField As String
        
        Private job_Task_NoField As String
        
        '''<remarks/>
        Public Property Key() As String
            Get
                ' Returns whatever was last stored; no defaulting or trimming is applied in either
                ' direction.
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Posting_Date() As Date
            Get
                ' Because of DataType:="date" on this property, XmlSerializer reads and writes
                ' only the calendar date. Any time-of-day component is not written, so a value of
                ' 14:30 on a given day goes out as just that day.
                Return Me.posting_DateField
            End Get
            Set
                ' Assigning a date here does not touch Posting_DateSpecified. For example, setting
                ' Posting_Date alone leaves the flag False, and the serializer then omits the
                ' element entirely.
                Me.posting_DateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Posting_DateSpecified() As Boolean
            Get
                ' XmlIgnore keeps this flag out of the XML itself. XmlSerializer recognises the
                ' "Specified" suffix by naming convention, not through an attribute.
                Return Me.posting_DateFieldSpecified
            End Get
            Set
                ' Set this to True after assigning Posting_Date when building a request. After
                ' deserialization it is True only if the response contained a posting date
                ' element.
                Me.posting_DateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Entry_Type() As Entry_Type
            Get
                Return Me.entry_TypeField
            End Get
            Set
                ' Like the other value setters, this stores the enum only. The caller must also
                ' set Entry_TypeSpecified for the value to be sent.
                Me.entry_TypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Entry_TypeSpecified() As Boolean
            Get
                Return Me.entry_TypeFieldSpecified
            End Get
            Set
                ' When left False, the serializer omits the element even if Entry_Type holds a
                ' non-zero member.
                Me.entry_TypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Document_Type() As Document_Type
            Get
                Return Me.document_TypeField
            End Get
            Set
                Me.document_TypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Document_TypeSpecified() As Boolean
            Get
                Return Me.document_TypeFieldSpecified
            End Get
            Set
                Me.document_TypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Document_No() As String
            Get
                Return Me.document_NoField
            End Get
            Set
                Me.document_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Document_Line_No() As Integer
            Get
                Return Me.document_Line_NoField
            End Get
            Set
                ' Stores the line number without setting Document_Line_NoSpecified. Setting the
                ' line number to 10 with the flag still False sends nothing for this element.
                Me.document_Line_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Document_Line_NoSpecified() As Boolean
            Get
                Return Me.document_Line_NoFieldSpecified
            End Get
            Set
                Me.document_Line_NoFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Item_No() As String
            Get
                Return Me.item_NoField
            End Get
            Set
                ' Plain pass-through: any string, including Nothing or an empty string, is
                ' accepted unchanged.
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
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Return_Reason_Code() As String
            Get
                Return Me.return_Reason_CodeField
            End Get
            Set
                Me.return_Reason_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Global_Dimension_1_Code() As String
            Get
                Return Me.global_Dimension_1_CodeField
            End Get
            Set
                Me.global_Dimension_1_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Global_Dimension_2_Code() As String
            Get
                Return Me.global_Dimension_2_CodeField
            End Get
            Set
                Me.global_Dimension_2_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Expiration_Date() As Date
            Get
                ' Carries the same date-only serialization as Posting_Date, so the time of day is
                ' lost on the round trip.
                Return Me.expiration_DateField
            End Get
            Set
                Me.expiration_DateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Expiration_DateSpecified() As Boolean
            Get
                Return Me.expiration_DateFieldSpecified
            End Get
            Set
                ' Governs whether Expiration_Date is written. The two must be set together for the
                ' date to reach the service.
                Me.expiration_DateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Serial_No() As String
            Get
                Return Me.serial_NoField
            End Get
            Set
                Me.serial_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Lot_No() As String
            Get
                Return Me.lot_NoField
            End Get
            Set
                Me.lot_NoField = value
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
        Public Property Quantity() As Decimal
            Get
                Return Me.quantityField
            End Get
            Set
                ' Takes any Decimal, including negatives. No sign or range checks are applied
                ' here.
                Me.quantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property QuantitySpecified() As Boolean
            Get
                Return Me.quantityFieldSpecified
            End Get
            Set
                ' Read by XmlSerializer when writing and set by it when reading. If a response
                ' omits the quantity, Quantity stays 0D and this flag remains False.
                Me.quantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Invoiced_Quantity() As Decimal
            Get
                Return Me.invoiced_QuantityField
            End Get
            Set
                Me.invoiced_QuantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Invoiced_QuantitySpecified() As Boolean
            Get
                Return Me.invoiced_QuantityFieldSpecified
            End Get
            Set
                Me.invoiced_QuantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Remaining_Quantity() As Decimal
            Get
                Return Me.remaining_QuantityField
            End Get
            Set
                ' Setting the remaining quantity is independent of Quantity and Invoiced_Quantity.
                ' No relationship between them is enforced in this class.
                Me.remaining_QuantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Remaining_QuantitySpecified() As Boolean
            Get
                Return Me.remaining_QuantityFieldSpecified
            End Get
            Set
                Me.remaining_QuantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Shipped_Qty_Not_Returned() As Decimal
            Get
                Return Me.shipped_Qty_Not_ReturnedField
            End Get
            Set
                Me.shipped_Qty_Not_ReturnedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Shipped_Qty_Not_ReturnedSpecified() As Boolean
            Get
                Return Me.shipped_Qty_Not_ReturnedFieldSpecified
            End Get
            Set
                Me.shipped_Qty_Not_ReturnedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Reserved_Quantity() As Decimal
            Get
                Return Me.reserved_QuantityField
            End Get
            Set
                Me.reserved_QuantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Reserved_QuantitySpecified() As Boolean
            Get
                Return Me.reserved_QuantityFieldSpecified
            End Get
            Set
                Me.reserved_QuantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Qty_per_Unit_of_Measure() As Decimal
            Get
                Return Me.qty_per_Unit_of_MeasureField
            End Get
            Set
                ' Accepts 0D as well. Since nothing here divides by this value, a zero factor only
                ' becomes a problem for code that does.
                Me.qty_per_Unit_of_MeasureField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Qty_per_Unit_of_MeasureSpecified() As Boolean
            Get
                Return Me.qty_per_Unit_of_MeasureFieldSpecified
            End Get
            Set
                Me.qty_per_Unit_of_MeasureFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Sales_Amount_Expected() As Decimal
            Get
                Return Me.sales_Amount_ExpectedField
            End Get
            Set
                Me.sales_Amount_ExpectedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Sales_Amount_ExpectedSpecified() As Boolean
            Get
                Return Me.sales_Amount_ExpectedFieldSpecified
            End Get
            Set
                ' Pairs with Sales_Amount_Expected. Without it, an expected amount of 0D and a
                ' missing one cannot be distinguished.
                Me.sales_Amount_ExpectedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Sales_Amount_Actual() As Decimal
            Get
                Return Me.sales_Amount_ActualField
            End Get
            Set
                Me.sales_Amount_ActualField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Sales_Amount_ActualSpecified() As Boolean
            Get
                Return Me.sales_Amount_ActualFieldSpecified
            End Get
            Set
                Me.sales_Amount_ActualFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Cost_Amount_Expected() As Decimal
            Get
                Return Me.cost_Amount_ExpectedField
            End Get
            Set
                ' Stores the cost amount exactly as given. Decimal keeps it at full precision,
                ' with no rounding in this class.
                Me.cost_Amount_ExpectedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Cost_Amount_ExpectedSpecified() As Boolean
            Get
                Return Me.cost_Amount_ExpectedFieldSpecified
            End Get
            Set
                Me.cost_Amount_ExpectedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Cost_Amount_Actual() As Decimal
            Get
                Return Me.cost_Amount_ActualField
            End Get
            Set
                Me.cost_Amount_ActualField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Cost_Amount_ActualSpecified() As Boolean
            Get
                Return Me.cost_Amount_ActualFieldSpecified
            End Get
            Set
                Me.cost_Amount_ActualFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Cost_Amount_Non_Invtbl() As Decimal
            Get
                Return Me.cost_Amount_Non_InvtblField
            End Get
            Set
                Me.cost_Amount_Non_InvtblField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Cost_Amount_Non_InvtblSpecified() As Boolean
            Get
                Return Me.cost_Amount_Non_InvtblFieldSpecified
            End Get
            Set
                Me.cost_Amount_Non_InvtblFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Cost_Amount_Expected_ACY() As Decimal
            Get
                Return Me.cost_Amount_Expected_ACYField
            End Get
            Set
                ' One of the three ..._ACY amounts, each kept separately from its non-ACY
                ' counterpart. No conversion between the two exists here.
                Me.cost_Amount_Expected_ACYField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Cost_Amount_Expected_ACYSpecified() As Boolean
            Get
                Return Me.cost_Amount_Expected_ACYFieldSpecified
            End Get
            Set
                Me.cost_Amount_Expected_ACYFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Cost_Amount_Actual_ACY() As Decimal
            Get
                Return Me.cost_Amount_Actual_ACYField
            End Get
            Set
                Me.cost_Amount_Actual_ACYField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Cost_Amount_Actual_ACYSpecified() As Boolean
            Get
                Return Me.cost_Amount_Actual_ACYFieldSpecified
            End Get
            Set
                Me.cost_Amount_Actual_ACYFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Cost_Amount_Non_Invtbl_ACY() As Decimal
            Get
                Return Me.cost_Amount_Non_Invtbl_ACYField
            End Get
            Set
                Me.cost_Amount_Non_Invtbl_ACYField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Cost_Amount_Non_Invtbl_ACYSpecified() As Boolean
            Get
                Return Me.cost_Amount_Non_Invtbl_ACYFieldSpecified
            End Get
            Set
                Me.cost_Amount_Non_Invtbl_ACYFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Completely_Invoiced() As Boolean
            Get
                Return Me.completely_InvoicedField
            End Get
            Set
                ' Stores the Boolean only. A False sent on purpose also needs
                ' Completely_InvoicedSpecified = True, or it will not appear in the XML.
                Me.completely_InvoicedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Completely_InvoicedSpecified() As Boolean
            Get
                Return Me.completely_InvoicedFieldSpecified
            End Get
            Set
                Me.completely_InvoicedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Open() As Boolean
            Get
                Return Me.openField
            End Get
            Set
                ' The property is named Open, while the element name XmlSerializer uses comes from
                ' the property name. Renaming the property would therefore change the wire format.
                Me.openField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property OpenSpecified() As Boolean
            Get
                Return Me.openFieldSpecified
            End Get
            Set
                ' Once True, Open is written even when it is False. With the flag left False, the
                ' element is omitted.
                Me.openFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Drop_Shipment() As Boolean
            Get
                Return Me.drop_ShipmentField
            End Get
            Set
                Me.drop_ShipmentField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Drop_ShipmentSpecified() As Boolean
            Get
                Return Me.drop_ShipmentFieldSpecified
            End Get
            Set
                Me.drop_ShipmentFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Assemble_to_Order() As Boolean
            Get
                Return Me.assemble_to_OrderField
            End Get
            Set
                Me.assemble_to_OrderField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Assemble_to_OrderSpecified() As Boolean
            Get
                Return Me.assemble_to_OrderFieldSpecified
            End Get
            Set
                Me.assemble_to_OrderFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Applied_Entry_to_Adjust() As Boolean
            Get
                Return Me.applied_Entry_to_AdjustField
            End Get
            Set
                ' Stores the flag value. As with every Boolean here, emitting it depends on
                ' Applied_Entry_to_AdjustSpecified.
                Me.applied_Entry_to_AdjustField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Applied_Entry_to_AdjustSpecified() As Boolean
            Get
                Return Me.applied_Entry_to_AdjustFieldSpecified
            End Get
            Set
                Me.applied_Entry_to_AdjustFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Order_Type() As Order_Type
            Get
                Return Me.order_TypeField
            End Get
            Set
                ' Order_Type is both the property's name and its type name. That works because the
                ' type reference resolves in the namespace, but renaming either one breaks the
                ' other's references.
                Me.order_TypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Order_TypeSpecified() As Boolean
            Get
                Return Me.order_TypeFieldSpecified
            End Get
            Set
                Me.order_TypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Order_No() As String
            Get
                Return Me.order_NoField
            End Get
            Set
                Me.order_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Order_Line_No() As Integer
            Get
                Return Me.order_Line_NoField
            End Get
            Set
                ' The order line number is stored independently of Order_No. Nothing here requires
                ' the two to be set together.
                Me.order_Line_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Order_Line_NoSpecified() As Boolean
            Get
                Return Me.order_Line_NoFieldSpecified
            End Get
            Set
                Me.order_Line_NoFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Prod_Order_Comp_Line_No() As Integer
            Get
                Return Me.prod_Order_Comp_Line_NoField
            End Get
            Set
                ' Stored as an Integer. It is sent only while Prod_Order_Comp_Line_NoSpecified is
                ' True.
                Me.prod_Order_Comp_Line_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Prod_Order_Comp_Line_NoSpecified() As Boolean
            Get
                Return Me.prod_Order_Comp_Line_NoFieldSpecified
            End Get
            Set
                Me.prod_Order_Comp_Line_NoFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Entry_No() As Integer
            Get
                Return Me.entry_NoField
            End Get
            Set
                ' Assigning a record number does not mark it specified. Code that builds a record
                ' to identify by number must also set Entry_NoSpecified.
                Me.entry_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Entry_NoSpecified() As Boolean
            Get
                Return Me.entry_NoFieldSpecified
            End Get
            Set
                Me.entry_NoFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Job_No() As String
            Get
                Return Me.job_NoField
            End Get
            Set
                ' Job_No and Job_Task_No are stored separately, with no cross-check between them.
                Me.job_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Job_Task_No() As String
            Get
                Return Me.job_Task_NoField
            End Get
            Set
                ' As the last property of the record, this closes the set of elements
                ' XmlSerializer maps for the record type.
                Me.job_Task_NoField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:microsoft-dynamics-schemas/page/item_ledger_entries")>  _
    Partial Public Class Item_Ledger_Entries_Filter
        
        ''' <summary>
        ''' Selects which record field the filter applies to. An enum defaults to its zero member,
        ''' so a filter created without setting Field targets that member rather than none.
        ''' </summary>
        Private fieldField As Item_Ledger_Entries_Fields
        
        ''' <summary>
        ''' The filter expression is kept as free text. This class neither parses nor validates it,
        ''' so its syntax is whatever the service accepts.
        ''' </summary>
        Private criteriaField As String
        
        '''<remarks/>
        Public Property Field() As Item_Ledger_Entries_Fields
            Get
                ' Returns the selected field. This class has no Specified flag for it, so the
                ' value, even the default one, is always part of the filter's XML.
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
                ' Stores the criteria string unchanged. If it is Nothing, XmlSerializer omits the
                ' element by default.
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
        ''' Raw results from the completed call. Only index 0 is ever read, by Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend restricts construction to this assembly, so these arguments are built by the
        ''' client code that finishes the asynchronous call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps the error, cancel flag and user state, and
            ' RaiseExceptionIfNecessary later reads them.
            MyBase.New(exception, cancelled, userState)
            ' Only the array reference is stored. Changes made to that array after construction
            ' show up through Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Item_Ledger_Entries
            Get
                ' If the call failed, this throws a TargetInvocationException wrapping the stored
                ' error. If it was cancelled, it throws InvalidOperationException. Either way, no
                ' result is read.
                Me.RaiseExceptionIfNecessary
                ' Reads slot 0 as a single record. A Nothing in that slot comes back as Nothing,
                ' while an empty or null array throws here.
                Return CType(Me.results(0),Item_Ledger_Entries)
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
            ' Passes error, cancellation and user state to AsyncCompletedEventArgs, which these
            ' classes use the same way.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the results array as given, for Result to index later.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Item_Ledger_Entries
            Get
                ' Guards the read the same way Read's result does: a failed or cancelled call
                ' throws instead of returning a partial value.
                Me.RaiseExceptionIfNecessary
                ' Returns one record, cast from the first result slot. The record's ...Specified
                ' flags show which of its elements were actually present in the response.
                Return CType(Me.results(0),Item_Ledger_Entries)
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
            ' Same construction as the single-record classes; only the type read from slot 0
            ' differs.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Item_Ledger_Entries()
            Get
                ' Checks for a stored error or cancellation before slot 0 is touched.
                Me.RaiseExceptionIfNecessary
                ' Slot 0 holds a whole array of records, not one record. It is cast as such, so
                ' callers iterate over the returned array.
                Return CType(Me.results(0),Item_Ledger_Entries())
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
            ' Hands the completion status to the base class, unchanged.
            MyBase.New(exception, cancelled, userState)
            ' Stores the results for Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Rethrows a stored failure or cancellation first, so a False result below always
                ' comes from a call that completed.
                Me.RaiseExceptionIfNecessary
                ' With Option Strict Off, CType of a Nothing slot to Boolean gives False instead
                ' of throwing. A missing value and an explicit False therefore look the same to
                ' callers.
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
            ' Same pattern again: status goes to the base class, and the results array is kept for
            ' Result.
            MyBase.New(exception, cancelled, userState)
            ' Stores the array reference; slot 0 is expected to hold a String.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws for a failed or cancelled call, so Result is only evaluated after a
                ' successful completion.
                Me.RaiseExceptionIfNecessary
                ' CType to String passes Nothing through unchanged, so a missing identifier
                ' reaches callers as Nothing, not as an empty string.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace
