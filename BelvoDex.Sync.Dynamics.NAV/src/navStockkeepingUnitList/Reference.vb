' Holds one stockkeeping unit record exchanged with a SOAP page service in the
' stockkeeping_unit_list XML namespace. It also holds a field-and-criteria filter for narrowing
' list queries, and the argument objects handed to callers when asynchronous operations finish.
' Records travel through XmlSerializer: strings map directly, while each Decimal or enum value is
' paired with a Specified flag that decides whether its element is written and records whether it
' was read. Each completion-argument class keeps the raw results array and exposes a typed Result
' that first rethrows any error or cancellation, then casts the first slot.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navStockkeepingUnitList
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/stockkeeping_unit_list")>  _
    Partial Public Class Stockkeeping_Unit_List
        
        ''' <summary>
        ''' Record key as a plain string. The only string-to-string lookup shown is GetRecIdFromKey,
        ''' whose completion result is also a string.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' Item, variant and location codes are reference-typed. XmlSerializer leaves out a Nothing
        ''' value on write, so these need no Specified companion.
        ''' </summary>
        Private item_NoField As String
        
        Private variant_CodeField As String
        
        Private location_CodeField As String
        
        ''' <summary>
        ''' Enum value whose element is written only when replenishment_SystemFieldSpecified is
        ''' True. Its default is the enum's zero member, which the serializer cannot tell apart from
        ''' a value left unset.
        ''' </summary>
        Private replenishment_SystemField As Replenishment_System
        
        ''' <summary>
        ''' Backs Replenishment_SystemSpecified. XmlSerializer sets it to True when it reads the
        ''' element and checks it before writing one.
        ''' </summary>
        Private replenishment_SystemFieldSpecified As Boolean
        
        Private descriptionField As String
        
        ''' <summary>
        ''' Defaults to 0. A real zero and an absent value look the same here, which is why
        ''' inventoryFieldSpecified exists beside it.
        ''' </summary>
        Private inventoryField As Decimal
        
        ''' <summary>
        ''' Suppose Inventory is set to 5 while this flag stays False: the Inventory element is left
        ''' out of the request entirely. On a response without that element, the flag stays False
        ''' and Inventory reads as 0.
        ''' </summary>
        Private inventoryFieldSpecified As Boolean
        
        ''' <summary>
        ''' Reorder point, reorder quantity and maximum inventory follow the same rule as inventory:
        ''' each Decimal is sent only when its own Specified flag is True.
        ''' </summary>
        Private reorder_PointField As Decimal
        
        Private reorder_PointFieldSpecified As Boolean
        
        Private reorder_QuantityField As Decimal
        
        Private reorder_QuantityFieldSpecified As Boolean
        
        Private maximum_InventoryField As Decimal
        
        Private maximum_InventoryFieldSpecified As Boolean
        
        ''' <summary>
        ''' Enum value paired with assembly_PolicyFieldSpecified. Like replenishment_SystemField, it
        ''' is omitted on write unless that flag is set.
        ''' </summary>
        Private assembly_PolicyField As Assembly_Policy
        
        Private assembly_PolicyFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set
                ' Assigning a key does not touch any Specified flag, because strings are written
                ' whenever they are not Nothing.
                Me.keyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Item_No() As String
            Get
                Return Me.item_NoField
            End Get
            Set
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
        Public Property Location_Code() As String
            Get
                Return Me.location_CodeField
            End Get
            Set
                Me.location_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Replenishment_System() As Replenishment_System
            Get
                Return Me.replenishment_SystemField
            End Get
            Set
                ' Setting the enum value alone does not set Replenishment_SystemSpecified. A
                ' caller must set both for the value to reach the service.
                Me.replenishment_SystemField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Replenishment_SystemSpecified() As Boolean
            Get
                Return Me.replenishment_SystemFieldSpecified
            End Get
            Set
                Me.replenishment_SystemFieldSpecified = value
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
        Public Property Inventory() As Decimal
            Get
                Return Me.inventoryField
            End Get
            Set
                ' Setting the amount leaves InventorySpecified unchanged. Clearing the flag later
                ' drops the element even though the value is kept.
                Me.inventoryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property InventorySpecified() As Boolean
            Get
                Return Me.inventoryFieldSpecified
            End Get
            Set
                Me.inventoryFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Reorder_Point() As Decimal
            Get
                Return Me.reorder_PointField
            End Get
            Set
                Me.reorder_PointField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Reorder_PointSpecified() As Boolean
            Get
                Return Me.reorder_PointFieldSpecified
            End Get
            Set
                Me.reorder_PointFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Reorder_Quantity() As Decimal
            Get
                Return Me.reorder_QuantityField
            End Get
            Set
                Me.reorder_QuantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Reorder_QuantitySpecified() As Boolean
            Get
                Return Me.reorder_QuantityFieldSpecified
            End Get
            Set
                Me.reorder_QuantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Maximum_Inventory() As Decimal
            Get
                Return Me.maximum_InventoryField
            End Get
            Set
                Me.maximum_InventoryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Maximum_InventorySpecified() As Boolean
            Get
                Return Me.maximum_InventoryFieldSpecified
            End Get
            Set
                Me.maximum_InventoryFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Assembly_Policy() As Assembly_Policy
            Get
                ' Returns the stored enum value whether or not Assembly_PolicySpecified is set.
                ' Check the flag to learn if the service actually sent it.
                Return Me.assembly_PolicyField
            End Get
            Set
                Me.assembly_PolicyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Assembly_PolicySpecified() As Boolean
            Get
                Return Me.assembly_PolicyFieldSpecified
            End Get
            Set
                Me.assembly_PolicyFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/stockkeeping_unit_list")>  _
    Partial Public Class Stockkeeping_Unit_List_Filter
        
        ''' <summary>
        ''' Names which record field the filter applies to. It is an enum and has no Specified
        ''' companion, so its value, including the default, is always written.
        ''' </summary>
        Private fieldField As Stockkeeping_Unit_List_Fields
        
        ''' <summary>
        ''' Criteria text is passed through as-is with no checks here, so its syntax must match what
        ''' the service accepts for the chosen field.
        ''' </summary>
        Private criteriaField As String
        
        '''<remarks/>
        Public Property Field() As Stockkeeping_Unit_List_Fields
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
    Partial Public Class ReadCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw output of the finished call. Result reads only slot 0, which is expected to hold a
        ''' single record.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in the same assembly can build these arguments. The base class
        ''' keeps the exception, cancelled flag and user state that Result later checks.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Stockkeeping_Unit_List
            Get
                ' RaiseExceptionIfNecessary throws if the call was cancelled or failed, so reading
                ' Result is only safe after checking Error and Cancelled or inside a Try.
                Me.RaiseExceptionIfNecessary
                ' The cast assumes slot 0 holds a Stockkeeping_Unit_List or Nothing. Any other
                ' object type would throw an InvalidCastException here.
                Return CType(Me.results(0),Stockkeeping_Unit_List)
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
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Stockkeeping_Unit_List
            Get
                Me.RaiseExceptionIfNecessary
                ' Same shape as ReadCompletedEventArgs.Result, checking first and then casting
                ' slot 0 to a single record.
                Return CType(Me.results(0),Stockkeeping_Unit_List)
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
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Stockkeeping_Unit_List()
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 holds the whole array of matching records, not one item. An empty result
                ' is whatever array, or Nothing, the call stored there.
                Return CType(Me.results(0),Stockkeeping_Unit_List())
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
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' CType to Boolean on slot 0. With Option Strict Off, a Nothing in that slot would
                ' convert to False instead of throwing.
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
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 0 is cast to String, so a Nothing there comes back as Nothing. A failed or
                ' cancelled call throws on the line above before this cast runs.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace
