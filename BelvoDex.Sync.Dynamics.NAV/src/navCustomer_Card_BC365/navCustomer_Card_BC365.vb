Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace navCustomer_Card_BC365
    
    ''' <summary>
    ''' Each public property maps to an XML element of the same name in the
    ''' urn:microsoft-dynamics-schemas/page/customer_card namespace, because no property sets its
    ''' own element name. Renaming a property or changing this namespace changes which element the
    ''' serializer reads and writes. On reading, an element that matches no property is skipped
    ''' without error, and the property keeps its default, so a mismatch shows up as empty values
    ''' rather than an exception.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>  _
    Public Class Customer_Card
        
        ''' <summary>
        ''' String members have no Specified companion. A Nothing value leaves the element out of
        ''' the XML entirely. An empty string is still written, as an empty element, so Nothing and
        ''' "" are not interchangeable when building a request.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' The class is marked Serializable, so binary serialization stores these private field
        ''' names, while XML serialization uses the property names. Renaming a field breaks reading
        ''' binary data saved before the rename, even though the XML output is unchanged.
        ''' </summary>
        Private noField As String
        
        ''' <summary>
        ''' The setter stores whatever string it is given, with no trimming, length limit or case
        ''' change. The text in this field is therefore exactly what the serializer writes into the
        ''' Name element.
        ''' </summary>
        Private nameField As String
        
        ''' <summary>
        ''' Nothing in this class copies this value from nameField or derives it from nameField. A
        ''' request that assigns a new Name leaves Search_Name as it was. Search_Name is sent only
        ''' if the caller also assigns it a value other than Nothing.
        ''' </summary>
        Private search_NameField As String
        
        ''' <summary>
        ''' The serializer escapes characters such as &amp; and &lt; in this and every other string
        ''' member when writing, and restores them when reading. Callers pass plain text, never text
        ''' that is already escaped for XML.
        ''' </summary>
        Private iC_Partner_CodeField As String
        
        ''' <summary>
        ''' A Decimal cannot hold Nothing, so its default 0 would look the same as "no value". The
        ''' serializer therefore pairs it with the Boolean member named Balance_LCYSpecified and
        ''' writes the element only when that flag is True. For example, setting Balance_LCY to 1500
        ''' while the flag stays False sends no Balance_LCY element at all.
        ''' </summary>
        Private balance_LCYField As Decimal
        
        ''' <summary>
        ''' The pairing works only by name. If Balance_LCY or Balance_LCYSpecified is renamed on its
        ''' own, the link is lost and the value is then always written, including a meaningless 0.
        ''' When reading, the serializer sets the flag to True only if the element was present, so a
        ''' False flag on a response means the service sent nothing.
        ''' </summary>
        Private balance_LCYFieldSpecified As Boolean
        
        ''' <summary>
        ''' If the text in a response is not a number, or lies outside Decimal's range,
        ''' deserialization of the whole response fails. The failure is not limited to this member.
        ''' The same holds for every Decimal member below.
        ''' </summary>
        Private balance_Due_LCYField As Decimal
        
        ''' <summary>
        ''' The Balance_Due_LCY setter stores only the amount and leaves this flag alone. To send a
        ''' value, set both. To stop sending a value that was read earlier, set this flag back to
        ''' False, because the old amount stays in balance_Due_LCYField.
        ''' </summary>
        Private balance_Due_LCYFieldSpecified As Boolean
        
        ''' <summary>
        ''' Amounts are written with invariant formatting, so 2500.5 goes out as 2500.5 with a
        ''' period, whatever the thread's culture is. Reading expects the same form. A comma
        ''' separator such as 2500,5 is rejected, and so is exponent notation such as 2.5E3.
        ''' </summary>
        Private credit_Limit_LCYField As Decimal
        
        ''' <summary>
        ''' When an object read from a response is reused as a request, every flag set during the
        ''' read is still True. Credit_Limit_LCY is then sent back unchanged unless this flag is
        ''' cleared first.
        ''' </summary>
        Private credit_Limit_LCYFieldSpecified As Boolean
        
        ''' <summary>
        ''' While BlockedSpecified is False, no Blocked element is written, so the enum's default
        ''' member is not sent unintentionally. If a response lacks the element, both the value and
        ''' its flag keep their defaults.
        ''' </summary>
        Private blockedField As Blocked
        
        ''' <summary>
        ''' The serializer sets this to True only when it reads a Blocked element. If that element's
        ''' text names no member of the Blocked enum, the flag is not simply left False. The whole
        ''' read throws instead.
        ''' </summary>
        Private blockedFieldSpecified As Boolean
        
        ''' <summary>
        ''' For Boolean members the flag is the only thing that separates "False" from "not given".
        ''' Privacy_Blocked = False reaches the XML only when Privacy_BlockedSpecified is True.
        ''' </summary>
        Private privacy_BlockedField As Boolean
        
        ''' <summary>
        ''' On reading, a Boolean element accepts true, false, 1 or 0, and surrounding whitespace is
        ''' ignored. Any other text, such as yes or True with a capital letter, makes the read fail.
        ''' Written values are always true or false.
        ''' </summary>
        Private privacy_BlockedFieldSpecified As Boolean
        
        ''' <summary>
        ''' When reading, a missing Salesperson_Code element leaves this field Nothing. An element
        ''' that is present but empty sets it to an empty string. A check for "no code" therefore
        ''' has to handle both cases.
        ''' </summary>
        Private salesperson_CodeField As String
        
        ''' <summary>
        ''' The class does no lookup or format check on this code. Any string passes the setter, and
        ''' any text in the response element is stored as it is.
        ''' </summary>
        Private responsibility_CenterField As String
        
        ''' <summary>
        ''' Like the other plain string members, this one has no Specified flag. Leaving it Nothing
        ''' is the only way to keep it out of a request.
        ''' </summary>
        Private service_Zone_CodeField As String
        
        ''' <summary>
        ''' As with every string member, the getter returns Nothing until the caller assigns a value
        ''' or a response supplies the element.
        ''' </summary>
        Private document_Sending_ProfileField As String
        
        ''' <summary>
        ''' The element name is TotalSales2, digit included, because it comes from the property
        ''' name. If the property were renamed to drop the 2, responses would bind nothing here. The
        ''' value would stay 0 and TotalSales2Specified would stay False.
        ''' </summary>
        Private totalSales2Field As Decimal
        
        ''' <summary>
        ''' Because the flag is ignored by the serializer, an element named TotalSales2Specified in
        ''' a response is skipped rather than bound here. The flag is set only when the TotalSales2
        ''' element itself is present.
        ''' </summary>
        Private totalSales2FieldSpecified As Boolean
        
        ''' <summary>
        ''' This long property name is itself the element name, and XML element matching is
        ''' case-sensitive. Every capital letter and underscore of
        ''' CustSalesLCY_CustProfit_AdjmtCostLCY must match what the service sends.
        ''' </summary>
        Private custSalesLCY_CustProfit_AdjmtCostLCYField As Decimal
        
        Private custSalesLCY_CustProfit_AdjmtCostLCYFieldSpecified As Boolean
        
        ''' <summary>
        ''' A Decimal keeps the scale of the text it was parsed from. For example, 120.50 reads back
        ''' with two decimal places and is written again as 120.50, not as 120.5.
        ''' </summary>
        Private adjCustProfitField As Decimal
        
        Private adjCustProfitFieldSpecified As Boolean
        
        ''' <summary>
        ''' The class applies no scaling to this value. A value of 12.5 read from the service stays
        ''' 12.5. A value of 12.5 assigned by a caller is written as 12.5, not turned into 0.125 or
        ''' 1250.
        ''' </summary>
        Private adjProfitPctField As Decimal
        
        Private adjProfitPctFieldSpecified As Boolean
        
        ''' <summary>
        ''' The default Date is 1 January 0001, and the Specified flag keeps that placeholder out of
        ''' requests. Because of DataType "date", only year, month and day are written, so any time
        ''' of day is dropped when sending and reads back as midnight.
        ''' </summary>
        Private last_Date_ModifiedField As Date
        
        ''' <summary>
        ''' The serializer sets this to True only when it reads a Last_Date_Modified element. If the
        ''' element's text is not a valid date in year-month-day form, the whole read fails instead.
        ''' </summary>
        Private last_Date_ModifiedFieldSpecified As Boolean
        
        ''' <summary>
        ''' While its flag is False, a True stored here never reaches the request. The value and its
        ''' flag are independent fields, so reading Disable_Search_by_Name alone cannot show whether
        ''' the service reported it.
        ''' </summary>
        Private disable_Search_by_NameField As Boolean
        
        Private disable_Search_by_NameFieldSpecified As Boolean
        
        ''' <summary>
        ''' The value is held as a string, so leading zeros, spaces and letters in the number
        ''' survive a round trip. If it were an Integer, 00123 would come back as 123.
        ''' </summary>
        Private pEB_Registration_NoField As String
        
        Private pEB_Document_CodeField As String
        
        ''' <summary>
        ''' Address and Address_2 are separate elements. Nothing here splits long text across them.
        ''' The caller decides what goes in each, and the service receives them exactly as assigned.
        ''' </summary>
        Private addressField As String
        
        ''' <summary>
        ''' Address_2 is left out of the request whenever it is Nothing, even if Address is set. The
        ''' two are never written as a unit.
        ''' </summary>
        Private address_2Field As String
        
        ''' <summary>
        ''' No check ties this code to City, County or Post_Code. Each is serialized on its own, and
        ''' this class accepts any combination, including one where some of them are Nothing.
        ''' </summary>
        Private country_Region_CodeField As String
        
        ''' <summary>
        ''' City is filled only from its own element. A response may fill City while leaving County
        ''' or Post_Code Nothing.
        ''' </summary>
        Private cityField As String
        
        Private countyField As String
        
        ''' <summary>
        ''' This is a string, so post codes with letters, spaces or leading zeros keep their form.
        ''' No numeric parsing happens when reading or when writing.
        ''' </summary>
        Private post_CodeField As String
        
        ''' <summary>
        ''' ShowMap is typed as a string rather than a Boolean, so no Specified flag applies and the
        ''' serializer does no conversion. Whatever text the element holds is stored unchanged.
        ''' </summary>
        Private showMapField As String
        
        ''' <summary>
        ''' Primary_Contact_No and ContactName are independent members. Changing one does not update
        ''' the other, so a request that sets only one of them sends only that one.
        ''' </summary>
        Private primary_Contact_NoField As String
        
        Private contactNameField As String
        
        ''' <summary>
        ''' Phone_No and Fax_No are strings, so formatting such as spaces, plus signs or parentheses
        ''' is kept exactly as entered.
        ''' </summary>
        Private phone_NoField As String
        
        ''' <summary>
        ''' The setter does no format check on this text. Any string, including one with no @ sign,
        ''' is stored and sent.
        ''' </summary>
        Private e_MailField As String
        
        Private fax_NoField As String
        
        ''' <summary>
        ''' Home_Page text is stored and sent as given. The serializer does not check that it has
        ''' the form of an address.
        ''' </summary>
        Private home_PageField As String
        
        ''' <summary>
        ''' Language_Code is written only when it is not Nothing. This class neither checks it nor
        ''' fills in a default.
        ''' </summary>
        Private language_CodeField As String
        
        ''' <summary>
        ''' Nothing in this class compares this value with No. A value equal to No, or a number the
        ''' service does not know, is stored and sent unchanged.
        ''' </summary>
        Private bill_to_Customer_NoField As String
        
        Private vAT_Registration_NoField As String
        
        ''' <summary>
        ''' Like PEB_Registration_No, this is kept as a string, so any leading zeros in the value
        ''' are preserved exactly.
        ''' </summary>
        Private gLNField As String
        
        ''' <summary>
        ''' This enum follows the same rule: unless Copy_Sell_to_Addr_to_Qte_FromSpecified is True,
        ''' the element is not written, whatever value is assigned.
        ''' </summary>
        Private copy_Sell_to_Addr_to_Qte_FromField As Copy_Sell_to_Addr_to_Qte_From
        
        ''' <summary>
        ''' This flag is independent of the enum value. Clearing it keeps the current value in the
        ''' object but stops that value from being written.
        ''' </summary>
        Private copy_Sell_to_Addr_to_Qte_FromFieldSpecified As Boolean
        
        ''' <summary>
        ''' With an Integer, a count of 0 and an absent value differ only through
        ''' Invoice_CopiesSpecified. A response value outside the Int32 range makes the whole read
        ''' fail.
        ''' </summary>
        Private invoice_CopiesField As Integer
        
        ''' <summary>
        ''' Integers are written as plain invariant digits. The setter does no range check, so a
        ''' negative Invoice_Copies such as -1 is written as -1 once this flag is True. On reading,
        ''' text such as 3.0 is not a valid Integer and makes the read fail.
        ''' </summary>
        Private invoice_CopiesFieldSpecified As Boolean
        
        ''' <summary>
        ''' The three posting group codes that follow are separate strings. The class does not
        ''' require them to be set together, and it sends only the ones that are not Nothing.
        ''' </summary>
        Private gen_Bus_Posting_GroupField As String
        
        Private vAT_Bus_Posting_GroupField As String
        
        Private customer_Posting_GroupField As String
        
        ''' <summary>
        ''' Nothing in this class links this string to the Decimal amount members. Changing it does
        ''' not alter any stored amount, and amounts are written as plain numbers with no code
        ''' attached.
        ''' </summary>
        Private currency_CodeField As String
        
        ''' <summary>
        ''' Customer_Price_Group and Customer_Disc_Group are separate strings. Setting one never
        ''' fills the other.
        ''' </summary>
        Private customer_Price_GroupField As String
        
        Private customer_Disc_GroupField As String
        
        ''' <summary>
        ''' After a read, this field holds the service's value only if Allow_Line_DiscSpecified is
        ''' True. Otherwise it holds the default False, which looks the same as a real False.
        ''' </summary>
        Private allow_Line_DiscField As Boolean
        
        Private allow_Line_DiscFieldSpecified As Boolean
        
        Private invoice_Disc_CodeField As String
        
        ''' <summary>
        ''' Prices_Including_VAT is sent on its own. This class adjusts none of its Decimal members
        ''' when this value changes.
        ''' </summary>
        Private prices_Including_VATField As Boolean
        
        Private prices_Including_VATFieldSpecified As Boolean
        
        ''' <summary>
        ''' The setter accepts any Decimal, including negative values and values above 100. No range
        ''' is enforced before the element is written.
        ''' </summary>
        Private prepayment_PercentField As Decimal
        
        ''' <summary>
        ''' Prepayment_Percent and this flag are paired by name. While the flag is False, even a
        ''' non-zero percentage such as 30 is left out of the request.
        ''' </summary>
        Private prepayment_PercentFieldSpecified As Boolean
        
        ''' <summary>
        ''' Enum values are written as text naming the member, not as a number. Suppose an integer
        ''' that matches no member is cast into this type, such as CType(99, Application_Method).
        ''' The serializer then throws when the request is built, but only if
        ''' Application_MethodSpecified is True.
        ''' </summary>
        Private application_MethodField As Application_Method
        
        Private application_MethodFieldSpecified As Boolean
        
        ''' <summary>
        ''' On reading, the element text must exactly match one of the enum's serialized names, case
        ''' included. Any other text makes the whole response fail to deserialize, rather than
        ''' leaving this member at its default.
        ''' </summary>
        Private partner_TypeField As Partner_Type
        
        Private partner_TypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Payment_Terms_Code, Payment_Method_Code and the other code strings below are
        ''' independent. This class requires none of them, and any one left Nothing is omitted from
        ''' the request.
        ''' </summary>
        Private payment_Terms_CodeField As String
        
        Private payment_Method_CodeField As String
        
        Private reminder_Terms_CodeField As String
        
        Private fin_Charge_Terms_CodeField As String
        
        ''' <summary>
        ''' This is separate from payment_Terms_CodeField. The two may hold different values, and
        ''' neither is filled from the other.
        ''' </summary>
        Private cash_Flow_Payment_Terms_CodeField As String
        
        Private print_StatementsField As Boolean
        
        Private print_StatementsFieldSpecified As Boolean
        
        ''' <summary>
        ''' A zero here is sent only when Last_Statement_NoSpecified is True. Otherwise the element
        ''' is omitted.
        ''' </summary>
        Private last_Statement_NoField As Integer
        
        ''' <summary>
        ''' This flag and Last_Statement_No are set from the response only when the element is
        ''' present. A response with the element sets both. A response without it leaves the number
        ''' at 0 and the flag False.
        ''' </summary>
        Private last_Statement_NoFieldSpecified As Boolean
        
        Private block_Payment_ToleranceField As Boolean
        
        Private block_Payment_ToleranceFieldSpecified As Boolean
        
        Private preferred_Bank_Account_CodeField As String
        
        ''' <summary>
        ''' This enum follows the same Specified rule. Check PEB_Auto_Giro_TypeSpecified before
        ''' using a value read from a response, because the default member also appears when nothing
        ''' was sent.
        ''' </summary>
        Private pEB_Auto_Giro_TypeField As PEB_Auto_Giro_Type
        
        Private pEB_Auto_Giro_TypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' PEB_Bank_Giro_No and PEB_Plus_Giro_No are plain strings with no format check. Each is
        ''' sent only when it is not Nothing, and both may be set at once.
        ''' </summary>
        Private pEB_Bank_Giro_NoField As String
        
        Private pEB_Plus_Giro_NoField As String
        
        Private pEB_Approval_StatusField As PEB_Approval_Status
        
        Private pEB_Approval_StatusFieldSpecified As Boolean
        
        ''' <summary>
        ''' Ship_to_Code and Location_Code are plain strings, and this class checks no relation
        ''' between them.
        ''' </summary>
        Private ship_to_CodeField As String
        
        Private location_CodeField As String
        
        Private combine_ShipmentsField As Boolean
        
        ''' <summary>
        ''' Combine_Shipments, like every Boolean member here, is written as the text true or false
        ''' when its flag is True.
        ''' </summary>
        Private combine_ShipmentsFieldSpecified As Boolean
        
        ''' <summary>
        ''' The property and its enum type share the name Reserve. The element name comes from the
        ''' property, so the element is named Reserve in the XML, and its text must name a member of
        ''' the enum.
        ''' </summary>
        Private reserveField As Reserve
        
        Private reserveFieldSpecified As Boolean
        
        Private shipping_AdviceField As Shipping_Advice
        
        Private shipping_AdviceFieldSpecified As Boolean
        
        Private shipment_Method_CodeField As String
        
        ''' <summary>
        ''' Shipping_Agent_Code and Shipping_Agent_Service_Code are stored separately. This class
        ''' does not check that the service code belongs to the agent code.
        ''' </summary>
        Private shipping_Agent_CodeField As String
        
        Private shipping_Agent_Service_CodeField As String
        
        ''' <summary>
        ''' This value is held as text, so the serializer parses no duration or number from it.
        ''' Whatever the service sends is kept, and the caller's text goes out unchanged.
        ''' </summary>
        Private shipping_TimeField As String
        
        ''' <summary>
        ''' Base_Calendar_Code and Customized_Calendar are independent strings, and neither is
        ''' derived from the other here.
        ''' </summary>
        Private base_Calendar_CodeField As String
        
        Private customized_CalendarField As String
        
        ''' <summary>
        ''' Nothing in this class marks a member as read-only. Setting ExpectedCustMoneyOwed and its
        ''' flag on a request therefore sends it. Setting neither leaves it out, and a read without
        ''' the element leaves 0.
        ''' </summary>
        Private expectedCustMoneyOwedField As Decimal
        
        ''' <summary>
        ''' Each deserialization creates a fresh Customer_Card, so this flag starts False on every
        ''' read. It becomes True only if the element appears in that response.
        ''' </summary>
        Private expectedCustMoneyOwedFieldSpecified As Boolean
        
        Private totalMoneyOwedField As Decimal
        
        Private totalMoneyOwedFieldSpecified As Boolean
        
        ''' <summary>
        ''' No cap applies here. A value above 100, such as 112.5, is stored and written unchanged.
        ''' </summary>
        Private calcCreditLimitLCYExpendedPctField As Decimal
        
        Private calcCreditLimitLCYExpendedPctFieldSpecified As Boolean
        
        ''' <summary>
        ''' This is distinct from balance_Due_LCYField. Each binds to its own element name, and this
        ''' class keeps no relation between the two values. One may be present in a response while
        ''' the other is absent.
        ''' </summary>
        Private balance_DueField As Decimal
        
        Private balance_DueFieldSpecified As Boolean
        
        Private payments_LCYField As Decimal
        
        ''' <summary>
        ''' Payments_LCY is held as sent. The class does not compare it with Balance_LCY or with any
        ''' other amount.
        ''' </summary>
        Private payments_LCYFieldSpecified As Boolean
        
        ''' <summary>
        ''' This is a Decimal despite the name, so a fractional value such as 12.5 is kept as sent
        ''' rather than rounded.
        ''' </summary>
        Private customerMgt_AvgDaysToPay_NoField As Decimal
        
        Private customerMgt_AvgDaysToPay_NoFieldSpecified As Boolean
        
        Private daysPaidPastDueDateField As Decimal
        
        Private daysPaidPastDueDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' The four GetAmountOn members that follow are separate elements with separate flags. A
        ''' response may carry any subset of them, so each must be checked through its own Specified
        ''' flag.
        ''' </summary>
        Private getAmountOnPostedInvoicesField As Decimal
        
        Private getAmountOnPostedInvoicesFieldSpecified As Boolean
        
        ''' <summary>
        ''' GetAmountOnCrMemo and GetAmountOnOutstandingCrMemos are different elements. A response
        ''' that carries one leaves the other at 0 with its flag False.
        ''' </summary>
        Private getAmountOnCrMemoField As Decimal
        
        Private getAmountOnCrMemoFieldSpecified As Boolean
        
        Private getAmountOnOutstandingInvoicesField As Decimal
        
        Private getAmountOnOutstandingInvoicesFieldSpecified As Boolean
        
        Private getAmountOnOutstandingCrMemosField As Decimal
        
        Private getAmountOnOutstandingCrMemosFieldSpecified As Boolean
        
        ''' <summary>
        ''' Totals is not computed from the amounts above. This class only stores what the service
        ''' sends or the caller assigns, so Totals and the GetAmountOn values can disagree without
        ''' any error here.
        ''' </summary>
        Private totalsField As Decimal
        
        Private totalsFieldSpecified As Boolean
        
        ''' <summary>
        ''' CustInvDiscAmountLCY is the last Decimal member. Like those before it, it can be both
        ''' read and written, since nothing here limits which way it travels.
        ''' </summary>
        Private custInvDiscAmountLCYField As Decimal
        
        Private custInvDiscAmountLCYFieldSpecified As Boolean
        
        ''' <summary>
        ''' This array has no Specified flag. A Nothing array writes no AgedAccReceivableChart
        ''' wrapper, while an empty array writes an empty wrapper element. Because IsNullable is
        ''' False on the item attribute, Nothing entries inside the array are left out rather than
        ''' written as nil elements. When a response has no wrapper, the property stays Nothing, so
        ''' check it before iterating.
        ''' </summary>
        Private agedAccReceivableChartField() As Aged_Acc_Receivable_Chart
        
        ''' <summary>
        ''' The same array rules apply. The wrapper is PriceAndLineDisc, and each item element takes
        ''' the type name Sales_Pr__Line_Disc_Part because no item name is set.
        ''' </summary>
        Private priceAndLineDiscField() As Sales_Pr__Line_Disc_Part
        
        '''<remarks/>
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set
                ' Key is stored and sent like any other string. This class never generates, checks
                ' or updates it, so a value read from one response stays as it was until the
                ' caller replaces it.
                Me.keyField = value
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
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Search_Name() As String
            Get
                Return Me.search_NameField
            End Get
            Set
                Me.search_NameField = value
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
        Public Property Balance_LCY() As Decimal
            Get
                ' Returns 0 both when the service sent 0 and when it sent nothing, because the
                ' field keeps its default. Balance_LCYSpecified is the only way to tell the two
                ' cases apart.
                Return Me.balance_LCYField
            End Get
            Set
                ' Stores the amount only and never touches Balance_LCYSpecified. Code that changes
                ' an amount must set the flag in a separate statement.
                Me.balance_LCYField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Balance_LCYSpecified() As Boolean
            Get
                ' XmlIgnore keeps the flag itself out of the XML. Without it, a
                ' Balance_LCYSpecified element would be written alongside the value. Every
                ' Specified member in this class relies on the same attribute.
                Return Me.balance_LCYFieldSpecified
            End Get
            Set
                ' Setting True without assigning a value sends the default 0 as if it were a real
                ' amount. Assign Balance_LCY before setting the flag, or together with it.
                Me.balance_LCYFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Balance_Due_LCY() As Decimal
            Get
                ' Returns 0 when nothing was read, just as Balance_LCY does.
                ' Balance_Due_LCYSpecified decides whether that 0 is real.
                Return Me.balance_Due_LCYField
            End Get
            Set
                Me.balance_Due_LCYField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Balance_Due_LCYSpecified() As Boolean
            Get
                Return Me.balance_Due_LCYFieldSpecified
            End Get
            Set
                Me.balance_Due_LCYFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Credit_Limit_LCY() As Decimal
            Get
                Return Me.credit_Limit_LCYField
            End Get
            Set
                ' Stores the limit without any check. A negative value such as -100 is accepted
                ' and, with its flag True, written as -100.
                Me.credit_Limit_LCYField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Credit_Limit_LCYSpecified() As Boolean
            Get
                Return Me.credit_Limit_LCYFieldSpecified
            End Get
            Set
                Me.credit_Limit_LCYFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Blocked() As Blocked
            Get
                ' Returns the enum's default member when no Blocked element was read.
                ' BlockedSpecified separates that case from a response that actually named the
                ' default member.
                Return Me.blockedField
            End Get
            Set
                ' Stores the value without touching BlockedSpecified. To send the default member
                ' explicitly, assign it and set the flag to True.
                Me.blockedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property BlockedSpecified() As Boolean
            Get
                Return Me.blockedFieldSpecified
            End Get
            Set
                Me.blockedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Privacy_Blocked() As Boolean
            Get
                Return Me.privacy_BlockedField
            End Get
            Set
                Me.privacy_BlockedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Privacy_BlockedSpecified() As Boolean
            Get
                Return Me.privacy_BlockedFieldSpecified
            End Get
            Set
                Me.privacy_BlockedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Salesperson_Code() As String
            Get
                Return Me.salesperson_CodeField
            End Get
            Set
                Me.salesperson_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Responsibility_Center() As String
            Get
                Return Me.responsibility_CenterField
            End Get
            Set
                Me.responsibility_CenterField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Service_Zone_Code() As String
            Get
                Return Me.service_Zone_CodeField
            End Get
            Set
                Me.service_Zone_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Document_Sending_Profile() As String
            Get
                Return Me.document_Sending_ProfileField
            End Get
            Set
                Me.document_Sending_ProfileField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property TotalSales2() As Decimal
            Get
                Return Me.totalSales2Field
            End Get
            Set
                Me.totalSales2Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TotalSales2Specified() As Boolean
            Get
                Return Me.totalSales2FieldSpecified
            End Get
            Set
                Me.totalSales2FieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CustSalesLCY_CustProfit_AdjmtCostLCY() As Decimal
            Get
                Return Me.custSalesLCY_CustProfit_AdjmtCostLCYField
            End Get
            Set
                Me.custSalesLCY_CustProfit_AdjmtCostLCYField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CustSalesLCY_CustProfit_AdjmtCostLCYSpecified() As Boolean
            Get
                Return Me.custSalesLCY_CustProfit_AdjmtCostLCYFieldSpecified
            End Get
            Set
                Me.custSalesLCY_CustProfit_AdjmtCostLCYFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AdjCustProfit() As Decimal
            Get
                Return Me.adjCustProfitField
            End Get
            Set
                Me.adjCustProfitField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property AdjCustProfitSpecified() As Boolean
            Get
                Return Me.adjCustProfitFieldSpecified
            End Get
            Set
                Me.adjCustProfitFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AdjProfitPct() As Decimal
            Get
                Return Me.adjProfitPctField
            End Get
            Set
                Me.adjProfitPctField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property AdjProfitPctSpecified() As Boolean
            Get
                Return Me.adjProfitPctFieldSpecified
            End Get
            Set
                Me.adjProfitPctFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Last_Date_Modified() As Date
            Get
                ' Returns the default Date when nothing was read, so check
                ' Last_Date_ModifiedSpecified before treating the value as a real date.
                Return Me.last_Date_ModifiedField
            End Get
            Set
                ' Stores the full Date, including any time of day. Only the year, month and day
                ' survive the trip through XML, so a comparison between a value sent and a value
                ' read back should ignore the time.
                Me.last_Date_ModifiedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Last_Date_ModifiedSpecified() As Boolean
            Get
                Return Me.last_Date_ModifiedFieldSpecified
            End Get
            Set
                Me.last_Date_ModifiedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Disable_Search_by_Name() As Boolean
            Get
                Return Me.disable_Search_by_NameField
            End Get
            Set
                Me.disable_Search_by_NameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Disable_Search_by_NameSpecified() As Boolean
            Get
                Return Me.disable_Search_by_NameFieldSpecified
            End Get
            Set
                Me.disable_Search_by_NameFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PEB_Registration_No() As String
            Get
                Return Me.pEB_Registration_NoField
            End Get
            Set
                Me.pEB_Registration_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PEB_Document_Code() As String
            Get
                Return Me.pEB_Document_CodeField
            End Get
            Set
                Me.pEB_Document_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Address() As String
            Get
                Return Me.addressField
            End Get
            Set
                Me.addressField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Address_2() As String
            Get
                Return Me.address_2Field
            End Get
            Set
                Me.address_2Field = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Country_Region_Code() As String
            Get
                Return Me.country_Region_CodeField
            End Get
            Set
                Me.country_Region_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property City() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property County() As String
            Get
                Return Me.countyField
            End Get
            Set
                Me.countyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Post_Code() As String
            Get
                Return Me.post_CodeField
            End Get
            Set
                Me.post_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ShowMap() As String
            Get
                Return Me.showMapField
            End Get
            Set
                Me.showMapField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Primary_Contact_No() As String
            Get
                Return Me.primary_Contact_NoField
            End Get
            Set
                Me.primary_Contact_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ContactName() As String
            Get
                Return Me.contactNameField
            End Get
            Set
                Me.contactNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Phone_No() As String
            Get
                Return Me.phone_NoField
            End Get
            Set
                Me.phone_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property E_Mail() As String
            Get
                Return Me.e_MailField
            End Get
            Set
                Me.e_MailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Fax_No() As String
            Get
                Return Me.fax_NoField
            End Get
            Set
                Me.fax_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Home_Page() As String
            Get
                Return Me.home_PageField
            End Get
            Set
                Me.home_PageField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Language_Code() As String
            Get
                Return Me.language_CodeField
            End Get
            Set
                Me.language_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Bill_to_Customer_No() As String
            Get
                Return Me.bill_to_Customer_NoField
            End Get
            Set
                Me.bill_to_Customer_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property VAT_Registration_No() As String
            Get
                Return Me.vAT_Registration_NoField
            End Get
            Set
                Me.vAT_Registration_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property GLN() As String
            Get
                Return Me.gLNField
            End Get
            Set
                Me.gLNField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Copy_Sell_to_Addr_to_Qte_From() As Copy_Sell_to_Addr_to_Qte_From
            Get
                Return Me.copy_Sell_to_Addr_to_Qte_FromField
            End Get
            Set
                Me.copy_Sell_to_Addr_to_Qte_FromField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Copy_Sell_to_Addr_to_Qte_FromSpecified() As Boolean
            Get
                Return Me.copy_Sell_to_Addr_to_Qte_FromFieldSpecified
            End Get
            Set
                Me.copy_Sell_to_Addr_to_Qte_FromFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Invoice_Copies() As Integer
            Get
                Return Me.invoice_CopiesField
            End Get
            Set
                ' The setter takes any Integer, including 0 and negative numbers. With
                ' Invoice_CopiesSpecified True, 0 is sent as an explicit count.
                Me.invoice_CopiesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Invoice_CopiesSpecified() As Boolean
            Get
                Return Me.invoice_CopiesFieldSpecified
            End Get
            Set
                Me.invoice_CopiesFieldSpecified = value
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
        Public Property VAT_Bus_Posting_Group() As String
            Get
                Return Me.vAT_Bus_Posting_GroupField
            End Get
            Set
                Me.vAT_Bus_Posting_GroupField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Customer_Posting_Group() As String
            Get
                Return Me.customer_Posting_GroupField
            End Get
            Set
                Me.customer_Posting_GroupField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Currency_Code() As String
            Get
                Return Me.currency_CodeField
            End Get
            Set
                Me.currency_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Customer_Price_Group() As String
            Get
                Return Me.customer_Price_GroupField
            End Get
            Set
                Me.customer_Price_GroupField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Customer_Disc_Group() As String
            Get
                Return Me.customer_Disc_GroupField
            End Get
            Set
                Me.customer_Disc_GroupField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Allow_Line_Disc() As Boolean
            Get
                Return Me.allow_Line_DiscField
            End Get
            Set
                Me.allow_Line_DiscField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Allow_Line_DiscSpecified() As Boolean
            Get
                Return Me.allow_Line_DiscFieldSpecified
            End Get
            Set
                Me.allow_Line_DiscFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Invoice_Disc_Code() As String
            Get
                Return Me.invoice_Disc_CodeField
            End Get
            Set
                Me.invoice_Disc_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Prices_Including_VAT() As Boolean
            Get
                Return Me.prices_Including_VATField
            End Get
            Set
                Me.prices_Including_VATField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Prices_Including_VATSpecified() As Boolean
            Get
                Return Me.prices_Including_VATFieldSpecified
            End Get
            Set
                Me.prices_Including_VATFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Prepayment_Percent() As Decimal
            Get
                Return Me.prepayment_PercentField
            End Get
            Set
                Me.prepayment_PercentField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Prepayment_PercentSpecified() As Boolean
            Get
                Return Me.prepayment_PercentFieldSpecified
            End Get
            Set
                Me.prepayment_PercentFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Application_Method() As Application_Method
            Get
                Return Me.application_MethodField
            End Get
            Set
                ' Storing an undefined value does not fail here. The failure appears only when the
                ' request is serialized with Application_MethodSpecified True.
                Me.application_MethodField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Application_MethodSpecified() As Boolean
            Get
                Return Me.application_MethodFieldSpecified
            End Get
            Set
                Me.application_MethodFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Partner_Type() As Partner_Type
            Get
                Return Me.partner_TypeField
            End Get
            Set
                Me.partner_TypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Partner_TypeSpecified() As Boolean
            Get
                Return Me.partner_TypeFieldSpecified
            End Get
            Set
                Me.partner_TypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Payment_Terms_Code() As String
            Get
                Return Me.payment_Terms_CodeField
            End Get
            Set
                Me.payment_Terms_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Payment_Method_Code() As String
            Get
                Return Me.payment_Method_CodeField
            End Get
            Set
                Me.payment_Method_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Reminder_Terms_Code() As String
            Get
                Return Me.reminder_Terms_CodeField
            End Get
            Set
                Me.reminder_Terms_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Fin_Charge_Terms_Code() As String
            Get
                Return Me.fin_Charge_Terms_CodeField
            End Get
            Set
                Me.fin_Charge_Terms_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Cash_Flow_Payment_Terms_Code() As String
            Get
                Return Me.cash_Flow_Payment_Terms_CodeField
            End Get
            Set
                Me.cash_Flow_Payment_Terms_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Print_Statements() As Boolean
            Get
                Return Me.print_StatementsField
            End Get
            Set
                Me.print_StatementsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Print_StatementsSpecified() As Boolean
            Get
                Return Me.print_StatementsFieldSpecified
            End Get
            Set
                Me.print_StatementsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Last_Statement_No() As Integer
            Get
                Return Me.last_Statement_NoField
            End Get
            Set
                Me.last_Statement_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Last_Statement_NoSpecified() As Boolean
            Get
                Return Me.last_Statement_NoFieldSpecified
            End Get
            Set
                Me.last_Statement_NoFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Block_Payment_Tolerance() As Boolean
            Get
                Return Me.block_Payment_ToleranceField
            End Get
            Set
                Me.block_Payment_ToleranceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Block_Payment_ToleranceSpecified() As Boolean
            Get
                Return Me.block_Payment_ToleranceFieldSpecified
            End Get
            Set
                Me.block_Payment_ToleranceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Preferred_Bank_Account_Code() As String
            Get
                Return Me.preferred_Bank_Account_CodeField
            End Get
            Set
                Me.preferred_Bank_Account_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PEB_Auto_Giro_Type() As PEB_Auto_Giro_Type
            Get
                Return Me.pEB_Auto_Giro_TypeField
            End Get
            Set
                Me.pEB_Auto_Giro_TypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PEB_Auto_Giro_TypeSpecified() As Boolean
            Get
                Return Me.pEB_Auto_Giro_TypeFieldSpecified
            End Get
            Set
                Me.pEB_Auto_Giro_TypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PEB_Bank_Giro_No() As String
            Get
                Return Me.pEB_Bank_Giro_NoField
            End Get
            Set
                Me.pEB_Bank_Giro_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PEB_Plus_Giro_No() As String
            Get
                Return Me.pEB_Plus_Giro_NoField
            End Get
            Set
                Me.pEB_Plus_Giro_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PEB_Approval_Status() As PEB_Approval_Status
            Get
                Return Me.pEB_Approval_StatusField
            End Get
            Set
                Me.pEB_Approval_StatusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PEB_Approval_StatusSpecified() As Boolean
            Get
                Return Me.pEB_Approval_StatusFieldSpecified
            End Get
            Set
                Me.pEB_Approval_StatusFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ship_to_Code() As String
            Get
                Return Me.ship_to_CodeField
            End Get
            Set
                Me.ship_to_CodeField = value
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
        Public Property Combine_Shipments() As Boolean
            Get
                Return Me.combine_ShipmentsField
            End Get
            Set
                Me.combine_ShipmentsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Combine_ShipmentsSpecified() As Boolean
            Get
                Return Me.combine_ShipmentsFieldSpecified
            End Get
            Set
                Me.combine_ShipmentsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Reserve() As Reserve
            Get
                Return Me.reserveField
            End Get
            Set
                Me.reserveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ReserveSpecified() As Boolean
            Get
                Return Me.reserveFieldSpecified
            End Get
            Set
                Me.reserveFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Shipping_Advice() As Shipping_Advice
            Get
                Return Me.shipping_AdviceField
            End Get
            Set
                Me.shipping_AdviceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Shipping_AdviceSpecified() As Boolean
            Get
                Return Me.shipping_AdviceFieldSpecified
            End Get
            Set
                Me.shipping_AdviceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Shipment_Method_Code() As String
            Get
                Return Me.shipment_Method_CodeField
            End Get
            Set
                Me.shipment_Method_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Shipping_Agent_Code() As String
            Get
                Return Me.shipping_Agent_CodeField
            End Get
            Set
                Me.shipping_Agent_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Shipping_Agent_Service_Code() As String
            Get
                Return Me.shipping_Agent_Service_CodeField
            End Get
            Set
                Me.shipping_Agent_Service_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Shipping_Time() As String
            Get
                Return Me.shipping_TimeField
            End Get
            Set
                Me.shipping_TimeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Base_Calendar_Code() As String
            Get
                Return Me.base_Calendar_CodeField
            End Get
            Set
                Me.base_Calendar_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Customized_Calendar() As String
            Get
                Return Me.customized_CalendarField
            End Get
            Set
                Me.customized_CalendarField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ExpectedCustMoneyOwed() As Decimal
            Get
                Return Me.expectedCustMoneyOwedField
            End Get
            Set
                Me.expectedCustMoneyOwedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ExpectedCustMoneyOwedSpecified() As Boolean
            Get
                Return Me.expectedCustMoneyOwedFieldSpecified
            End Get
            Set
                Me.expectedCustMoneyOwedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property TotalMoneyOwed() As Decimal
            Get
                Return Me.totalMoneyOwedField
            End Get
            Set
                Me.totalMoneyOwedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TotalMoneyOwedSpecified() As Boolean
            Get
                Return Me.totalMoneyOwedFieldSpecified
            End Get
            Set
                Me.totalMoneyOwedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CalcCreditLimitLCYExpendedPct() As Decimal
            Get
                Return Me.calcCreditLimitLCYExpendedPctField
            End Get
            Set
                Me.calcCreditLimitLCYExpendedPctField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CalcCreditLimitLCYExpendedPctSpecified() As Boolean
            Get
                Return Me.calcCreditLimitLCYExpendedPctFieldSpecified
            End Get
            Set
                Me.calcCreditLimitLCYExpendedPctFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Balance_Due() As Decimal
            Get
                Return Me.balance_DueField
            End Get
            Set
                Me.balance_DueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Balance_DueSpecified() As Boolean
            Get
                Return Me.balance_DueFieldSpecified
            End Get
            Set
                Me.balance_DueFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Payments_LCY() As Decimal
            Get
                Return Me.payments_LCYField
            End Get
            Set
                Me.payments_LCYField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Payments_LCYSpecified() As Boolean
            Get
                Return Me.payments_LCYFieldSpecified
            End Get
            Set
                Me.payments_LCYFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CustomerMgt_AvgDaysToPay_No() As Decimal
            Get
                Return Me.customerMgt_AvgDaysToPay_NoField
            End Get
            Set
                Me.customerMgt_AvgDaysToPay_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CustomerMgt_AvgDaysToPay_NoSpecified() As Boolean
            Get
                Return Me.customerMgt_AvgDaysToPay_NoFieldSpecified
            End Get
            Set
                Me.customerMgt_AvgDaysToPay_NoFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DaysPaidPastDueDate() As Decimal
            Get
                Return Me.daysPaidPastDueDateField
            End Get
            Set
                Me.daysPaidPastDueDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DaysPaidPastDueDateSpecified() As Boolean
            Get
                Return Me.daysPaidPastDueDateFieldSpecified
            End Get
            Set
                Me.daysPaidPastDueDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property GetAmountOnPostedInvoices() As Decimal
            Get
                Return Me.getAmountOnPostedInvoicesField
            End Get
            Set
                Me.getAmountOnPostedInvoicesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property GetAmountOnPostedInvoicesSpecified() As Boolean
            Get
                Return Me.getAmountOnPostedInvoicesFieldSpecified
            End Get
            Set
                Me.getAmountOnPostedInvoicesFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property GetAmountOnCrMemo() As Decimal
            Get
                Return Me.getAmountOnCrMemoField
            End Get
            Set
                Me.getAmountOnCrMemoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property GetAmountOnCrMemoSpecified() As Boolean
            Get
                Return Me.getAmountOnCrMemoFieldSpecified
            End Get
            Set
                Me.getAmountOnCrMemoFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property GetAmountOnOutstandingInvoices() As Decimal
            Get
                Return Me.getAmountOnOutstandingInvoicesField
            End Get
            Set
                Me.getAmountOnOutstandingInvoicesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property GetAmountOnOutstandingInvoicesSpecified() As Boolean
            Get
                Return Me.getAmountOnOutstandingInvoicesFieldSpecified
            End Get
            Set
                Me.getAmountOnOutstandingInvoicesFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property GetAmountOnOutstandingCrMemos() As Decimal
            Get
                Return Me.getAmountOnOutstandingCrMemosField
            End Get
            Set
                Me.getAmountOnOutstandingCrMemosField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property GetAmountOnOutstandingCrMemosSpecified() As Boolean
            Get
                Return Me.getAmountOnOutstandingCrMemosFieldSpecified
            End Get
            Set
                Me.getAmountOnOutstandingCrMemosFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Totals() As Decimal
            Get
                Return Me.totalsField
            End Get
            Set
                Me.totalsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TotalsSpecified() As Boolean
            Get
                Return Me.totalsFieldSpecified
            End Get
            Set
                Me.totalsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CustInvDiscAmountLCY() As Decimal
            Get
                Return Me.custInvDiscAmountLCYField
            End Get
            Set
                Me.custInvDiscAmountLCYField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CustInvDiscAmountLCYSpecified() As Boolean
            Get
                Return Me.custInvDiscAmountLCYFieldSpecified
            End Get
            Set
                Me.custInvDiscAmountLCYFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property AgedAccReceivableChart() As Aged_Acc_Receivable_Chart()
            Get
                ' Returns the stored array itself, not a copy. Changes a caller makes to its
                ' elements show up in this object and in any request built from it later.
                Return Me.agedAccReceivableChartField
            End Get
            Set
                ' Keeps the caller's array reference, so later changes the caller makes to that
                ' array are seen here too. Assign a fresh array to break that link.
                Me.agedAccReceivableChartField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property PriceAndLineDisc() As Sales_Pr__Line_Disc_Part()
            Get
                ' Returns the same array object on every call. A caller that sorts or edits it
                ' changes this object's contents for any later request.
                Return Me.priceAndLineDiscField
            End Get
            Set
                ' Assigning a new array replaces the whole item list. This class has no way to add
                ' or remove a single item, so to change the count, callers build a new array, for
                ' example with ReDim Preserve.
                Me.priceAndLineDiscField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>  _
    Public Class Aged_Acc_Receivable_Chart
        
        ''' <summary>
        ''' Each chart entry carries only Key. Any other elements inside an entry in a response have
        ''' no property to bind to and are skipped.
        ''' </summary>
        Private keyField As String
        
        '''<remarks/>
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set
                ' Key is the only member a chart entry carries. An entry whose Key is Nothing is
                ' therefore written as an empty element with no children.
                Me.keyField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>  _
    Public Class Customer_Card_Filter
        
        ''' <summary>
        ''' Field has no FieldSpecified companion, so it is always written, even if it was never
        ''' assigned. A filter built without setting Field still names a field: the default value of
        ''' Customer_Card_Fields.
        ''' </summary>
        Private fieldField As Customer_Card_Fields
        
        ''' <summary>
        ''' Criteria is written exactly as given; the serializer does not check its syntax. A
        ''' Nothing value leaves the element out, so the filter carries only a field and no
        ''' criteria.
        ''' </summary>
        Private criteriaField As String
        
        '''<remarks/>
        Public Property Field() As Customer_Card_Fields
            Get
                ' Returns the stored member as it is. Nothing here checks that the chosen field
                ' and the Criteria text belong together.
                Return Me.fieldField
            End Get
            Set
                ' This setter accepts an integer cast into Customer_Card_Fields even when it
                ' matches no member. The serializer then throws when the filter is written.
                Me.fieldField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Criteria() As String
            Get
                Return Me.criteriaField
            End Get
            Set
                ' Stored unchanged. Characters such as <, > and & in the criteria are escaped when
                ' written, so they reach the service as those same characters rather than as
                ' broken XML.
                Me.criteriaField = value
            End Set
        End Property
    End Class
End Namespace
