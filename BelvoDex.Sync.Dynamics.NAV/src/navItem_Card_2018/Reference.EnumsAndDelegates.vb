' Defines the value sets and event-handler signatures for a larger item card layout, sharing the
' item_card XML namespace with the other item card namespaces. The enums are marked for XML
' serialization and travel by member name. Item_Card_Fields numbers 111 fields in its own order,
' so its values cross to other namespaces by name only. Besides the value sets shared with
' navItem_Card, a [Type] enum adds a two-value set, Inventory or Service. Each delegate ties a
' sender to the event-arguments class of one operation in this namespace.
Namespace navItem_Card_2018

    ''' <summary>
    ''' Same members and numbers as Assembly_Policy in navItem_Card but a distinct .NET type. A
    ''' conversion between the two is sound because both the names and the numbers match.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Assembly_Policy As Integer
        Assemble_to_Stock = 0
        Assemble_to_Order = 1
    End Enum

    ''' <summary>
    ''' An unset Costing_Method reads FIFO, as in the other layouts. Standard at 4 is the highest
    ''' member, so integers above 4 name no member and print as plain digits through ToString().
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
    ''' The Create, CreateMultiple and Delete handlers each take the same-named event-arguments
    ''' class of navItem_Card_2018, not the navItem_Card class of that name.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub CreateCompletedEventHandler(ByVal sender As Object, ByVal e As CreateCompletedEventArgs)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub CreateMultipleCompletedEventHandler(ByVal sender As Object, ByVal e As CreateMultipleCompletedEventArgs)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub DeleteCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteCompletedEventArgs)

    ''' <summary>
    ''' The escaped names at 3 and 4 must stay exactly as written, since the XML value comes from
    ''' the member name and not from the number.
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
    ''' Lists 111 fields numbered 0 to 110. Blocked, [Type] and GTIN come early here, so most shared
    ''' fields carry higher numbers than in navItem_Card: Blocked is 2 here against 20 there, and
    ''' Use_Cross_Docking is 110 against 93. [Enum].Parse by name works for shared members but
    ''' throws ArgumentException for a name the target enum lacks, such as Size when parsing into
    ''' navItem_Card.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Item_Card_Fields As Integer
        No = 0
        Description = 1
        Blocked = 2
        ''' <summary>
        ''' [Type] is bracketed because Type is a VB keyword. This member and the [Type] enum
        ''' declared below are separate symbols that happen to share a spelling.
        ''' </summary>
        [Type] = 3
        Base_Unit_of_Measure = 4
        Last_Date_Modified = 5
        GTIN = 6
        Item_Category_Code = 7
        Product_Group_Code = 8
        Service_Item_Group = 9
        Automatic_Ext_Texts = 10
        ''' <summary>
        ''' Size, Color, Brand and Season sit at 11 to 14 and have no counterpart in navItem_Card or
        ''' navItem_Card_BC365, so converting these values by name into either of those enums fails.
        ''' </summary>
        Size = 11
        Color = 12
        Brand = 13
        Season = 14
        Shelf_No = 15
        Created_From_Nonstock_Item = 16
        Search_Description = 17
        Inventory = 18
        ''' <summary>
        ''' Three location quantity fields follow Inventory at 19 to 21. Of the three item card
        ''' namespaces, only this layout has them.
        ''' </summary>
        Inventory_Location_1 = 19
        Inventory_Location_2 = 20
        Inventory_Location_3 = 21
        Qty_on_Purch_Order = 22
        Qty_on_Prod_Order = 23
        Qty_on_Component_Lines = 24
        Qty_on_Sales_Order = 25
        Qty_on_Service_Order = 26
        Qty_on_Job_Order = 27
        Qty_on_Assembly_Order = 28
        Qty_on_Asm_Component = 29
        StockoutWarningDefaultYes = 30
        PreventNegInventoryDefaultYes = 31
        Net_Weight = 32
        Gross_Weight = 33
        Unit_Volume = 34
        Costing_Method = 35
        Standard_Cost = 36
        Unit_Cost = 37
        Indirect_Cost_Percent = 38
        Last_Direct_Cost = 39
        Net_Invoiced_Qty = 40
        Cost_is_Adjusted = 41
        Cost_is_Posted_to_G_L = 42
        SpecialPurchPricesAndDiscountsTxt = 43
        Gen_Prod_Posting_Group = 44
        VAT_Prod_Posting_Group = 45
        Inventory_Posting_Group = 46
        Default_Deferral_Template_Code = 47
        Tariff_No = 48
        Country_Region_of_Origin_Code = 49
        Unit_Price = 50
        CalcUnitPriceExclVAT = 51
        Price_Includes_VAT = 52
        Price_Profit_Calculation = 53
        Profit_Percent = 54
        SpecialPricesAndDiscountsTxt = 55
        Allow_Invoice_Disc = 56
        Item_Disc_Group = 57
        Sales_Unit_of_Measure = 58
        Application_Wksh_User_ID = 59
        VAT_Bus_Posting_Gr_Price = 60
        Replenishment_System = 61
        Lead_Time_Calculation = 62
        Vendor_No = 63
        Vendor_Item_No = 64
        Purch_Unit_of_Measure = 65
        Manufacturing_Policy = 66
        Routing_No = 67
        Production_BOM_No = 68
        Rounding_Precision = 69
        Flushing_Method = 70
        Overhead_Rate = 71
        Scrap_Percent = 72
        Lot_Size = 73
        Assembly_Policy = 74
        Assembly_BOM = 75
        Reordering_Policy = 76
        Reserve = 77
        Order_Tracking_Policy = 78
        Stockkeeping_Unit_Exists = 79
        Dampener_Period = 80
        Dampener_Quantity = 81
        Critical = 82
        Safety_Lead_Time = 83
        Safety_Stock_Quantity = 84
        Include_Inventory = 85
        Lot_Accumulation_Period = 86
        Rescheduling_Period = 87
        Reorder_Point = 88
        Reorder_Quantity = 89
        Maximum_Inventory = 90
        Overflow_Level = 91
        Time_Bucket = 92
        Minimum_Order_Quantity = 93
        Maximum_Order_Quantity = 94
        Order_Multiple = 95
        Item_Tracking_Code = 96
        Serial_Nos = 97
        Lot_Nos = 98
        Expiration_Calculation = 99
        Warehouse_Class_Code = 100
        Special_Equipment_Code = 101
        Put_away_Template_Code = 102
        Put_away_Unit_of_Measure_Code = 103
        Phys_Invt_Counting_Period_Code = 104
        Last_Phys_Invt_Date = 105
        Last_Counting_Period_Update = 106
        Next_Counting_Start_Date = 107
        Next_Counting_End_Date = 108
        Identifier_Code = 109
        Use_Cross_Docking = 110
    End Enum

    ''' <summary>
    ''' Make_to_Stock at 0 is the unset value. The member set matches navItem_Card's
    ''' Manufacturing_Policy, so a by-name conversion between the two always succeeds.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Manufacturing_Policy As Integer
        Make_to_Stock = 0
        Make_to_Order = 1
    End Enum

    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Order_Tracking_Policy As Integer
        None = 0
        Tracking_Only = 1
        Tracking__x0026__Action_Msg = 2
    End Enum

    ''' <summary>
    ''' An unset field in this three-state setting reads [Default]. Code that turns a Boolean into
    ''' this type should pick No (1) or Yes (2), since 0 means [Default].
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum PreventNegInventoryDefaultYes As Integer
        [Default] = 0
        No = 1
        Yes = 2
    End Enum

    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Price_Profit_Calculation As Integer
        Profit_x003D_Price_Cost = 0
        Price_x003D_Cost_x002B_Profit = 1
        No_Relationship = 2
    End Enum

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub ReadByRecIdCompletedEventHandler(ByVal sender As Object, ByVal e As ReadByRecIdCompletedEventArgs)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub ReadCompletedEventHandler(ByVal sender As Object, ByVal e As ReadCompletedEventArgs)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub ReadMultipleCompletedEventHandler(ByVal sender As Object, ByVal e As ReadMultipleCompletedEventArgs)

    ''' <summary>
    ''' _blank_ at 0 is the unset value. The numbers 0 to 4 match navItem_Card's Reordering_Policy
    ''' member for member.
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

    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Replenishment_System As Integer
        Purchase = 0
        Prod_Order = 1
        Assembly = 2
    End Enum

    ''' <summary>
    ''' [Optional] carries brackets because Optional is a VB keyword. Never at 0 is the unset value.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Reserve As Integer
        Never = 0
        [Optional] = 1
        Always = 2
    End Enum

    ''' <summary>
    ''' Mirrors PreventNegInventoryDefaultYes member for member but is a distinct type, so comparing
    ''' a value of one with a value of the other needs a conversion under Option Strict On.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum StockoutWarningDefaultYes As Integer
        [Default] = 0
        No = 1
        Yes = 2
    End Enum

    ''' <summary>
    ''' Two item kinds, Inventory at 0 and Service at 1. The type name is bracketed because Type is
    ''' a VB keyword, and an unset field reads Inventory.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum [Type] As Integer
        Inventory = 0
        Service = 1
    End Enum

    ''' <summary>
    ''' Delegates with these names also exist in navItem_Card and navItemUnitOfMeasure, so importing
    ''' more than one of these namespaces makes the bare name ambiguous.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub UpdateCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateCompletedEventArgs)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub UpdateMultipleCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateMultipleCompletedEventArgs)

End Namespace
