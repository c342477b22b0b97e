Namespace navItem_Card_BC365
    
    ''' <summary>
    ''' Record for one item card, read and written in the page service's XML namespace. Every
    ''' element of this type is matched against the service's messages by that namespace string, so
    ''' changing it breaks both reading and writing. Boolean, Decimal, Date and the
    ''' enumeration-style members cannot hold Nothing, so each has a companion Specified flag that
    ''' XmlSerializer consults. When the flag is False the element is left out of the outgoing XML.
    ''' When an incoming message carries the element, the flag is set to True. String members have
    ''' no flag: Nothing leaves the element out. The class holds no locking, so one instance should
    ''' not be changed from several threads at once.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")>  _
    Public Class Item_Card
        
        ''' <summary>
        ''' Key is stored as an opaque string. Nothing here builds, parses or checks it, and it is
        ''' sent whenever it is not Nothing.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' No, like every String member, has no Specified partner. Nothing omits the element, while
        ''' an empty string is written as an empty element, so the two are not interchangeable when
        ''' sending.
        ''' </summary>
        Private noField As String
        
        ''' <summary>
        ''' Description is kept exactly as assigned, including surrounding spaces. XmlSerializer
        ''' escapes characters such as &amp; and &lt; when it writes the element, so callers assign
        ''' the raw text and do no escaping of their own.
        ''' </summary>
        Private descriptionField As String
        
        ''' <summary>
        ''' Description_2 is stored apart from Description. Nothing here splits a long Description
        ''' across the two or joins them on reading, so each is sent and received on its own.
        ''' </summary>
        Private description_2Field As String
        
        ''' <summary>
        ''' The flag, not the value, decides whether Blocked is written. A new instance starts with
        ''' both False, so an untouched Blocked is never sent as False by accident.
        ''' </summary>
        Private blockedField As Boolean
        
        ''' <summary>
        ''' Starts False on a new instance. Only two things change it: the caller, through
        ''' BlockedSpecified, or XmlSerializer, when a response contains a Blocked element.
        ''' Assigning Blocked itself leaves it alone.
        ''' </summary>
        Private blockedFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds the value behind the Type property. Until it is assigned or read from a response,
        ''' it keeps the default of its type, and that default is written only if TypeSpecified is
        ''' also True.
        ''' </summary>
        Private typeField As Type
        
        ''' <summary>
        ''' Flag for Type, paired by name in the same way as the Blocked pair. While it is False,
        ''' the Type element stays out of the message whatever typeField holds.
        ''' </summary>
        Private typeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Base_Unit_of_Measure is free text. Nothing here compares it with Sales_Unit_of_Measure,
        ''' Purch_Unit_of_Measure or Put_away_Unit_of_Measure_Code, so all four may differ or agree
        ''' as the caller sets them.
        ''' </summary>
        Private base_Unit_of_MeasureField As String
        
        ''' <summary>
        ''' A Date field starts at Date.MinValue and has no null form. Only
        ''' Last_Date_ModifiedSpecified tells an absent date apart from that default.
        ''' </summary>
        Private last_Date_ModifiedField As Date
        
        ''' <summary>
        ''' XmlSerializer sets this True when a response carries Last_Date_Modified. If a record's
        ''' values are copied into a new instance without this flag, the date is dropped from the
        ''' next send.
        ''' </summary>
        Private last_Date_ModifiedFieldSpecified As Boolean
        
        ''' <summary>
        ''' GTIN is held as text rather than a number, so a value such as "00012345" keeps its
        ''' leading zeros. No length or check-digit test is made here.
        ''' </summary>
        Private gTINField As String
        
        ''' <summary>
        ''' Item_Category_Code and Service_Item_Group are codes sent verbatim. Nothing here looks
        ''' them up or checks that they exist.
        ''' </summary>
        Private item_Category_CodeField As String
        
        Private service_Item_GroupField As String
        
        ''' <summary>
        ''' The value for Automatic_Ext_Texts. A False here reaches the service only when
        ''' automatic_Ext_TextsFieldSpecified, two fields below, is True.
        ''' </summary>
        Private automatic_Ext_TextsField As Boolean
        
        Private automatic_Ext_TextsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Common_Item_No and Shelf_No are plain strings. No format, trimming or case change is
        ''' applied to them.
        ''' </summary>
        Private common_Item_NoField As String
        
        Private shelf_NoField As String
        
        ''' <summary>
        ''' Created_From_Nonstock_Item and its flag follow the same pairing as Blocked.
        ''' </summary>
        Private created_From_Nonstock_ItemField As Boolean
        
        Private created_From_Nonstock_ItemFieldSpecified As Boolean
        
        ''' <summary>
        ''' Search_Description is stored separately from Description. Changing Description here does
        ''' not refresh it.
        ''' </summary>
        Private search_DescriptionField As String
        
        ''' <summary>
        ''' Quantities are Decimal, so fractional values such as 2.5 survive the round trip exactly.
        ''' After a read, 0 with InventorySpecified False means the element was missing, not that
        ''' the stock is zero.
        ''' </summary>
        Private inventoryField As Decimal
        
        ''' <summary>
        ''' Flag for Inventory. A new instance has it False, so a record built by hand sends no
        ''' stock figure unless the caller sets this flag.
        ''' </summary>
        Private inventoryFieldSpecified As Boolean
        
        ''' <summary>
        ''' Each Qty_on_ quantity from here down to Qty_on_Asm_Component has its own flag. Clearing
        ''' one flag leaves the others as they were, so after a read each flag must be cleared
        ''' separately.
        ''' </summary>
        Private qty_on_Purch_OrderField As Decimal
        
        Private qty_on_Purch_OrderFieldSpecified As Boolean
        
        Private qty_on_Prod_OrderField As Decimal
        
        Private qty_on_Prod_OrderFieldSpecified As Boolean
        
        Private qty_on_Component_LinesField As Decimal
        
        Private qty_on_Component_LinesFieldSpecified As Boolean
        
        Private qty_on_Sales_OrderField As Decimal
        
        Private qty_on_Sales_OrderFieldSpecified As Boolean
        
        Private qty_on_Service_OrderField As Decimal
        
        Private qty_on_Service_OrderFieldSpecified As Boolean
        
        Private qty_on_Job_OrderField As Decimal
        
        Private qty_on_Job_OrderFieldSpecified As Boolean
        
        Private qty_on_Assembly_OrderField As Decimal
        
        Private qty_on_Assembly_OrderFieldSpecified As Boolean
        
        Private qty_on_Asm_ComponentField As Decimal
        
        Private qty_on_Asm_ComponentFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds the StockoutWarningDefaultYes setting. The field's type has the same name as the
        ''' property that exposes it.
        ''' </summary>
        Private stockoutWarningDefaultYesField As StockoutWarningDefaultYes
        
        Private stockoutWarningDefaultYesFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same arrangement as the stockout field above, here for PreventNegInventoryDefaultYes.
        ''' </summary>
        Private preventNegInventoryDefaultYesField As PreventNegInventoryDefaultYes
        
        Private preventNegInventoryDefaultYesFieldSpecified As Boolean
        
        ''' <summary>
        ''' Net_Weight, Gross_Weight and Unit_Volume are Decimals with no unit attached. Nothing
        ''' converts or compares them, so a gross weight of 1.2 set below a net weight of 1.5 is
        ''' kept and sent as given.
        ''' </summary>
        Private net_WeightField As Decimal
        
        Private net_WeightFieldSpecified As Boolean
        
        Private gross_WeightField As Decimal
        
        Private gross_WeightFieldSpecified As Boolean
        
        Private unit_VolumeField As Decimal
        
        Private unit_VolumeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Value behind Costing_Method. It keeps its type's default until it is assigned or read,
        ''' and costing_MethodFieldSpecified decides whether it is written.
        ''' </summary>
        Private costing_MethodField As Costing_Method
        
        Private costing_MethodFieldSpecified As Boolean
        
        ''' <summary>
        ''' Standard_Cost, Unit_Cost and Last_Direct_Cost are stored independently. None is computed
        ''' from another in this class, so changing Unit_Cost leaves Standard_Cost as it was.
        ''' </summary>
        Private standard_CostField As Decimal
        
        Private standard_CostFieldSpecified As Boolean
        
        Private unit_CostField As Decimal
        
        Private unit_CostFieldSpecified As Boolean
        
        ''' <summary>
        ''' The indirect cost share as carried in the message, with its own flag below. It takes no
        ''' part in any cost calculation here.
        ''' </summary>
        Private indirect_Cost_PercentField As Decimal
        
        Private indirect_Cost_PercentFieldSpecified As Boolean
        
        Private last_Direct_CostField As Decimal
        
        Private last_Direct_CostFieldSpecified As Boolean
        
        ''' <summary>
        ''' Net_Invoiced_Qty is a Decimal like the other quantities, so a fractional value such as
        ''' 0.75 is kept exactly.
        ''' </summary>
        Private net_Invoiced_QtyField As Decimal
        
        Private net_Invoiced_QtyFieldSpecified As Boolean
        
        ''' <summary>
        ''' Cost_is_Adjusted and Cost_is_Posted_to_G_L each have a separate flag. Setting one flag
        ''' has no effect on the other.
        ''' </summary>
        Private cost_is_AdjustedField As Boolean
        
        Private cost_is_AdjustedFieldSpecified As Boolean
        
        Private cost_is_Posted_to_G_LField As Boolean
        
        Private cost_is_Posted_to_G_LFieldSpecified As Boolean
        
        ''' <summary>
        ''' Text only, with no flag: Nothing omits it, and an empty string writes an empty element.
        ''' </summary>
        Private specialPurchPricesAndDiscountsTxtField As String
        
        ''' <summary>
        ''' The posting group codes from here to Inventory_Posting_Group are plain strings. No
        ''' combination of them is checked here.
        ''' </summary>
        Private gen_Prod_Posting_GroupField As String
        
        Private vAT_Prod_Posting_GroupField As String
        
        Private inventory_Posting_GroupField As String
        
        ''' <summary>
        ''' Default_Deferral_Template_Code, Tariff_No and Country_Region_of_Origin_Code are passed
        ''' through as text without lookup.
        ''' </summary>
        Private default_Deferral_Template_CodeField As String
        
        Private tariff_NoField As String
        
        Private country_Region_of_Origin_CodeField As String
        
        ''' <summary>
        ''' Value behind Unit_Price. A 0 with its flag True sends an explicit zero price, while a 0
        ''' with the flag False sends no price element at all.
        ''' </summary>
        Private unit_PriceField As Decimal
        
        Private unit_PriceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds CalcUnitPriceExclVAT as received or assigned. It is not recalculated when
        ''' Unit_Price or Price_Includes_VAT changes.
        ''' </summary>
        Private calcUnitPriceExclVATField As Decimal
        
        Private calcUnitPriceExclVATFieldSpecified As Boolean
        
        Private price_Includes_VATField As Boolean
        
        Private price_Includes_VATFieldSpecified As Boolean
        
        ''' <summary>
        ''' Value behind Price_Profit_Calculation. It is written only when the flag below is True.
        ''' </summary>
        Private price_Profit_CalculationField As Price_Profit_Calculation
        
        Private price_Profit_CalculationFieldSpecified As Boolean
        
        ''' <summary>
        ''' Value behind Profit_Percent. A zero percentage and an absent one are told apart only by
        ''' profit_PercentFieldSpecified.
        ''' </summary>
        Private profit_PercentField As Decimal
        
        Private profit_PercentFieldSpecified As Boolean
        
        ''' <summary>
        ''' Text with no flag, carried verbatim in both directions.
        ''' </summary>
        Private specialPricesAndDiscountsTxtField As String
        
        ''' <summary>
        ''' Value behind Allow_Invoice_Disc. Its default of False is written only when the flag
        ''' below is True.
        ''' </summary>
        Private allow_Invoice_DiscField As Boolean
        
        Private allow_Invoice_DiscFieldSpecified As Boolean
        
        ''' <summary>
        ''' Item_Disc_Group and Sales_Unit_of_Measure are codes stored as text with no lookup.
        ''' </summary>
        Private item_Disc_GroupField As String
        
        Private sales_Unit_of_MeasureField As String
        
        ''' <summary>
        ''' Sales_Blocked is separate from Blocked and Purchasing_Blocked. Setting one leaves the
        ''' other two, and all three flags, untouched.
        ''' </summary>
        Private sales_BlockedField As Boolean
        
        Private sales_BlockedFieldSpecified As Boolean
        
        ''' <summary>
        ''' A user ID held as a string and sent verbatim. No lookup or format check is done here.
        ''' </summary>
        Private application_Wksh_User_IDField As String
        
        Private vAT_Bus_Posting_Gr_PriceField As String
        
        ''' <summary>
        ''' Value behind Replenishment_System, paired with the flag on the next field.
        ''' </summary>
        Private replenishment_SystemField As Replenishment_System
        
        Private replenishment_SystemFieldSpecified As Boolean
        
        ''' <summary>
        ''' Lead_Time_Calculation is held as text. The same goes for Dampener_Period,
        ''' Safety_Lead_Time, Lot_Accumulation_Period, Rescheduling_Period, Time_Bucket and
        ''' Expiration_Calculation. This class does no parsing or validation of them, so a malformed
        ''' value is first noticed, if at all, by the service.
        ''' </summary>
        Private lead_Time_CalculationField As String
        
        ''' <summary>
        ''' Vendor_No and Vendor_Item_No are independent strings. Nothing here checks that the
        ''' vendor item belongs to the vendor.
        ''' </summary>
        Private vendor_NoField As String
        
        Private vendor_Item_NoField As String
        
        Private purch_Unit_of_MeasureField As String
        
        ''' <summary>
        ''' Purchasing_Blocked follows the Blocked pairing, with its own flag below.
        ''' </summary>
        Private purchasing_BlockedField As Boolean
        
        Private purchasing_BlockedFieldSpecified As Boolean
        
        ''' <summary>
        ''' Value behind Manufacturing_Policy. Its flag below decides whether it is written.
        ''' </summary>
        Private manufacturing_PolicyField As Manufacturing_Policy
        
        Private manufacturing_PolicyFieldSpecified As Boolean
        
        ''' <summary>
        ''' Routing_No and Production_BOM_No are references held as text. Nothing here resolves
        ''' them.
        ''' </summary>
        Private routing_NoField As String
        
        Private production_BOM_NoField As String
        
        ''' <summary>
        ''' Value behind Rounding_Precision. A fractional step such as 0.01 is kept exactly, as a
        ''' Decimal.
        ''' </summary>
        Private rounding_PrecisionField As Decimal
        
        Private rounding_PrecisionFieldSpecified As Boolean
        
        ''' <summary>
        ''' Value behind Flushing_Method, written only with its flag set.
        ''' </summary>
        Private flushing_MethodField As Flushing_Method
        
        Private flushing_MethodFieldSpecified As Boolean
        
        ''' <summary>
        ''' Overhead_Rate and Scrap_Percent are Decimals carried as given. As with
        ''' Indirect_Cost_Percent, a scrap share of five percent is not converted between 5 and
        ''' 0.05.
        ''' </summary>
        Private overhead_RateField As Decimal
        
        Private overhead_RateFieldSpecified As Boolean
        
        Private scrap_PercentField As Decimal
        
        Private scrap_PercentFieldSpecified As Boolean
        
        ''' <summary>
        ''' Value behind Lot_Size. Its flag is the only thing that tells an absent size from zero.
        ''' </summary>
        Private lot_SizeField As Decimal
        
        Private lot_SizeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Assembly_Policy and Assembly_BOM are stored separately. Nothing here keeps them
        ''' consistent with each other.
        ''' </summary>
        Private assembly_PolicyField As Assembly_Policy
        
        Private assembly_PolicyFieldSpecified As Boolean
        
        Private assembly_BOMField As Boolean
        
        Private assembly_BOMFieldSpecified As Boolean
        
        ''' <summary>
        ''' Value behind Reordering_Policy. The planning quantities further down are neither read
        ''' nor adjusted when it changes.
        ''' </summary>
        Private reordering_PolicyField As Reordering_Policy
        
        Private reordering_PolicyFieldSpecified As Boolean
        
        ''' <summary>
        ''' Value behind Reserve, written only with the flag below True.
        ''' </summary>
        Private reserveField As Reserve
        
        Private reserveFieldSpecified As Boolean
        
        ''' <summary>
        ''' Value behind Order_Tracking_Policy, written only with the flag below True.
        ''' </summary>
        Private order_Tracking_PolicyField As Order_Tracking_Policy
        
        Private order_Tracking_PolicyFieldSpecified As Boolean
        
        ''' <summary>
        ''' Stockkeeping_Unit_Exists is stored like any other Boolean. Setting it here changes only
        ''' this field.
        ''' </summary>
        Private stockkeeping_Unit_ExistsField As Boolean
        
        Private stockkeeping_Unit_ExistsFieldSpecified As Boolean
        
        ''' <summary>
        ''' A text period, held like Lead_Time_Calculation.
        ''' </summary>
        Private dampener_PeriodField As String
        
        Private dampener_QuantityField As Decimal
        
        Private dampener_QuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' Value behind Critical. Its default of False is sent only with the flag below True.
        ''' </summary>
        Private criticalField As Boolean
        
        Private criticalFieldSpecified As Boolean
        
        ''' <summary>
        ''' Safety_Lead_Time is text, while Safety_Stock_Quantity below is a Decimal with a flag.
        ''' </summary>
        Private safety_Lead_TimeField As String
        
        Private safety_Stock_QuantityField As Decimal
        
        Private safety_Stock_QuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' Value behind Include_Inventory, paired with the flag below.
        ''' </summary>
        Private include_InventoryField As Boolean
        
        Private include_InventoryFieldSpecified As Boolean
        
        ''' <summary>
        ''' Lot_Accumulation_Period and Rescheduling_Period are text periods with no flag. Nothing
        ''' omits each one.
        ''' </summary>
        Private lot_Accumulation_PeriodField As String
        
        Private rescheduling_PeriodField As String
        
        ''' <summary>
        ''' Reorder_Point, Reorder_Quantity, Maximum_Inventory and Overflow_Level each have their
        ''' own flag, so any subset of them can be sent, for example only Reorder_Point with the
        ''' other three omitted.
        ''' </summary>
        Private reorder_PointField As Decimal
        
        Private reorder_PointFieldSpecified As Boolean
        
        Private reorder_QuantityField As Decimal
        
        Private reorder_QuantityFieldSpecified As Boolean
        
        Private maximum_InventoryField As Decimal
        
        Private maximum_InventoryFieldSpecified As Boolean
        
        Private overflow_LevelField As Decimal
        
        Private overflow_LevelFieldSpecified As Boolean
        
        ''' <summary>
        ''' Time_Bucket is a text period with no flag.
        ''' </summary>
        Private time_BucketField As String
        
        ''' <summary>
        ''' The minimum, maximum and multiple order quantities each carry their own flag. Sending
        ''' one does not send the others.
        ''' </summary>
        Private minimum_Order_QuantityField As Decimal
        
        Private minimum_Order_QuantityFieldSpecified As Boolean
        
        Private maximum_Order_QuantityField As Decimal
        
        Private maximum_Order_QuantityFieldSpecified As Boolean
        
        Private order_MultipleField As Decimal
        
        Private order_MultipleFieldSpecified As Boolean
        
        ''' <summary>
        ''' The item tracking strings begin here. None has a flag, and none is checked against
        ''' another.
        ''' </summary>
        Private item_Tracking_CodeField As String
        
        Private serial_NosField As String
        
        Private lot_NosField As String
        
        Private expiration_CalculationField As String
        
        ''' <summary>
        ''' Warehouse class, special equipment and put-away codes are held as text without lookup.
        ''' </summary>
        Private warehouse_Class_CodeField As String
        
        Private special_Equipment_CodeField As String
        
        Private put_away_Template_CodeField As String
        
        Private put_away_Unit_of_Measure_CodeField As String
        
        ''' <summary>
        ''' Counting period code, as text. It is not tied to the four dates that follow.
        ''' </summary>
        Private phys_Invt_Counting_Period_CodeField As String
        
        ''' <summary>
        ''' These dates default to Date.MinValue. Each has a flag that alone marks whether the date
        ''' was received or is to be sent.
        ''' </summary>
        Private last_Phys_Invt_DateField As Date
        
        Private last_Phys_Invt_DateFieldSpecified As Boolean
        
        Private last_Counting_Period_UpdateField As Date
        
        Private last_Counting_Period_UpdateFieldSpecified As Boolean
        
        Private next_Counting_Start_DateField As Date
        
        Private next_Counting_Start_DateFieldSpecified As Boolean
        
        Private next_Counting_End_DateField As Date
        
        Private next_Counting_End_DateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Identifier_Code is text with no flag.
        ''' </summary>
        Private identifier_CodeField As String
        
        ''' <summary>
        ''' The Use_Cross_Docking value and its flag close the field list. They are paired in the
        ''' same way as Blocked.
        ''' </summary>
        Private use_Cross_DockingField As Boolean
        
        Private use_Cross_DockingFieldSpecified As Boolean
        
        ''' <summary>
        ''' The setter accepts Nothing and any length. Limits on this value are left to the service.
        ''' </summary>
        Public Property Key() As String
            Get
                ' Returns the stored Key. A Key read from a response stays here until it is
                ' overwritten, so an instance reused for another item still carries the old Key.
                Return Me.keyField
            End Get
            Set
                ' A plain assignment: no event is raised and no other member changes. This holds
                ' for every setter in this class.
                Me.keyField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assigning Nothing removes No from the outgoing message entirely. An empty string instead
        ''' sends an empty element.
        ''' </summary>
        Public Property No() As String
            Get
                ' Returns Nothing until No is assigned or read. A response with an empty No
                ' element gives an empty string instead, which is then written back on the next
                ' send.
                Return Me.noField
            End Get
            Set
                ' Stored as given, including any leading or trailing spaces.
                Me.noField = value
            End Set
        End Property
        
        ''' <summary>
        ''' No element name is given, so XmlSerializer uses the property name. Renaming this
        ''' property renames the element the service sees.
        ''' </summary>
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Serialized under its own property name, independent of Description.
        ''' </summary>
        Public Property Description_2() As String
            Get
                Return Me.description_2Field
            End Get
            Set
                Me.description_2Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assigning Blocked alone does not put it in the message; BlockedSpecified must also be
        ''' True. For example, Blocked = True with BlockedSpecified False sends no Blocked element
        ''' at all.
        ''' </summary>
        Public Property Blocked() As Boolean
            Get
                ' Returns the stored value whether or not BlockedSpecified is True. A False here
                ' may therefore mean that the element was never received.
                Return Me.blockedField
            End Get
            Set
                ' Does not touch BlockedSpecified. Callers set both when the value must be sent.
                Me.blockedField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps this flag from being written as an element of its own. XmlSerializer
        ''' still pairs it with Blocked purely by name, so renaming either property without the
        ''' other silently breaks the pairing. Once that happens, Blocked is always written, even
        ''' when it was never set.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property BlockedSpecified() As Boolean
            Get
                ' True after a read exactly when Blocked was present in the response.
                Return Me.blockedFieldSpecified
            End Get
            Set
                Me.blockedFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Type is written only when TypeSpecified is True. Until it is assigned, it holds the
        ''' default of its type.
        ''' </summary>
        Public Property Type() As Type
            Get
                ' Returns its type's default until set. Check TypeSpecified to tell an unset value
                ' from one that was received.
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Without XmlIgnore, XmlSerializer would write TypeSpecified as an element of its own.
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
        
        ''' <summary>
        ''' Sent whenever not Nothing, in the same way as the other String members.
        ''' </summary>
        Public Property Base_Unit_of_Measure() As String
            Get
                Return Me.base_Unit_of_MeasureField
            End Get
            Set
                Me.base_Unit_of_MeasureField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataType "date" writes only the calendar day, in xsd:date form. Any time of day in the
        ''' value is dropped on the way out, and values read back arrive at midnight. For example, a
        ''' value at 15:30 on some day is sent as that day alone.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Last_Date_Modified() As Date
            Get
                ' Returns the stored Date with whatever time of day it holds. The time is dropped
                ' only in the written form.
                Return Me.last_Date_ModifiedField
            End Get
            Set
                ' A value with a time part is accepted as is. Only the XML loses the time.
                Me.last_Date_ModifiedField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With this flag False, the date element is omitted. With it True and no date assigned,
        ''' Date.MinValue is written as the date.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Last_Date_ModifiedSpecified() As Boolean
            Get
                ' Reading this flag is the only way to know whether Last_Date_Modified holds a
                ' received date or the Date.MinValue default.
                Return Me.last_Date_ModifiedFieldSpecified
            End Get
            Set
                Me.last_Date_ModifiedFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' GTIN is sent under its own name as text, so no numeric formatting can change it.
        ''' </summary>
        Public Property GTIN() As String
            Get
                Return Me.gTINField
            End Get
            Set
                Me.gTINField = value
            End Set
        End Property
        
        Public Property Item_Category_Code() As String
            Get
                Return Me.item_Category_CodeField
            End Get
            Set
                Me.item_Category_CodeField = value
            End Set
        End Property
        
        Public Property Service_Item_Group() As String
            Get
                Return Me.service_Item_GroupField
            End Get
            Set
                Me.service_Item_GroupField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Booleans are written as "true" or "false". On reading, XmlConvert also accepts "1" and
        ''' "0".
        ''' </summary>
        Public Property Automatic_Ext_Texts() As Boolean
            Get
                Return Me.automatic_Ext_TextsField
            End Get
            Set
                Me.automatic_Ext_TextsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The flag for Automatic_Ext_Texts. Without XmlIgnore it would be written as an element.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Automatic_Ext_TextsSpecified() As Boolean
            Get
                Return Me.automatic_Ext_TextsFieldSpecified
            End Get
            Set
                Me.automatic_Ext_TextsFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent whenever not Nothing.
        ''' </summary>
        Public Property Common_Item_No() As String
            Get
                Return Me.common_Item_NoField
            End Get
            Set
                Me.common_Item_NoField = value
            End Set
        End Property
        
        Public Property Shelf_No() As String
            Get
                Return Me.shelf_NoField
            End Get
            Set
                Me.shelf_NoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns False both when the item was not created from a nonstock item and when the
        ''' element was absent. Created_From_Nonstock_ItemSpecified separates the two.
        ''' </summary>
        Public Property Created_From_Nonstock_Item() As Boolean
            Get
                Return Me.created_From_Nonstock_ItemField
            End Get
            Set
                Me.created_From_Nonstock_ItemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Created_From_Nonstock_ItemSpecified() As Boolean
            Get
                Return Me.created_From_Nonstock_ItemFieldSpecified
            End Get
            Set
                Me.created_From_Nonstock_ItemFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Carried as text. Nothing copies Description into it.
        ''' </summary>
        Public Property Search_Description() As String
            Get
                Return Me.search_DescriptionField
            End Get
            Set
                Me.search_DescriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reading a record sets the Specified flag of every element present. A record sent back
        ''' after a read therefore writes Inventory and the Qty_on_ figures below, unless the caller
        ''' clears their flags first. Clear the flag for any value the message is not meant to set.
        ''' </summary>
        Public Property Inventory() As Decimal
            Get
                ' Returns 0 on a new instance even though no stock figure exists.
                ' InventorySpecified tells the two cases apart.
                Return Me.inventoryField
            End Get
            Set
                ' Assigning does not set InventorySpecified, so a new value stays unsent until
                ' that flag is True.
                Me.inventoryField = value
            End Set
        End Property
        
        ''' <summary>
        ''' After deserialization this is True exactly when the Inventory element was present in the
        ''' response.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property InventorySpecified() As Boolean
            Get
                Return Me.inventoryFieldSpecified
            End Get
            Set
                Me.inventoryFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same rule as Inventory: 0 together with a False flag means the element was absent, not
        ''' that the quantity is zero.
        ''' </summary>
        Public Property Qty_on_Purch_Order() As Decimal
            Get
                ' Returns the stored quantity. After a read with the element absent it stays 0.
                Return Me.qty_on_Purch_OrderField
            End Get
            Set
                Me.qty_on_Purch_OrderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Qty_on_Purch_OrderSpecified() As Boolean
            Get
                Return Me.qty_on_Purch_OrderFieldSpecified
            End Get
            Set
                Me.qty_on_Purch_OrderFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with Qty_on_Prod_OrderSpecified True. For example, 3.5 with the flag False
        ''' sends nothing.
        ''' </summary>
        Public Property Qty_on_Prod_Order() As Decimal
            Get
                Return Me.qty_on_Prod_OrderField
            End Get
            Set
                Me.qty_on_Prod_OrderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Qty_on_Prod_OrderSpecified() As Boolean
            Get
                Return Me.qty_on_Prod_OrderFieldSpecified
            End Get
            Set
                Me.qty_on_Prod_OrderFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same pairing as the other quantities: value here, presence in the flag below.
        ''' </summary>
        Public Property Qty_on_Component_Lines() As Decimal
            Get
                Return Me.qty_on_Component_LinesField
            End Get
            Set
                Me.qty_on_Component_LinesField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Qty_on_Component_LinesSpecified() As Boolean
            Get
                Return Me.qty_on_Component_LinesFieldSpecified
            End Get
            Set
                Me.qty_on_Component_LinesFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' A negative value is stored and sent as given. No sign check happens here.
        ''' </summary>
        Public Property Qty_on_Sales_Order() As Decimal
            Get
                Return Me.qty_on_Sales_OrderField
            End Get
            Set
                Me.qty_on_Sales_OrderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Qty_on_Sales_OrderSpecified() As Boolean
            Get
                Return Me.qty_on_Sales_OrderFieldSpecified
            End Get
            Set
                Me.qty_on_Sales_OrderFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when Qty_on_Service_OrderSpecified is True.
        ''' </summary>
        Public Property Qty_on_Service_Order() As Decimal
            Get
                Return Me.qty_on_Service_OrderField
            End Get
            Set
                Me.qty_on_Service_OrderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Qty_on_Service_OrderSpecified() As Boolean
            Get
                Return Me.qty_on_Service_OrderFieldSpecified
            End Get
            Set
                Me.qty_on_Service_OrderFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when Qty_on_Job_OrderSpecified is True.
        ''' </summary>
        Public Property Qty_on_Job_Order() As Decimal
            Get
                Return Me.qty_on_Job_OrderField
            End Get
            Set
                Me.qty_on_Job_OrderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Qty_on_Job_OrderSpecified() As Boolean
            Get
                Return Me.qty_on_Job_OrderFieldSpecified
            End Get
            Set
                Me.qty_on_Job_OrderFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when Qty_on_Assembly_OrderSpecified is True.
        ''' </summary>
        Public Property Qty_on_Assembly_Order() As Decimal
            Get
                Return Me.qty_on_Assembly_OrderField
            End Get
            Set
                Me.qty_on_Assembly_OrderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Qty_on_Assembly_OrderSpecified() As Boolean
            Get
                Return Me.qty_on_Assembly_OrderFieldSpecified
            End Get
            Set
                Me.qty_on_Assembly_OrderFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Qty_on_Asm_Component is the last of the Qty_on_ figures. Its flag below is cleared
        ''' independently of the others.
        ''' </summary>
        Public Property Qty_on_Asm_Component() As Decimal
            Get
                Return Me.qty_on_Asm_ComponentField
            End Get
            Set
                Me.qty_on_Asm_ComponentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Qty_on_Asm_ComponentSpecified() As Boolean
            Get
                Return Me.qty_on_Asm_ComponentFieldSpecified
            End Get
            Set
                Me.qty_on_Asm_ComponentFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when StockoutWarningDefaultYesSpecified is True. Otherwise this message
        ''' expresses no choice for the setting.
        ''' </summary>
        Public Property StockoutWarningDefaultYes() As StockoutWarningDefaultYes
            Get
                ' Returns its type's default until it is assigned or read.
                Return Me.stockoutWarningDefaultYesField
            End Get
            Set
                Me.stockoutWarningDefaultYesField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property StockoutWarningDefaultYesSpecified() As Boolean
            Get
                Return Me.stockoutWarningDefaultYesFieldSpecified
            End Get
            Set
                Me.stockoutWarningDefaultYesFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same pairing as StockoutWarningDefaultYes: the value is written only with its Specified
        ''' flag set.
        ''' </summary>
        Public Property PreventNegInventoryDefaultYes() As PreventNegInventoryDefaultYes
            Get
                ' Returns its type's default until it is assigned or read. The Specified flag
                ' tells which case applies.
                Return Me.preventNegInventoryDefaultYesField
            End Get
            Set
                Me.preventNegInventoryDefaultYesField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PreventNegInventoryDefaultYesSpecified() As Boolean
            Get
                Return Me.preventNegInventoryDefaultYesFieldSpecified
            End Get
            Set
                Me.preventNegInventoryDefaultYesFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with Net_WeightSpecified True. The Decimal is written with a period as
        ''' separator.
        ''' </summary>
        Public Property Net_Weight() As Decimal
            Get
                Return Me.net_WeightField
            End Get
            Set
                Me.net_WeightField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Net_WeightSpecified() As Boolean
            Get
                Return Me.net_WeightFieldSpecified
            End Get
            Set
                Me.net_WeightFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Not compared with Net_Weight. See the field comment.
        ''' </summary>
        Public Property Gross_Weight() As Decimal
            Get
                Return Me.gross_WeightField
            End Get
            Set
                Me.gross_WeightField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Gross_WeightSpecified() As Boolean
            Get
                Return Me.gross_WeightFieldSpecified
            End Get
            Set
                Me.gross_WeightFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with Unit_VolumeSpecified True.
        ''' </summary>
        Public Property Unit_Volume() As Decimal
            Get
                Return Me.unit_VolumeField
            End Get
            Set
                Me.unit_VolumeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Unit_VolumeSpecified() As Boolean
            Get
                Return Me.unit_VolumeFieldSpecified
            End Get
            Set
                Me.unit_VolumeFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The property shares its name with its type. Inside this class, an unqualified
        ''' Costing_Method in an expression refers to the property, so code added here needs the
        ''' qualified type name to reach the type's members.
        ''' </summary>
        Public Property Costing_Method() As Costing_Method
            Get
                ' Returns its type's default until it is assigned or read.
                Return Me.costing_MethodField
            End Get
            Set
                Me.costing_MethodField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Costing_MethodSpecified() As Boolean
            Get
                Return Me.costing_MethodFieldSpecified
            End Get
            Set
                Me.costing_MethodFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Cost amounts are Decimal, so a value such as 10.125 is written as "10.125" with no
        ''' binary rounding. No currency rounding is applied here.
        ''' </summary>
        Public Property Standard_Cost() As Decimal
            Get
                ' Returns 0 until it is assigned or read. Standard_CostSpecified shows whether a
                ' cost was actually received.
                Return Me.standard_CostField
            End Get
            Set
                Me.standard_CostField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Standard_CostSpecified() As Boolean
            Get
                Return Me.standard_CostFieldSpecified
            End Get
            Set
                Me.standard_CostFieldSpecified = value
            End Set
        End Property
        
        Public Property Unit_Cost() As Decimal
            Get
                ' Changing this leaves Standard_Cost, Last_Direct_Cost and Unit_Price as they
                ' were.
                Return Me.unit_CostField
            End Get
            Set
                Me.unit_CostField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Unit_CostSpecified() As Boolean
            Get
                Return Me.unit_CostFieldSpecified
            End Get
            Set
                Me.unit_CostFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Indirect_Cost_Percent is carried exactly as given, with no scaling. This class does not
        ''' convert between 12.5 and 0.125, so the caller must use whatever scale the service uses.
        ''' </summary>
        Public Property Indirect_Cost_Percent() As Decimal
            Get
                Return Me.indirect_Cost_PercentField
            End Get
            Set
                Me.indirect_Cost_PercentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Indirect_Cost_PercentSpecified() As Boolean
            Get
                Return Me.indirect_Cost_PercentFieldSpecified
            End Get
            Set
                Me.indirect_Cost_PercentFieldSpecified = value
            End Set
        End Property
        
        Public Property Last_Direct_Cost() As Decimal
            Get
                ' Stored independently of Unit_Cost. Nothing here copies one into the other.
                Return Me.last_Direct_CostField
            End Get
            Set
                Me.last_Direct_CostField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Last_Direct_CostSpecified() As Boolean
            Get
                Return Me.last_Direct_CostFieldSpecified
            End Get
            Set
                Me.last_Direct_CostFieldSpecified = value
            End Set
        End Property
        
        Public Property Net_Invoiced_Qty() As Decimal
            Get
                ' Written only with Net_Invoiced_QtySpecified True.
                Return Me.net_Invoiced_QtyField
            End Get
            Set
                Me.net_Invoiced_QtyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Net_Invoiced_QtySpecified() As Boolean
            Get
                Return Me.net_Invoiced_QtyFieldSpecified
            End Get
            Set
                Me.net_Invoiced_QtyFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Cost_is_Adjusted and Cost_is_Posted_to_G_L come back with their flags True after a read.
        ''' They are written again on a later send unless those flags are cleared.
        ''' </summary>
        Public Property Cost_is_Adjusted() As Boolean
            Get
                Return Me.cost_is_AdjustedField
            End Get
            Set
                Me.cost_is_AdjustedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Cost_is_AdjustedSpecified() As Boolean
            Get
                Return Me.cost_is_AdjustedFieldSpecified
            End Get
            Set
                Me.cost_is_AdjustedFieldSpecified = value
            End Set
        End Property
        
        Public Property Cost_is_Posted_to_G_L() As Boolean
            Get
                ' Returns the stored value. Cost_is_Posted_to_G_LSpecified shows whether it was
                ' received.
                Return Me.cost_is_Posted_to_G_LField
            End Get
            Set
                Me.cost_is_Posted_to_G_LField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Cost_is_Posted_to_G_LSpecified() As Boolean
            Get
                Return Me.cost_is_Posted_to_G_LFieldSpecified
            End Get
            Set
                Me.cost_is_Posted_to_G_LFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The ...Txt members are plain strings with no companion flag. No parsing happens here.
        ''' </summary>
        Public Property SpecialPurchPricesAndDiscountsTxt() As String
            Get
                ' Returns Nothing until it is assigned or read.
                Return Me.specialPurchPricesAndDiscountsTxtField
            End Get
            Set
                Me.specialPurchPricesAndDiscountsTxtField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent whenever not Nothing, like the other posting group codes.
        ''' </summary>
        Public Property Gen_Prod_Posting_Group() As String
            Get
                Return Me.gen_Prod_Posting_GroupField
            End Get
            Set
                Me.gen_Prod_Posting_GroupField = value
            End Set
        End Property
        
        Public Property VAT_Prod_Posting_Group() As String
            Get
                Return Me.vAT_Prod_Posting_GroupField
            End Get
            Set
                Me.vAT_Prod_Posting_GroupField = value
            End Set
        End Property
        
        Public Property Inventory_Posting_Group() As String
            Get
                Return Me.inventory_Posting_GroupField
            End Get
            Set
                Me.inventory_Posting_GroupField = value
            End Set
        End Property
        
        Public Property Default_Deferral_Template_Code() As String
            Get
                Return Me.default_Deferral_Template_CodeField
            End Get
            Set
                Me.default_Deferral_Template_CodeField = value
            End Set
        End Property
        
        Public Property Tariff_No() As String
            Get
                Return Me.tariff_NoField
            End Get
            Set
                Me.tariff_NoField = value
            End Set
        End Property
        
        Public Property Country_Region_of_Origin_Code() As String
            Get
                Return Me.country_Region_of_Origin_CodeField
            End Get
            Set
                Me.country_Region_of_Origin_CodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Example: Unit_Price = 12.5D with Unit_PriceSpecified left False sends no price. Setting
        ''' both writes the value as "12.5". Decimals go through XmlConvert, so the separator is a
        ''' period whatever the machine's culture.
        ''' </summary>
        Public Property Unit_Price() As Decimal
            Get
                ' Returns 0 until it is assigned or read. Check Unit_PriceSpecified before
                ' treating 0 as a real price.
                Return Me.unit_PriceField
            End Get
            Set
                Me.unit_PriceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Unit_PriceSpecified() As Boolean
            Get
                Return Me.unit_PriceFieldSpecified
            End Get
            Set
                Me.unit_PriceFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' CalcUnitPriceExclVAT is stored on its own. Nothing here derives it from Unit_Price and
        ''' Price_Includes_VAT, so in a record built by hand the three can disagree.
        ''' </summary>
        Public Property CalcUnitPriceExclVAT() As Decimal
            Get
                ' Returns the stored value unchanged. No VAT arithmetic happens here.
                Return Me.calcUnitPriceExclVATField
            End Get
            Set
                Me.calcUnitPriceExclVATField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CalcUnitPriceExclVATSpecified() As Boolean
            Get
                Return Me.calcUnitPriceExclVATFieldSpecified
            End Get
            Set
                Me.calcUnitPriceExclVATFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Whether Unit_Price is meant gross or net is up to this flag. Nothing in this class
        ''' adjusts Unit_Price when it changes.
        ''' </summary>
        Public Property Price_Includes_VAT() As Boolean
            Get
                ' Returns False both for a net price and for an absent element.
                ' Price_Includes_VATSpecified separates them.
                Return Me.price_Includes_VATField
            End Get
            Set
                Me.price_Includes_VATField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Price_Includes_VATSpecified() As Boolean
            Get
                Return Me.price_Includes_VATFieldSpecified
            End Get
            Set
                Me.price_Includes_VATFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Price_Profit_Calculation, Profit_Percent, Unit_Price and Unit_Cost are independent
        ''' fields here. Setting one does not recompute or flag the others.
        ''' </summary>
        Public Property Price_Profit_Calculation() As Price_Profit_Calculation
            Get
                ' Returns its type's default until it is assigned or read.
                Return Me.price_Profit_CalculationField
            End Get
            Set
                Me.price_Profit_CalculationField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Price_Profit_CalculationSpecified() As Boolean
            Get
                Return Me.price_Profit_CalculationFieldSpecified
            End Get
            Set
                Me.price_Profit_CalculationFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like Indirect_Cost_Percent, Profit_Percent is neither scaled nor range-checked. Negative
        ''' values or values above 100 pass through unchanged.
        ''' </summary>
        Public Property Profit_Percent() As Decimal
            Get
                ' Returns 0 until it is assigned or read. Profit_PercentSpecified tells a zero
                ' margin from an absent one.
                Return Me.profit_PercentField
            End Get
            Set
                Me.profit_PercentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Profit_PercentSpecified() As Boolean
            Get
                Return Me.profit_PercentFieldSpecified
            End Get
            Set
                Me.profit_PercentFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' A text member with no flag. Nothing omits it.
        ''' </summary>
        Public Property SpecialPricesAndDiscountsTxt() As String
            Get
                Return Me.specialPricesAndDiscountsTxtField
            End Get
            Set
                Me.specialPricesAndDiscountsTxtField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Allow_Invoice_Disc follows the same pairing: a False value is sent only when
        ''' Allow_Invoice_DiscSpecified is True.
        ''' </summary>
        Public Property Allow_Invoice_Disc() As Boolean
            Get
                ' Returns the stored value regardless of its flag.
                Return Me.allow_Invoice_DiscField
            End Get
            Set
                Me.allow_Invoice_DiscField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Allow_Invoice_DiscSpecified() As Boolean
            Get
                Return Me.allow_Invoice_DiscFieldSpecified
            End Get
            Set
                Me.allow_Invoice_DiscFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent whenever not Nothing.
        ''' </summary>
        Public Property Item_Disc_Group() As String
            Get
                Return Me.item_Disc_GroupField
            End Get
            Set
                Me.item_Disc_GroupField = value
            End Set
        End Property
        
        Public Property Sales_Unit_of_Measure() As String
            Get
                Return Me.sales_Unit_of_MeasureField
            End Get
            Set
                Me.sales_Unit_of_MeasureField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns the stored value. Sales_BlockedSpecified shows whether it was received or is to
        ''' be sent.
        ''' </summary>
        Public Property Sales_Blocked() As Boolean
            Get
                Return Me.sales_BlockedField
            End Get
            Set
                Me.sales_BlockedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Sales_BlockedSpecified() As Boolean
            Get
                Return Me.sales_BlockedFieldSpecified
            End Get
            Set
                Me.sales_BlockedFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent whenever not Nothing.
        ''' </summary>
        Public Property Application_Wksh_User_ID() As String
            Get
                Return Me.application_Wksh_User_IDField
            End Get
            Set
                Me.application_Wksh_User_IDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent whenever not Nothing.
        ''' </summary>
        Public Property VAT_Bus_Posting_Gr_Price() As String
            Get
                Return Me.vAT_Bus_Posting_Gr_PriceField
            End Get
            Set
                Me.vAT_Bus_Posting_Gr_PriceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with Replenishment_SystemSpecified True. An unset value is the default of
        ''' its type.
        ''' </summary>
        Public Property Replenishment_System() As Replenishment_System
            Get
                ' Returns its type's default until it is assigned or read.
                Return Me.replenishment_SystemField
            End Get
            Set
                Me.replenishment_SystemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Replenishment_SystemSpecified() As Boolean
            Get
                Return Me.replenishment_SystemFieldSpecified
            End Get
            Set
                Me.replenishment_SystemFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The value is sent verbatim when not Nothing. No conversion to or from a TimeSpan happens
        ''' here.
        ''' </summary>
        Public Property Lead_Time_Calculation() As String
            Get
                ' Returns the text as stored or received, with no interpretation.
                Return Me.lead_Time_CalculationField
            End Get
            Set
                Me.lead_Time_CalculationField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent whenever not Nothing, independently of Vendor_Item_No.
        ''' </summary>
        Public Property Vendor_No() As String
            Get
                Return Me.vendor_NoField
            End Get
            Set
                Me.vendor_NoField = value
            End Set
        End Property
        
        Public Property Vendor_Item_No() As String
            Get
                Return Me.vendor_Item_NoField
            End Get
            Set
                Me.vendor_Item_NoField = value
            End Set
        End Property
        
        Public Property Purch_Unit_of_Measure() As String
            Get
                Return Me.purch_Unit_of_MeasureField
            End Get
            Set
                Me.purch_Unit_of_MeasureField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with Purchasing_BlockedSpecified True.
        ''' </summary>
        Public Property Purchasing_Blocked() As Boolean
            Get
                Return Me.purchasing_BlockedField
            End Get
            Set
                Me.purchasing_BlockedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Purchasing_BlockedSpecified() As Boolean
            Get
                Return Me.purchasing_BlockedFieldSpecified
            End Get
            Set
                Me.purchasing_BlockedFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns its type's default until it is assigned or read.
        ''' </summary>
        Public Property Manufacturing_Policy() As Manufacturing_Policy
            Get
                Return Me.manufacturing_PolicyField
            End Get
            Set
                Me.manufacturing_PolicyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Manufacturing_PolicySpecified() As Boolean
            Get
                Return Me.manufacturing_PolicyFieldSpecified
            End Get
            Set
                Me.manufacturing_PolicyFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent whenever not Nothing. Nothing checks it against Production_BOM_No.
        ''' </summary>
        Public Property Routing_No() As String
            Get
                Return Me.routing_NoField
            End Get
            Set
                Me.routing_NoField = value
            End Set
        End Property
        
        Public Property Production_BOM_No() As String
            Get
                Return Me.production_BOM_NoField
            End Get
            Set
                Me.production_BOM_NoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Rounding_Precision is not checked for zero or sign here. A 0 is written only when its
        ''' flag is True.
        ''' </summary>
        Public Property Rounding_Precision() As Decimal
            Get
                ' Returns 0 until it is assigned or read. Rounding_PrecisionSpecified tells an
                ' absent value from a zero.
                Return Me.rounding_PrecisionField
            End Get
            Set
                Me.rounding_PrecisionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Rounding_PrecisionSpecified() As Boolean
            Get
                Return Me.rounding_PrecisionFieldSpecified
            End Get
            Set
                Me.rounding_PrecisionFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns its type's default until it is assigned or read.
        ''' </summary>
        Public Property Flushing_Method() As Flushing_Method
            Get
                Return Me.flushing_MethodField
            End Get
            Set
                Me.flushing_MethodField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Flushing_MethodSpecified() As Boolean
            Get
                Return Me.flushing_MethodFieldSpecified
            End Get
            Set
                Me.flushing_MethodFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with Overhead_RateSpecified True.
        ''' </summary>
        Public Property Overhead_Rate() As Decimal
            Get
                Return Me.overhead_RateField
            End Get
            Set
                Me.overhead_RateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Overhead_RateSpecified() As Boolean
            Get
                Return Me.overhead_RateFieldSpecified
            End Get
            Set
                Me.overhead_RateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with Scrap_PercentSpecified True. No range is enforced.
        ''' </summary>
        Public Property Scrap_Percent() As Decimal
            Get
                Return Me.scrap_PercentField
            End Get
            Set
                Me.scrap_PercentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Scrap_PercentSpecified() As Boolean
            Get
                Return Me.scrap_PercentFieldSpecified
            End Get
            Set
                Me.scrap_PercentFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Lot_Size is not validated here. Zero or negative values are written as given once the
        ''' flag is set.
        ''' </summary>
        Public Property Lot_Size() As Decimal
            Get
                ' Returns the stored size. No rounding to Order_Multiple happens here.
                Return Me.lot_SizeField
            End Get
            Set
                Me.lot_SizeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Lot_SizeSpecified() As Boolean
            Get
                Return Me.lot_SizeFieldSpecified
            End Get
            Set
                Me.lot_SizeFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns its type's default until it is assigned or read.
        ''' </summary>
        Public Property Assembly_Policy() As Assembly_Policy
            Get
                Return Me.assembly_PolicyField
            End Get
            Set
                Me.assembly_PolicyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Assembly_PolicySpecified() As Boolean
            Get
                Return Me.assembly_PolicyFieldSpecified
            End Get
            Set
                Me.assembly_PolicyFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored apart from Assembly_Policy. It is written only with Assembly_BOMSpecified True.
        ''' </summary>
        Public Property Assembly_BOM() As Boolean
            Get
                Return Me.assembly_BOMField
            End Get
            Set
                Me.assembly_BOMField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Assembly_BOMSpecified() As Boolean
            Get
                Return Me.assembly_BOMFieldSpecified
            End Get
            Set
                Me.assembly_BOMFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns its type's default until it is assigned or read.
        ''' </summary>
        Public Property Reordering_Policy() As Reordering_Policy
            Get
                Return Me.reordering_PolicyField
            End Get
            Set
                Me.reordering_PolicyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Reordering_PolicySpecified() As Boolean
            Get
                Return Me.reordering_PolicyFieldSpecified
            End Get
            Set
                Me.reordering_PolicyFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns its type's default until it is assigned or read.
        ''' </summary>
        Public Property Reserve() As Reserve
            Get
                Return Me.reserveField
            End Get
            Set
                Me.reserveField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ReserveSpecified() As Boolean
            Get
                Return Me.reserveFieldSpecified
            End Get
            Set
                Me.reserveFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns its type's default until it is assigned or read.
        ''' </summary>
        Public Property Order_Tracking_Policy() As Order_Tracking_Policy
            Get
                Return Me.order_Tracking_PolicyField
            End Get
            Set
                Me.order_Tracking_PolicyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Order_Tracking_PolicySpecified() As Boolean
            Get
                Return Me.order_Tracking_PolicyFieldSpecified
            End Get
            Set
                Me.order_Tracking_PolicyFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with Stockkeeping_Unit_ExistsSpecified True.
        ''' </summary>
        Public Property Stockkeeping_Unit_Exists() As Boolean
            Get
                Return Me.stockkeeping_Unit_ExistsField
            End Get
            Set
                Me.stockkeeping_Unit_ExistsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Stockkeeping_Unit_ExistsSpecified() As Boolean
            Get
                Return Me.stockkeeping_Unit_ExistsFieldSpecified
            End Get
            Set
                Me.stockkeeping_Unit_ExistsFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Dampener_Period is free text; see Lead_Time_Calculation. Dampener_Quantity, by contrast,
        ''' is a Decimal with a Specified flag.
        ''' </summary>
        Public Property Dampener_Period() As String
            Get
                Return Me.dampener_PeriodField
            End Get
            Set
                Me.dampener_PeriodField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with Dampener_QuantitySpecified True.
        ''' </summary>
        Public Property Dampener_Quantity() As Decimal
            Get
                Return Me.dampener_QuantityField
            End Get
            Set
                Me.dampener_QuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Dampener_QuantitySpecified() As Boolean
            Get
                Return Me.dampener_QuantityFieldSpecified
            End Get
            Set
                Me.dampener_QuantityFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with CriticalSpecified True.
        ''' </summary>
        Public Property Critical() As Boolean
            Get
                Return Me.criticalField
            End Get
            Set
                Me.criticalField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CriticalSpecified() As Boolean
            Get
                Return Me.criticalFieldSpecified
            End Get
            Set
                Me.criticalFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text with no flag, held like Lead_Time_Calculation.
        ''' </summary>
        Public Property Safety_Lead_Time() As String
            Get
                Return Me.safety_Lead_TimeField
            End Get
            Set
                Me.safety_Lead_TimeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with Safety_Stock_QuantitySpecified True. It is not compared with
        ''' Reorder_Point.
        ''' </summary>
        Public Property Safety_Stock_Quantity() As Decimal
            Get
                Return Me.safety_Stock_QuantityField
            End Get
            Set
                Me.safety_Stock_QuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Safety_Stock_QuantitySpecified() As Boolean
            Get
                Return Me.safety_Stock_QuantityFieldSpecified
            End Get
            Set
                Me.safety_Stock_QuantityFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with Include_InventorySpecified True.
        ''' </summary>
        Public Property Include_Inventory() As Boolean
            Get
                Return Me.include_InventoryField
            End Get
            Set
                Me.include_InventoryField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Include_InventorySpecified() As Boolean
            Get
                Return Me.include_InventoryFieldSpecified
            End Get
            Set
                Me.include_InventoryFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text with no flag. It is sent whenever not Nothing.
        ''' </summary>
        Public Property Lot_Accumulation_Period() As String
            Get
                Return Me.lot_Accumulation_PeriodField
            End Get
            Set
                Me.lot_Accumulation_PeriodField = value
            End Set
        End Property
        
        Public Property Rescheduling_Period() As String
            Get
                Return Me.rescheduling_PeriodField
            End Get
            Set
                Me.rescheduling_PeriodField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing here enforces any order among Reorder_Point, Reorder_Quantity, Maximum_Inventory
        ''' and Overflow_Level. For example, a reorder point of 50 above a maximum of 20 passes
        ''' through unchanged.
        ''' </summary>
        Public Property Reorder_Point() As Decimal
            Get
                Return Me.reorder_PointField
            End Get
            Set
                Me.reorder_PointField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Reorder_PointSpecified() As Boolean
            Get
                Return Me.reorder_PointFieldSpecified
            End Get
            Set
                Me.reorder_PointFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with Reorder_QuantitySpecified True.
        ''' </summary>
        Public Property Reorder_Quantity() As Decimal
            Get
                Return Me.reorder_QuantityField
            End Get
            Set
                Me.reorder_QuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Reorder_QuantitySpecified() As Boolean
            Get
                Return Me.reorder_QuantityFieldSpecified
            End Get
            Set
                Me.reorder_QuantityFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with Maximum_InventorySpecified True. It is not compared with
        ''' Reorder_Point.
        ''' </summary>
        Public Property Maximum_Inventory() As Decimal
            Get
                Return Me.maximum_InventoryField
            End Get
            Set
                Me.maximum_InventoryField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Maximum_InventorySpecified() As Boolean
            Get
                Return Me.maximum_InventoryFieldSpecified
            End Get
            Set
                Me.maximum_InventoryFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with Overflow_LevelSpecified True.
        ''' </summary>
        Public Property Overflow_Level() As Decimal
            Get
                Return Me.overflow_LevelField
            End Get
            Set
                Me.overflow_LevelField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Overflow_LevelSpecified() As Boolean
            Get
                Return Me.overflow_LevelFieldSpecified
            End Get
            Set
                Me.overflow_LevelFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Text with no flag. It is sent whenever not Nothing.
        ''' </summary>
        Public Property Time_Bucket() As String
            Get
                Return Me.time_BucketField
            End Get
            Set
                Me.time_BucketField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Minimum_Order_Quantity and Maximum_Order_Quantity are not compared here. A minimum of 10
        ''' with a maximum of 5 is written as given.
        ''' </summary>
        Public Property Minimum_Order_Quantity() As Decimal
            Get
                Return Me.minimum_Order_QuantityField
            End Get
            Set
                Me.minimum_Order_QuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Minimum_Order_QuantitySpecified() As Boolean
            Get
                Return Me.minimum_Order_QuantityFieldSpecified
            End Get
            Set
                Me.minimum_Order_QuantityFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with Maximum_Order_QuantitySpecified True.
        ''' </summary>
        Public Property Maximum_Order_Quantity() As Decimal
            Get
                Return Me.maximum_Order_QuantityField
            End Get
            Set
                Me.maximum_Order_QuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Maximum_Order_QuantitySpecified() As Boolean
            Get
                Return Me.maximum_Order_QuantityFieldSpecified
            End Get
            Set
                Me.maximum_Order_QuantityFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Order_Multiple of 0 is stored and written like any other value. This class never divides
        ''' by it or rounds quantities to it.
        ''' </summary>
        Public Property Order_Multiple() As Decimal
            Get
                Return Me.order_MultipleField
            End Get
            Set
                Me.order_MultipleField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Order_MultipleSpecified() As Boolean
            Get
                Return Me.order_MultipleFieldSpecified
            End Get
            Set
                Me.order_MultipleFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Item tracking members are plain strings without flags. Nothing omits each one
        ''' independently of the others.
        ''' </summary>
        Public Property Item_Tracking_Code() As String
            Get
                Return Me.item_Tracking_CodeField
            End Get
            Set
                Me.item_Tracking_CodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent whenever not Nothing, independently of Lot_Nos.
        ''' </summary>
        Public Property Serial_Nos() As String
            Get
                Return Me.serial_NosField
            End Get
            Set
                Me.serial_NosField = value
            End Set
        End Property
        
        Public Property Lot_Nos() As String
            Get
                Return Me.lot_NosField
            End Get
            Set
                Me.lot_NosField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A text period with no flag, not parsed here.
        ''' </summary>
        Public Property Expiration_Calculation() As String
            Get
                Return Me.expiration_CalculationField
            End Get
            Set
                Me.expiration_CalculationField = value
            End Set
        End Property
        
        Public Property Warehouse_Class_Code() As String
            Get
                Return Me.warehouse_Class_CodeField
            End Get
            Set
                Me.warehouse_Class_CodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent whenever not Nothing.
        ''' </summary>
        Public Property Special_Equipment_Code() As String
            Get
                Return Me.special_Equipment_CodeField
            End Get
            Set
                Me.special_Equipment_CodeField = value
            End Set
        End Property
        
        Public Property Put_away_Template_Code() As String
            Get
                Return Me.put_away_Template_CodeField
            End Get
            Set
                Me.put_away_Template_CodeField = value
            End Set
        End Property
        
        Public Property Put_away_Unit_of_Measure_Code() As String
            Get
                Return Me.put_away_Unit_of_Measure_CodeField
            End Get
            Set
                Me.put_away_Unit_of_Measure_CodeField = value
            End Set
        End Property
        
        Public Property Phys_Invt_Counting_Period_Code() As String
            Get
                Return Me.phys_Invt_Counting_Period_CodeField
            End Get
            Set
                Me.phys_Invt_Counting_Period_CodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same xsd:date handling as Last_Date_Modified. The time of day is dropped, and an unset
        ''' value is Date.MinValue.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Last_Phys_Invt_Date() As Date
            Get
                ' Returns Date.MinValue until a date is assigned or read.
                ' Last_Phys_Invt_DateSpecified tells which.
                Return Me.last_Phys_Invt_DateField
            End Get
            Set
                Me.last_Phys_Invt_DateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Last_Phys_Invt_DateSpecified() As Boolean
            Get
                Return Me.last_Phys_Invt_DateFieldSpecified
            End Get
            Set
                Me.last_Phys_Invt_DateFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Last_Counting_Period_Update() As Date
            Get
                ' A date-only element. Any time part is dropped when the value is written.
                Return Me.last_Counting_Period_UpdateField
            End Get
            Set
                Me.last_Counting_Period_UpdateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Last_Counting_Period_UpdateSpecified() As Boolean
            Get
                Return Me.last_Counting_Period_UpdateFieldSpecified
            End Get
            Set
                Me.last_Counting_Period_UpdateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The start and end counting dates are independent. Nothing here checks that the end falls
        ''' on or after the start.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Next_Counting_Start_Date() As Date
            Get
                Return Me.next_Counting_Start_DateField
            End Get
            Set
                Me.next_Counting_Start_DateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Next_Counting_Start_DateSpecified() As Boolean
            Get
                Return Me.next_Counting_Start_DateFieldSpecified
            End Get
            Set
                Me.next_Counting_Start_DateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only with Next_Counting_End_DateSpecified True. The time of day is dropped as
        ''' for the other date members.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Next_Counting_End_Date() As Date
            Get
                ' Returns Date.MinValue until a date is assigned or read.
                Return Me.next_Counting_End_DateField
            End Get
            Set
                Me.next_Counting_End_DateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Next_Counting_End_DateSpecified() As Boolean
            Get
                Return Me.next_Counting_End_DateFieldSpecified
            End Get
            Set
                Me.next_Counting_End_DateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent whenever not Nothing.
        ''' </summary>
        Public Property Identifier_Code() As String
            Get
                Return Me.identifier_CodeField
            End Get
            Set
                Me.identifier_CodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Use_Cross_Docking is the last element of this class. Adding properties changes the
        ''' element sequence the serializer writes, so place any new member where the service schema
        ''' expects it.
        ''' </summary>
        Public Property Use_Cross_Docking() As Boolean
            Get
                ' Returns the stored value regardless of its flag.
                Return Me.use_Cross_DockingField
            End Get
            Set
                Me.use_Cross_DockingField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The last Specified flag. It is matched to Use_Cross_Docking by name, as the others are.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Use_Cross_DockingSpecified() As Boolean
            Get
                Return Me.use_Cross_DockingFieldSpecified
            End Get
            Set
                ' Setting this to True makes Use_Cross_Docking the final element of the outgoing
                ' record.
                Me.use_Cross_DockingFieldSpecified = value
            End Set
        End Property
    End Class
    
End Namespace
