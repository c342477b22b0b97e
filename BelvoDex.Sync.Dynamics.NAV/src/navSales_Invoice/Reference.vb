' Provides XML-serializable data types and asynchronous result wrappers for a SOAP page service
' whose elements live in the urn:microsoft-dynamics-schemas/page/sales_invoice namespace.
' Sales_Invoice_Line stores one invoice line in plain fields behind pass-through properties. Each
' value-typed member is paired with an XmlIgnore'd Specified flag: XmlSerializer checks that flag
' when writing to decide whether the element is emitted, and sets it when it reads the element.
' Sales_Invoice_Filter pairs a field selector with a criteria string. Each CompletedEventArgs
' class receives an object array from a finished asynchronous call, and its result property
' rethrows any stored error or cancellation before casting element 0 to the operation's return
' type.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Namespace navSales_Invoice
    
    ''' <summary>
    ''' The attributes are what XmlSerializer and the tools act on. XmlType puts every child element
    ''' in the sales_invoice page namespace, so on read an element in any other namespace is treated
    ''' as unknown and ignored, not mapped. Serializable allows the fields to be serialized outside
    ''' XML. DebuggerStepThrough makes the debugger step over these accessors, and
    ''' DesignerCategory("code") keeps the class out of the visual designer. None of the properties
    ''' below validate, convert or derive values; they only read and write their backing fields.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_invoice")>  _
    Public Class Sales_Invoice_Line
        
        ''' <summary>
        ''' The key is an opaque string with no Specified partner. XmlSerializer leaves a
        ''' reference-type member out of the XML whenever it is Nothing, so a line whose Key was
        ''' never set or read sends no key element. This class never builds or parses the key.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' Backing value for the Type property. Whether it is written depends on typeFieldSpecified
        ''' rather than on its own value, so assigning a value here alone does not make it appear on
        ''' the wire.
        ''' </summary>
        Private typeField As Type
        
        ''' <summary>
        ''' Every Specified flag in this class starts False, so a new line object serializes none of
        ''' its value-typed members until the caller turns their flags on. Without these flags the
        ''' wire format could not tell "not supplied" apart from a default such as 0, False or
        ''' Date.MinValue.
        ''' </summary>
        Private typeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Like the other String members, this has no Specified flag. Nothing means the element is
        ''' omitted, and any non-Nothing string is written as given.
        ''' </summary>
        Private noField As String
        
        Private cross_Reference_NoField As String
        
        Private iC_Partner_CodeField As String
        
        ''' <summary>
        ''' Value-typed member gated by iC_Partner_Ref_TypeFieldSpecified. Its default value is sent
        ''' only if that flag is set.
        ''' </summary>
        Private iC_Partner_Ref_TypeField As IC_Partner_Ref_Type
        
        ''' <summary>
        ''' Flag for IC_Partner_Ref_Type. XmlSerializer finds it by the naming convention Member +
        ''' "Specified", not through any explicit link in code.
        ''' </summary>
        Private iC_Partner_Ref_TypeFieldSpecified As Boolean
        
        Private iC_Partner_ReferenceField As String
        
        Private variant_CodeField As String
        
        ''' <summary>
        ''' Boolean defaults to False. For example, setting Nonstock = True but leaving
        ''' NonstockSpecified False writes no Nonstock element at all, so the receiver sees the
        ''' field as absent rather than True.
        ''' </summary>
        Private nonstockField As Boolean
        
        ''' <summary>
        ''' Flag gating nonstockField on serialization. On read it becomes True only when a Nonstock
        ''' element was present in the incoming XML.
        ''' </summary>
        Private nonstockFieldSpecified As Boolean
        
        Private vAT_Prod_Posting_GroupField As String
        
        Private gen_Bus_Posting_GroupField As String
        
        Private descriptionField As String
        
        Private return_Reason_CodeField As String
        
        Private location_CodeField As String
        
        Private bin_CodeField As String
        
        ''' <summary>
        ''' Decimal quantity with no sign or range check in this class; any Decimal is stored and
        ''' sent unchanged when its flag is set.
        ''' </summary>
        Private quantityField As Decimal
        
        ''' <summary>
        ''' Worked case: Quantity = 5 with QuantitySpecified False sends no Quantity element.
        ''' QuantitySpecified True with Quantity left at 0 sends an explicit 0. Only the flag
        ''' separates these outcomes.
        ''' </summary>
        Private quantityFieldSpecified As Boolean
        
        Private unit_of_Measure_CodeField As String
        
        Private unit_of_MeasureField As String
        
        ''' <summary>
        ''' Cost amount stored as given. The class does no currency conversion or rounding, whatever
        ''' the name suggests about local currency.
        ''' </summary>
        Private unit_Cost_LCYField As Decimal
        
        Private unit_Cost_LCYFieldSpecified As Boolean
        
        ''' <summary>
        ''' Boolean pair, like the other flags: the value is meaningful on the wire only together
        ''' with priceExistsFieldSpecified.
        ''' </summary>
        Private priceExistsField As Boolean
        
        Private priceExistsFieldSpecified As Boolean
        
        Private unit_PriceField As Decimal
        
        Private unit_PriceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Line_Amount is an independent stored value. Nothing here computes it from Quantity,
        ''' Unit_Price or the discount fields, so after changing those the caller must set it too if
        ''' it should change.
        ''' </summary>
        Private line_AmountField As Decimal
        
        Private line_AmountFieldSpecified As Boolean
        
        Private lineDiscExistsField As Boolean
        
        Private lineDiscExistsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Discount percentage stored as an unchecked Decimal. Values below 0 or above 100 are
        ''' neither rejected nor clamped here.
        ''' </summary>
        Private line_Discount_PercentField As Decimal
        
        Private line_Discount_PercentFieldSpecified As Boolean
        
        ''' <summary>
        ''' Discount amount is kept separately from the percentage. The two are not kept consistent
        ''' with each other by this class.
        ''' </summary>
        Private line_Discount_AmountField As Decimal
        
        Private line_Discount_AmountFieldSpecified As Boolean
        
        Private allow_Invoice_DiscField As Boolean
        
        Private allow_Invoice_DiscFieldSpecified As Boolean
        
        ''' <summary>
        ''' Invoice discount amount with its own Specified flag. It is sent independently of whether
        ''' Allow_Invoice_Disc is True or specified.
        ''' </summary>
        Private inv_Discount_AmountField As Decimal
        
        Private inv_Discount_AmountFieldSpecified As Boolean
        
        Private allow_Item_Charge_AssignmentField As Boolean
        
        Private allow_Item_Charge_AssignmentFieldSpecified As Boolean
        
        ''' <summary>
        ''' The quantity to assign and the quantity already assigned are separate fields. This class
        ''' enforces no relation between them or with Quantity.
        ''' </summary>
        Private qty_to_AssignField As Decimal
        
        Private qty_to_AssignFieldSpecified As Boolean
        
        Private qty_AssignedField As Decimal
        
        Private qty_AssignedFieldSpecified As Boolean
        
        Private job_NoField As String
        
        Private job_Task_NoField As String
        
        ''' <summary>
        ''' Integer entry number defaulting to 0. Without job_Contract_Entry_NoFieldSpecified a 0
        ''' here is indistinguishable from "not given", so the flag carries that meaning.
        ''' </summary>
        Private job_Contract_Entry_NoField As Integer
        
        Private job_Contract_Entry_NoFieldSpecified As Boolean
        
        Private work_Type_CodeField As String
        
        Private blanket_Order_NoField As String
        
        ''' <summary>
        ''' Integer line reference gated by blanket_Order_Line_NoFieldSpecified. It is stored
        ''' independently of the blanket order number string above it.
        ''' </summary>
        Private blanket_Order_Line_NoField As Integer
        
        Private blanket_Order_Line_NoFieldSpecified As Boolean
        
        ''' <summary>
        ''' Date defaults to Date.MinValue. It is emitted only when fA_Posting_DateFieldSpecified is
        ''' True, so an unset date is never sent as that minimum value.
        ''' </summary>
        Private fA_Posting_DateField As Date
        
        Private fA_Posting_DateFieldSpecified As Boolean
        
        Private depr_until_FA_Posting_DateField As Boolean
        
        Private depr_until_FA_Posting_DateFieldSpecified As Boolean
        
        Private depreciation_Book_CodeField As String
        
        Private use_Duplication_ListField As Boolean
        
        Private use_Duplication_ListFieldSpecified As Boolean
        
        Private duplicate_in_Depreciation_BookField As String
        
        ''' <summary>
        ''' The two item-entry application numbers are independent Integers, each with its own flag.
        ''' Setting one does not affect whether the other is written.
        ''' </summary>
        Private appl_from_Item_EntryField As Integer
        
        Private appl_from_Item_EntryFieldSpecified As Boolean
        
        Private appl_to_Item_EntryField As Integer
        
        Private appl_to_Item_EntryFieldSpecified As Boolean
        
        Private auto_Acc_GroupField As String
        
        Private periodic_Template_CodeField As String
        
        ''' <summary>
        ''' Second date member of the class, also written as a date-only value and gated by its own
        ''' flag.
        ''' </summary>
        Private periodic_Starting_DateField As Date
        
        Private periodic_Starting_DateFieldSpecified As Boolean
        
        Private shortcut_Dimension_1_CodeField As String
        
        Private shortcut_Dimension_2_CodeField As String
        
        ''' <summary>
        ''' Shortcut dimension codes 3 to 8 are stored in separate string fields. Their XML element
        ''' names come from the XmlElement attributes on the matching properties, not from these
        ''' field names.
        ''' </summary>
        Private shortcutDimCode3Field As String
        
        Private shortcutDimCode4Field As String
        
        Private shortcutDimCode5Field As String
        
        Private shortcutDimCode6Field As String
        
        Private shortcutDimCode7Field As String
        
        Private shortcutDimCode8Field As String
        
        ''' <summary>
        ''' Document number string with no link to any invoice object here. It is omitted when
        ''' Nothing, like the other strings.
        ''' </summary>
        Private document_NoField As String
        
        ''' <summary>
        ''' Line number Integer. As with the other Integer members, 0 is a legitimate stored value,
        ''' and only line_NoFieldSpecified decides whether it is sent.
        ''' </summary>
        Private line_NoField As Integer
        
        Private line_NoFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property Key() As String
            Get
                ' Pass-through getter. Like every accessor in this class, it returns the backing
                ' field as stored, with no defaulting or lazy creation.
                Return Me.keyField
            End Get
            Set
                ' No validation on assignment: Nothing, empty or any other string is accepted and
                ' simply replaces the previous key.
                Me.keyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Type() As Type
            Get
                Return Me.typeField
            End Get
            Set
                ' Assigning Type does not touch TypeSpecified. A caller sending this value must
                ' also set TypeSpecified = True, or the value is dropped during serialization.
                Me.typeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TypeSpecified() As Boolean
            Get
                ' XmlIgnore keeps the flag itself out of the XML, while XmlSerializer still reads
                ' it through the name pairing with Type. Renaming either property breaks that
                ' pairing silently and changes what gets sent.
                Return Me.typeFieldSpecified
            End Get
            Set
                ' Setting this to False after a value was deserialized suppresses that element on
                ' the next serialization, without clearing the stored value.
                Me.typeFieldSpecified = value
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
        Public Property Cross_Reference_No() As String
            Get
                Return Me.cross_Reference_NoField
            End Get
            Set
                Me.cross_Reference_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property IC_Partner_Code() As String
            Get
                Return Me.iC_Partner_CodeField
            End Get
            Set
                Me.iC_Partner_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property IC_Partner_Ref_Type() As IC_Partner_Ref_Type
            Get
                Return Me.iC_Partner_Ref_TypeField
            End Get
            Set
                ' Storing an IC partner reference type without also setting
                ' IC_Partner_Ref_TypeSpecified leaves it out of the outgoing XML.
                Me.iC_Partner_Ref_TypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property IC_Partner_Ref_TypeSpecified() As Boolean
            Get
                Return Me.iC_Partner_Ref_TypeFieldSpecified
            End Get
            Set
                Me.iC_Partner_Ref_TypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property IC_Partner_Reference() As String
            Get
                Return Me.iC_Partner_ReferenceField
            End Get
            Set
                Me.iC_Partner_ReferenceField = value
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
        Public Property Nonstock() As Boolean
            Get
                Return Me.nonstockField
            End Get
            Set
                ' Setter stores only the Boolean. Pair it with NonstockSpecified = True for the
                ' value to reach the service.
                Me.nonstockField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property NonstockSpecified() As Boolean
            Get
                Return Me.nonstockFieldSpecified
            End Get
            Set
                Me.nonstockFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property VAT_Prod_Posting_Group() As String
            Get
                Return Me.vAT_Prod_Posting_GroupField
            End Get
            Set
                Me.vAT_Prod_Posting_GroupField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Gen_Bus_Posting_Group() As String
            Get
                Return Me.gen_Bus_Posting_GroupField
            End Get
            Set
                Me.gen_Bus_Posting_GroupField = value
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
        Public Property Location_Code() As String
            Get
                Return Me.location_CodeField
            End Get
            Set
                Me.location_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Bin_Code() As String
            Get
                Return Me.bin_CodeField
            End Get
            Set
                Me.bin_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Quantity() As Decimal
            Get
                ' Returns the stored Quantity even when QuantitySpecified is False. After
                ' deserialization, callers should check the flag before trusting a 0 here.
                Return Me.quantityField
            End Get
            Set
                ' Assignment does not mark the quantity as specified. Both Quantity and
                ' QuantitySpecified must be set for an update to carry it.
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
                ' Set by XmlSerializer to True when a Quantity element was read, and left at its
                ' default otherwise.
                Me.quantityFieldSpecified = value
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
        Public Property Unit_of_Measure() As String
            Get
                Return Me.unit_of_MeasureField
            End Get
            Set
                Me.unit_of_MeasureField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Unit_Cost_LCY() As Decimal
            Get
                Return Me.unit_Cost_LCYField
            End Get
            Set
                Me.unit_Cost_LCYField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Unit_Cost_LCYSpecified() As Boolean
            Get
                Return Me.unit_Cost_LCYFieldSpecified
            End Get
            Set
                Me.unit_Cost_LCYFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PriceExists() As Boolean
            Get
                Return Me.priceExistsField
            End Get
            Set
                Me.priceExistsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PriceExistsSpecified() As Boolean
            Get
                Return Me.priceExistsFieldSpecified
            End Get
            Set
                Me.priceExistsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Unit_Price() As Decimal
            Get
                Return Me.unit_PriceField
            End Get
            Set
                ' Unit price is stored verbatim. Line_Amount is not recalculated on assignment, so
                ' the two can disagree inside this object.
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
                Me.unit_PriceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Line_Amount() As Decimal
            Get
                Return Me.line_AmountField
            End Get
            Set
                ' Storing a line amount does not adjust the discount fields or the unit price.
                ' Each member is independent here.
                Me.line_AmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Line_AmountSpecified() As Boolean
            Get
                Return Me.line_AmountFieldSpecified
            End Get
            Set
                Me.line_AmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LineDiscExists() As Boolean
            Get
                Return Me.lineDiscExistsField
            End Get
            Set
                Me.lineDiscExistsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property LineDiscExistsSpecified() As Boolean
            Get
                Return Me.lineDiscExistsFieldSpecified
            End Get
            Set
                Me.lineDiscExistsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Line_Discount_Percent() As Decimal
            Get
                Return Me.line_Discount_PercentField
            End Get
            Set
                ' Accepts any Decimal, including negative values or values above 100, because
                ' nothing here checks the range.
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
        Public Property Line_Discount_Amount() As Decimal
            Get
                Return Me.line_Discount_AmountField
            End Get
            Set
                Me.line_Discount_AmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Line_Discount_AmountSpecified() As Boolean
            Get
                Return Me.line_Discount_AmountFieldSpecified
            End Get
            Set
                Me.line_Discount_AmountFieldSpecified = value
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
                Me.allow_Invoice_DiscFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Inv_Discount_Amount() As Decimal
            Get
                Return Me.inv_Discount_AmountField
            End Get
            Set
                Me.inv_Discount_AmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Inv_Discount_AmountSpecified() As Boolean
            Get
                Return Me.inv_Discount_AmountFieldSpecified
            End Get
            Set
                Me.inv_Discount_AmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Allow_Item_Charge_Assignment() As Boolean
            Get
                Return Me.allow_Item_Charge_AssignmentField
            End Get
            Set
                Me.allow_Item_Charge_AssignmentField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Allow_Item_Charge_AssignmentSpecified() As Boolean
            Get
                Return Me.allow_Item_Charge_AssignmentFieldSpecified
            End Get
            Set
                Me.allow_Item_Charge_AssignmentFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Qty_to_Assign() As Decimal
            Get
                Return Me.qty_to_AssignField
            End Get
            Set
                Me.qty_to_AssignField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Qty_to_AssignSpecified() As Boolean
            Get
                Return Me.qty_to_AssignFieldSpecified
            End Get
            Set
                Me.qty_to_AssignFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Qty_Assigned() As Decimal
            Get
                Return Me.qty_AssignedField
            End Get
            Set
                Me.qty_AssignedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Qty_AssignedSpecified() As Boolean
            Get
                Return Me.qty_AssignedFieldSpecified
            End Get
            Set
                Me.qty_AssignedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Job_No() As String
            Get
                Return Me.job_NoField
            End Get
            Set
                Me.job_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Job_Task_No() As String
            Get
                Return Me.job_Task_NoField
            End Get
            Set
                Me.job_Task_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Job_Contract_Entry_No() As Integer
            Get
                Return Me.job_Contract_Entry_NoField
            End Get
            Set
                ' Entry number setter. Because 0 is also the default, callers who need an explicit
                ' 0 sent must set Job_Contract_Entry_NoSpecified as well.
                Me.job_Contract_Entry_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Job_Contract_Entry_NoSpecified() As Boolean
            Get
                Return Me.job_Contract_Entry_NoFieldSpecified
            End Get
            Set
                Me.job_Contract_Entry_NoFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Work_Type_Code() As String
            Get
                Return Me.work_Type_CodeField
            End Get
            Set
                Me.work_Type_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Blanket_Order_No() As String
            Get
                Return Me.blanket_Order_NoField
            End Get
            Set
                Me.blanket_Order_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Blanket_Order_Line_No() As Integer
            Get
                Return Me.blanket_Order_Line_NoField
            End Get
            Set
                Me.blanket_Order_Line_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Blanket_Order_Line_NoSpecified() As Boolean
            Get
                Return Me.blanket_Order_Line_NoFieldSpecified
            End Get
            Set
                Me.blanket_Order_Line_NoFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property FA_Posting_Date() As Date
            Get
                ' XmlElement DataType "date" makes XmlSerializer write and read this value as an
                ' xs:date, so any time-of-day portion is dropped on output and comes back as
                ' midnight.
                Return Me.fA_Posting_DateField
            End Get
            Set
                ' Stores the full Date including time. The time portion is lost only when the
                ' object is serialized.
                Me.fA_Posting_DateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property FA_Posting_DateSpecified() As Boolean
            Get
                ' Unless this flag is True, the FA posting date is not sent, which prevents
                ' Date.MinValue from leaking out as a real date.
                Return Me.fA_Posting_DateFieldSpecified
            End Get
            Set
                Me.fA_Posting_DateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Depr_until_FA_Posting_Date() As Boolean
            Get
                Return Me.depr_until_FA_Posting_DateField
            End Get
            Set
                Me.depr_until_FA_Posting_DateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Depr_until_FA_Posting_DateSpecified() As Boolean
            Get
                Return Me.depr_until_FA_Posting_DateFieldSpecified
            End Get
            Set
                Me.depr_until_FA_Posting_DateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Depreciation_Book_Code() As String
            Get
                Return Me.depreciation_Book_CodeField
            End Get
            Set
                Me.depreciation_Book_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Use_Duplication_List() As Boolean
            Get
                Return Me.use_Duplication_ListField
            End Get
            Set
                Me.use_Duplication_ListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Use_Duplication_ListSpecified() As Boolean
            Get
                Return Me.use_Duplication_ListFieldSpecified
            End Get
            Set
                Me.use_Duplication_ListFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Duplicate_in_Depreciation_Book() As String
            Get
                Return Me.duplicate_in_Depreciation_BookField
            End Get
            Set
                Me.duplicate_in_Depreciation_BookField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Appl_from_Item_Entry() As Integer
            Get
                Return Me.appl_from_Item_EntryField
            End Get
            Set
                Me.appl_from_Item_EntryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Appl_from_Item_EntrySpecified() As Boolean
            Get
                Return Me.appl_from_Item_EntryFieldSpecified
            End Get
            Set
                Me.appl_from_Item_EntryFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Appl_to_Item_Entry() As Integer
            Get
                Return Me.appl_to_Item_EntryField
            End Get
            Set
                Me.appl_to_Item_EntryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Appl_to_Item_EntrySpecified() As Boolean
            Get
                Return Me.appl_to_Item_EntryFieldSpecified
            End Get
            Set
                Me.appl_to_Item_EntryFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Auto_Acc_Group() As String
            Get
                Return Me.auto_Acc_GroupField
            End Get
            Set
                Me.auto_Acc_GroupField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Periodic_Template_Code() As String
            Get
                Return Me.periodic_Template_CodeField
            End Get
            Set
                Me.periodic_Template_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Periodic_Starting_Date() As Date
            Get
                ' Uses the same date-only mapping as FA_Posting_Date: times are discarded when the
                ' value goes to XML.
                Return Me.periodic_Starting_DateField
            End Get
            Set
                Me.periodic_Starting_DateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Periodic_Starting_DateSpecified() As Boolean
            Get
                Return Me.periodic_Starting_DateFieldSpecified
            End Get
            Set
                Me.periodic_Starting_DateFieldSpecified = value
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
        <System.Xml.Serialization.XmlElementAttribute("ShortcutDimCode[3]")>  _
        Public Property ShortcutDimCode3() As String
            Get
                ' XmlElement maps this property to the element named with a bracketed index 3,
                ' which a property name cannot contain. Renaming the attribute's element name
                ' changes what the service receives, while renaming the property alone does not.
                Return Me.shortcutDimCode3Field
            End Get
            Set
                ' Plain string store. Like the other dimension codes it has no Specified flag and
                ' is omitted when Nothing.
                Me.shortcutDimCode3Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("ShortcutDimCode[4]")>  _
        Public Property ShortcutDimCode4() As String
            Get
                Return Me.shortcutDimCode4Field
            End Get
            Set
                Me.shortcutDimCode4Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("ShortcutDimCode[5]")>  _
        Public Property ShortcutDimCode5() As String
            Get
                Return Me.shortcutDimCode5Field
            End Get
            Set
                Me.shortcutDimCode5Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("ShortcutDimCode[6]")>  _
        Public Property ShortcutDimCode6() As String
            Get
                Return Me.shortcutDimCode6Field
            End Get
            Set
                Me.shortcutDimCode6Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("ShortcutDimCode[7]")>  _
        Public Property ShortcutDimCode7() As String
            Get
                Return Me.shortcutDimCode7Field
            End Get
            Set
                Me.shortcutDimCode7Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("ShortcutDimCode[8]")>  _
        Public Property ShortcutDimCode8() As String
            Get
                ' The last of the bracket-indexed dimension elements. Each of codes 3 to 8 maps to
                ' its own element name in the same way.
                Return Me.shortcutDimCode8Field
            End Get
            Set
                Me.shortcutDimCode8Field = value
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
        Public Property Line_No() As Integer
            Get
                ' The line number is returned regardless of Line_NoSpecified. Code that correlates
                ' lines should check the flag to tell a real 0 from an absent element.
                Return Me.line_NoField
            End Get
            Set
                ' Setting Line_No alone does not send it. Line_NoSpecified controls emission.
                Me.line_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Line_NoSpecified() As Boolean
            Get
                Return Me.line_NoFieldSpecified
            End Get
            Set
                ' XmlSerializer sets this to True when a Line_No element was read, which lets
                ' callers detect lines that came back without a number.
                Me.line_NoFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_invoice")>  _
    Public Class Sales_Invoice_Filter
        
        ''' <summary>
        ''' Field selector for one filter entry. It has no Specified partner, so the serializer does
        ''' not gate it on a flag the way it does the line members.
        ''' </summary>
        Private fieldField As Sales_Invoice_Fields
        
        ''' <summary>
        ''' The criteria expression is held as a raw string and never parsed or checked here.
        ''' Nothing omits the element, and any other string is sent verbatim.
        ''' </summary>
        Private criteriaField As String
        
        '''<remarks/>
        Public Property Field() As Sales_Invoice_Fields
            Get
                ' Getter returns the selector as stored; no default field is substituted when none
                ' was assigned.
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
                ' Assignment replaces the criteria without validation, so a malformed expression
                ' only surfaces as a failure from the service call.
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
        ''' Receives the results array from the finished asynchronous call. Result reads only index
        ''' 0, which holds the operation's return value.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code inside this assembly can construct these arguments. The array
        ''' reference is stored as is, without being copied.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base constructor records the error, the cancellation flag and the caller's state
            ' object. RaiseExceptionIfNecessary later consults the first two.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Sales_Invoice
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping the stored
                ' error if one exists, or an InvalidOperationException if the call was cancelled.
                ' Result therefore never hands back data from a failed or cancelled call.
                Me.RaiseExceptionIfNecessary
                ' Option Strict On requires the explicit CType. A Nothing element comes back as
                ' Nothing, and an element of any other type throws InvalidCastException.
                Return CType(Me.results(0),Sales_Invoice)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ReadByRecIdCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same storage role as in ReadCompletedEventArgs: element 0 of this array is the single
        ''' record read by its record id.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Constructor stores the three AsyncCompletedEventArgs values through MyBase and keeps the
        ''' results array for the Result getter.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Sales_Invoice
            Get
                ' The error or cancellation check comes first, so reading Result on a failed call
                ' throws instead of returning Nothing.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Sales_Invoice)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ReadMultipleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' For this operation, element 0 is expected to be a Sales_Invoice array, not a single
        ''' record.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Sales_Invoice()
            Get
                ' Accessing Result after an error or cancellation throws. Callers should check
                ' Error and Cancelled first if they want to avoid the exception.
                Me.RaiseExceptionIfNecessary
                ' An array cast: Nothing comes back as Nothing, so callers must guard for it
                ' before iterating. An empty array comes back empty, and an array of another
                ' element type throws InvalidCastException.
                Return CType(Me.results(0),Sales_Invoice())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IsUpdatedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 holds a boxed Boolean answer for the updated check.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on a failed or cancelled call before any unboxing happens.
                Me.RaiseExceptionIfNecessary
                ' CType from Object to Boolean uses VB conversion rules, so a Nothing element
                ' yields False rather than throwing. A missing result is therefore
                ' indistinguishable from a False answer.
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
        
        ''' <summary>
        ''' Element 0 holds the string returned for the key lookup.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Error and cancellation are rethrown before the string is returned.
                Me.RaiseExceptionIfNecessary
                ' Converting a Nothing element to String yields Nothing. Callers must handle a
                ' Nothing record id.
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
        
        ''' <summary>
        ''' Element 0 holds the record as returned after the create operation.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Sales_Invoice() As Sales_Invoice
            Get
                ' Unlike the read-style classes, this exposes the value under the name
                ' Sales_Invoice rather than Result, so handlers must use that property name.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Sales_Invoice)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CreateMultipleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 holds the array of records returned by the multi-record create.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Sales_Invoice_List() As Sales_Invoice()
            Get
                ' Exposed as Sales_Invoice_List. A Nothing element returns Nothing, and an empty
                ' array returns an empty array.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Sales_Invoice())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 holds the record as returned by the update.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Sales_Invoice() As Sales_Invoice
            Get
                ' Rethrows failure first, then casts. The returned object is the one from the
                ' results array, not the one the caller originally sent.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Sales_Invoice)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateMultipleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 holds the array returned by the multi-record update.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Sales_Invoice_List() As Sales_Invoice()
            Get
                ' Same checks as the other list results: error or cancellation throws, and a
                ' wrongly typed element throws InvalidCastException.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Sales_Invoice())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeleteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 holds the boxed Boolean outcome of the delete.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing element converts to False under VB rules, so an absent outcome reads
                ' the same as a reported False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Delete_SalesLinesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 holds the boxed Boolean outcome of deleting sales lines.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' The error or cancellation check precedes the Boolean conversion, so a failed
                ' call throws rather than reporting False.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
