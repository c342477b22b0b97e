Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navItem_Card
    
    ''' <summary>
    ''' Each instance is one item card as the service's XML carries it. The serializer maps the
    ''' class through the namespace in XmlType, so that namespace must match the service schema
    ''' exactly, or elements are not matched when requests are written or responses read. No
    ''' property carries an XmlElement name, so each property name is also its element name, and
    ''' renaming a property changes what goes on the wire. Serializable lets the type also be copied
    ''' by .NET serialization, which takes every private field, including the Specified flags.
    ''' GeneratedCode marks the class as produced by the web reference tool, and updating the
    ''' reference rewrites this file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")>  _
    Public Class Item_Card
        
        ''' <summary>
        ''' Reference-typed fields such as this String have no Specified partner. Nothing means the
        ''' element is left out, while an empty string is still written as an empty element, so the
        ''' two are not interchangeable when sending.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' After a read, Nothing here means the No element was absent, while String.Empty means it
        ''' was present but empty. For strings, that difference does the job that the Specified
        ''' flags do for the value-typed fields, so code that checks for a missing number should
        ''' test for Nothing rather than for an empty string.
        ''' </summary>
        Private noField As String
        
        ''' <summary>
        ''' The text is held exactly as given, with no trimming or length limit in this class. When
        ''' writing, the serializer escapes characters such as &amp; and &lt;, so text that looks
        ''' like markup is sent as character data and does not break the request.
        ''' </summary>
        Private descriptionField As String
        
        ''' <summary>
        ''' This unit code is independent of the sales, purchase and put-away unit codes declared
        ''' further down. Setting one never changes, copies or checks the others, so a caller that
        ''' wants them to agree has to assign each one.
        ''' </summary>
        Private base_Unit_of_MeasureField As String
        
        ''' <summary>
        ''' Value-typed fields (Boolean, Decimal, Date and the enums) cannot hold Nothing. Each one
        ''' is paired with a xxxFieldSpecified flag that records whether the value is actually
        ''' present. Both members of a pair start False, so a new instance carries none of these
        ''' values.
        ''' </summary>
        Private assembly_BOMField As Boolean
        
        ''' <summary>
        ''' This flag is a separate field and is never derived from assembly_BOMField, so assigning
        ''' the value alone leaves it False. The two change together only when the serializer fills
        ''' both on read, or when a caller sets both.
        ''' </summary>
        Private assembly_BOMFieldSpecified As Boolean
        
        Private shelf_NoField As String
        
        Private automatic_Ext_TextsField As Boolean
        
        Private automatic_Ext_TextsFieldSpecified As Boolean
        
        Private created_From_Nonstock_ItemField As Boolean
        
        Private created_From_Nonstock_ItemFieldSpecified As Boolean
        
        ''' <summary>
        ''' The category code is stored separately from product_Group_CodeField. This class checks
        ''' no relation between the two, so a mismatched pair is kept and sent as given.
        ''' </summary>
        Private item_Category_CodeField As String
        
        Private product_Group_CodeField As String
        
        Private service_Item_GroupField As String
        
        ''' <summary>
        ''' This field is not derived from descriptionField. Changing Description leaves it as it
        ''' was, so a caller that wants both updated has to set both, and after such a change the
        ''' two can hold unrelated text.
        ''' </summary>
        Private search_DescriptionField As String
        
        ''' <summary>
        ''' Decimal fields start at 0D. Without the paired flag, an absent quantity cannot be told
        ''' apart from a real quantity of zero.
        ''' </summary>
        Private inventoryField As Decimal
        
        Private inventoryFieldSpecified As Boolean
        
        ''' <summary>
        ''' Each quantity field from here through qty_on_Asm_ComponentField has its own flag. One
        ''' response can fill some of these quantities and leave others at 0D with the flag False,
        ''' so each pair has to be checked on its own, not as a group.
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
        
        Private blockedField As Boolean
        
        Private blockedFieldSpecified As Boolean
        
        ''' <summary>
        ''' Date fields start at Date.MinValue (0001-01-01). That value only means "not sent" when
        ''' the paired flag is False.
        ''' </summary>
        Private last_Date_ModifiedField As Date
        
        Private last_Date_ModifiedFieldSpecified As Boolean
        
        ''' <summary>
        ''' Enum fields start at the enum's zero value whether or not the service sent anything. The
        ''' paired flag, not the value, tells whether the enum was present.
        ''' </summary>
        Private stockoutWarningDefaultYesField As StockoutWarningDefaultYes
        
        Private stockoutWarningDefaultYesFieldSpecified As Boolean
        
        Private preventNegInventoryDefaultYesField As PreventNegInventoryDefaultYes
        
        Private preventNegInventoryDefaultYesFieldSpecified As Boolean
        
        Private costing_MethodField As Costing_Method
        
        Private costing_MethodFieldSpecified As Boolean
        
        Private cost_is_AdjustedField As Boolean
        
        Private cost_is_AdjustedFieldSpecified As Boolean
        
        Private cost_is_Posted_to_G_LField As Boolean
        
        Private cost_is_Posted_to_G_LFieldSpecified As Boolean
        
        ''' <summary>
        ''' The cost fields from here through last_Direct_CostField are stored independently. No
        ''' setter recomputes one cost from another, so they only agree if the service sent agreeing
        ''' values or the caller assigned them that way.
        ''' </summary>
        Private standard_CostField As Decimal
        
        Private standard_CostFieldSpecified As Boolean
        
        Private unit_CostField As Decimal
        
        Private unit_CostFieldSpecified As Boolean
        
        Private overhead_RateField As Decimal
        
        Private overhead_RateFieldSpecified As Boolean
        
        Private indirect_Cost_PercentField As Decimal
        
        Private indirect_Cost_PercentFieldSpecified As Boolean
        
        Private last_Direct_CostField As Decimal
        
        Private last_Direct_CostFieldSpecified As Boolean
        
        ''' <summary>
        ''' This field sits beside profit_PercentField and unit_PriceField but is never used to
        ''' compute either of them. All three are set, flagged and sent separately.
        ''' </summary>
        Private price_Profit_CalculationField As Price_Profit_Calculation
        
        Private price_Profit_CalculationFieldSpecified As Boolean
        
        Private profit_PercentField As Decimal
        
        Private profit_PercentFieldSpecified As Boolean
        
        Private unit_PriceField As Decimal
        
        Private unit_PriceFieldSpecified As Boolean
        
        Private gen_Prod_Posting_GroupField As String
        
        Private vAT_Prod_Posting_GroupField As String
        
        Private inventory_Posting_GroupField As String
        
        Private net_Invoiced_QtyField As Decimal
        
        Private net_Invoiced_QtyFieldSpecified As Boolean
        
        Private allow_Invoice_DiscField As Boolean
        
        Private allow_Invoice_DiscFieldSpecified As Boolean
        
        Private item_Disc_GroupField As String
        
        Private sales_Unit_of_MeasureField As String
        
        Private application_Wksh_User_IDField As String
        
        Private replenishment_SystemField As Replenishment_System
        
        Private replenishment_SystemFieldSpecified As Boolean
        
        Private lead_Time_CalculationField As String
        
        ''' <summary>
        ''' vendor_NoField and vendor_Item_NoField are independent Strings. Setting one neither
        ''' clears nor checks the other, so a vendor item number can be sent with no vendor number,
        ''' or the reverse.
        ''' </summary>
        Private vendor_NoField As String
        
        Private vendor_Item_NoField As String
        
        Private purch_Unit_of_MeasureField As String
        
        Private manufacturing_PolicyField As Manufacturing_Policy
        
        Private manufacturing_PolicyFieldSpecified As Boolean
        
        Private routing_NoField As String
        
        Private production_BOM_NoField As String
        
        Private rounding_PrecisionField As Decimal
        
        Private rounding_PrecisionFieldSpecified As Boolean
        
        Private flushing_MethodField As Flushing_Method
        
        Private flushing_MethodFieldSpecified As Boolean
        
        ''' <summary>
        ''' No scaling is applied to this value, so 5D is written as 5 and 0.05D as 0.05. Any
        ''' meaning the number has is decided outside this class.
        ''' </summary>
        Private scrap_PercentField As Decimal
        
        Private scrap_PercentFieldSpecified As Boolean
        
        Private lot_SizeField As Decimal
        
        Private lot_SizeFieldSpecified As Boolean
        
        Private assembly_PolicyField As Assembly_Policy
        
        Private assembly_PolicyFieldSpecified As Boolean
        
        Private reordering_PolicyField As Reordering_Policy
        
        Private reordering_PolicyFieldSpecified As Boolean
        
        Private reserveField As Reserve
        
        Private reserveFieldSpecified As Boolean
        
        Private order_Tracking_PolicyField As Order_Tracking_Policy
        
        Private order_Tracking_PolicyFieldSpecified As Boolean
        
        Private stockkeeping_Unit_ExistsField As Boolean
        
        Private stockkeeping_Unit_ExistsFieldSpecified As Boolean
        
        Private dampener_PeriodField As String
        
        Private dampener_QuantityField As Decimal
        
        Private dampener_QuantityFieldSpecified As Boolean
        
        Private criticalField As Boolean
        
        Private criticalFieldSpecified As Boolean
        
        Private safety_Lead_TimeField As String
        
        Private safety_Stock_QuantityField As Decimal
        
        Private safety_Stock_QuantityFieldSpecified As Boolean
        
        Private include_InventoryField As Boolean
        
        Private include_InventoryFieldSpecified As Boolean
        
        Private lot_Accumulation_PeriodField As String
        
        Private rescheduling_PeriodField As String
        
        Private reorder_PointField As Decimal
        
        Private reorder_PointFieldSpecified As Boolean
        
        Private reorder_QuantityField As Decimal
        
        Private reorder_QuantityFieldSpecified As Boolean
        
        Private maximum_InventoryField As Decimal
        
        Private maximum_InventoryFieldSpecified As Boolean
        
        Private overflow_LevelField As Decimal
        
        Private overflow_LevelFieldSpecified As Boolean
        
        Private time_BucketField As String
        
        Private minimum_Order_QuantityField As Decimal
        
        Private minimum_Order_QuantityFieldSpecified As Boolean
        
        Private maximum_Order_QuantityField As Decimal
        
        Private maximum_Order_QuantityFieldSpecified As Boolean
        
        Private order_MultipleField As Decimal
        
        Private order_MultipleFieldSpecified As Boolean
        
        Private tariff_NoField As String
        
        Private country_Region_of_Origin_CodeField As String
        
        Private net_WeightField As Decimal
        
        Private net_WeightFieldSpecified As Boolean
        
        Private gross_WeightField As Decimal
        
        Private gross_WeightFieldSpecified As Boolean
        
        Private item_Tracking_CodeField As String
        
        ''' <summary>
        ''' serial_NosField and lot_NosField are separate codes and have no link to
        ''' item_Tracking_CodeField here. This class never sets any of the three from the others.
        ''' </summary>
        Private serial_NosField As String
        
        Private lot_NosField As String
        
        Private expiration_CalculationField As String
        
        Private special_Equipment_CodeField As String
        
        Private put_away_Template_CodeField As String
        
        Private put_away_Unit_of_Measure_CodeField As String
        
        Private phys_Invt_Counting_Period_CodeField As String
        
        Private last_Phys_Invt_DateField As Date
        
        Private last_Phys_Invt_DateFieldSpecified As Boolean
        
        Private last_Counting_Period_UpdateField As Date
        
        Private last_Counting_Period_UpdateFieldSpecified As Boolean
        
        Private next_Counting_Start_DateField As Date
        
        Private next_Counting_Start_DateFieldSpecified As Boolean
        
        Private next_Counting_End_DateField As Date
        
        Private next_Counting_End_DateFieldSpecified As Boolean
        
        Private identifier_CodeField As String
        
        ''' <summary>
        ''' The order of these fields does not affect the XML, which follows the order in which the
        ''' properties are declared. .NET serialization does record these private fields by name,
        ''' though, so renaming one breaks reading data stored under the old name.
        ''' </summary>
        Private use_Cross_DockingField As Boolean
        
        Private use_Cross_DockingFieldSpecified As Boolean
        
        ''' <summary>
        ''' Elements are written in the order these properties are declared. Moving a property can
        ''' change the element sequence the service receives.
        ''' </summary>
        Public Property Key() As String
            Get
                ' Returns whatever was last read or assigned. This class never generates or
                ' changes Key itself, so a card built in code carries no Key until one is set.
                Return Me.keyField
            End Get
            Set
                ' Any Key that is not Nothing is written like an ordinary element. A value copied
                ' in from another card is therefore sent unchanged along with this card's other
                ' data.
                Me.keyField = value
            End Set
        End Property
        
        Public Property No() As String
            Get
                ' On read, an empty No element gives String.Empty here, and a missing one leaves
                ' Nothing. Code that tests only for Nothing will treat an empty number as present.
                Return Me.noField
            End Get
            Set
                ' An assignment changes only this instance. The serializer reads the property at
                ' the moment it writes, so assigning a value after a request has been serialized
                ' does not alter that request.
                Me.noField = value
            End Set
        End Property
        
        Public Property Description() As String
            Get
                ' DebuggerStepThrough on the class makes the debugger step over this getter and
                ' every other accessor in the class. Stepping through the calling code therefore
                ' never stops inside them.
                Return Me.descriptionField
            End Get
            Set
                ' Stores the reference with no validation and raises no change event. Code that
                ' tracks edits to a card has to record those edits itself.
                Me.descriptionField = value
            End Set
        End Property
        
        Public Property Base_Unit_of_Measure() As String
            Get
                Return Me.base_Unit_of_MeasureField
            End Get
            Set
                Me.base_Unit_of_MeasureField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This value is only written to the request while Assembly_BOMSpecified is True. Setting
        ''' Assembly_BOM to False with the flag left False sends nothing, which is not the same as
        ''' sending False.
        ''' </summary>
        Public Property Assembly_BOM() As Boolean
            Get
                ' Returns False both when False was read and when no element came back. Only
                ' Assembly_BOMSpecified separates those two cases.
                Return Me.assembly_BOMField
            End Get
            Set
                Me.assembly_BOMField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer ties a Boolean property named &lt;Member&gt;Specified to &lt;Member&gt; by
        ''' name. On write, the element is left out while the flag is False. On read, the flag
        ''' becomes True only when the element is present. XmlIgnore keeps the flag itself from
        ''' being written as an element. If either name in a pair is renamed without the other, the
        ''' link is lost silently and the value is always written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Assembly_BOMSpecified() As Boolean
            Get
                Return Me.assembly_BOMFieldSpecified
            End Get
            Set
                ' Setting the flag to False after a read drops the element from the next write,
                ' even though Assembly_BOM still holds the value that was read.
                Me.assembly_BOMFieldSpecified = value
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
        
        Public Property Automatic_Ext_Texts() As Boolean
            Get
                ' On read, the serializer calls the setter only when the element is present, and
                ' then sets Automatic_Ext_TextsSpecified to True. When the element is missing,
                ' both keep the defaults of the newly created instance.
                Return Me.automatic_Ext_TextsField
            End Get
            Set
                Me.automatic_Ext_TextsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Automatic_Ext_TextsSpecified() As Boolean
            Get
                Return Me.automatic_Ext_TextsFieldSpecified
            End Get
            Set
                ' Clearing this flag is the way to stop sending Automatic_Ext_Texts. Setting the
                ' value to False instead, while the flag stays True, sends an explicit false.
                Me.automatic_Ext_TextsFieldSpecified = value
            End Set
        End Property
        
        Public Property Created_From_Nonstock_Item() As Boolean
            Get
                ' Booleans are written as the text true or false. On read, 1 and 0 are also
                ' accepted, as xs:boolean allows, and either form sets the value and marks the
                ' flag True.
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
        
        Public Property Item_Category_Code() As String
            Get
                Return Me.item_Category_CodeField
            End Get
            Set
                ' Setting Item_Category_Code leaves Product_Group_Code as it was. The two are
                ' written as separate elements in declaration order, with the category first.
                Me.item_Category_CodeField = value
            End Set
        End Property
        
        Public Property Product_Group_Code() As String
            Get
                Return Me.product_Group_CodeField
            End Get
            Set
                Me.product_Group_CodeField = value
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
        
        Public Property Search_Description() As String
            Get
                Return Me.search_DescriptionField
            End Get
            Set
                Me.search_DescriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Read Inventory together with InventorySpecified. A value of 0D with the flag False means
        ''' the response had no Inventory element, not that stock is zero.
        ''' </summary>
        Public Property Inventory() As Decimal
            Get
                Return Me.inventoryField
            End Get
            Set
                ' Assigning a quantity leaves InventorySpecified unchanged. On a new instance that
                ' flag is False, so the quantity is not sent until the flag is set as well.
                Me.inventoryField = value
            End Set
        End Property
        
        ''' <summary>
        ''' After a response is read, this flag tells whether Inventory came from the service or is
        ''' still the default 0D. Code that copies quantities onward should check it first.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property InventorySpecified() As Boolean
            Get
                Return Me.inventoryFieldSpecified
            End Get
            Set
                ' Setting this flag to True while Inventory is still at its default makes the
                ' request carry 0 as a real inventory value, not as an omission.
                Me.inventoryFieldSpecified = value
            End Set
        End Property
        
        Public Property Qty_on_Purch_Order() As Decimal
            Get
                Return Me.qty_on_Purch_OrderField
            End Get
            Set
                ' Example: a card read with a Qty_on_Purch_Order of 40 holds 40D with the flag
                ' True, so writing it back sends 40. Setting the value to 0D keeps the flag True,
                ' so 0 is sent and the element is not dropped.
                Me.qty_on_Purch_OrderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Qty_on_Purch_OrderSpecified() As Boolean
            Get
                Return Me.qty_on_Purch_OrderFieldSpecified
            End Get
            Set
                ' To stop sending this quantity, set the flag to False. Assigning 0D to the value
                ' still sends 0 for as long as the flag is True.
                Me.qty_on_Purch_OrderFieldSpecified = value
            End Set
        End Property
        
        Public Property Qty_on_Prod_Order() As Decimal
            Get
                Return Me.qty_on_Prod_OrderField
            End Get
            Set
                ' The Decimal is stored unchanged. No rounding to Rounding_Precision or to any
                ' other setting happens here, so 1.23456D is kept and written with all its digits.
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
        
        Public Property Qty_on_Sales_Order() As Decimal
            Get
                Return Me.qty_on_Sales_OrderField
            End Get
            Set
                ' The serializer writes Decimals through XmlConvert with a period as the
                ' separator, whatever the thread culture, so 2.5D goes out as 2.5. On read, text
                ' that is not a valid xs:decimal, or a number beyond the Decimal range, makes
                ' Deserialize throw InvalidOperationException.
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
        
        Public Property Qty_on_Assembly_Order() As Decimal
            Get
                Return Me.qty_on_Assembly_OrderField
            End Get
            Set
                ' Each quantity setter assigns only its own field. No total or cross-check of the
                ' order quantities is kept, so Qty_on_Assembly_Order and Qty_on_Asm_Component can
                ' disagree freely.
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
        ''' A Blocked value of False is only meaningful when BlockedSpecified is True. Otherwise the
        ''' element was absent and False is just the Boolean default.
        ''' </summary>
        Public Property Blocked() As Boolean
            Get
                ' Returns the stored Boolean only. Nothing in this class reads Blocked to refuse
                ' changes to other properties, or to keep the card from being written.
                Return Me.blockedField
            End Get
            Set
                Me.blockedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property BlockedSpecified() As Boolean
            Get
                Return Me.blockedFieldSpecified
            End Get
            Set
                Me.blockedFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataType "date" writes and reads only the calendar day, as xs:date text. Any time of day
        ''' is dropped. For example, a value of 14:30 on a given day goes out as that day alone and
        ''' comes back at midnight.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Last_Date_Modified() As Date
            Get
                Return Me.last_Date_ModifiedField
            End Get
            Set
                ' The stored value keeps whatever time of day was assigned, and the getter returns
                ' it unchanged. Only the written element is cut to the day, so a value compared
                ' before and after a round trip can differ by its time part.
                Me.last_Date_ModifiedField = value
            End Set
        End Property
        
        ''' <summary>
        ''' When this flag is False after a read, Last_Date_Modified still holds Date.MinValue.
        ''' Comparing that default against real dates without checking the flag makes every item
        ''' look older than any real change.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Last_Date_ModifiedSpecified() As Boolean
            Get
                Return Me.last_Date_ModifiedFieldSpecified
            End Get
            Set
                Me.last_Date_ModifiedFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The property and its enum type share one name. The value is sent as the enum member's
        ''' XML text, and a response holding a text the enum does not define makes deserialization
        ''' throw InvalidOperationException.
        ''' </summary>
        Public Property StockoutWarningDefaultYes() As StockoutWarningDefaultYes
            Get
                Return Me.stockoutWarningDefaultYesField
            End Get
            Set
                ' The value is stored as given. This setter does not check that the value is a
                ' defined member of the enum.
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
        
        Public Property PreventNegInventoryDefaultYes() As PreventNegInventoryDefaultYes
            Get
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
        ''' Costing_Method is only sent while Costing_MethodSpecified is True. Leaving the flag
        ''' False keeps the enum's zero value from being sent as if it were a chosen method.
        ''' </summary>
        Public Property Costing_Method() As Costing_Method
            Get
                Return Me.costing_MethodField
            End Get
            Set
                Me.costing_MethodField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Costing_MethodSpecified() As Boolean
            Get
                ' After a read, a True flag with the enum at its zero value means the service
                ' actually sent that member. It does not mean the field was missing.
                Return Me.costing_MethodFieldSpecified
            End Get
            Set
                Me.costing_MethodFieldSpecified = value
            End Set
        End Property
        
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
        ''' Cost and price Decimals keep full Decimal precision here. Any rounding comes from the
        ''' service or the caller, not from this class.
        ''' </summary>
        Public Property Standard_Cost() As Decimal
            Get
                Return Me.standard_CostField
            End Get
            Set
                ' Stores only this cost. Unit_Cost, Last_Direct_Cost and the other cost values
                ' stay as they were, and no setter here brings them back into line.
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
                Return Me.unit_CostField
            End Get
            Set
                ' Example: after a read with a Unit_Cost of 10.5, the flag is True. Assigning 11D
                ' and then writing sends 11, with no need to touch Unit_CostSpecified, because the
                ' read has already set it.
                Me.unit_CostField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Unit_CostSpecified() As Boolean
            Get
                Return Me.unit_CostFieldSpecified
            End Get
            Set
                ' On a card built in code this flag starts False, unlike on a card read from the
                ' service where the element was present. The same assignment to Unit_Cost is
                ' therefore sent in one case and dropped in the other.
                Me.unit_CostFieldSpecified = value
            End Set
        End Property
        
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
        
        Public Property Indirect_Cost_Percent() As Decimal
            Get
                Return Me.indirect_Cost_PercentField
            End Get
            Set
                ' The value is held as given. This class neither limits it to a range nor applies
                ' it to Unit_Cost or any other cost.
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
        
        Public Property Price_Profit_Calculation() As Price_Profit_Calculation
            Get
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
        
        Public Property Profit_Percent() As Decimal
            Get
                Return Me.profit_PercentField
            End Get
            Set
                ' Assigning a percent does not recompute Unit_Price, and assigning Unit_Price does
                ' not recompute this one. Whichever values are flagged are sent as they stand,
                ' even when they do not fit together.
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
        ''' To send a price, both members must be set. For example, Unit_Price = 12.5D with
        ''' Unit_PriceSpecified = True writes a Unit_Price element of 12.5. With the flag left
        ''' False, the request carries no Unit_Price element at all.
        ''' </summary>
        Public Property Unit_Price() As Decimal
            Get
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
                ' Setting this to False removes Unit_Price from the request even when a price was
                ' read earlier. The stored value stays in the property and is sent again once the
                ' flag is set back to True.
                Me.unit_PriceFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Posting group codes are plain strings. This class applies no lookup or length check, so
        ''' any text set here is sent as given.
        ''' </summary>
        Public Property Gen_Prod_Posting_Group() As String
            Get
                ' After a read, an empty posting group element returns String.Empty, not Nothing.
                ' On the next write it is sent back as an empty element.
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
        
        Public Property Net_Invoiced_Qty() As Decimal
            Get
                Return Me.net_Invoiced_QtyField
            End Get
            Set
                ' Stored like any other Decimal. Nothing here derives it from the order quantities
                ' above or keeps it in step with them.
                Me.net_Invoiced_QtyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Net_Invoiced_QtySpecified() As Boolean
            Get
                Return Me.net_Invoiced_QtyFieldSpecified
            End Get
            Set
                ' Copying a card field by field has to copy each Specified flag along with its
                ' value. Copying only Net_Invoiced_Qty leaves the target's flag False, and the
                ' element is not sent.
                Me.net_Invoiced_QtyFieldSpecified = value
            End Set
        End Property
        
        Public Property Allow_Invoice_Disc() As Boolean
            Get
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
        ''' Application_Wksh_User_ID is an ordinary String like the other codes, with Nothing
        ''' meaning the element is left out.
        ''' </summary>
        Public Property Application_Wksh_User_ID() As String
            Get
                Return Me.application_Wksh_User_IDField
            End Get
            Set
                Me.application_Wksh_User_IDField = value
            End Set
        End Property
        
        Public Property Replenishment_System() As Replenishment_System
            Get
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
        ''' This period value is kept and sent as raw text. This class never parses or checks it, so
        ''' its format is whatever the service accepts. The same holds for the other period and
        ''' calculation strings.
        ''' </summary>
        Public Property Lead_Time_Calculation() As String
            Get
                ' Returns the text as it was read or assigned, with no parsing or normalization in
                ' this class. A value with an unexpected format only shows up as a problem when
                ' the service handles it.
                Return Me.lead_Time_CalculationField
            End Get
            Set
                Me.lead_Time_CalculationField = value
            End Set
        End Property
        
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
        
        Public Property Manufacturing_Policy() As Manufacturing_Policy
            Get
                ' This enum is independent of Replenishment_System above. Changing either one
                ' leaves the other, and both flags, as they were.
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
        
        Public Property Routing_No() As String
            Get
                Return Me.routing_NoField
            End Get
            Set
                ' Routing_No and Production_BOM_No are independent. This class does not require
                ' one to be set when the other is, and it sends each one whenever it is not
                ' Nothing.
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
        ''' Rounding_Precision of 0D is only a real setting when Rounding_PrecisionSpecified is
        ''' True. Code that divides or rounds by it should check the flag and guard against zero.
        ''' </summary>
        Public Property Rounding_Precision() As Decimal
            Get
                Return Me.rounding_PrecisionField
            End Get
            Set
                ' Stores the precision only. No other property here is rounded by it, so
                ' Net_Weight, the quantities and the costs keep the digits they were given.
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
        
        Public Property Lot_Size() As Decimal
            Get
                Return Me.lot_SizeField
            End Get
            Set
                ' Stored with no link to the order quantity limits or to Order_Multiple below.
                ' Setting one never adjusts the others.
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
        
        Public Property Assembly_Policy() As Assembly_Policy
            Get
                ' Assembly_Policy and Assembly_BOM are separate pairs. Setting the policy neither
                ' sets nor reads Assembly_BOM or its flag.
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
        
        Public Property Reordering_Policy() As Reordering_Policy
            Get
                Return Me.reordering_PolicyField
            End Get
            Set
                ' Changing the policy leaves Reorder_Point, Reorder_Quantity, Maximum_Inventory
                ' and the other planning values as they were, and their flags unchanged. Each of
                ' those values is sent according to its own flag.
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
        
        Public Property Stockkeeping_Unit_Exists() As Boolean
            Get
                Return Me.stockkeeping_Unit_ExistsField
            End Get
            Set
                ' This Boolean pair behaves like the others. The class never sets it itself; only
                ' the serializer on read, or a caller, changes it.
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
        ''' Only the Decimal half of the dampener pair has a Specified flag. Dampener_Period is a
        ''' String and is left out simply by being Nothing.
        ''' </summary>
        Public Property Dampener_Period() As String
            Get
                Return Me.dampener_PeriodField
            End Get
            Set
                Me.dampener_PeriodField = value
            End Set
        End Property
        
        Public Property Dampener_Quantity() As Decimal
            Get
                Return Me.dampener_QuantityField
            End Get
            Set
                ' Sending Dampener_Period without Dampener_Quantity, or the reverse, is possible.
                ' A period that is not Nothing is written whatever Dampener_QuantitySpecified
                ' says, and the quantity is written only when its flag is True.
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
        
        Public Property Critical() As Boolean
            Get
                Return Me.criticalField
            End Get
            Set
                ' Example: on a new card, setting Critical to True writes nothing. Then setting
                ' CriticalSpecified to True writes true. Setting Critical back to False after that
                ' keeps the element and writes false.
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
        
        Public Property Safety_Lead_Time() As String
            Get
                Return Me.safety_Lead_TimeField
            End Get
            Set
                Me.safety_Lead_TimeField = value
            End Set
        End Property
        
        Public Property Safety_Stock_Quantity() As Decimal
            Get
                Return Me.safety_Stock_QuantityField
            End Get
            Set
                ' Example: Safety_Stock_Quantity set to 25D with its flag True writes 25. The
                ' value is stored as given, with no check against any of the other planning
                ' quantities.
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
        ''' Setters store any value as given. This class applies no range or cross-field rule, such
        ''' as reorder point against maximum inventory.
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
        
        Public Property Overflow_Level() As Decimal
            Get
                Return Me.overflow_LevelField
            End Get
            Set
                ' Maximum_Inventory and Overflow_Level are stored separately. Neither setter reads
                ' the other, so an overflow level below the maximum is kept and sent as given.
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
        
        Public Property Time_Bucket() As String
            Get
                Return Me.time_BucketField
            End Get
            Set
                Me.time_BucketField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The minimum and maximum order quantities are independent here. Nothing in this class
        ''' keeps Minimum_Order_Quantity at or below Maximum_Order_Quantity, and each is only sent
        ''' when its own flag is True.
        ''' </summary>
        Public Property Minimum_Order_Quantity() As Decimal
            Get
                Return Me.minimum_Order_QuantityField
            End Get
            Set
                ' Example: setting Minimum_Order_Quantity to 50D and Maximum_Order_Quantity to 20D
                ' stores both. With both flags True, 50 and 20 are both sent, unchanged.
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
        ''' Order_Multiple of 0D is the default and, with the flag False, means absent. Code that
        ''' rounds quantities up to a multiple should check the flag and guard against zero before
        ''' dividing.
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
        
        Public Property Tariff_No() As String
            Get
                Return Me.tariff_NoField
            End Get
            Set
                ' The text is sent as given, so any leading zeros in a code are kept as
                ' characters. This class never treats the value as a number.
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
        ''' Net_Weight and Gross_Weight are stored and flagged separately. This class does not
        ''' relate one to the other.
        ''' </summary>
        Public Property Net_Weight() As Decimal
            Get
                Return Me.net_WeightField
            End Get
            Set
                ' Example: setting Net_Weight to 1.2D and Gross_Weight to 1.0D keeps both. With
                ' both flags True, both values are sent, because no setter rejects a net weight
                ' above the gross weight.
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
        
        Public Property Item_Tracking_Code() As String
            Get
                Return Me.item_Tracking_CodeField
            End Get
            Set
                Me.item_Tracking_CodeField = value
            End Set
        End Property
        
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
        
        Public Property Expiration_Calculation() As String
            Get
                Return Me.expiration_CalculationField
            End Get
            Set
                ' This period value is also raw text. It is not converted to a Date and has no tie
                ' to the date properties further down.
                Me.expiration_CalculationField = value
            End Set
        End Property
        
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
                ' Changing this code does not move Next_Counting_Start_Date or
                ' Next_Counting_End_Date. Those dates hold only what was read or assigned.
                Me.phys_Invt_Counting_Period_CodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other date fields, this one keeps only the day. Its default is Date.MinValue
        ''' whenever Last_Phys_Invt_DateSpecified is False.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Last_Phys_Invt_Date() As Date
            Get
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
                Return Me.last_Counting_Period_UpdateField
            End Get
            Set
                ' When the flag is True, the date is written as xs:date text in the form
                ' yyyy-MM-dd, with no time and no offset.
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
        ''' The counting start and end dates are independent values here. This class applies no
        ''' start-before-end rule, and each is sent only when its own flag is True.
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
                ' On a new instance the start date is Date.MinValue. Setting this flag to True
                ' without assigning a date sends that default day as if it were a real date.
                Me.next_Counting_Start_DateFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Next_Counting_End_Date() As Date
            Get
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
        
        Public Property Identifier_Code() As String
            Get
                ' Returns the code as stored. No lookup links it to No or to any other identifier
                ' here.
                Return Me.identifier_CodeField
            End Get
            Set
                Me.identifier_CodeField = value
            End Set
        End Property
        
        Public Property Use_Cross_Docking() As Boolean
            Get
                Return Me.use_Cross_DockingField
            End Get
            Set
                Me.use_Cross_DockingField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Use_Cross_Docking is the last declared element, so its element is written last. New
        ''' properties added below it change the tail of the element sequence.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Use_Cross_DockingSpecified() As Boolean
            Get
                Return Me.use_Cross_DockingFieldSpecified
            End Get
            Set
                ' Any value pair added below has to follow the same naming pattern, Member and
                ' MemberSpecified. Otherwise the serializer does not link the two, and it writes
                ' the new value every time.
                Me.use_Cross_DockingFieldSpecified = value
            End Set
        End Property
    End Class
    
End Namespace
