' Defines the data types that XmlSerializer maps to and from the XML messages of a web service.
' Request-side types (clientContext, purchaseOrderRow, parameterMap, customerToken) carry caller
' identity and order data. Response-side types nest into one another: a receipt holds an invoice,
' which holds paymentInvoiceRow items, which hold amount values. Likewise a principal holds
' principalAccount entries, each with a principalAccountSpecifier and amount balances.
' erswsResponse is the common base whose resultCode, resultDescription and ersReference are
' inherited by the transfer, topup and send-invoice responses. No class has logic or shared state:
' each property reads or writes one private backing field, so every constraint on content comes
' from the XML attributes.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsSeqr
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class clientContext
        
        ''' <summary>
        ''' Holds the caller context sent with a request. Each property writes its backing field
        ''' directly, with no checks, so any combination of values can be sent. Serializable allows
        ''' runtime formatters to copy these private fields, while XmlSerializer works only through
        ''' the public properties. DebuggerStepThrough makes the debugger step over these accessors.
        ''' </summary>
        Private channelField As String
        
        Private clientCommentField As String
        
        Private clientIdField As String
        
        Private clientReferenceField As String
        
        ''' <summary>
        ''' A Long cannot be Nothing and has no matching Specified flag, so this value is always
        ''' serialized. An unset context therefore sends a timeout of 0, and a response missing the
        ''' element also reads back as 0.
        ''' </summary>
        Private clientRequestTimeoutField As Long
        
        ''' <summary>
        ''' Reference to a nested principalId. When it is Nothing the element is left out of the XML
        ''' entirely rather than written empty.
        ''' </summary>
        Private initiatorPrincipalIdField As principalId
        
        Private passwordField As String
        
        ''' <summary>
        ''' Form Unqualified writes this child element with no namespace, even though the class type
        ''' itself is declared in the namespace named on XmlTypeAttribute. Changing this would make
        ''' the XML fail to match what the other side expects.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property channel() As String
            Get
                Return Me.channelField
            End Get
            Set
                ' Stored as given: no trimming or validation is done here. A Nothing string is
                ' omitted on serialization, and on deserialization a missing element leaves the
                ' field Nothing.
                Me.channelField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property clientComment() As String
            Get
                Return Me.clientCommentField
            End Get
            Set
                Me.clientCommentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property clientId() As String
            Get
                Return Me.clientIdField
            End Get
            Set
                Me.clientIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property clientReference() As String
            Get
                Return Me.clientReferenceField
            End Get
            Set
                Me.clientReferenceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an xs:long element holding the decimal digits of the value, for example 30000
        ''' becomes the text "30000".
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property clientRequestTimeout() As Long
            Get
                Return Me.clientRequestTimeoutField
            End Get
            Set
                Me.clientRequestTimeoutField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Serialized as a nested element whose children are the id, type and userId elements of
        ''' principalId. Those children are also unqualified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property initiatorPrincipalId() As principalId
            Get
                Return Me.initiatorPrincipalIdField
            End Get
            Set
                Me.initiatorPrincipalIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The setter keeps the string exactly as given. The serializer writes it as ordinary
        ''' element text, applying only XML character escaping.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class principalId
        
        ''' <summary>
        ''' Identifies a principal by three independent strings. Nothing in this class relates them
        ''' or requires any of them to be set. Each one that is Nothing is simply absent from the
        ''' XML.
        ''' </summary>
        Private idField As String
        
        Private typeField As String
        
        Private userIdField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property id() As String
            Get
                Return Me.idField
            End Get
            Set
                ' A plain assignment with no normalization, so two ids that differ only in case or
                ' whitespace stay distinct.
                Me.idField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property type() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property userId() As String
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class purchaseOrderRow
        
        ''' <summary>
        ''' Pairs a product reference with a count. The specifier is a separate object, so a row
        ''' with a Nothing specifier serializes only its purchaseCount.
        ''' </summary>
        Private productSpecifierField As principalPurchaseProductSpecifier
        
        ''' <summary>
        ''' Integer with no Specified flag, so it is always written. A row created without setting
        ''' the count sends 0.
        ''' </summary>
        Private purchaseCountField As Integer
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property productSpecifier() As principalPurchaseProductSpecifier
            Get
                Return Me.productSpecifierField
            End Get
            Set
                Me.productSpecifierField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Serialized as an xs:int element. The setter accepts any Integer, including negative
        ''' values and 0, without complaint.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property purchaseCount() As Integer
            Get
                Return Me.purchaseCountField
            End Get
            Set
                Me.purchaseCountField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class principalPurchaseProductSpecifier
        
        ''' <summary>
        ''' Two strings that travel together as productId and productIdType. No code here checks
        ''' that the type matches the id's format.
        ''' </summary>
        Private productIdField As String
        
        Private productIdTypeField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property productId() As String
            Get
                Return Me.productIdField
            End Get
            Set
                Me.productIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property productIdType() As String
            Get
                Return Me.productIdTypeField
            End Get
            Set
                Me.productIdTypeField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class receiptDocument
        
        ''' <summary>
        ''' Couples a content type string with raw bytes. Neither property depends on the other, so
        ''' the bytes are not checked against mimeType.
        ''' </summary>
        Private mimeTypeField As String
        
        Private receiptDataField() As Byte
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property mimeType() As String
            Get
                Return Me.mimeTypeField
            End Get
            Set
                Me.mimeTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataType base64Binary makes the serializer write the byte array as Base64 text, for
        ''' example 3 bytes become 4 characters. A Nothing array omits the element, an empty array
        ''' writes an empty element, and reading decodes the text back into a new array.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary")>  _
        Public Property receiptData() As Byte()
            Get
                Return Me.receiptDataField
            End Get
            Set
                Me.receiptDataField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class parameter
        
        ''' <summary>
        ''' A single key/value string pair. Used as the item type of parameterMap, where each
        ''' instance becomes one "entry" element.
        ''' </summary>
        Private keyField As String
        
        Private valueField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property key() As String
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The property is named value, the same as the setter's implicit parameter.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property value() As String
            Get
                Return Me.valueField
            End Get
            Set
                ' Inside this setter the name value binds to the setter's parameter, not to the
                ' property, so this is a plain field assignment and does not recurse.
                Me.valueField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class parameterMap
        
        ''' <summary>
        ''' Backing array for the map's entries. The array is kept in the order given, and nothing
        ''' prevents duplicate keys, which are all serialized in array order.
        ''' </summary>
        Private parameterField() As parameter
        
        ''' <summary>
        ''' XmlArray writes a wrapper element named parameter, and XmlArrayItem names each item
        ''' "entry". Two items serialize as a parameter element containing two entry elements. With
        ''' IsNullable false, a Nothing item is not written as a nil element.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
         System.Xml.Serialization.XmlArrayItemAttribute("entry", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public Property parameter() As parameter()
            Get
                ' Returns the stored array itself, not a copy, so changing its items after the get
                ' alters what this object will serialize.
                Return Me.parameterField
            End Get
            Set
                ' A Nothing array omits the wrapper element altogether, while an empty array
                ' writes an empty wrapper. On reading, a missing wrapper leaves the property
                ' Nothing.
                Me.parameterField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class customerToken
        
        ''' <summary>
        ''' An identifier given as a type/value pair of strings. The class does not interpret
        ''' idType.
        ''' </summary>
        Private idTypeField As String
        
        Private idValueField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property idType() As String
            Get
                Return Me.idTypeField
            End Get
            Set
                Me.idTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property idValue() As String
            Get
                Return Me.idValueField
            End Get
            Set
                Me.idValueField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class receipt
        
        ''' <summary>
        ''' Receipt data returned by the service. The nested invoice and the reference strings are
        ''' independent fields, and nothing here keeps them consistent with one another.
        ''' </summary>
        Private terminalIdField As String
        
        ''' <summary>
        ''' A Date field defaults to Date.MinValue when never set, which is why the paired Specified
        ''' flag is needed to tell "no date" apart from a real value.
        ''' </summary>
        Private paymentDateField As Date
        
        ''' <summary>
        ''' Controls whether paymentDate is serialized at all. It starts False, so a new receipt
        ''' omits the date unless this flag is set.
        ''' </summary>
        Private paymentDateFieldSpecified As Boolean
        
        Private clientInvoiceIdField As String
        
        Private invoiceReferenceField As String
        
        Private paymentReferenceField As String
        
        Private payerTerminalIdField As String
        
        Private receiverNameField As String
        
        Private invoiceField As invoice
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property terminalId() As String
            Get
                Return Me.terminalIdField
            End Get
            Set
                Me.terminalIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer writes this element only when paymentDateSpecified is True. Setting
        ''' paymentDate to a date while leaving the flag False sends no date. The Kind of the Date
        ''' affects whether a time-zone offset appears in the xs:dateTime text.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property paymentDate() As Date
            Get
                Return Me.paymentDateField
            End Get
            Set
                Me.paymentDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. On deserialization the serializer sets
        ''' it to True when a paymentDate element is present, so it should be checked before
        ''' trusting paymentDate.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property paymentDateSpecified() As Boolean
            Get
                Return Me.paymentDateFieldSpecified
            End Get
            Set
                Me.paymentDateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Both receipt and invoice have a clientInvoiceId property. The two are serialized
        ''' separately and are not synchronized.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property clientInvoiceId() As String
            Get
                Return Me.clientInvoiceIdField
            End Get
            Set
                Me.clientInvoiceIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property invoiceReference() As String
            Get
                Return Me.invoiceReferenceField
            End Get
            Set
                Me.invoiceReferenceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property paymentReference() As String
            Get
                Return Me.paymentReferenceField
            End Get
            Set
                Me.paymentReferenceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property payerTerminalId() As String
            Get
                Return Me.payerTerminalIdField
            End Get
            Set
                Me.payerTerminalIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property receiverName() As String
            Get
                Return Me.receiverNameField
            End Get
            Set
                Me.receiverNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The nested invoice element is serialized with its own rows and total. When this is
        ''' Nothing, the receipt carries no invoice element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property invoice() As invoice
            Get
                Return Me.invoiceField
            End Get
            Set
                Me.invoiceField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class invoice
        
        ''' <summary>
        ''' Invoice header, rows and total. totalAmount is stored as given: no code sums the rows,
        ''' so a total that differs from the row amounts is kept unchanged.
        ''' </summary>
        Private issueDateField As Date
        
        ''' <summary>
        ''' Starts False, so issueDate is omitted until this flag is set to True, whatever date has
        ''' been assigned.
        ''' </summary>
        Private issueDateFieldSpecified As Boolean
        
        Private titleField As String
        
        Private clientInvoiceIdField As String
        
        ''' <summary>
        ''' Rows are kept in array order. XmlSerializer preserves that order in both directions.
        ''' </summary>
        Private invoiceRowsField() As paymentInvoiceRow
        
        Private totalAmountField As amount
        
        Private cashierIdField As String
        
        Private footerField As String
        
        ''' <summary>
        ''' Written only when issueDateSpecified is True, following the same Specified pattern as
        ''' paymentDate.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property issueDate() As Date
            Get
                Return Me.issueDateField
            End Get
            Set
                Me.issueDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set to True by the serializer when an issueDate element is read. Otherwise it stays
        ''' False and issueDate holds Date.MinValue.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property issueDateSpecified() As Boolean
            Get
                Return Me.issueDateFieldSpecified
            End Get
            Set
                Me.issueDateFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property title() As String
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property clientInvoiceId() As String
            Get
                Return Me.clientInvoiceIdField
            End Get
            Set
                Me.clientInvoiceIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Serialized as an invoiceRows wrapper whose children are each named invoiceRow. A Nothing
        ''' array omits the wrapper, and Nothing items are not written as nil elements.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
         System.Xml.Serialization.XmlArrayItemAttribute("invoiceRow", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public Property invoiceRows() As paymentInvoiceRow()
            Get
                Return Me.invoiceRowsField
            End Get
            Set
                Me.invoiceRowsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A nested amount element. Its own valueSpecified flag decides whether the numeric value
        ''' is sent.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property totalAmount() As amount
            Get
                Return Me.totalAmountField
            End Get
            Set
                Me.totalAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property cashierId() As String
            Get
                Return Me.cashierIdField
            End Get
            Set
                Me.cashierIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property footer() As String
            Get
                Return Me.footerField
            End Get
            Set
                Me.footerField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class paymentInvoiceRow
        
        ''' <summary>
        ''' One invoice line. It carries three amount objects (discount, total and unit price) plus
        ''' two Decimal values that each use a Specified flag. No arithmetic links quantity, unit
        ''' price, discount and total; each is stored as set.
        ''' </summary>
        Private itemDescriptionField As String
        
        Private itemDiscountField As amount
        
        Private itemEANField As String
        
        Private itemQuantityField As Decimal
        
        ''' <summary>
        ''' False by default, which omits itemQuantity from the XML even when it holds a nonzero
        ''' value.
        ''' </summary>
        Private itemQuantityFieldSpecified As Boolean
        
        Private itemSKUField As String
        
        Private itemTaxRateField As Decimal
        
        Private itemTaxRateFieldSpecified As Boolean
        
        Private itemTotalAmountField As amount
        
        Private itemUnitField As String
        
        Private itemUnitPriceField As amount
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property itemDescription() As String
            Get
                Return Me.itemDescriptionField
            End Get
            Set
                Me.itemDescriptionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property itemDiscount() As amount
            Get
                Return Me.itemDiscountField
            End Get
            Set
                Me.itemDiscountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property itemEAN() As String
            Get
                Return Me.itemEANField
            End Get
            Set
                Me.itemEANField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Serialized as xs:decimal text with invariant formatting, for example 2.5 becomes "2.5".
        ''' It is written only when itemQuantitySpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property itemQuantity() As Decimal
            Get
                Return Me.itemQuantityField
            End Get
            Set
                Me.itemQuantityField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Not serialized itself. The serializer sets it to True when an itemQuantity element is
        ''' read, so a quantity of 0 with this flag False means the element was absent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property itemQuantitySpecified() As Boolean
            Get
                Return Me.itemQuantityFieldSpecified
            End Get
            Set
                Me.itemQuantityFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property itemSKU() As String
            Get
                Return Me.itemSKUField
            End Get
            Set
                Me.itemSKUField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored exactly as assigned. No scale is applied here, so the caller's value is sent
        ''' unchanged when itemTaxRateSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property itemTaxRate() As Decimal
            Get
                Return Me.itemTaxRateField
            End Get
            Set
                Me.itemTaxRateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Must be set to True alongside itemTaxRate, or the rate is left out of the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property itemTaxRateSpecified() As Boolean
            Get
                Return Me.itemTaxRateFieldSpecified
            End Get
            Set
                Me.itemTaxRateFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property itemTotalAmount() As amount
            Get
                Return Me.itemTotalAmountField
            End Get
            Set
                Me.itemTotalAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property itemUnit() As String
            Get
                Return Me.itemUnitField
            End Get
            Set
                Me.itemUnitField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property itemUnitPrice() As amount
            Get
                Return Me.itemUnitPriceField
            End Get
            Set
                Me.itemUnitPriceField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class amount
        
        ''' <summary>
        ''' A currency string paired with a Decimal value. Because the value is a Decimal, its
        ''' presence is controlled by valueSpecified rather than by being Nothing.
        ''' </summary>
        Private currencyField As String
        
        Private valueField As Decimal
        
        ''' <summary>
        ''' Defaults to False, so a new amount serializes only its currency element until this flag
        ''' is set.
        ''' </summary>
        Private valueFieldSpecified As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property currency() As String
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
        
        ''' <summary>
        ''' For example, an amount with value 10 and valueSpecified False serializes only currency.
        ''' Setting valueSpecified True adds a value element with the text "10".
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property value() As Decimal
            Get
                Return Me.valueField
            End Get
            Set
                ' As in parameter, value here is the setter's parameter, so this assigns the field
                ' and does not call the property again.
                Me.valueField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Filled in by the serializer when reading: True if a value element was present. If it
        ''' stays False, value holds 0 only as the Decimal default.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property valueSpecified() As Boolean
            Get
                Return Me.valueFieldSpecified
            End Get
            Set
                Me.valueFieldSpecified = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class principalAccountSpecifier
        
        ''' <summary>
        ''' Two strings naming an account and its type. The class does not check or combine them.
        ''' </summary>
        Private accountIdField As String
        
        Private accountTypeIdField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property accountId() As String
            Get
                Return Me.accountIdField
            End Get
            Set
                Me.accountIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property accountTypeId() As String
            Get
                Return Me.accountTypeIdField
            End Get
            Set
                Me.accountTypeIdField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class principalAccount
        
        ''' <summary>
        ''' An account's description, its specifier and two amounts. Each nested object is optional
        ''' in the XML and is left out when Nothing.
        ''' </summary>
        Private accountDescriptionField As String
        
        Private accountSpecifierField As principalAccountSpecifier
        
        Private balanceField As amount
        
        ''' <summary>
        ''' A separate amount from balance. No code compares them or enforces that the balance stays
        ''' within this limit.
        ''' </summary>
        Private creditLimitField As amount
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property accountDescription() As String
            Get
                Return Me.accountDescriptionField
            End Get
            Set
                Me.accountDescriptionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property accountSpecifier() As principalAccountSpecifier
            Get
                Return Me.accountSpecifierField
            End Get
            Set
                Me.accountSpecifierField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property balance() As amount
            Get
                Return Me.balanceField
            End Get
            Set
                Me.balanceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property creditLimit() As amount
            Get
                Return Me.creditLimitField
            End Get
            Set
                Me.creditLimitField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class principal
        
        ''' <summary>
        ''' A principal with identity, name, status and a list of accounts. The principalId property
        ''' has the same name as its type, which VB resolves by context.
        ''' </summary>
        Private principalIdField As principalId
        
        Private principalNameField As String
        
        ''' <summary>
        ''' Account entries in their received order. The array may be Nothing when the XML has no
        ''' accounts wrapper.
        ''' </summary>
        Private accountsField() As principalAccount
        
        Private statusField As String
        
        Private msisdnField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property principalId() As principalId
            Get
                Return Me.principalIdField
            End Get
            Set
                Me.principalIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property principalName() As String
            Get
                Return Me.principalNameField
            End Get
            Set
                Me.principalNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an accounts wrapper with one "account" element per item. Nothing items are
        ''' not written as nil elements.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
         System.Xml.Serialization.XmlArrayItemAttribute("account", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public Property accounts() As principalAccount()
            Get
                Return Me.accountsField
            End Get
            Set
                Me.accountsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property status() As String
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as given. It is a plain string, so no format is enforced here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property msisdn() As String
            Get
                Return Me.msisdnField
            End Get
            Set
                Me.msisdnField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class report
        
        ''' <summary>
        ''' A report in two possible content forms, bytes and text, serialized independently.
        ''' Nothing here keeps content and contentString in step, so either, both or neither may be
        ''' present.
        ''' </summary>
        Private titleField As String
        
        Private mimeTypeField As String
        
        Private contentField() As Byte
        
        Private contentStringField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property title() As String
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property mimeType() As String
            Get
                Return Me.mimeTypeField
            End Get
            Set
                Me.mimeTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Encoded as Base64 text in the XML. A Nothing array drops the element, while an empty
        ''' array writes an empty one.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary")>  _
        Public Property content() As Byte()
            Get
                Return Me.contentField
            End Get
            Set
                Me.contentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Carried as ordinary element text, so characters such as &lt; and &amp; are escaped in
        ''' the XML and restored on reading.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property contentString() As String
            Get
                Return Me.contentStringField
            End Get
            Set
                Me.contentStringField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(erswsTransferResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(erswsTopupResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(erswsSendInvoiceResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(erswsPurchaseResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(erswsPaymentStatusResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(erswsPrincipalInformationResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(erswsExecuteReportResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(erswsRegisterTerminalResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(erswsMarkTransactionPeriodResponse))>  _
    Partial Public Class erswsResponse
        
        ''' <summary>
        ''' Base response fields shared by the derived response types. XmlInclude registers those
        ''' derived types with the serializer, so a derived instance is written with xsi:type and
        ''' read back as the right subclass. Without the registration the serializer would reject
        ''' derived instances passed as erswsResponse.
        ''' </summary>
        Private ersReferenceField As String
        
        ''' <summary>
        ''' An Integer with no Specified flag, so it is always written and reads back as 0 when the
        ''' element is missing. A 0 therefore cannot be told apart from an absent code.
        ''' </summary>
        Private resultCodeField As Integer
        
        Private resultDescriptionField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property ersReference() As String
            Get
                Return Me.ersReferenceField
            End Get
            Set
                Me.ersReferenceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property resultCode() As Integer
            Get
                Return Me.resultCodeField
            End Get
            Set
                Me.resultCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as given. Nothing here maps resultCode to this text or requires them to agree.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property resultDescription() As String
            Get
                Return Me.resultDescriptionField
            End Get
            Set
                Me.resultDescriptionField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class erswsTransferResponse
        Inherits erswsResponse
        
        ''' <summary>
        ''' Inherits the base fields. XmlSerializer writes the base class elements (ersReference,
        ''' resultCode, resultDescription) before these derived elements.
        ''' </summary>
        Private receivedAmountField As amount
        
        Private receiverPrincipalField As principal
        
        ''' <summary>
        ''' Kept apart from receivedAmount so the requested and received figures can differ. No code
        ''' here relates the two.
        ''' </summary>
        Private requestedTransferAmountField As amount
        
        ''' <summary>
        ''' Sender and receiver are separate principal objects, each with its own accounts array.
        ''' Assigning the same instance to both would make both elements serialize identical
        ''' content.
        ''' </summary>
        Private senderPrincipalField As principal
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property receivedAmount() As amount
            Get
                Return Me.receivedAmountField
            End Get
            Set
                Me.receivedAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property receiverPrincipal() As principal
            Get
                Return Me.receiverPrincipalField
            End Get
            Set
                Me.receiverPrincipalField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property requestedTransferAmount() As amount
            Get
                Return Me.requestedTransferAmountField
            End Get
            Set
                Me.requestedTransferAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property senderPrincipal() As principal
            Get
                Return Me.senderPrincipalField
            End Get
            Set
                Me.senderPrincipalField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class erswsTopupResponse
        Inherits erswsResponse
        
        ''' <summary>
        ''' Topup response: adds the requested and actual topup amounts, the principals involved and
        ''' the account specifier to the base response fields.
        ''' </summary>
        Private requestedTopupAmountField As amount
        
        Private senderPrincipalField As principal
        
        ''' <summary>
        ''' A nested principalAccountSpecifier rather than a full principalAccount, so only the
        ''' account id and type id travel here.
        ''' </summary>
        Private topupAccountSpecifierField As principalAccountSpecifier
        
        ''' <summary>
        ''' Separate from requestedTopupAmount. Each amount carries its own currency and
        ''' valueSpecified flag.
        ''' </summary>
        Private topupAmountField As amount
        
        Private topupPrincipalField As principal
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property requestedTopupAmount() As amount
            Get
                Return Me.requestedTopupAmountField
            End Get
            Set
                Me.requestedTopupAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property senderPrincipal() As principal
            Get
                Return Me.senderPrincipalField
            End Get
            Set
                Me.senderPrincipalField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property topupAccountSpecifier() As principalAccountSpecifier
            Get
                Return Me.topupAccountSpecifierField
            End Get
            Set
                Me.topupAccountSpecifierField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property topupAmount() As amount
            Get
                Return Me.topupAmountField
            End Get
            Set
                Me.topupAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property topupPrincipal() As principal
            Get
                Return Me.topupPrincipalField
            End Get
            Set
                Me.topupPrincipalField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://external.interfaces.ers.seamless.com/")>  _
    Partial Public Class erswsSendInvoiceResponse
        Inherits erswsResponse
        
        ''' <summary>
        ''' Send-invoice response: adds two strings to the base fields. Both are serialized after
        ''' the base elements.
        ''' </summary>
        Private invoiceQRCodeField As String
        
        Private invoiceReferenceField As String
        
        ''' <summary>
        ''' Kept as a plain string. No encoding or conversion of QR data happens in this class.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property invoiceQRCode() As String
            Get
                Return Me.invoiceQRCodeField
            End Get
            Set
                Me.invoiceQRCodeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property invoiceReference() As String
            Get
                Return Me.invoiceReferenceField
            End Get
            Set
                ' Assigned directly. The string is separate from the invoiceReference on receipt,
                ' and no code links the two objects.
                Me.invoiceReferenceField = value
            End Set
        End Property
    End Class
    
End Namespace
