' Holds one customer record as plain data that XmlSerializer writes to XML elements, and reads
' back from them, in the namespace named on the class. Every public property is a bare wrapper
' over a private backing field, with no validation, computation or cross-field rule in any
' accessor. Every Decimal, Integer, Boolean and DateTime member, and each member typed as Blocked,
' Reserve or one of the other coded types, has a paired Boolean *Specified property marked
' XmlIgnore. That flag decides whether the element is written at all, so callers must set the
' value and then set its flag to True. String members and the two array members have no flag,
' because Nothing already leaves their element out.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsInvoice
    
    ''' <summary>
    ''' GeneratedCode marks the class as tool-produced for analysis tools. Serializable also allows
    ''' runtime binary serialization of its private fields. DebuggerStepThrough makes the debugger
    ''' step over these accessors instead of into them, and DesignerCategory("code") opens the file
    ''' in code view rather than a designer. XmlType qualifies the member elements with the
    ''' namespace given. Incoming XML whose elements carry a different namespace does not match
    ''' these properties, so those values stay at their defaults.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:microsoft-dynamics-schemas/page/customer_card")>  _
    Public Class Customer_Card
        
        ''' <summary>
        ''' Backing store for Key. It stays Nothing until it is assigned or filled from XML, and
        ''' while it is Nothing the Key element is left out of the written XML entirely.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' Holds No. Like every String field in this class it has no Specified partner, because
        ''' Nothing already marks the value as absent. An empty string is different: it is written
        ''' as an empty element.
        ''' </summary>
        Private noField As String
        
        Private nameField As String
        
        Private search_NameField As String
        
        ''' <summary>
        ''' Code fields such as this one are stored exactly as assigned or read. Nothing in this
        ''' class checks them against a list of allowed codes, trims them or changes their case.
        ''' </summary>
        Private iC_Partner_CodeField As String
        
        ''' <summary>
        ''' Decimal defaults to 0, so the number alone cannot tell "zero" from "not supplied";
        ''' balance_LCYFieldSpecified carries that difference. If the XML has no Balance_LCY
        ''' element, this stays 0 and the flag stays False. If the XML has a Balance_LCY element of
        ''' 0, this is also 0 but the flag is True.
        ''' </summary>
        Private balance_LCYField As Decimal
        
        ''' <summary>
        ''' Starts False. A new object therefore writes no Balance_LCY element, even after
        ''' Balance_LCY is changed, until this flag is set to True.
        ''' </summary>
        Private balance_LCYFieldSpecified As Boolean
        
        ''' <summary>
        ''' Uses the same value-plus-flag pairing as balance_LCYField. The two balances are stored
        ''' independently, and nothing here keeps one in step with the other.
        ''' </summary>
        Private balance_Due_LCYField As Decimal
        
        Private balance_Due_LCYFieldSpecified As Boolean
        
        ''' <summary>
        ''' Credit limit amount with its own flag. A limit of 0 written with the flag True is sent
        ''' as an element. With the flag False no element is sent, so the two cases stay
        ''' distinguishable in the XML.
        ''' </summary>
        Private credit_Limit_LCYField As Decimal
        
        Private credit_Limit_LCYFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds a Blocked-typed value paired with blockedFieldSpecified. Until a value is assigned
        ''' or read it holds the type's default, and that default is only written once the flag is
        ''' True.
        ''' </summary>
        Private blockedField As Blocked
        
        Private blockedFieldSpecified As Boolean
        
        Private salesperson_CodeField As String
        
        Private responsibility_CenterField As String
        
        Private service_Zone_CodeField As String
        
        ''' <summary>
        ''' A plain Boolean kept separately from blockedField above, and nothing links the two. It
        ''' defaults to False. With its flag False the element is omitted, so a missing element and
        ''' an explicit False stay distinct.
        ''' </summary>
        Private blockedCustomerField As Boolean
        
        Private blockedCustomerFieldSpecified As Boolean
        
        Private document_Sending_ProfileField As String
        
        ''' <summary>
        ''' The Decimal amounts from here through adjProfitPctField follow the same rule. Each value
        ''' field starts at 0 and is only written when its paired flag is True.
        ''' </summary>
        Private totalSales2Field As Decimal
        
        Private totalSales2FieldSpecified As Boolean
        
        Private custSalesLCY_CustProfit_AdjmtCostLCYField As Decimal
        
        Private custSalesLCY_CustProfit_AdjmtCostLCYFieldSpecified As Boolean
        
        Private adjCustProfitField As Decimal
        
        Private adjCustProfitFieldSpecified As Boolean
        
        ''' <summary>
        ''' A percentage stored as a Decimal with no range check. 12.5 is kept as 12.5, and a
        ''' negative value is accepted just the same.
        ''' </summary>
        Private adjProfitPctField As Decimal
        
        Private adjProfitPctFieldSpecified As Boolean
        
        Private language_CodeField As String
        
        ''' <summary>
        ''' DateTime defaults to DateTime.MinValue. The paired flag, not the value, decides whether
        ''' a date element is written, so MinValue is never sent unless the flag is set.
        ''' </summary>
        Private last_Date_ModifiedField As DateTime
        
        Private last_Date_ModifiedFieldSpecified As Boolean
        
        Private ship_to_CodeField As String
        
        Private registration_NoField As String
        
        Private document_CodeField As String
        
        Private addressField As String
        
        Private address_2Field As String
        
        Private post_CodeField As String
        
        Private cityField As String
        
        Private country_Region_CodeField As String
        
        ''' <summary>
        ''' A plain String like the address fields around it. It is carried through unchanged and
        ''' gets no special handling in this class.
        ''' </summary>
        Private showMapField As String
        
        Private primary_Contact_NoField As String
        
        Private contactNameField As String
        
        Private phone_NoField As String
        
        Private e_MailField As String
        
        Private fax_NoField As String
        
        Private home_PageField As String
        
        Private bill_to_Customer_NoField As String
        
        Private vAT_Registration_NoField As String
        
        Private gLNField As String
        
        ''' <summary>
        ''' Coded setting with a Specified partner, like blockedField. Assigning a value here has no
        ''' effect on any of the address or contact strings above it.
        ''' </summary>
        Private copy_Sell_to_Addr_to_Qte_FromField As Copy_Sell_to_Addr_to_Qte_From
        
        Private copy_Sell_to_Addr_to_Qte_FromFieldSpecified As Boolean
        
        Private gen_Bus_Posting_GroupField As String
        
        Private vAT_Bus_Posting_GroupField As String
        
        Private customer_Posting_GroupField As String
        
        ''' <summary>
        ''' Integer defaults to 0. The flag lets 0 copies sent on purpose differ from a count that
        ''' was never supplied.
        ''' </summary>
        Private invoice_CopiesField As Integer
        
        Private invoice_CopiesFieldSpecified As Boolean
        
        Private currency_CodeField As String
        
        Private customer_Price_GroupField As String
        
        Private customer_Disc_GroupField As String
        
        ''' <summary>
        ''' Boolean with its own Specified partner, so "False" and "not sent" are separate states. A
        ''' value of False with the flag True writes an explicit False element, while the flag False
        ''' writes nothing.
        ''' </summary>
        Private allow_Line_DiscField As Boolean
        
        Private allow_Line_DiscFieldSpecified As Boolean
        
        Private invoice_Disc_CodeField As String
        
        Private prices_Including_VATField As Boolean
        
        Private prices_Including_VATFieldSpecified As Boolean
        
        ''' <summary>
        ''' Percentage held as a Decimal. Neither this field nor its property limits it to any
        ''' range, so values above 100 or below 0 are stored as given.
        ''' </summary>
        Private prepayment_PercentField As Decimal
        
        Private prepayment_PercentFieldSpecified As Boolean
        
        ''' <summary>
        ''' The coded settings from here through shipping_AdviceField each come with a Specified
        ''' flag. Each holds its type's default value until it is set, and that default is not sent
        ''' until the matching flag is True.
        ''' </summary>
        Private application_MethodField As Application_Method
        
        Private application_MethodFieldSpecified As Boolean
        
        Private partner_TypeField As Partner_Type
        
        Private partner_TypeFieldSpecified As Boolean
        
        Private payment_Terms_CodeField As String
        
        Private payment_Method_CodeField As String
        
        Private reminder_Terms_CodeField As String
        
        Private fin_Charge_Terms_CodeField As String
        
        Private cash_Flow_Payment_Terms_CodeField As String
        
        Private print_StatementsField As Boolean
        
        Private print_StatementsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Integer counter stored as given, starting at 0. The class never increments it, so any
        ''' change must be assigned explicitly, together with last_Statement_NoFieldSpecified.
        ''' </summary>
        Private last_Statement_NoField As Integer
        
        Private last_Statement_NoFieldSpecified As Boolean
        
        Private block_Payment_ToleranceField As Boolean
        
        Private block_Payment_ToleranceFieldSpecified As Boolean
        
        Private preferred_Bank_Account_CodeField As String
        
        Private auto_Giro_TypeField As Auto_Giro_Type
        
        Private auto_Giro_TypeFieldSpecified As Boolean
        
        Private bank_Giro_NoField As String
        
        Private plus_Giro_NoField As String
        
        Private approval_StatusField As Approval_Status
        
        Private approval_StatusFieldSpecified As Boolean
        
        Private location_CodeField As String
        
        Private combine_ShipmentsField As Boolean
        
        Private combine_ShipmentsFieldSpecified As Boolean
        
        Private reserveField As Reserve
        
        Private reserveFieldSpecified As Boolean
        
        Private shipping_AdviceField As Shipping_Advice
        
        Private shipping_AdviceFieldSpecified As Boolean
        
        Private shipment_Method_CodeField As String
        
        Private shipping_Agent_CodeField As String
        
        Private shipping_Agent_Service_CodeField As String
        
        ''' <summary>
        ''' Stored as text, not as a TimeSpan or a number. Whatever format arrives in the XML is
        ''' kept verbatim and never parsed here.
        ''' </summary>
        Private shipping_TimeField As String
        
        Private base_Calendar_CodeField As String
        
        Private customized_CalendarField As String
        
        ''' <summary>
        ''' This and the Decimal fields down to custInvDiscAmountLCYField are plain stored amounts
        ''' with Specified partners. Nothing in this class computes them, fetches them or checks
        ''' them against one another.
        ''' </summary>
        Private getMoneyOwedExpectedField As Decimal
        
        Private getMoneyOwedExpectedFieldSpecified As Boolean
        
        Private totalMoneyOwedField As Decimal
        
        Private totalMoneyOwedFieldSpecified As Boolean
        
        Private calcCreditLimitLCYExpendedPctField As Decimal
        
        Private calcCreditLimitLCYExpendedPctFieldSpecified As Boolean
        
        Private balance_DueField As Decimal
        
        Private balance_DueFieldSpecified As Boolean
        
        Private payments_LCYField As Decimal
        
        Private payments_LCYFieldSpecified As Boolean
        
        Private customerMgt_AvgDaysToPay_NoField As Decimal
        
        Private customerMgt_AvgDaysToPay_NoFieldSpecified As Boolean
        
        Private daysPaidPastDueDateField As Decimal
        
        Private daysPaidPastDueDateFieldSpecified As Boolean
        
        Private getAmountOnPostedInvoicesField As Decimal
        
        Private getAmountOnPostedInvoicesFieldSpecified As Boolean
        
        Private getAmountOnCrMemoField As Decimal
        
        Private getAmountOnCrMemoFieldSpecified As Boolean
        
        Private getAmountOnOutstandingInvoicesField As Decimal
        
        Private getAmountOnOutstandingInvoicesFieldSpecified As Boolean
        
        Private getAmountOnOutstandingCrMemosField As Decimal
        
        Private getAmountOnOutstandingCrMemosFieldSpecified As Boolean
        
        ''' <summary>
        ''' An independent amount. It is not recalculated from the amounts above it, so whoever
        ''' fills the object decides whether they agree.
        ''' </summary>
        Private totalsField As Decimal
        
        Private totalsFieldSpecified As Boolean
        
        Private custInvDiscAmountLCYField As Decimal
        
        Private custInvDiscAmountLCYFieldSpecified As Boolean
        
        ''' <summary>
        ''' Array of nested records, Nothing by default, and a Nothing array writes no wrapper
        ''' element. An empty array writes an empty wrapper element, so Nothing and zero entries
        ''' look different in the XML.
        ''' </summary>
        Private agedAccReceivableChartField() As Aged_Acc_Receivable_Chart
        
        ''' <summary>
        ''' Second nested array, with the same Nothing-versus-empty behavior as
        ''' agedAccReceivableChartField. It is independent of that array, and the two can hold
        ''' different numbers of entries.
        ''' </summary>
        Private priceAndLineDiscField() As Sales_Price_and_Line_Discounts
        
        '''<remarks/>
        Public Property Key() As String
            Get
                ' Returns the stored reference unchanged, with no copy or trimming. An empty
                ' string and Nothing both come back as they were stored, even though they
                ' serialize differently.
                Return Me.keyField
            End Get
            Set
                ' Accepts any string, including Nothing, with no length or format check.
                Me.keyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property No() As String
            Get
                Return Me.noField
            End Get
            Set
                ' Assigning Nothing after a value removes the No element from the next
                ' serialization. No earlier or default value is restored.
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
                ' Returns the Decimal whatever Balance_LCYSpecified says. A caller that reads 0
                ' must check that flag to know whether a balance was supplied.
                Return Me.balance_LCYField
            End Get
            Set
                ' Does not touch Balance_LCYSpecified. If 1500 is assigned and the object is
                ' serialized with the flag still False, the amount is dropped, so set the flag to
                ' True right after.
                Me.balance_LCYField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Balance_LCYSpecified() As Boolean
            Get
                ' XmlIgnore keeps this flag itself out of the XML. XmlSerializer finds it by the
                ' name pattern Balance_LCY plus Specified and checks it before writing
                ' Balance_LCY.
                Return Me.balance_LCYFieldSpecified
            End Get
            Set
                ' When reading XML, the serializer sets this to True as it sees the Balance_LCY
                ' element. Setting Balance_LCY in code leaves the flag alone, so both assignments
                ' are needed.
                Me.balance_LCYFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Balance_Due_LCY() As Decimal
            Get
                Return Me.balance_Due_LCYField
            End Get
            Set
                ' Same two-step rule as Balance_LCY: assigning here leaves
                ' Balance_Due_LCYSpecified unchanged.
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
                ' Stores the limit as given. A negative or zero limit is not rejected, and the
                ' flag still has to be set for it to be sent.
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
                ' Returns the stored value even when BlockedSpecified is False. In that case it is
                ' only the type's default, not something read from XML.
                Return Me.blockedField
            End Get
            Set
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
                ' Setting this to False after a read keeps the Blocked value in memory but omits
                ' it from the next write.
                Me.blockedFieldSpecified = value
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
        Public Property BlockedCustomer() As Boolean
            Get
                ' Check BlockedCustomerSpecified before relying on a False result here. False is
                ' also what an object holds when the element was missing.
                Return Me.blockedCustomerField
            End Get
            Set
                Me.blockedCustomerField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property BlockedCustomerSpecified() As Boolean
            Get
                Return Me.blockedCustomerFieldSpecified
            End Get
            Set
                Me.blockedCustomerFieldSpecified = value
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
                ' A plain pass-through of the stored amount. This getter does no summing or
                ' conversion.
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
                ' Stores the percentage as given. 0.125 and 12.5 are different values, and no
                ' scaling is applied.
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
        Public Property Language_Code() As String
            Get
                Return Me.language_CodeField
            End Get
            Set
                Me.language_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Last_Date_Modified() As DateTime
            Get
                ' Returns the full DateTime held in memory, including any time of day that was
                ' assigned in code.
                Return Me.last_Date_ModifiedField
            End Get
            Set
                ' DataType "date" makes the serializer write only the date part. A value with a
                ' time such as 14:30 loses the time in the XML, and reading it back gives midnight
                ' of the same day.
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
                ' Must be True for the date to be written. Otherwise the element is omitted even
                ' when a real date is stored.
                Me.last_Date_ModifiedFieldSpecified = value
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
        Public Property Registration_No() As String
            Get
                Return Me.registration_NoField
            End Get
            Set
                Me.registration_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Document_Code() As String
            Get
                Return Me.document_CodeField
            End Get
            Set
                Me.document_CodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Address() As String
            Get
                ' Returns the address text as stored. It is not trimmed or joined with Address_2.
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
        Public Property Post_Code() As String
            Get
                Return Me.post_CodeField
            End Get
            Set
                Me.post_CodeField = value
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
        Public Property Country_Region_Code() As String
            Get
                Return Me.country_Region_CodeField
            End Get
            Set
                Me.country_Region_CodeField = value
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
                ' Stores the coded value only. Copy_Sell_to_Addr_to_Qte_FromSpecified must still
                ' be set to True for it to appear in the XML.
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
        Public Property Invoice_Copies() As Integer
            Get
                ' Returns 0 both when no count was supplied and when 0 was sent.
                ' Invoice_CopiesSpecified tells the two apart.
                Return Me.invoice_CopiesField
            End Get
            Set
                ' Accepts any Integer, including 0 and negatives. For example, 2 with
                ' Invoice_CopiesSpecified True writes 2, and with the flag False nothing is
                ' written.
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
                ' Assigning True or False here has no effect on the XML until
                ' Allow_Line_DiscSpecified is True.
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
                ' Stores the Boolean only. Nothing in this class converts any amount when this
                ' value changes, so amounts stay exactly as assigned.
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
                ' No bounds check. A value such as 150 is stored and, with
                ' Prepayment_PercentSpecified True, written as is.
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
                ' Stores the coded value. It is sent only with Application_MethodSpecified set to
                ' True.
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
                ' Filled by the serializer on read, like the other Specified flags. It tells
                ' whether Application_Method came from the XML or is just the default.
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
                ' Same two-step rule: set Print_StatementsSpecified as well, or this value is not
                ' written.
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
                ' Not incremented anywhere in this class. The number is stored exactly as
                ' assigned.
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
                ' Stores the Boolean. Block_Payment_ToleranceSpecified decides whether it is sent.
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
        Public Property Auto_Giro_Type() As Auto_Giro_Type
            Get
                Return Me.auto_Giro_TypeField
            End Get
            Set
                ' Stores the coded giro type. Bank_Giro_No and Plus_Giro_No are separate strings
                ' and are not checked against it.
                Me.auto_Giro_TypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Auto_Giro_TypeSpecified() As Boolean
            Get
                Return Me.auto_Giro_TypeFieldSpecified
            End Get
            Set
                Me.auto_Giro_TypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Bank_Giro_No() As String
            Get
                Return Me.bank_Giro_NoField
            End Get
            Set
                Me.bank_Giro_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Plus_Giro_No() As String
            Get
                Return Me.plus_Giro_NoField
            End Get
            Set
                Me.plus_Giro_NoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Approval_Status() As Approval_Status
            Get
                Return Me.approval_StatusField
            End Get
            Set
                ' Stores the status as given. No approval logic runs here, and the value is sent
                ' only with Approval_StatusSpecified True.
                Me.approval_StatusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Approval_StatusSpecified() As Boolean
            Get
                Return Me.approval_StatusFieldSpecified
            End Get
            Set
                Me.approval_StatusFieldSpecified = value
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
                ' Stores the Boolean. Its Specified flag must be True for it to be written.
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
                ' Stores the coded value with no effect on any other member.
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
                ' Stores the coded value. ShippingAdviceSpecified is separate and is not changed
                ' here.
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
                ' Returns the raw text. Callers that need a duration must parse it themselves.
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
        Public Property GetMoneyOwedExpected() As Decimal
            Get
                Return Me.getMoneyOwedExpectedField
            End Get
            Set
                ' Despite the Get prefix in the name, this is an ordinary stored value. Setting it
                ' performs no lookup, and the getter above just returns the field.
                Me.getMoneyOwedExpectedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property GetMoneyOwedExpectedSpecified() As Boolean
            Get
                Return Me.getMoneyOwedExpectedFieldSpecified
            End Get
            Set
                Me.getMoneyOwedExpectedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property TotalMoneyOwed() As Decimal
            Get
                Return Me.totalMoneyOwedField
            End Get
            Set
                ' Stores the amount as given. It is not compared with GetMoneyOwedExpected or
                ' Balance_LCY.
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
                ' Stored as given. Nothing here divides any balance by Credit_Limit_LCY, so this
                ' percentage and those two amounts can disagree.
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
                ' Stored independently of Balance_Due_LCY. Each one has its own Specified flag.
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
                ' Plain setter. Payments_LCYSpecified must also be True for the amount to be
                ' written.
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
                ' Stored as a Decimal, so fractional values such as 23.5 are kept without
                ' rounding.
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
                ' Accepts any Decimal, including negative values. This setter does no rounding or
                ' range check.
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
                ' Stored as given. The invoice and credit memo amounts below are not netted
                ' against each other anywhere in this class.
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
                ' Plain setter. A credit memo amount keeps whatever sign it is given.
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
                ' Stored as given. It is sent only with GetAmountOnOutstandingInvoicesSpecified
                ' True.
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
                ' Same pairing rule as the other amounts. The value and its flag are set
                ' separately.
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
                ' Assigning here does not update, and is not checked against, any of the amounts
                ' above.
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
                ' Stores the discount amount. CustInvDiscAmountLCYSpecified decides whether it is
                ' written.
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
                ' The last flag of the Decimal group. Like the rest, the serializer sets it to
                ' True on read when the element is present.
                Me.custInvDiscAmountLCYFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property AgedAccReceivableChart() As Aged_Acc_Receivable_Chart()
            Get
                ' Returns the array itself, not a copy. Changing an entry through the result
                ' changes this object's data.
                Return Me.agedAccReceivableChartField
            End Get
            Set
                ' Stores the caller's array by reference, so later changes the caller makes to
                ' that array show up here. IsNullable False means a Nothing entry is not written
                ' as an xsi:nil element.
                Me.agedAccReceivableChartField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property PriceAndLineDisc() As Sales_Price_and_Line_Discounts()
            Get
                ' Returns the same array reference that is held in the field, or Nothing when none
                ' was set or read.
                Return Me.priceAndLineDiscField
            End Get
            Set
                ' Stores the reference as given. Assigning Nothing makes the next write omit the
                ' PriceAndLineDisc wrapper, while an empty array still writes an empty wrapper.
                Me.priceAndLineDiscField = value
            End Set
        End Property
    End Class
    
End Namespace
