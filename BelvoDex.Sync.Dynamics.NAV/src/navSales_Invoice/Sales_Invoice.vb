' Holds one sales invoice header and its lines as a plain data object that
' System.Xml.Serialization maps to and from XML in the sales_invoice page schema namespace. Each
' public property wraps one private field with no checks, so any value, including Nothing, is kept
' exactly as given. Each Date, Decimal, Boolean and status member has a companion Specified flag.
' The serializer reads and writes that flag to tell a missing element apart from a default value.
' The lines are held as an array of Sales_Invoice_Line, and that type decides their own XML
' layout.
Namespace navSales_Invoice

    ''' <summary>
    ''' XmlType puts this type's elements in the page schema namespace. Serializable lets
    ''' field-based serializers copy the private fields, and DebuggerStepThrough makes the debugger
    ''' step over the accessor bodies. XmlSerializer writes public read-write properties in the
    ''' order they are declared. Moving a property therefore changes where its element appears in
    ''' the output sequence.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:microsoft-dynamics-schemas/page/sales_invoice")>  _
    Public Class Sales_Invoice
        Inherits Object

        ''' <summary>
        ''' XmlSerializer ignores these private backing fields and works only through the public
        ''' properties below. Serializable-based serializers copy these fields directly instead.
        ''' </summary>
        Private keyField As String

        Private noField As String

        Private sell_to_Customer_NoField As String

        Private sell_to_Contact_NoField As String

        Private sell_to_Customer_NameField As String

        Private sell_to_AddressField As String

        Private sell_to_Address_2Field As String

        Private sell_to_Post_CodeField As String

        Private sell_to_CityField As String

        Private sell_to_ContactField As String

        Private note_of_GoodsField As String

        ''' <summary>
        ''' A Date field starts at Date.MinValue and is never Nothing. The Specified field next to
        ''' it is therefore the only record of whether a real date was supplied or read.
        ''' </summary>
        Private posting_DateField As Date

        Private posting_DateFieldSpecified As Boolean

        Private document_DateField As Date

        Private document_DateFieldSpecified As Boolean

        Private external_Document_NoField As String

        Private salesperson_CodeField As String

        Private campaign_NoField As String

        Private responsibility_CenterField As String

        Private assigned_User_IDField As String

        ''' <summary>
        ''' Paired with job_Queue_StatusFieldSpecified in the same way as the dates, so its value
        ''' travels only while that flag is True.
        ''' </summary>
        Private job_Queue_StatusField As Job_Queue_Status

        Private job_Queue_StatusFieldSpecified As Boolean

        Private statusField As Status

        Private statusFieldSpecified As Boolean

        Private bill_to_Customer_NoField As String

        Private bill_to_Contact_NoField As String

        Private bill_to_NameField As String

        Private bill_to_AddressField As String

        Private bill_to_Address_2Field As String

        Private bill_to_Post_CodeField As String

        Private bill_to_CityField As String

        Private bill_to_ContactField As String

        Private shortcut_Dimension_1_CodeField As String

        Private shortcut_Dimension_2_CodeField As String

        Private payment_Terms_CodeField As String

        Private due_DateField As Date

        Private due_DateFieldSpecified As Boolean

        ''' <summary>
        ''' Decimal defaults to 0, which cannot be told apart from a real zero discount without the
        ''' flag that follows.
        ''' </summary>
        Private payment_Discount_PercentField As Decimal

        Private payment_Discount_PercentFieldSpecified As Boolean

        Private pmt_Discount_DateField As Date

        Private pmt_Discount_DateFieldSpecified As Boolean

        Private payment_Method_CodeField As String

        ''' <summary>
        ''' False is both the default and a meaningful value here, so only the flag below says
        ''' whether it was actually set.
        ''' </summary>
        Private prices_Including_VATField As Boolean

        Private prices_Including_VATFieldSpecified As Boolean

        Private vAT_Bus_Posting_GroupField As String

        Private credit_Card_NoField As String

        Private getCreditcardNumberField As String

        Private ship_to_CodeField As String

        Private ship_to_NameField As String

        Private ship_to_AddressField As String

        Private ship_to_Address_2Field As String

        Private ship_to_Post_CodeField As String

        Private ship_to_CityField As String

        Private ship_to_ContactField As String

        Private location_CodeField As String

        Private shipment_Method_CodeField As String

        Private shipping_Agent_CodeField As String

        Private package_Tracking_NoField As String

        Private shipment_DateField As Date

        Private shipment_DateFieldSpecified As Boolean

        Private currency_CodeField As String

        Private eU_3_Party_TradeField As Boolean

        Private eU_3_Party_TradeFieldSpecified As Boolean

        Private transaction_TypeField As String

        Private transaction_SpecificationField As String

        Private transport_MethodField As String

        Private exit_PointField As String

        Private areaField As String

        ''' <summary>
        ''' Stays Nothing until assigned or filled by reading XML. The SalesLines property hands out
        ''' and takes this same array reference.
        ''' </summary>
        Private salesLinesField() As Sales_Invoice_Line

        ''' <summary>
        ''' Key and the other string members need no Specified flag. A string left as Nothing
        ''' produces no element on write, and a missing element leaves it Nothing on read.
        ''' </summary>
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property

        Public Property No() As String
            Get
                Return Me.noField
            End Get
            Set
                Me.noField = value
            End Set
        End Property

        Public Property Sell_to_Customer_No() As String
            Get
                Return Me.sell_to_Customer_NoField
            End Get
            Set
                Me.sell_to_Customer_NoField = value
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

        Public Property Sell_to_Customer_Name() As String
            Get
                Return Me.sell_to_Customer_NameField
            End Get
            Set
                Me.sell_to_Customer_NameField = value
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

        Public Property Sell_to_Post_Code() As String
            Get
                Return Me.sell_to_Post_CodeField
            End Get
            Set
                Me.sell_to_Post_CodeField = value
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

        Public Property Sell_to_Contact() As String
            Get
                Return Me.sell_to_ContactField
            End Get
            Set
                Me.sell_to_ContactField = value
            End Set
        End Property

        Public Property Note_of_Goods() As String
            Get
                Return Me.note_of_GoodsField
            End Get
            Set
                Me.note_of_GoodsField = value
            End Set
        End Property

        ''' <summary>
        ''' DataType date writes the value as xs:date, so only the calendar date is sent and any
        ''' time of day is dropped. When read back, the time part is midnight.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Posting_Date() As Date
            Get
                Return Me.posting_DateField
            End Get
            Set
                Me.posting_DateField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps this flag out of the XML, while XmlSerializer still pairs it with
        ''' Posting_Date by its name. On write, the Posting_Date element is emitted only when this
        ''' flag is True. On read, the flag is set True when that element is present. Assigning
        ''' Posting_Date alone leaves the flag False, so the date is quietly left out of the output.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Posting_DateSpecified() As Boolean
            Get
                Return Me.posting_DateFieldSpecified
            End Get
            Set
                Me.posting_DateFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Same xs:date handling as Posting_Date, with its own flag below that must be set True
        ''' together with it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Document_Date() As Date
            Get
                Return Me.document_DateField
            End Get
            Set
                Me.document_DateField = value
            End Set
        End Property

        ''' <summary>
        ''' Without this set True, Document_Date is skipped on write even when it holds a date.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Document_DateSpecified() As Boolean
            Get
                Return Me.document_DateFieldSpecified
            End Get
            Set
                Me.document_DateFieldSpecified = value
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

        Public Property Responsibility_Center() As String
            Get
                Return Me.responsibility_CenterField
            End Get
            Set
                Me.responsibility_CenterField = value
            End Set
        End Property

        Public Property Assigned_User_ID() As String
            Get
                Return Me.assigned_User_IDField
            End Get
            Set
                Me.assigned_User_IDField = value
            End Set
        End Property

        ''' <summary>
        ''' The element is written only while Job_Queue_StatusSpecified is True, whatever value is
        ''' stored here.
        ''' </summary>
        Public Property Job_Queue_Status() As Job_Queue_Status
            Get
                Return Me.job_Queue_StatusField
            End Get
            Set
                Me.job_Queue_StatusField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Job_Queue_StatusSpecified() As Boolean
            Get
                Return Me.job_Queue_StatusFieldSpecified
            End Get
            Set
                Me.job_Queue_StatusFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Like Job_Queue_Status, this value is sent only when StatusSpecified is True. After a
        ''' read, a False flag means the element was missing and this holds the type's default.
        ''' </summary>
        Public Property Status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property StatusSpecified() As Boolean
            Get
                Return Me.statusFieldSpecified
            End Get
            Set
                Me.statusFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' The bill-to members are separate fields from the sell-to members above. Setting one
        ''' group copies nothing into the other.
        ''' </summary>
        Public Property Bill_to_Customer_No() As String
            Get
                Return Me.bill_to_Customer_NoField
            End Get
            Set
                Me.bill_to_Customer_NoField = value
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

        Public Property Bill_to_Post_Code() As String
            Get
                Return Me.bill_to_Post_CodeField
            End Get
            Set
                Me.bill_to_Post_CodeField = value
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

        Public Property Bill_to_Contact() As String
            Get
                Return Me.bill_to_ContactField
            End Get
            Set
                Me.bill_to_ContactField = value
            End Set
        End Property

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

        Public Property Payment_Terms_Code() As String
            Get
                Return Me.payment_Terms_CodeField
            End Get
            Set
                Me.payment_Terms_CodeField = value
            End Set
        End Property

        ''' <summary>
        ''' Due_Date, Pmt_Discount_Date and Shipment_Date follow the Posting_Date pattern: each goes
        ''' out as xs:date and needs its own Specified flag set with it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Due_Date() As Date
            Get
                Return Me.due_DateField
            End Get
            Set
                Me.due_DateField = value
            End Set
        End Property

        ''' <summary>
        ''' Left False, Due_Date is not written; after a read it tells whether the element was
        ''' present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Due_DateSpecified() As Boolean
            Get
                Return Me.due_DateFieldSpecified
            End Get
            Set
                Me.due_DateFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Example: with this set to 2.5 and Payment_Discount_PercentSpecified False, no element is
        ''' written. With the flag True, the serializer writes 2.5 using invariant formatting, so
        ''' the decimal separator is a dot whatever the thread culture is.
        ''' </summary>
        Public Property Payment_Discount_Percent() As Decimal
            Get
                Return Me.payment_Discount_PercentField
            End Get
            Set
                Me.payment_Discount_PercentField = value
            End Set
        End Property

        ''' <summary>
        ''' On read the serializer sets this True only when the element is present, so check it
        ''' before treating a 0 here as a real discount.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Payment_Discount_PercentSpecified() As Boolean
            Get
                Return Me.payment_Discount_PercentFieldSpecified
            End Get
            Set
                Me.payment_Discount_PercentFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Pmt_Discount_Date() As Date
            Get
                Return Me.pmt_Discount_DateField
            End Get
            Set
                Me.pmt_Discount_DateField = value
            End Set
        End Property

        ''' <summary>
        ''' Must be set True together with Pmt_Discount_Date, otherwise that date is not written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Pmt_Discount_DateSpecified() As Boolean
            Get
                Return Me.pmt_Discount_DateFieldSpecified
            End Get
            Set
                Me.pmt_Discount_DateFieldSpecified = value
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
        ''' Example: after a read, False here might mean the value was never sent or was sent as
        ''' False, and only Prices_Including_VATSpecified tells which. When writing an explicit
        ''' False, set that flag True as well.
        ''' </summary>
        Public Property Prices_Including_VAT() As Boolean
            Get
                Return Me.prices_Including_VATField
            End Get
            Set
                Me.prices_Including_VATField = value
            End Set
        End Property

        ''' <summary>
        ''' Left False, no Prices_Including_VAT element is written, even when the Boolean is True.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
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

        ''' <summary>
        ''' Credit_Card_No and GetCreditcardNumber are two independent strings, each mapped to its
        ''' own element. Nothing here keeps them in step.
        ''' </summary>
        Public Property Credit_Card_No() As String
            Get
                Return Me.credit_Card_NoField
            End Get
            Set
                Me.credit_Card_NoField = value
            End Set
        End Property

        ''' <summary>
        ''' Despite the Get prefix, this is an ordinary read-write property and is serialized as an
        ''' element named GetCreditcardNumber.
        ''' </summary>
        Public Property GetCreditcardNumber() As String
            Get
                Return Me.getCreditcardNumberField
            End Get
            Set
                Me.getCreditcardNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' The ship-to members form a third address group, separate from the sell-to and bill-to
        ''' groups, and nothing fills them from either.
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

        Public Property Ship_to_Post_Code() As String
            Get
                Return Me.ship_to_Post_CodeField
            End Get
            Set
                Me.ship_to_Post_CodeField = value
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

        Public Property Ship_to_Contact() As String
            Get
                Return Me.ship_to_ContactField
            End Get
            Set
                Me.ship_to_ContactField = value
            End Set
        End Property

        Public Property Location_Code() As String
            Get
                Return Me.location_CodeField
            End Get
            Set
                Me.location_CodeField = value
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

        Public Property Package_Tracking_No() As String
            Get
                Return Me.package_Tracking_NoField
            End Get
            Set
                Me.package_Tracking_NoField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Shipment_Date() As Date
            Get
                Return Me.shipment_DateField
            End Get
            Set
                Me.shipment_DateField = value
            End Set
        End Property

        ''' <summary>
        ''' Without this set True, Shipment_Date is dropped on write. On read it shows whether the
        ''' element arrived.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Shipment_DateSpecified() As Boolean
            Get
                Return Me.shipment_DateFieldSpecified
            End Get
            Set
                Me.shipment_DateFieldSpecified = value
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
        ''' Same Boolean-with-flag pairing as Prices_Including_VAT: the default False cannot be told
        ''' apart from a real False without the flag.
        ''' </summary>
        Public Property EU_3_Party_Trade() As Boolean
            Get
                Return Me.eU_3_Party_TradeField
            End Get
            Set
                Me.eU_3_Party_TradeField = value
            End Set
        End Property

        ''' <summary>
        ''' While this is False, EU_3_Party_Trade is not sent even if it holds True.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EU_3_Party_TradeSpecified() As Boolean
            Get
                Return Me.eU_3_Party_TradeFieldSpecified
            End Get
            Set
                Me.eU_3_Party_TradeFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' The remaining header members are plain strings with no flag. An empty string is written
        ''' as an empty element, while Nothing writes no element at all.
        ''' </summary>
        Public Property Transaction_Type() As String
            Get
                Return Me.transaction_TypeField
            End Get
            Set
                Me.transaction_TypeField = value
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

        Public Property Area() As String
            Get
                Return Me.areaField
            End Get
            Set
                Me.areaField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlArrayItem wraps the lines in a SalesLines element with one child element per array
        ''' entry, each named after the item type. IsNullable False means Nothing entries are not
        ''' written as xsi:nil elements. An empty array writes an empty wrapper, while Nothing
        ''' writes no wrapper at all.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>  _
        Public Property SalesLines() As Sales_Invoice_Line()
            Get
                ' Returns the stored array itself rather than a copy, so changes a caller makes to
                ' its entries appear in this invoice.
                Return Me.salesLinesField
            End Get
            Set
                ' Stores the caller's array without copying it, so later changes the caller makes
                ' to that array also change this invoice's lines.
                Me.salesLinesField = value
            End Set
        End Property
    End Class

End Namespace
