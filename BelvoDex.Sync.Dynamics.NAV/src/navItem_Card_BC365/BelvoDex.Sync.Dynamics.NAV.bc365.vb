' Defines the value sets and event-handler signatures for this item card layout, under the same
' item_card XML namespace as the other item card namespaces. The enums serialize by member name.
' Item_Card_Fields numbers 107 fields in this layout's own order, so its integers line up with
' neither of the other field lists. Each delegate pairs a sender with the event-arguments class of
' one operation declared in this namespace.
Namespace navItem_Card_BC365

    ''' <summary>
    ''' Same two members and numbers as Assembly_Policy in the other layouts; an unset field reads
    ''' Assemble_to_Stock.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Assembly_Policy As Integer
        Assemble_to_Stock = 0
        Assemble_to_Order = 1
    End Enum

    ''' <summary>
    ''' FIFO at 0 is also the unset value. A cast to an enum does not check the range, so
    ''' [Enum].IsDefined can reject integers outside 0 to 4 before they are cast to this type.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Costing_Method As Integer
        FIFO = 0
        LIFO = 1
        Specific = 2
        Average = 3
        Standard = 4
    End Enum

    ''' <summary>
    ''' The handlers for Create, CreateMultiple and Delete take the event-arguments classes of this
    ''' namespace.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub CreateCompletedEventHandler(ByVal sender As Object, ByVal e As CreateCompletedEventArgs)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub CreateMultipleCompletedEventHandler(ByVal sender As Object, ByVal e As CreateMultipleCompletedEventArgs)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub DeleteCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteCompletedEventArgs)

    ''' <summary>
    ''' Pick__x002B__Forward and Pick__x002B__Backward keep their escapes. The XML value is derived
    ''' from the name, so editing them changes what is serialized.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Flushing_Method As Integer
        Manual = 0
        Forward = 1
        Backward = 2
        Pick__x002B__Forward = 3
        Pick__x002B__Backward = 4
    End Enum

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub GetRecIdFromKeyCompletedEventHandler(ByVal sender As Object, ByVal e As GetRecIdFromKeyCompletedEventArgs)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub IsUpdatedCompletedEventHandler(ByVal sender As Object, ByVal e As IsUpdatedCompletedEventArgs)

    ''' <summary>
    ''' Lists 107 fields numbered 0 to 106. Description_2 at 2 moves Blocked to 3, against 2 in
    ''' navItem_Card_2018 and 20 in navItem_Card. There is no Product_Group_Code member, so
    ''' [Enum].Parse of that name from either other layout throws ArgumentException. Common_Item_No,
    ''' Sales_Blocked and Purchasing_Blocked exist only in this layout.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Item_Card_Fields As Integer
        No = 0
        Description = 1
        Description_2 = 2
        Blocked = 3
        ''' <summary>
        ''' [Type] is 4 here against 3 in navItem_Card_2018; the brackets escape the VB keyword
        ''' Type.
        ''' </summary>
        [Type] = 4
        Base_Unit_of_Measure = 5
        Last_Date_Modified = 6
        GTIN = 7
        Item_Category_Code = 8
        ''' <summary>
        ''' Service_Item_Group is 9 in all three layouts even though the fields around it move, so
        ''' one field having a matching number says nothing about the others.
        ''' </summary>
        Service_Item_Group = 9
        Automatic_Ext_Texts = 10
        Common_Item_No = 11
        Shelf_No = 12
        Created_From_Nonstock_Item = 13
        Search_Description = 14
        Inventory = 15
        Qty_on_Purch_Order = 16
        Qty_on_Prod_Order = 17
        Qty_on_Component_Lines = 18
        Qty_on_Sales_Order = 19
        Qty_on_Service_Order = 20
        Qty_on_Job_Order = 21
        Qty_on_Assembly_Order = 22
        Qty_on_Asm_Component = 23
        StockoutWarningDefaultYes = 24
        PreventNegInventoryDefaultYes = 25
        Net_Weight = 26
        Gross_Weight = 27
        Unit_Volume = 28
        Costing_Method = 29
        Standard_Cost = 30
        Unit_Cost = 31
        Indirect_Cost_Percent = 32
        Last_Direct_Cost = 33
        Net_Invoiced_Qty = 34
        Cost_is_Adjusted = 35
        Cost_is_Posted_to_G_L = 36
        SpecialPurchPricesAndDiscountsTxt = 37
        Gen_Prod_Posting_Group = 38
        VAT_Prod_Posting_Group = 39
        Inventory_Posting_Group = 40
        Default_Deferral_Template_Code = 41
        Tariff_No = 42
        Country_Region_of_Origin_Code = 43
        Unit_Price = 44
        CalcUnitPriceExclVAT = 45
        Price_Includes_VAT = 46
        Price_Profit_Calculation = 47
        Profit_Percent = 48
        SpecialPricesAndDiscountsTxt = 49
        Allow_Invoice_Disc = 50
        Item_Disc_Group = 51
        Sales_Unit_of_Measure = 52
        ''' <summary>
        ''' Sales_Blocked sits at 53, right after Sales_Unit_of_Measure, and Purchasing_Blocked sits
        ''' at 61, right after Purch_Unit_of_Measure. Both push every later field one step further
        ''' than in navItem_Card_2018.
        ''' </summary>
        Sales_Blocked = 53
        Application_Wksh_User_ID = 54
        VAT_Bus_Posting_Gr_Price = 55
        Replenishment_System = 56
        Lead_Time_Calculation = 57
        Vendor_No = 58
        Vendor_Item_No = 59
        Purch_Unit_of_Measure = 60
        Purchasing_Blocked = 61
        Manufacturing_Policy = 62
        Routing_No = 63
        Production_BOM_No = 64
        Rounding_Precision = 65
        Flushing_Method = 66
        Overhead_Rate = 67
        Scrap_Percent = 68
        Lot_Size = 69
        Assembly_Policy = 70
        Assembly_BOM = 71
        Reordering_Policy = 72
        Reserve = 73
        Order_Tracking_Policy = 74
        Stockkeeping_Unit_Exists = 75
        Dampener_Period = 76
        Dampener_Quantity = 77
        Critical = 78
        Safety_Lead_Time = 79
        Safety_Stock_Quantity = 80
        Include_Inventory = 81
        Lot_Accumulation_Period = 82
        Rescheduling_Period = 83
        Reorder_Point = 84
        Reorder_Quantity = 85
        Maximum_Inventory = 86
        Overflow_Level = 87
        Time_Bucket = 88
        Minimum_Order_Quantity = 89
        Maximum_Order_Quantity = 90
        Order_Multiple = 91
        Item_Tracking_Code = 92
        Serial_Nos = 93
        Lot_Nos = 94
        Expiration_Calculation = 95
        Warehouse_Class_Code = 96
        Special_Equipment_Code = 97
        Put_away_Template_Code = 98
        Put_away_Unit_of_Measure_Code = 99
        Phys_Invt_Counting_Period_Code = 100
        Last_Phys_Invt_Date = 101
        Last_Counting_Period_Update = 102
        Next_Counting_Start_Date = 103
        Next_Counting_End_Date = 104
        Identifier_Code = 105
        ''' <summary>
        ''' Use_Cross_Docking closes the list at 106, against 93 in navItem_Card and 110 in
        ''' navItem_Card_2018. A table indexed by field number therefore needs 107 slots for this
        ''' layout.
        ''' </summary>
        Use_Cross_Docking = 106
    End Enum

    ''' <summary>
    ''' Make_to_Stock at 0 is the unset value. The names match the other layouts, so a by-name
    ''' conversion succeeds in every direction.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Manufacturing_Policy As Integer
        Make_to_Stock = 0
        Make_to_Order = 1
    End Enum

    ''' <summary>
    ''' None at 0 is the unset value, and Tracking__x0026__Action_Msg must keep its escape exactly
    ''' for the by-name XML mapping.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Order_Tracking_Policy As Integer
        None = 0
        Tracking_Only = 1
        Tracking__x0026__Action_Msg = 2
    End Enum

    ''' <summary>
    ''' [Default] at 0 is distinct from No at 1, and a value read from an unset field is [Default].
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum PreventNegInventoryDefaultYes As Integer
        [Default] = 0
        No = 1
        Yes = 2
    End Enum

    ''' <summary>
    ''' Both escaped names have single underscores around each escape, unlike the double ones in
    ''' Flushing_Method, so copy them exactly.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Price_Profit_Calculation As Integer
        Profit_x003D_Price_Cost = 0
        Price_x003D_Cost_x002B_Profit = 1
        No_Relationship = 2
    End Enum

    ''' <summary>
    ''' The read handlers take this namespace's event-arguments classes, which share their names
    ''' with classes in the other layouts but are separate types.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub ReadByRecIdCompletedEventHandler(ByVal sender As Object, ByVal e As ReadByRecIdCompletedEventArgs)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub ReadCompletedEventHandler(ByVal sender As Object, ByVal e As ReadCompletedEventArgs)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub ReadMultipleCompletedEventHandler(ByVal sender As Object, ByVal e As ReadMultipleCompletedEventArgs)

    ''' <summary>
    ''' _blank_ at 0 is the unset value. An enum is never Nothing, so "no policy" is tested by
    ''' comparing with _blank_.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Reordering_Policy As Integer
        _blank_ = 0
        Fixed_Reorder_Qty = 1
        Maximum_Qty = 2
        Order = 3
        Lot_for_Lot = 4
    End Enum

    ''' <summary>
    ''' Purchase at 0 is what an unset replenishment field holds.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Replenishment_System As Integer
        Purchase = 0
        Prod_Order = 1
        Assembly = 2
    End Enum

    ''' <summary>
    ''' [Optional] is bracketed because Optional is a VB keyword; Never at 0 is what an unset field
    ''' holds.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Reserve As Integer
        Never = 0
        [Optional] = 1
        Always = 2
    End Enum

End Namespace
