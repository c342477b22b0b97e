' Holds one sales order header and its lines as a plain XmlSerializer data class, mapped onto
' elements in the namespace "urn:microsoft-dynamics-schemas/page/sales_order". Each private field
' backs one public property whose getter and setter only read and write that field, with no
' validation, conversion or side effects. Every value-typed member (Integer, Date, Boolean,
' Decimal and the custom-typed status members) has a companion Boolean flag ending in Specified,
' which the serializer reads on write and sets on read to tell "absent" from "default value".
' Reference-typed members (strings and the line array) use Nothing for "absent" instead. Callers
' fill the properties and their flags before serializing, and check the flags after deserializing
' before trusting a value.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace navSales_Order_BC365

    ''' <summary>
    ''' The XmlType namespace puts every element of this class in the page's namespace, so changing
    ''' it stops the serializer from matching incoming elements, which then deserialize as absent.
    ''' Serializable lets runtime serializers copy the private fields directly. DebuggerStepThrough
    ''' makes the debugger step over these property bodies. DesignerCategory("code") keeps the IDE
    ''' from opening the class in a designer view.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/sales_order")>  _
    Public Class Sales_Order

        ''' <summary>
        ''' Opaque text carried through unchanged; nothing in this class builds, parses or checks
        ''' it, so the value read from an incoming order must be kept as-is if it is sent back.
        ''' </summary>
        Private keyField As String

        ''' <summary>
        ''' Reference-typed fields start as Nothing; the serializer writes no element for Nothing,
        ''' while an empty string produces an empty element, so the two mean different things on the
        ''' wire.
        ''' </summary>
        Private noField As String

        ''' <summary>
        ''' The sell-to group of strings, down to the contact, is independent free text; no member
        ''' here copies or cross-checks one address block against another, such as the ship-to or
        ''' bill-to blocks below.
        ''' </summary>
        Private sell_to_Customer_NoField As String

        Private sell_to_Customer_NameField As String

        Private quote_NoField As String

        Private posting_DescriptionField As String

        Private sell_to_AddressField As String

        Private sell_to_Address_2Field As String

        Private sell_to_CityField As String

        Private sell_to_CountyField As String

        Private sell_to_Post_CodeField As String

        Private sell_to_Country_Region_CodeField As String

        Private sell_to_Contact_NoField As String

        Private sell_to_Phone_NoField As String

        Private sell_to_E_MailField As String

        Private sell_to_ContactField As String

        ''' <summary>
        ''' Carried as text only; its content is not interpreted anywhere in this class.
        ''' </summary>
        Private pEB_Note_of_GoodsField As String

        ''' <summary>
        ''' Defaults to 0 until set or read; on its own, 0 cannot tell a real count of zero from a
        ''' missing element.
        ''' </summary>
        Private no_of_Archived_VersionsField As Integer

        ''' <summary>
        ''' Write rule: the integer above is serialized only while this flag is True. Read rule: the
        ''' serializer sets it True only when the element was present in the XML.
        ''' </summary>
        Private no_of_Archived_VersionsFieldSpecified As Boolean

        ''' <summary>
        ''' An unset Date holds Date.MinValue, which is never sent unless its flag at the next field
        ''' is True.
        ''' </summary>
        Private document_DateField As Date

        Private document_DateFieldSpecified As Boolean

        Private posting_DateField As Date

        Private posting_DateFieldSpecified As Boolean

        Private order_DateField As Date

        Private order_DateFieldSpecified As Boolean

        Private due_DateField As Date

        Private due_DateFieldSpecified As Boolean

        Private requested_Delivery_DateField As Date

        Private requested_Delivery_DateFieldSpecified As Boolean

        Private promised_Delivery_DateField As Date

        Private promised_Delivery_DateFieldSpecified As Boolean

        Private external_Document_NoField As String

        Private your_ReferenceField As String

        Private salesperson_CodeField As String

        Private campaign_NoField As String

        Private opportunity_NoField As String

        Private responsibility_CenterField As String

        ''' <summary>
        ''' Unlike the other Date fields, its property has no DataType override, so it travels with
        ''' its time of day instead of as a bare calendar date.
        ''' </summary>
        Private onGoing_Last_SentField As Date

        Private onGoing_Last_SentFieldSpecified As Boolean

        ''' <summary>
        ''' A Boolean paired with a flag has three states on the wire: element omitted (flag False),
        ''' false, or true; the default False here is meaningful only when the flag is True.
        ''' </summary>
        Private onGoing_Sent_SuccessField As Boolean

        Private onGoing_Sent_SuccessFieldSpecified As Boolean

        Private onGoing_Order_statusField As String

        ''' <summary>
        ''' A value-typed member whose type is declared elsewhere; like the primitive value types it
        ''' cannot be Nothing, so absence is carried solely by the flag that follows.
        ''' </summary>
        Private iC_StatusField As IC_Status

        Private iC_StatusFieldSpecified As Boolean

        Private iC_DirectionField As IC_Direction

        Private iC_DirectionFieldSpecified As Boolean

        Private has_CommentsField As Has_Comments

        Private has_CommentsFieldSpecified As Boolean

        ''' <summary>
        ''' Same three-state rule as the other flagged Booleans: read this only after checking its
        ''' flag, since an omitted element and an explicit false both leave False here.
        ''' </summary>
        Private new_CustomerField As Boolean

        Private new_CustomerFieldSpecified As Boolean

        ''' <summary>
        ''' Plain text, not a typed member, so any value the service sends is accepted without
        ''' conversion errors.
        ''' </summary>
        Private order_TypeField As String

        Private assigned_User_IDField As String

        Private job_Queue_StatusField As Job_Queue_Status

        Private job_Queue_StatusFieldSpecified As Boolean

        ''' <summary>
        ''' Holds the order status as the typed value; the earlier OnGoing status string is a
        ''' separate field and is never synchronized with this one.
        ''' </summary>
        Private statusField As Status

        Private statusFieldSpecified As Boolean

        ''' <summary>
        ''' Free text with no length or content limit enforced in this class.
        ''' </summary>
        Private workDescriptionField As String

        Private currency_CodeField As String

        ''' <summary>
        ''' Changes how amounts on the order are meant to be read, yet this class does no price
        ''' arithmetic; it only carries the flag and its Specified companion.
        ''' </summary>
        Private prices_Including_VATField As Boolean

        Private prices_Including_VATFieldSpecified As Boolean

        Private vAT_Bus_Posting_GroupField As String

        Private payment_Terms_CodeField As String

        Private payment_Method_CodeField As String

        Private eU_3_Party_TradeField As Boolean

        Private eU_3_Party_TradeFieldSpecified As Boolean

        ''' <summary>
        ''' Stored as a single string; no splitting or parsing of its content is done here.
        ''' </summary>
        Private selectedPaymentsField As String

        Private shortcut_Dimension_1_CodeField As String

        Private shortcut_Dimension_2_CodeField As String

        ''' <summary>
        ''' Decimal values are written and read through XmlConvert, so the decimal point is always
        ''' "." whatever the thread culture, e.g. 2.5 is sent as "2.5", not "2,5".
        ''' </summary>
        Private payment_Discount_PercentField As Decimal

        Private payment_Discount_PercentFieldSpecified As Boolean

        Private pmt_Discount_DateField As Date

        Private pmt_Discount_DateFieldSpecified As Boolean

        Private direct_Debit_Mandate_IDField As String

        ''' <summary>
        ''' The ship-to group, down to the package tracking number, is stored independently of the
        ''' sell-to and bill-to groups; setting one block never fills another.
        ''' </summary>
        Private ship_to_CodeField As String

        Private ship_to_NameField As String

        Private ship_to_AddressField As String

        Private ship_to_Address_2Field As String

        Private ship_to_CityField As String

        Private ship_to_CountyField As String

        Private ship_to_Post_CodeField As String

        Private ship_to_Country_Region_CodeField As String

        Private ship_to_ContactField As String

        Private shipment_Method_CodeField As String

        Private shipping_Agent_CodeField As String

        Private shipping_Agent_Service_CodeField As String

        Private package_Tracking_NoField As String

        ''' <summary>
        ''' The bill-to group is plain text like the other address blocks; Nothing in any of them
        ''' omits that single element only.
        ''' </summary>
        Private bill_to_NameField As String

        Private bill_to_AddressField As String

        Private bill_to_Address_2Field As String

        Private bill_to_CityField As String

        Private bill_to_CountyField As String

        Private bill_to_Post_CodeField As String

        Private bill_to_Country_Region_CodeField As String

        Private bill_to_Contact_NoField As String

        Private bill_to_ContactField As String

        Private location_CodeField As String

        ''' <summary>
        ''' An unflagged shipment date is omitted when written, so a caller that assigns a date must
        ''' also raise the flag that follows or the date is silently dropped.
        ''' </summary>
        Private shipment_DateField As Date

        Private shipment_DateFieldSpecified As Boolean

        Private shipping_AdviceField As Shipping_Advice

        Private shipping_AdviceFieldSpecified As Boolean

        ''' <summary>
        ''' Kept as a string rather than a numeric or time type, so whatever text the service sends
        ''' is held unchanged and never converted.
        ''' </summary>
        Private outbound_Whse_Handling_TimeField As String

        Private shipping_TimeField As String

        Private late_Order_ShippingField As Boolean

        Private late_Order_ShippingFieldSpecified As Boolean

        ''' <summary>
        ''' The trade statistics strings through the area code are pass-through text with no lookups
        ''' or checks against code lists.
        ''' </summary>
        Private transaction_SpecificationField As String

        Private transaction_TypeField As String

        Private transport_MethodField As String

        Private exit_PointField As String

        Private areaField As String

        ''' <summary>
        ''' Percentages are stored as given; no range check keeps them within 0 to 100.
        ''' </summary>
        Private prepayment_PercentField As Decimal

        Private prepayment_PercentFieldSpecified As Boolean

        ''' <summary>
        ''' Another flagged Boolean; False is the default both when unset and when the element was
        ''' absent.
        ''' </summary>
        Private compress_PrepaymentField As Boolean

        Private compress_PrepaymentFieldSpecified As Boolean

        Private prepmt_Payment_Terms_CodeField As String

        Private prepayment_Due_DateField As Date

        Private prepayment_Due_DateFieldSpecified As Boolean

        Private prepmt_Payment_Discount_PercentField As Decimal

        Private prepmt_Payment_Discount_PercentFieldSpecified As Boolean

        Private prepmt_Pmt_Discount_DateField As Date

        Private prepmt_Pmt_Discount_DateFieldSpecified As Boolean

        ''' <summary>
        ''' The order's lines; Nothing means no SalesLines element is written at all, while an empty
        ''' array writes an empty wrapper element.
        ''' </summary>
        Private salesLinesField() As Sales_Order_Line

        ''' <summary>
        ''' Plain pass-through accessor; like every property in this class it stores exactly what it
        ''' is given, including Nothing.
        ''' </summary>
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property

        ''' <summary>
        ''' Kept as text even if it looks numeric, so leading zeros and letters survive a round
        ''' trip.
        ''' </summary>
        Public Property No() As String
            Get
                Return Me.noField
            End Get
            Set
                Me.noField = value
            End Set
        End Property

        ''' <summary>
        ''' Setting this does not fill the sell-to name or address properties; each field changes
        ''' only through its own setter.
        ''' </summary>
        Public Property Sell_to_Customer_No() As String
            Get
                Return Me.sell_to_Customer_NoField
            End Get
            Set
                Me.sell_to_Customer_NoField = value
            End Set
        End Property

        Public Property Sell_to_Customer_Name() As String
            Get
                Return Me.sell_to_Customer_NameField
            End Get
            Set
                Me.sell_to_Customer_NameField = value
            End Set
        End Property

        Public Property Quote_No() As String
            Get
                Return Me.quote_NoField
            End Get
            Set
                Me.quote_NoField = value
            End Set
        End Property

        Public Property Posting_Description() As String
            Get
                Return Me.posting_DescriptionField
            End Get
            Set
                Me.posting_DescriptionField = value
            End Set
        End Property

        Public Property Sell_to_Address() As String
            Get
                Return Me.sell_to_AddressField
            End Get
            Set
                Me.sell_to_AddressField = value
            End Set
        End Property

        Public Property Sell_to_Address_2() As String
            Get
                Return Me.sell_to_Address_2Field
            End Get
            Set
                Me.sell_to_Address_2Field = value
            End Set
        End Property

        Public Property Sell_to_City() As String
            Get
                Return Me.sell_to_CityField
            End Get
            Set
                Me.sell_to_CityField = value
            End Set
        End Property

        Public Property Sell_to_County() As String
            Get
                Return Me.sell_to_CountyField
            End Get
            Set
                Me.sell_to_CountyField = value
            End Set
        End Property

        Public Property Sell_to_Post_Code() As String
            Get
                Return Me.sell_to_Post_CodeField
            End Get
            Set
                Me.sell_to_Post_CodeField = value
            End Set
        End Property

        Public Property Sell_to_Country_Region_Code() As String
            Get
                Return Me.sell_to_Country_Region_CodeField
            End Get
            Set
                Me.sell_to_Country_Region_CodeField = value
            End Set
        End Property

        Public Property Sell_to_Contact_No() As String
            Get
                Return Me.sell_to_Contact_NoField
            End Get
            Set
                Me.sell_to_Contact_NoField = value
            End Set
        End Property

        Public Property Sell_to_Phone_No() As String
            Get
                Return Me.sell_to_Phone_NoField
            End Get
            Set
                Me.sell_to_Phone_NoField = value
            End Set
        End Property

        Public Property Sell_to_E_Mail() As String
            Get
                Return Me.sell_to_E_MailField
            End Get
            Set
                Me.sell_to_E_MailField = value
            End Set
        End Property

        Public Property Sell_to_Contact() As String
            Get
                Return Me.sell_to_ContactField
            End Get
            Set
                Me.sell_to_ContactField = value
            End Set
        End Property

        ''' <summary>
        ''' Element name on the wire is taken from the property name, so renaming any property here
        ''' renames its XML element and breaks matching with the service.
        ''' </summary>
        Public Property PEB_Note_of_Goods() As String
            Get
                Return Me.pEB_Note_of_GoodsField
            End Get
            Set
                Me.pEB_Note_of_GoodsField = value
            End Set
        End Property

        ''' <summary>
        ''' Assigning a count here does not raise its flag; a caller must set
        ''' No_of_Archived_VersionsSpecified to True as well, or the element is left out when the
        ''' object is serialized.
        ''' </summary>
        Public Property No_of_Archived_Versions() As Integer
            Get
                Return Me.no_of_Archived_VersionsField
            End Get
            Set
                Me.no_of_Archived_VersionsField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag itself from becoming an element; the serializer still
        ''' recognizes the "Specified" suffix by name and uses it to decide whether the property
        ''' above is written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property No_of_Archived_VersionsSpecified() As Boolean
            Get
                Return Me.no_of_Archived_VersionsFieldSpecified
            End Get
            Set
                Me.no_of_Archived_VersionsFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' DataType "date" writes only the calendar date with no time part; any time of day set on
        ''' the value is dropped when serialized, and a value read back always has a midnight time.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
        Public Property Document_Date() As Date
            Get
                Return Me.document_DateField
            End Get
            Set
                Me.document_DateField = value
            End Set
        End Property

        ''' <summary>
        ''' After deserialization, False here means the Document_Date element was missing and the
        ''' date property still holds Date.MinValue.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Document_DateSpecified() As Boolean
            Get
                Return Me.document_DateFieldSpecified
            End Get
            Set
                Me.document_DateFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Same date-only encoding as Document_Date; its flag is set independently, so one date can
        ''' be sent while the others are omitted.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
        Public Property Posting_Date() As Date
            Get
                Return Me.posting_DateField
            End Get
            Set
                Me.posting_DateField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Posting_DateSpecified() As Boolean
            Get
                Return Me.posting_DateFieldSpecified
            End Get
            Set
                Me.posting_DateFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Only the calendar date is exchanged; comparing this with a full date-time elsewhere
        ''' needs its time part ignored.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
        Public Property Order_Date() As Date
            Get
                Return Me.order_DateField
            End Get
            Set
                Me.order_DateField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Order_DateSpecified() As Boolean
            Get
                Return Me.order_DateFieldSpecified
            End Get
            Set
                Me.order_DateFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' A date-only element; the value round-trips with a midnight time whatever time it was
        ''' given.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
        Public Property Due_Date() As Date
            Get
                Return Me.due_DateField
            End Get
            Set
                Me.due_DateField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Due_DateSpecified() As Boolean
            Get
                Return Me.due_DateFieldSpecified
            End Get
            Set
                Me.due_DateFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Sent only when its flag below is True, so an unchanged default date is never transmitted
        ''' by accident.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
        Public Property Requested_Delivery_Date() As Date
            Get
                Return Me.requested_Delivery_DateField
            End Get
            Set
                Me.requested_Delivery_DateField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Requested_Delivery_DateSpecified() As Boolean
            Get
                Return Me.requested_Delivery_DateFieldSpecified
            End Get
            Set
                Me.requested_Delivery_DateFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Date-only like the other delivery date; nothing here orders or validates the two
        ''' delivery dates against each other.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
        Public Property Promised_Delivery_Date() As Date
            Get
                Return Me.promised_Delivery_DateField
            End Get
            Set
                Me.promised_Delivery_DateField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Promised_Delivery_DateSpecified() As Boolean
            Get
                Return Me.promised_Delivery_DateFieldSpecified
            End Get
            Set
                Me.promised_Delivery_DateFieldSpecified = value
            End Set
        End Property

        Public Property External_Document_No() As String
            Get
                Return Me.external_Document_NoField
            End Get
            Set
                Me.external_Document_NoField = value
            End Set
        End Property

        Public Property Your_Reference() As String
            Get
                Return Me.your_ReferenceField
            End Get
            Set
                Me.your_ReferenceField = value
            End Set
        End Property

        Public Property Salesperson_Code() As String
            Get
                Return Me.salesperson_CodeField
            End Get
            Set
                Me.salesperson_CodeField = value
            End Set
        End Property

        Public Property Campaign_No() As String
            Get
                Return Me.campaign_NoField
            End Get
            Set
                Me.campaign_NoField = value
            End Set
        End Property

        Public Property Opportunity_No() As String
            Get
                Return Me.opportunity_NoField
            End Get
            Set
                Me.opportunity_NoField = value
            End Set
        End Property

        Public Property Responsibility_Center() As String
            Get
                Return Me.responsibility_CenterField
            End Get
            Set
                Me.responsibility_CenterField = value
            End Set
        End Property

        ''' <summary>
        ''' With no DataType override this Date uses the serializer's default dateTime format, which
        ''' includes the time of day and may carry a time-zone offset depending on the value's Kind.
        ''' </summary>
        Public Property OnGoing_Last_Sent() As Date
            Get
                Return Me.onGoing_Last_SentField
            End Get
            Set
                Me.onGoing_Last_SentField = value
            End Set
        End Property

        ''' <summary>
        ''' Must be set True alongside the date above for it to be written; on read it reports
        ''' whether the element was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property OnGoing_Last_SentSpecified() As Boolean
            Get
                Return Me.onGoing_Last_SentFieldSpecified
            End Get
            Set
                Me.onGoing_Last_SentFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Read this only when OnGoing_Sent_SuccessSpecified is True, since an omitted element
        ''' leaves it False, the same as an explicit failure.
        ''' </summary>
        Public Property OnGoing_Sent_Success() As Boolean
            Get
                Return Me.onGoing_Sent_SuccessField
            End Get
            Set
                Me.onGoing_Sent_SuccessField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property OnGoing_Sent_SuccessSpecified() As Boolean
            Get
                Return Me.onGoing_Sent_SuccessFieldSpecified
            End Get
            Set
                Me.onGoing_Sent_SuccessFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Free-text status, unrelated in this class to the typed Status property; they are set
        ''' separately.
        ''' </summary>
        Public Property OnGoing_Order_status() As String
            Get
                Return Me.onGoing_Order_statusField
            End Get
            Set
                Me.onGoing_Order_statusField = value
            End Set
        End Property

        ''' <summary>
        ''' The property shares its name with its type; inside this class the bare name refers to
        ''' the property, so code added here may need the namespace-qualified type name to reach the
        ''' type itself.
        ''' </summary>
        Public Property IC_Status() As IC_Status
            Get
                Return Me.iC_StatusField
            End Get
            Set
                Me.iC_StatusField = value
            End Set
        End Property

        ''' <summary>
        ''' Without this flag set True the typed IC_Status value above is never written, even if it
        ''' was assigned.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property IC_StatusSpecified() As Boolean
            Get
                Return Me.iC_StatusFieldSpecified
            End Get
            Set
                Me.iC_StatusFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Same name-and-type pairing as IC_Status; the value is a value type, so absence is
        ''' carried only by the flag below.
        ''' </summary>
        Public Property IC_Direction() As IC_Direction
            Get
                Return Me.iC_DirectionField
            End Get
            Set
                Me.iC_DirectionField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property IC_DirectionSpecified() As Boolean
            Get
                Return Me.iC_DirectionFieldSpecified
            End Get
            Set
                Me.iC_DirectionFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Typed member whose presence on read is reported by Has_CommentsSpecified, not by the
        ''' value.
        ''' </summary>
        Public Property Has_Comments() As Has_Comments
            Get
                Return Me.has_CommentsField
            End Get
            Set
                Me.has_CommentsField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Has_CommentsSpecified() As Boolean
            Get
                Return Me.has_CommentsFieldSpecified
            End Get
            Set
                Me.has_CommentsFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Three-state Boolean: omitted, false or true, depending on New_CustomerSpecified.
        ''' </summary>
        Public Property New_Customer() As Boolean
            Get
                Return Me.new_CustomerField
            End Get
            Set
                Me.new_CustomerField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property New_CustomerSpecified() As Boolean
            Get
                Return Me.new_CustomerFieldSpecified
            End Get
            Set
                Me.new_CustomerFieldSpecified = value
            End Set
        End Property

        Public Property Order_Type() As String
            Get
                Return Me.order_TypeField
            End Get
            Set
                Me.order_TypeField = value
            End Set
        End Property

        ''' <summary>
        ''' Text identifier held verbatim; no lookup or format check is made.
        ''' </summary>
        Public Property Assigned_User_ID() As String
            Get
                Return Me.assigned_User_IDField
            End Get
            Set
                Me.assigned_User_IDField = value
            End Set
        End Property

        ''' <summary>
        ''' A typed value that is written only while Job_Queue_StatusSpecified is True.
        ''' </summary>
        Public Property Job_Queue_Status() As Job_Queue_Status
            Get
                Return Me.job_Queue_StatusField
            End Get
            Set
                Me.job_Queue_StatusField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Job_Queue_StatusSpecified() As Boolean
            Get
                Return Me.job_Queue_StatusFieldSpecified
            End Get
            Set
                Me.job_Queue_StatusFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Property and type share the name Status; the typed value is meaningful after reading
        ''' only when StatusSpecified is True.
        ''' </summary>
        Public Property Status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property

        ''' <summary>
        ''' Assigning Status without also setting this to True leaves the status out of the
        ''' serialized XML.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property StatusSpecified() As Boolean
            Get
                Return Me.statusFieldSpecified
            End Get
            Set
                Me.statusFieldSpecified = value
            End Set
        End Property

        Public Property WorkDescription() As String
            Get
                Return Me.workDescriptionField
            End Get
            Set
                Me.workDescriptionField = value
            End Set
        End Property

        Public Property Currency_Code() As String
            Get
                Return Me.currency_CodeField
            End Get
            Set
                Me.currency_CodeField = value
            End Set
        End Property

        ''' <summary>
        ''' If this is False and its flag is True, false is sent explicitly; if its flag is False,
        ''' nothing is sent and the receiver keeps its own value.
        ''' </summary>
        Public Property Prices_Including_VAT() As Boolean
            Get
                Return Me.prices_Including_VATField
            End Get
            Set
                Me.prices_Including_VATField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Prices_Including_VATSpecified() As Boolean
            Get
                Return Me.prices_Including_VATFieldSpecified
            End Get
            Set
                Me.prices_Including_VATFieldSpecified = value
            End Set
        End Property

        Public Property VAT_Bus_Posting_Group() As String
            Get
                Return Me.vAT_Bus_Posting_GroupField
            End Get
            Set
                Me.vAT_Bus_Posting_GroupField = value
            End Set
        End Property

        Public Property Payment_Terms_Code() As String
            Get
                Return Me.payment_Terms_CodeField
            End Get
            Set
                Me.payment_Terms_CodeField = value
            End Set
        End Property

        Public Property Payment_Method_Code() As String
            Get
                Return Me.payment_Method_CodeField
            End Get
            Set
                Me.payment_Method_CodeField = value
            End Set
        End Property

        ''' <summary>
        ''' Three-state Boolean like the others; check EU_3_Party_TradeSpecified before treating
        ''' False as an explicit answer.
        ''' </summary>
        Public Property EU_3_Party_Trade() As Boolean
            Get
                Return Me.eU_3_Party_TradeField
            End Get
            Set
                Me.eU_3_Party_TradeField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property EU_3_Party_TradeSpecified() As Boolean
            Get
                Return Me.eU_3_Party_TradeFieldSpecified
            End Get
            Set
                Me.eU_3_Party_TradeFieldSpecified = value
            End Set
        End Property

        Public Property SelectedPayments() As String
            Get
                Return Me.selectedPaymentsField
            End Get
            Set
                Me.selectedPaymentsField = value
            End Set
        End Property

        ''' <summary>
        ''' The two shortcut dimension codes are independent strings; neither is derived from the
        ''' other.
        ''' </summary>
        Public Property Shortcut_Dimension_1_Code() As String
            Get
                Return Me.shortcut_Dimension_1_CodeField
            End Get
            Set
                Me.shortcut_Dimension_1_CodeField = value
            End Set
        End Property

        Public Property Shortcut_Dimension_2_Code() As String
            Get
                Return Me.shortcut_Dimension_2_CodeField
            End Get
            Set
                Me.shortcut_Dimension_2_CodeField = value
            End Set
        End Property

        ''' <summary>
        ''' Example: set Payment_Discount_Percent to 2.5 but leave its flag False and the element is
        ''' omitted; set the flag True with the value still 0 and an explicit 0 is sent.
        ''' </summary>
        Public Property Payment_Discount_Percent() As Decimal
            Get
                Return Me.payment_Discount_PercentField
            End Get
            Set
                Me.payment_Discount_PercentField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Payment_Discount_PercentSpecified() As Boolean
            Get
                Return Me.payment_Discount_PercentFieldSpecified
            End Get
            Set
                Me.payment_Discount_PercentFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Date-only like the other order dates; its flag below controls whether it is sent.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
        Public Property Pmt_Discount_Date() As Date
            Get
                Return Me.pmt_Discount_DateField
            End Get
            Set
                Me.pmt_Discount_DateField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Pmt_Discount_DateSpecified() As Boolean
            Get
                Return Me.pmt_Discount_DateFieldSpecified
            End Get
            Set
                Me.pmt_Discount_DateFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Held as given; nothing here ties it to the payment method code.
        ''' </summary>
        Public Property Direct_Debit_Mandate_ID() As String
            Get
                Return Me.direct_Debit_Mandate_IDField
            End Get
            Set
                Me.direct_Debit_Mandate_IDField = value
            End Set
        End Property

        ''' <summary>
        ''' Setting a ship-to code does not fill the ship-to address properties; they change only
        ''' through their own setters.
        ''' </summary>
        Public Property Ship_to_Code() As String
            Get
                Return Me.ship_to_CodeField
            End Get
            Set
                Me.ship_to_CodeField = value
            End Set
        End Property

        Public Property Ship_to_Name() As String
            Get
                Return Me.ship_to_NameField
            End Get
            Set
                Me.ship_to_NameField = value
            End Set
        End Property

        Public Property Ship_to_Address() As String
            Get
                Return Me.ship_to_AddressField
            End Get
            Set
                Me.ship_to_AddressField = value
            End Set
        End Property

        Public Property Ship_to_Address_2() As String
            Get
                Return Me.ship_to_Address_2Field
            End Get
            Set
                Me.ship_to_Address_2Field = value
            End Set
        End Property

        Public Property Ship_to_City() As String
            Get
                Return Me.ship_to_CityField
            End Get
            Set
                Me.ship_to_CityField = value
            End Set
        End Property

        Public Property Ship_to_County() As String
            Get
                Return Me.ship_to_CountyField
            End Get
            Set
                Me.ship_to_CountyField = value
            End Set
        End Property

        Public Property Ship_to_Post_Code() As String
            Get
                Return Me.ship_to_Post_CodeField
            End Get
            Set
                Me.ship_to_Post_CodeField = value
            End Set
        End Property

        Public Property Ship_to_Country_Region_Code() As String
            Get
                Return Me.ship_to_Country_Region_CodeField
            End Get
            Set
                Me.ship_to_Country_Region_CodeField = value
            End Set
        End Property

        Public Property Ship_to_Contact() As String
            Get
                Return Me.ship_to_ContactField
            End Get
            Set
                Me.ship_to_ContactField = value
            End Set
        End Property

        Public Property Shipment_Method_Code() As String
            Get
                Return Me.shipment_Method_CodeField
            End Get
            Set
                Me.shipment_Method_CodeField = value
            End Set
        End Property

        Public Property Shipping_Agent_Code() As String
            Get
                Return Me.shipping_Agent_CodeField
            End Get
            Set
                Me.shipping_Agent_CodeField = value
            End Set
        End Property

        Public Property Shipping_Agent_Service_Code() As String
            Get
                Return Me.shipping_Agent_Service_CodeField
            End Get
            Set
                Me.shipping_Agent_Service_CodeField = value
            End Set
        End Property

        ''' <summary>
        ''' Text only; the tracking number is not validated or formatted.
        ''' </summary>
        Public Property Package_Tracking_No() As String
            Get
                Return Me.package_Tracking_NoField
            End Get
            Set
                Me.package_Tracking_NoField = value
            End Set
        End Property

        Public Property Bill_to_Name() As String
            Get
                Return Me.bill_to_NameField
            End Get
            Set
                Me.bill_to_NameField = value
            End Set
        End Property

        Public Property Bill_to_Address() As String
            Get
                Return Me.bill_to_AddressField
            End Get
            Set
                Me.bill_to_AddressField = value
            End Set
        End Property

        Public Property Bill_to_Address_2() As String
            Get
                Return Me.bill_to_Address_2Field
            End Get
            Set
                Me.bill_to_Address_2Field = value
            End Set
        End Property

        Public Property Bill_to_City() As String
            Get
                Return Me.bill_to_CityField
            End Get
            Set
                Me.bill_to_CityField = value
            End Set
        End Property

        Public Property Bill_to_County() As String
            Get
                Return Me.bill_to_CountyField
            End Get
            Set
                Me.bill_to_CountyField = value
            End Set
        End Property

        Public Property Bill_to_Post_Code() As String
            Get
                Return Me.bill_to_Post_CodeField
            End Get
            Set
                Me.bill_to_Post_CodeField = value
            End Set
        End Property

        Public Property Bill_to_Country_Region_Code() As String
            Get
                Return Me.bill_to_Country_Region_CodeField
            End Get
            Set
                Me.bill_to_Country_Region_CodeField = value
            End Set
        End Property

        Public Property Bill_to_Contact_No() As String
            Get
                Return Me.bill_to_Contact_NoField
            End Get
            Set
                Me.bill_to_Contact_NoField = value
            End Set
        End Property

        Public Property Bill_to_Contact() As String
            Get
                Return Me.bill_to_ContactField
            End Get
            Set
                Me.bill_to_ContactField = value
            End Set
        End Property

        ''' <summary>
        ''' Pass-through code string; Nothing omits the element.
        ''' </summary>
        Public Property Location_Code() As String
            Get
                Return Me.location_CodeField
            End Get
            Set
                Me.location_CodeField = value
            End Set
        End Property

        ''' <summary>
        ''' Date-only element, sent only while Shipment_DateSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
        Public Property Shipment_Date() As Date
            Get
                Return Me.shipment_DateField
            End Get
            Set
                Me.shipment_DateField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Shipment_DateSpecified() As Boolean
            Get
                Return Me.shipment_DateFieldSpecified
            End Get
            Set
                Me.shipment_DateFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Another property named like its type; the value cannot be Nothing, so
        ''' Shipping_AdviceSpecified carries its absence.
        ''' </summary>
        Public Property Shipping_Advice() As Shipping_Advice
            Get
                Return Me.shipping_AdviceField
            End Get
            Set
                Me.shipping_AdviceField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Shipping_AdviceSpecified() As Boolean
            Get
                Return Me.shipping_AdviceFieldSpecified
            End Get
            Set
                Me.shipping_AdviceFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Although it names a duration, the value stays a string and is never converted to a time
        ''' span here.
        ''' </summary>
        Public Property Outbound_Whse_Handling_Time() As String
            Get
                Return Me.outbound_Whse_Handling_TimeField
            End Get
            Set
                Me.outbound_Whse_Handling_TimeField = value
            End Set
        End Property

        Public Property Shipping_Time() As String
            Get
                Return Me.shipping_TimeField
            End Get
            Set
                Me.shipping_TimeField = value
            End Set
        End Property

        ''' <summary>
        ''' Read-side check: an absent element leaves this False with its flag False.
        ''' </summary>
        Public Property Late_Order_Shipping() As Boolean
            Get
                Return Me.late_Order_ShippingField
            End Get
            Set
                Me.late_Order_ShippingField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Late_Order_ShippingSpecified() As Boolean
            Get
                Return Me.late_Order_ShippingFieldSpecified
            End Get
            Set
                Me.late_Order_ShippingFieldSpecified = value
            End Set
        End Property

        Public Property Transaction_Specification() As String
            Get
                Return Me.transaction_SpecificationField
            End Get
            Set
                Me.transaction_SpecificationField = value
            End Set
        End Property

        Public Property Transaction_Type() As String
            Get
                Return Me.transaction_TypeField
            End Get
            Set
                Me.transaction_TypeField = value
            End Set
        End Property

        Public Property Transport_Method() As String
            Get
                Return Me.transport_MethodField
            End Get
            Set
                Me.transport_MethodField = value
            End Set
        End Property

        Public Property Exit_Point() As String
            Get
                Return Me.exit_PointField
            End Get
            Set
                Me.exit_PointField = value
            End Set
        End Property

        ''' <summary>
        ''' Area is a plain string property; no lookup against a list of areas takes place.
        ''' </summary>
        Public Property Area() As String
            Get
                Return Me.areaField
            End Get
            Set
                Me.areaField = value
            End Set
        End Property

        ''' <summary>
        ''' Example: assigning 10 writes "10" only if Prepayment_PercentSpecified is True; after
        ''' reading, a value of 0 with the flag False means no element came back, not a zero
        ''' percentage.
        ''' </summary>
        Public Property Prepayment_Percent() As Decimal
            Get
                Return Me.prepayment_PercentField
            End Get
            Set
                Me.prepayment_PercentField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Prepayment_PercentSpecified() As Boolean
            Get
                Return Me.prepayment_PercentFieldSpecified
            End Get
            Set
                Me.prepayment_PercentFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Three-state Boolean paired with Compress_PrepaymentSpecified.
        ''' </summary>
        Public Property Compress_Prepayment() As Boolean
            Get
                Return Me.compress_PrepaymentField
            End Get
            Set
                Me.compress_PrepaymentField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Compress_PrepaymentSpecified() As Boolean
            Get
                Return Me.compress_PrepaymentFieldSpecified
            End Get
            Set
                Me.compress_PrepaymentFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' The prepayment terms code is stored apart from Payment_Terms_Code, and neither is copied
        ''' into the other.
        ''' </summary>
        Public Property Prepmt_Payment_Terms_Code() As String
            Get
                Return Me.prepmt_Payment_Terms_CodeField
            End Get
            Set
                Me.prepmt_Payment_Terms_CodeField = value
            End Set
        End Property

        ''' <summary>
        ''' Date-only; no relation to the other due date is kept or checked in this class.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
        Public Property Prepayment_Due_Date() As Date
            Get
                Return Me.prepayment_Due_DateField
            End Get
            Set
                Me.prepayment_Due_DateField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Prepayment_Due_DateSpecified() As Boolean
            Get
                Return Me.prepayment_Due_DateFieldSpecified
            End Get
            Set
                Me.prepayment_Due_DateFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Stored culture-independently like the other Decimal members; no range check is applied.
        ''' </summary>
        Public Property Prepmt_Payment_Discount_Percent() As Decimal
            Get
                Return Me.prepmt_Payment_Discount_PercentField
            End Get
            Set
                Me.prepmt_Payment_Discount_PercentField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Prepmt_Payment_Discount_PercentSpecified() As Boolean
            Get
                Return Me.prepmt_Payment_Discount_PercentFieldSpecified
            End Get
            Set
                Me.prepmt_Payment_Discount_PercentFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Date-only discount date for the prepayment, sent only while its flag below is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
        Public Property Prepmt_Pmt_Discount_Date() As Date
            Get
                Return Me.prepmt_Pmt_Discount_DateField
            End Get
            Set
                Me.prepmt_Pmt_Discount_DateField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property Prepmt_Pmt_Discount_DateSpecified() As Boolean
            Get
                Return Me.prepmt_Pmt_Discount_DateFieldSpecified
            End Get
            Set
                Me.prepmt_Pmt_Discount_DateFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' The array is serialized as a SalesLines wrapper holding one child element per line;
        ''' IsNullable False means a Nothing entry inside the array is skipped rather than written
        ''' as a nil element.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>
        Public Property SalesLines() As Sales_Order_Line()
            Get
                ' Returns the stored array itself, not a copy, so changing its elements through
                ' the result changes this order's lines directly.
                Return Me.salesLinesField
            End Get
            Set
                ' Stores the caller's array reference; later changes the caller makes to that
                ' array show up in this object.
                Me.salesLinesField = value
            End Set
        End Property
    End Class

End Namespace
