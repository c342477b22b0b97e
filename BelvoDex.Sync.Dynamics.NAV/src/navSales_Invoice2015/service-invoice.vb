' Defines the XML-serializable data shapes for a sales invoice page web service.
' Sales_Invoice_Line carries one line's item, pricing, discount, job, fixed-asset, dimension and
' total values. Sales_Invoice_Filter pairs a field choice with a criteria string. A family of
' event-argument classes delivers the outcome of asynchronous read, create, update, delete and
' related calls. The line and filter classes only store values, and XmlSerializer reads and writes
' them through their public properties; each Decimal, Integer, Boolean and Date property of the
' line, plus Type and IC_Partner_Ref_Type, has a Specified partner that decides whether its
' element is written at all. Each event-argument class keeps the results array from the async
' completion path, and its accessor first rethrows any recorded error or cancellation and then
' casts slot 0 to the expected type.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navSales_Invoice2015
	
	''' <summary>
	''' Holds one invoice line as private fields behind pass-through properties, with
	''' XmlTypeAttribute tying the type to the page schema namespace for XmlSerializer. No setter
	''' validates, converts or cross-checks anything, so amounts, quantities and totals can disagree
	''' freely. Serializable also allows runtime serialization of the same fields, and
	''' DebuggerStepThrough makes the debugger step over these accessors instead of into them.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
	 System.SerializableAttribute(),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code"),  _
	 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_invoice")>  _
	Public Class Sales_Invoice_Line
		
		''' <summary>
		''' Backing store for Key. It is a String with no Specified partner, so XmlSerializer writes
		''' it whenever it is not Nothing and omits it when Nothing.
		''' </summary>
		Private keyField As String
		
		''' <summary>
		''' Value behind the Type property. It is written only while typeFieldSpecified is True, so
		''' assigning Type without raising the flag sends no Type element at all.
		''' </summary>
		Private typeField As Type
		
		''' <summary>
		''' Presence flag for Type. XmlSerializer checks it before writing Type and sets it to True
		''' when a Type element is read, which lets callers tell a sent default from a missing
		''' value.
		''' </summary>
		Private typeFieldSpecified As Boolean
		
		Private noField As String
		
		Private cross_Reference_NoField As String
		
		Private iC_Partner_CodeField As String
		
		''' <summary>
		''' Same value-plus-flag arrangement as Type: iC_Partner_Ref_TypeFieldSpecified below gates
		''' whether this value goes out.
		''' </summary>
		Private iC_Partner_Ref_TypeField As IC_Partner_Ref_Type
		
		Private iC_Partner_Ref_TypeFieldSpecified As Boolean
		
		Private iC_Partner_ReferenceField As String
		
		Private variant_CodeField As String
		
		''' <summary>
		''' Booleans need a flag too. Without nonstockFieldSpecified, an explicit False and an
		''' omitted element would both leave this field False and be indistinguishable after
		''' reading.
		''' </summary>
		Private nonstockField As Boolean
		
		Private nonstockFieldSpecified As Boolean
		
		Private vAT_Prod_Posting_GroupField As String
		
		Private gen_Bus_Posting_GroupField As String
		
		Private descriptionField As String
		
		Private return_Reason_CodeField As String
		
		Private location_CodeField As String
		
		Private bin_CodeField As String
		
		''' <summary>
		''' Quantity set to 5 with quantityFieldSpecified left False produces no Quantity element.
		''' Set both to send 5; Quantity 0 with the flag True sends an explicit 0.
		''' </summary>
		Private quantityField As Decimal
		
		Private quantityFieldSpecified As Boolean
		
		Private unit_of_Measure_CodeField As String
		
		Private unit_of_MeasureField As String
		
		Private unit_Cost_LCYField As Decimal
		
		Private unit_Cost_LCYFieldSpecified As Boolean
		
		Private priceExistsField As Boolean
		
		Private priceExistsFieldSpecified As Boolean
		
		Private unit_PriceField As Decimal
		
		Private unit_PriceFieldSpecified As Boolean
		
		''' <summary>
		''' Stored exactly as assigned. Nothing in this class derives it from quantity, unit price
		''' or discount fields, so a caller that changes one must set the others itself if they must
		''' agree.
		''' </summary>
		Private line_AmountField As Decimal
		
		Private line_AmountFieldSpecified As Boolean
		
		Private lineDiscExistsField As Boolean
		
		Private lineDiscExistsFieldSpecified As Boolean
		
		''' <summary>
		''' No range check: a percent below 0 or above 100 is stored and, with its flag raised, sent
		''' unchanged.
		''' </summary>
		Private line_Discount_PercentField As Decimal
		
		Private line_Discount_PercentFieldSpecified As Boolean
		
		Private line_Discount_AmountField As Decimal
		
		Private line_Discount_AmountFieldSpecified As Boolean
		
		Private allow_Invoice_DiscField As Boolean
		
		Private allow_Invoice_DiscFieldSpecified As Boolean
		
		''' <summary>
		''' Separate from invoice_Discount_AmountField further down. Setting one never touches the
		''' other, and each has its own Specified flag.
		''' </summary>
		Private inv_Discount_AmountField As Decimal
		
		Private inv_Discount_AmountFieldSpecified As Boolean
		
		Private allow_Item_Charge_AssignmentField As Boolean
		
		Private allow_Item_Charge_AssignmentFieldSpecified As Boolean
		
		''' <summary>
		''' qty_to_AssignField and qty_AssignedField are independent Decimals. No rule here keeps
		''' one within the other.
		''' </summary>
		Private qty_to_AssignField As Decimal
		
		Private qty_to_AssignFieldSpecified As Boolean
		
		Private qty_AssignedField As Decimal
		
		Private qty_AssignedFieldSpecified As Boolean
		
		Private job_NoField As String
		
		Private job_Task_NoField As String
		
		''' <summary>
		''' Integer paired with a flag. With the flag unset it stays 0 and is omitted, so a 0
		''' reaches the service only when job_Contract_Entry_NoFieldSpecified is True.
		''' </summary>
		Private job_Contract_Entry_NoField As Integer
		
		Private job_Contract_Entry_NoFieldSpecified As Boolean
		
		Private work_Type_CodeField As String
		
		Private blanket_Order_NoField As String
		
		Private blanket_Order_Line_NoField As Integer
		
		Private blanket_Order_Line_NoFieldSpecified As Boolean
		
		''' <summary>
		''' Held as a full Date, but the FA_Posting_Date property serializes it as an xs:date. Any
		''' time of day is dropped on output: a value at 14:30 on some day is sent as that day
		''' alone.
		''' </summary>
		Private fA_Posting_DateField As Date
		
		Private fA_Posting_DateFieldSpecified As Boolean
		
		Private depr_until_FA_Posting_DateField As Boolean
		
		Private depr_until_FA_Posting_DateFieldSpecified As Boolean
		
		Private depreciation_Book_CodeField As String
		
		''' <summary>
		''' Boolean with its own presence flag. Like the other flagged Booleans, False is sent only
		''' when use_Duplication_ListFieldSpecified is True.
		''' </summary>
		Private use_Duplication_ListField As Boolean
		
		Private use_Duplication_ListFieldSpecified As Boolean
		
		Private duplicate_in_Depreciation_BookField As String
		
		''' <summary>
		''' Entry numbers in both directions are plain Integers. Nothing here checks that they refer
		''' to existing entries or that only one is set.
		''' </summary>
		Private appl_from_Item_EntryField As Integer
		
		Private appl_from_Item_EntryFieldSpecified As Boolean
		
		Private appl_to_Item_EntryField As Integer
		
		Private appl_to_Item_EntryFieldSpecified As Boolean
		
		Private auto_Acc_GroupField As String
		
		Private periodic_Template_CodeField As String
		
		''' <summary>
		''' Date-only on the wire like fA_Posting_DateField, and gated by
		''' periodic_Starting_DateFieldSpecified.
		''' </summary>
		Private periodic_Starting_DateField As Date
		
		Private periodic_Starting_DateFieldSpecified As Boolean
		
		Private shortcut_Dimension_1_CodeField As String
		
		Private shortcut_Dimension_2_CodeField As String
		
		''' <summary>
		''' Backing store for the third numbered dimension code. Its element name comes from the
		''' attribute on ShortcutDimCode3, not from this field or the property name.
		''' </summary>
		Private shortcutDimCode3Field As String
		
		Private shortcutDimCode4Field As String
		
		Private shortcutDimCode5Field As String
		
		Private shortcutDimCode6Field As String
		
		Private shortcutDimCode7Field As String
		
		Private shortcutDimCode8Field As String
		
		Private document_NoField As String
		
		''' <summary>
		''' Line number paired with line_NoFieldSpecified. When the flag is False the element is
		''' omitted rather than sent as 0.
		''' </summary>
		Private line_NoField As Integer
		
		Private line_NoFieldSpecified As Boolean
		
		Private invoice_Discount_AmountField As Decimal
		
		Private invoice_Discount_AmountFieldSpecified As Boolean
		
		Private invoice_Disc_PctField As Decimal
		
		Private invoice_Disc_PctFieldSpecified As Boolean
		
		''' <summary>
		''' Invoice-level totals carried on each line object. Nothing here sums lines into them, so
		''' they hold only what was read or assigned, each gated by its own flag.
		''' </summary>
		Private total_Amount_Excl_VATField As Decimal
		
		Private total_Amount_Excl_VATFieldSpecified As Boolean
		
		Private total_VAT_AmountField As Decimal
		
		Private total_VAT_AmountFieldSpecified As Boolean
		
		Private total_Amount_Incl_VATField As Decimal
		
		Private total_Amount_Incl_VATFieldSpecified As Boolean
		
		''' <summary>
		''' String with no presence flag, unlike the numeric totals above. Nothing omits it, and any
		''' other value is written as given.
		''' </summary>
		Private refreshTotalsField As String
		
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
				' XmlIgnore keeps the flag itself out of the XML. XmlSerializer still uses it
				' through the XxxSpecified naming rule to decide whether Type is written and to
				' record whether Type was read.
				Return Me.typeFieldSpecified
			End Get
			Set
				' Clearing this after reading makes a later serialize skip Type, even though
				' typeField still holds the value that was read.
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
				Return Me.quantityField
			End Get
			Set
				' The setter stores any Decimal, including negative or fractional quantities. It
				' leaves QuantitySpecified unchanged, so the value and the flag must be set
				' together to send it.
				Me.quantityField = value
			End Set
		End Property
		
		'''<remarks/>
		<System.Xml.Serialization.XmlIgnoreAttribute()>  _
		Public Property QuantitySpecified() As Boolean
			Get
				' True after reading only when a Quantity element was present. A Quantity of 0
				' with this False means no quantity was supplied.
				Return Me.quantityFieldSpecified
			End Get
			Set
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
				' Assigning a price does not raise Unit_PriceSpecified; a caller that forgets the
				' flag sends a line without a price element.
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
				' The attribute on this property, not the field type, fixes the xs:date form.
				' Changing or removing it changes what reaches the wire.
				Return Me.fA_Posting_DateField
			End Get
			Set
				' Assigning a date does not raise FA_Posting_DateSpecified. Without that flag the
				' date, including a default of the first day of year 1, is not sent.
				Me.fA_Posting_DateField = value
			End Set
		End Property
		
		'''<remarks/>
		<System.Xml.Serialization.XmlIgnoreAttribute()>  _
		Public Property FA_Posting_DateSpecified() As Boolean
			Get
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
				' The attribute names the element ShortcutDimCode[3], a name no property could
				' take. Renaming the property keeps the element name, while editing the attribute
				' changes it.
				Return Me.shortcutDimCode3Field
			End Get
			Set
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
				Return Me.line_NoField
			End Get
			Set
				' Stored without a uniqueness or ordering check across lines. Line_NoSpecified
				' must also be True for the number to be sent.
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
				Me.line_NoFieldSpecified = value
			End Set
		End Property
		
		'''<remarks/>
		Public Property Invoice_Discount_Amount() As Decimal
			Get
				Return Me.invoice_Discount_AmountField
			End Get
			Set
				Me.invoice_Discount_AmountField = value
			End Set
		End Property
		
		'''<remarks/>
		<System.Xml.Serialization.XmlIgnoreAttribute()>  _
		Public Property Invoice_Discount_AmountSpecified() As Boolean
			Get
				Return Me.invoice_Discount_AmountFieldSpecified
			End Get
			Set
				Me.invoice_Discount_AmountFieldSpecified = value
			End Set
		End Property
		
		'''<remarks/>
		Public Property Invoice_Disc_Pct() As Decimal
			Get
				Return Me.invoice_Disc_PctField
			End Get
			Set
				Me.invoice_Disc_PctField = value
			End Set
		End Property
		
		'''<remarks/>
		<System.Xml.Serialization.XmlIgnoreAttribute()>  _
		Public Property Invoice_Disc_PctSpecified() As Boolean
			Get
				Return Me.invoice_Disc_PctFieldSpecified
			End Get
			Set
				Me.invoice_Disc_PctFieldSpecified = value
			End Set
		End Property
		
		'''<remarks/>
		Public Property Total_Amount_Excl_VAT() As Decimal
			Get
				Return Me.total_Amount_Excl_VATField
			End Get
			Set
				Me.total_Amount_Excl_VATField = value
			End Set
		End Property
		
		'''<remarks/>
		<System.Xml.Serialization.XmlIgnoreAttribute()>  _
		Public Property Total_Amount_Excl_VATSpecified() As Boolean
			Get
				Return Me.total_Amount_Excl_VATFieldSpecified
			End Get
			Set
				Me.total_Amount_Excl_VATFieldSpecified = value
			End Set
		End Property
		
		'''<remarks/>
		Public Property Total_VAT_Amount() As Decimal
			Get
				Return Me.total_VAT_AmountField
			End Get
			Set
				Me.total_VAT_AmountField = value
			End Set
		End Property
		
		'''<remarks/>
		<System.Xml.Serialization.XmlIgnoreAttribute()>  _
		Public Property Total_VAT_AmountSpecified() As Boolean
			Get
				Return Me.total_VAT_AmountFieldSpecified
			End Get
			Set
				Me.total_VAT_AmountFieldSpecified = value
			End Set
		End Property
		
		'''<remarks/>
		Public Property Total_Amount_Incl_VAT() As Decimal
			Get
				Return Me.total_Amount_Incl_VATField
			End Get
			Set
				Me.total_Amount_Incl_VATField = value
			End Set
		End Property
		
		'''<remarks/>
		<System.Xml.Serialization.XmlIgnoreAttribute()>  _
		Public Property Total_Amount_Incl_VATSpecified() As Boolean
			Get
				Return Me.total_Amount_Incl_VATFieldSpecified
			End Get
			Set
				Me.total_Amount_Incl_VATFieldSpecified = value
			End Set
		End Property
		
		'''<remarks/>
		Public Property RefreshTotals() As String
			Get
				' Returned exactly as stored. No logic here reacts to its value or recalculates
				' the totals above.
				Return Me.refreshTotalsField
			End Get
			Set
				Me.refreshTotalsField = value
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
		''' The filter's field choice. Unlike the line's flagged properties, it has no Specified
		''' partner, so a flag never gates its presence.
		''' </summary>
		Private fieldField As Sales_Invoice_Fields
		
		''' <summary>
		''' Criteria text stored as given. Nothing here parses or checks its syntax, and Nothing
		''' omits the element.
		''' </summary>
		Private criteriaField As String
		
		'''<remarks/>
		Public Property Field() As Sales_Invoice_Fields
			Get
				Return Me.fieldField
			End Get
			Set
				' No check ties the chosen field to the criteria text. Any pairing is stored.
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
		''' Results array handed over by the async completion path. Only slot 0 is ever read,
		''' through Result.
		''' </summary>
		Private results() As Object
		
		''' <summary>
		''' Friend limits construction to this assembly. The array reference is kept as given, not
		''' copied, so later changes to that array show through Result.
		''' </summary>
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			' The base constructor records the error, cancellation flag and caller state that
			' RaiseExceptionIfNecessary checks later.
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As Sales_Invoice
			Get
				' Checked before touching results. If Error is set, the base class throws a
				' TargetInvocationException wrapping it; if Cancelled, it throws an
				' InvalidOperationException. Either way a failed call never reaches the cast.
				Me.RaiseExceptionIfNecessary
				' Casts slot 0 to Sales_Invoice. A Nothing slot yields Nothing, a Nothing or empty
				' results array throws on access, and an object of another type throws
				' InvalidCastException.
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
		
		Private results() As Object
		
		''' <summary>
		''' Same construction as ReadCompletedEventArgs: the base records status, and the array is
		''' kept by reference.
		''' </summary>
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As Sales_Invoice
			Get
				' Error and cancellation are surfaced first, so callers must read Result inside a
				' Try block or check Error beforehand.
				Me.RaiseExceptionIfNecessary
				' Only the single record in slot 0 is returned. A Nothing slot returns Nothing,
				' not an exception.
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
		
		Private results() As Object
		
		''' <summary>
		''' The array received here is the outer results array; the invoice array itself sits inside
		''' it at slot 0.
		''' </summary>
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As Sales_Invoice()
			Get
				Me.RaiseExceptionIfNecessary
				' Slot 0 holds the whole invoice array, and the cast returns that array reference.
				' Nothing therefore means no array was delivered, which differs from an empty
				' array of zero invoices.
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
		
		Private results() As Object
		
		''' <summary>
		''' Same pattern as the other event arguments: status goes to the base class, and the
		''' results array is kept by reference.
		''' </summary>
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As Boolean
			Get
				Me.RaiseExceptionIfNecessary
				' Under Option Strict Off, converting a Nothing slot to Boolean gives False, so a
				' missing value reads as False rather than failing.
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
		''' Same construction as the other event arguments, kept by reference.
		''' </summary>
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				' String cast of slot 0. A Nothing slot stays Nothing, so callers should check for
				' it before using the returned value.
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
		
		''' <summary>
		''' Same construction as the other event arguments; slot 0 of the kept array holds the
		''' returned invoice.
		''' </summary>
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Sales_Invoice() As Sales_Invoice
			Get
				' The accessor is named Sales_Invoice rather than Result but keeps the same order:
				' it rethrows a recorded error or cancellation first, then casts.
				Me.RaiseExceptionIfNecessary
				' Returns the invoice object placed in slot 0 by the completion path, as
				' delivered.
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
		
		Private results() As Object
		
		''' <summary>
		''' Same construction as CreateCompletedEventArgs, but slot 0 holds an array of invoices.
		''' </summary>
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Sales_Invoice_List() As Sales_Invoice()
			Get
				' Named Sales_Invoice_List, but like the single-record accessors it checks error
				' and cancellation before the cast.
				Me.RaiseExceptionIfNecessary
				' Array cast of slot 0. Nothing yields Nothing, and any non-array value throws
				' InvalidCastException.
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
		
		Private results() As Object
		
		''' <summary>
		''' Same construction as the other event arguments.
		''' </summary>
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Sales_Invoice() As Sales_Invoice
			Get
				' Error and cancellation are rethrown before the updated invoice is read, matching
				' the create accessor.
				Me.RaiseExceptionIfNecessary
				' Returns the single invoice from slot 0. Nothing is not replaced with an empty
				' record.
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
		
		Private results() As Object
		
		''' <summary>
		''' Same construction as the other event arguments.
		''' </summary>
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Sales_Invoice_List() As Sales_Invoice()
			Get
				Me.RaiseExceptionIfNecessary
				' Same array cast as CreateMultipleCompletedEventArgs. The returned array is the
				' one in slot 0, not a copy.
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
		
		Private results() As Object
		
		''' <summary>
		''' Same construction as the other event arguments.
		''' </summary>
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As Boolean
			Get
				' A failed or cancelled delete throws here instead of returning False, so False
				' only arrives from a completed call.
				Me.RaiseExceptionIfNecessary
				' A Nothing slot converts to False under Option Strict Off, matching
				' IsUpdatedCompletedEventArgs.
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
		
		Private results() As Object
		
		''' <summary>
		''' Same construction as the other event arguments.
		''' </summary>
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		'''<remarks/>
		Public ReadOnly Property Result() As Boolean
			Get
				' The rethrow-before-cast order is the same as DeleteCompletedEventArgs, so errors
				' surface as exceptions here too.
				Me.RaiseExceptionIfNecessary
				' Boolean conversion of slot 0. Nothing reads as False, and a value that cannot
				' convert to Boolean throws.
				Return CType(Me.results(0),Boolean)
			End Get
		End Property
	End Class
	
End Namespace
