' Defines the value sets and event-handler signatures used to carry item card data as XML in the
' item_card schema namespace. The enums are marked for XML serialization, and with no XmlEnum
' attributes each value is written and read by its member name, so the integers behind the names
' matter only inside .NET code. Item_Card_Fields numbers the card's fields in one fixed order.
' Each delegate pairs a sender with the event-arguments class of its own operation. All types here
' are distinct from same-named types in the other item card namespaces, even though they share one
' XML namespace.
Namespace navItem_Card

    ''' <summary>
    ''' Serializable permits runtime serialization, and XmlType places the enum in the item_card XML
    ''' namespace. Because values travel by member name, renaming Assemble_to_Stock or
    ''' Assemble_to_Order changes the text written and the text accepted. A field of this type that
    ''' was never set holds 0, which is Assemble_to_Stock.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Assembly_Policy As Integer
        Assemble_to_Stock = 0
        Assemble_to_Order = 1
    End Enum

    ''' <summary>
    ''' Five costing choices are numbered 0 to 4. A field left unset reads FIFO, so an unset field
    ''' cannot be told apart from an explicit FIFO choice by its value alone.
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
    ''' Each handler type fixes its second parameter to the matching event-arguments class of this
    ''' namespace, so a handler receives a typed argument rather than a plain EventArgs.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub CreateCompletedEventHandler(ByVal sender As Object, ByVal e As CreateCompletedEventArgs)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub CreateMultipleCompletedEventHandler(ByVal sender As Object, ByVal e As CreateMultipleCompletedEventArgs)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub DeleteCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteCompletedEventArgs)

    ''' <summary>
    ''' Members 3 and 4 keep escape sequences in their names for a character that a VB identifier
    ''' cannot hold. Copy them character for character, because the serialized value is derived from
    ''' the name.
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
    ''' Lists 94 fields numbered 0 to 93 in declaration order, and the numbers are valid only within
    ''' this namespace. Inventory, for example, is 11 here, 18 in navItem_Card_2018 and 15 in
    ''' navItem_Card_BC365. Convert between namespaces by name, for instance with [Enum].Parse on
    ''' the ToString() text, and never by casting the integer.
    ''' </summary>
    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Item_Card_Fields As Integer
        No = 0
        Description = 1
        Base_Unit_of_Measure = 2
        Assembly_BOM = 3
        Shelf_No = 4
        Automatic_Ext_Texts = 5
        Created_From_Nonstock_Item = 6
        Item_Category_Code = 7
        Product_Group_Code = 8
        Service_Item_Group = 9
        Search_Description = 10
        Inventory = 11
        Qty_on_Purch_Order = 12
        Qty_on_Prod_Order = 13
        Qty_on_Component_Lines = 14
        Qty_on_Sales_Order = 15
        Qty_on_Service_Order = 16
        Qty_on_Job_Order = 17
        Qty_on_Assembly_Order = 18
        Qty_on_Asm_Component = 19
        ''' <summary>
        ''' Blocked is 20 here but 2 in navItem_Card_2018, where it follows Description. Code that
        ''' stores these integers must also record which namespace produced them.
        ''' </summary>
        Blocked = 20
        Last_Date_Modified = 21
        StockoutWarningDefaultYes = 22
        PreventNegInventoryDefaultYes = 23
        Costing_Method = 24
        Cost_is_Adjusted = 25
        Cost_is_Posted_to_G_L = 26
        Standard_Cost = 27
        Unit_Cost = 28
        Overhead_Rate = 29
        Indirect_Cost_Percent = 30
        Last_Direct_Cost = 31
        Price_Profit_Calculation = 32
        Profit_Percent = 33
        Unit_Price = 34
        Gen_Prod_Posting_Group = 35
        VAT_Prod_Posting_Group = 36
        Inventory_Posting_Group = 37
        Net_Invoiced_Qty = 38
        Allow_Invoice_Disc = 39
        Item_Disc_Group = 40
        Sales_Unit_of_Measure = 41
        Application_Wksh_User_ID = 42
        Replenishment_System = 43
        Lead_Time_Calculation = 44
        Vendor_No = 45
        Vendor_Item_No = 46
        Purch_Unit_of_Measure = 47
        Manufacturing_Policy = 48
        Routing_No = 49
        Production_BOM_No = 50
        Rounding_Precision = 51
        Flushing_Method = 52
        Scrap_Percent = 53
        Lot_Size = 54
        Assembly_Policy = 55
        Reordering_Policy = 56
        Reserve = 57
        Order_Tracking_Policy = 58
        Stockkeeping_Unit_Exists = 59
        Dampener_Period = 60
        Dampener_Quantity = 61
        Critical = 62
        Safety_Lead_Time = 63
        Safety_Stock_Quantity = 64
        Include_Inventory = 65
        Lot_Accumulation_Period = 66
        Rescheduling_Period = 67
        Reorder_Point = 68
        Reorder_Quantity = 69
        Maximum_Inventory = 70
        Overflow_Level = 71
        Time_Bucket = 72
        Minimum_Order_Quantity = 73
        Maximum_Order_Quantity = 74
        Order_Multiple = 75
        Tariff_No = 76
        Country_Region_of_Origin_Code = 77
        Net_Weight = 78
        Gross_Weight = 79
        Item_Tracking_Code = 80
        Serial_Nos = 81
        Lot_Nos = 82
        Expiration_Calculation = 83
        Special_Equipment_Code = 84
        Put_away_Template_Code = 85
        Put_away_Unit_of_Measure_Code = 86
        Phys_Invt_Counting_Period_Code = 87
        Last_Phys_Invt_Date = 88
        Last_Counting_Period_Update = 89
        Next_Counting_Start_Date = 90
        Next_Counting_End_Date = 91
        Identifier_Code = 92
        Use_Cross_Docking = 93
    End Enum

    ''' <summary>
    ''' A two-member choice whose unset value is Make_to_Stock. It has the same numbers as
    ''' Assembly_Policy but is a separate type, so with Option Strict On one cannot be assigned to
    ''' the other without an explicit conversion.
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
    ''' A three-state value rather than a Boolean. [Default] at 0 is what an unset field holds, so
    ''' code must not read 0 as No, which is 1. The brackets escape the VB keyword Default.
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
    ''' The escapes here have single underscores around each sequence, while Flushing_Method has
    ''' double ones, which is one more reason to copy member names exactly as written.
    ''' </summary>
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
    ''' _blank_ at 0 is the value of an unset field. An enum is a value type and is never Nothing,
    ''' so a test for "no policy chosen" compares against _blank_.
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

    <Global.System.SerializableAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
     Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/item_card")> _
    Public Enum Reserve As Integer
        Never = 0
        [Optional] = 1
        Always = 2
    End Enum

    ''' <summary>
    ''' Same shape as PreventNegInventoryDefaultYes, with [Default] at 0, No at 1 and Yes at 2, yet
    ''' a separate type, so values move between the two only through an explicit conversion.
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
    ''' These names also exist as different types in navItemUnitOfMeasure. A file that imports both
    ''' namespaces gets an ambiguous-name error on the bare name and must qualify it.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub UpdateCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateCompletedEventArgs)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")> _
    Public Delegate Sub UpdateMultipleCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateMultipleCompletedEventArgs)

End Namespace
