' Defines data-only classes nested in MainForm for Svea order status replies, transfer day
' reports, ClockBong tickets and PersonalKollen sales. None of the classes has behaviour beyond
' setting defaults. Constructors or property initializers give strings, numbers and flags their
' starting values and create every list and most nested objects, so a new instance can be filled
' in field by field. Some classes nest others: a PersonalKollenSales holds a counter, a sale
' center, payments and items, and a TransferDayReport holds its lines.
Imports BelvoDex.ModuleGlobals
Imports BelvoDex.ModuleControlInterface
Imports BelvoDex.ModuleAPI
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports BelvoDex.OrderModule.UI
Imports BelvoDex.ProductModule
Imports BelvoDex.CustomerModule
Imports BelvoDex.SparakvittoModule
Imports BelvoDex.Pos.Common
Imports BelvoDex.Pos
Imports BelvoDex.Pos.DataRouter
Imports BBS.BAXI
Imports BelvoDex.PPM.WebReference
Imports System.Text.RegularExpressions
Imports BelvoDex.Pos.Approved
Imports BelvoDex.Pos.Acustica
Imports System.IO.Ports
Imports Infragistics.Win.SchedulesExt
Imports System.Xml.Serialization
Imports BelvoDex.Data
Imports System.Printing
Imports BelvoDex.CashGuard
Imports BelvoDex.Pos.SparakvitoXpress
Imports System.Web
Imports System.Web.Script.Serialization
Imports BelvoDex.Pos.BAMS

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements Plugins.IPluginHost
    Implements BBS.BAXI.IBaxiEvents

#Region "Svea - för orderstatus request"
    ''' <summary>
    ''' All address fields start as empty strings and addressLines as an empty list, so no field of
    ''' a new instance is Nothing.
    ''' </summary>
    Public Class SveaOrderAddress
        Public Property fullName As String = ""
        Public Property firstName As String = ""
        Public Property lastName As String = ""
        Public Property streetAddress As String = ""
        Public Property coAddress As String = ""
        Public Property postalCode As String = ""
        Public Property city As String = ""
        Public Property countryCode As String = ""
        Public Property isGeneric As Boolean = False
        Public Property addressLines As New List(Of String)
    End Class

    ''' <summary>
    ''' customerInformation has no initializer and stays Nothing until assigned, unlike the string
    ''' fields, which start empty; paymentOrderId is a 64-bit integer starting at zero.
    ''' </summary>
    Public Class SveaOrderStatusResponse
        Public Property merchantOrderNumber As String = ""
        Public Property inStoreUiUri As String = ""
        Public Property orderStatus As String = ""
        Public Property paymentOrderId As Int64 = 0
        Public Property customerInformation As SveaOrderCustomerInformation
    End Class

    ''' <summary>
    ''' Message has no default, so it is Nothing until set.
    ''' </summary>
    Public Class SveaOrderErrorResponse
        Public Property Message As String
    End Class

#End Region

    ''' <summary>
    ''' Adds meeting and coach fields to TransferDayReport. The base constructor runs first, so an
    ''' instance also starts with Type "Z", an empty CorporateNo and an empty Lines list.
    ''' </summary>
    Public Class wwTransferDayReport
        Inherits MainForm.TransferDayReport

        Public Property MeetingId As Int64 = 0
        Public Property MeetingNumber As Int64 = 0
        Public Property MeetingDate As String = ""
        Public Property CoachNumber As Int64 = 0
    End Class

    Public Class TransferDayReport
        ''' <summary>
        ''' Sets every property explicitly: Type defaults to "Z", numbers to zero, strings to empty,
        ''' and Lines to a new list ready for TransferDayReportLine entries.
        ''' </summary>
        Public Sub New()
            Me.Type = "Z"
            Me.CorporateNo = ""
            Me.No = 0
            Me.Cashier = 0
            Me.FromDateTime = ""
            Me.ToDateTime = ""
            Me.Lines = New List(Of TransferDayReportLine)
        End Sub
        Public Property Type As String
        Public Property CorporateNo As String
        Public Property No As Int64
        Public Property Cashier As Int32
        Public Property FromDateTime As String
        Public Property ToDateTime As String
        Public Property Lines As List(Of TransferDayReportLine)
    End Class

    Public Class TransferDayReportLine
        ''' <summary>
        ''' Left starts as a single space while Right starts empty; lines default to regular weight
        ''' and size 8.
        ''' </summary>
        Public Sub New()
            Me.Left = " "
            Me.Right = ""
            Me.Bold = False
            Me.Size = 8
        End Sub
        Public Property Left As String
        Public Property Right As String
        Public Property Bold As Boolean
        Public Property Size As Int32
    End Class

    Public Class ClockBong
        ''' <summary>
        ''' A new ClockBong has no products and is marked order_type "dine-in" and display_type
        ''' "indoor" until changed.
        ''' </summary>
        Public Sub New()
            Me.products = New List(Of ClockProduct)

            Me.order_type = "dine-in"
            Me.display_type = "indoor"
        End Sub
        Public Property products As List(Of ClockProduct)
        Public Property order_type As String

        Public Property display_type As String
    End Class

    Public Class ClockProduct

        ''' <summary>
        ''' Only subitems gets a default; product_id and unit start at the Int32 default of zero.
        ''' </summary>
        Public Sub New()
            Me.subitems = New List(Of String)
        End Sub
        Public Property product_id As Int32
        Public Property unit As Int32

        Public Property subitems As List(Of String)
    End Class

    Public Class ClockBongResponse
        ''' <summary>
        ''' The defaults describe failure: an instance whose fields are never set reports success
        ''' False and order_id zero.
        ''' </summary>
        Public Sub New()
            success = False
            order_id = 0
        End Sub
        Public Property success As Boolean
        Public Property order_id As Int32
    End Class

#Region "Personal kollen"
    Public Class PersonalKollenSales
        Public Sub New()
            Me.checkout_version = $"BelvoDex Kassa {My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{My.Application.Info.Version.Build}"

            Me.personal_id = ""
            Me.is_buy_back = False
            Me.sale_time = ""
            Me.is_take_away = False

            Me.counter = New PersonalKollenCounter
            Me.sale_center = New PersonalKollenSaleCenter

            Me.payments = New List(Of PersonalKollenPayment)
            Me.items = New List(Of PersonalKollenItem)

            Me.tip = 0
        End Sub

        ''' <summary>
        ''' uid is not set in the constructor and stays Nothing until assigned.
        ''' </summary>
        Public Property uid As String
        Public Property checkout_version As String
        Public Property personal_id As String
        Public Property is_buy_back As Boolean
        Public Property sale_time As String
        Public Property is_take_away As Boolean

        Public Property counter As PersonalKollenCounter

        Public Property sale_center As PersonalKollenSaleCenter
        Public Property payments As List(Of PersonalKollenPayment)
        Public Property items As List(Of PersonalKollenItem)

        Public Property tip As Decimal
    End Class

    Public Class PersonalKollenCounter
        ''' <summary>
        ''' Counter and sale center both default to uid "1" and name "Kassa", so sales left
        ''' unchanged carry identical counter and sale center values.
        ''' </summary>
        Public Sub New()
            Me.uid = "1"
            Me.name = "Kassa"
        End Sub
        Public Property uid As String
        Public Property name As String
    End Class

    Public Class PersonalKollenSaleCenter
        Public Sub New()
            Me.uid = "1"
            Me.name = "Kassa"
        End Sub
        Public Property uid As String
        Public Property name As String
    End Class

    Public Class PersonalKollenPayment
        ''' <summary>
        ''' amount starts at zero and method is created with an empty uid and name, so a new payment
        ''' already has a method object to fill in.
        ''' </summary>
        Public Sub New()
            Me.amount = 0
            Me.method = New PersonalKollenPaymentMethod
        End Sub
        Public Property amount As Decimal
        Public Property method As PersonalKollenPaymentMethod
    End Class

    Public Class PersonalKollenPaymentMethod
        Public Sub New()
            Me.uid = ""
            Me.name = ""
        End Sub
        Public Property uid As String
        Public Property name As String
    End Class

    Public Class PersonalKollenItem
        Public Sub New()
            Me.amount = 0
            Me.price_per_unit = 0
            ' vat is stored as a fraction, so 0.25 stands for 25 percent.
            Me.vat = 0.25D

            Me.order_time = ""
        End Sub
        Public Property amount As Decimal
        Public Property price_per_unit As Decimal
        Public Property vat As Decimal

        ''' <summary>
        ''' product is typed Object and not initialized, so it is Nothing until an object of any
        ''' type is assigned.
        ''' </summary>
        Public Property product As Object
        Public Property order_time As String
    End Class

    Public Class PersonalKollenProduct
        ''' <summary>
        ''' A new product has an empty uid and name, a zero purchase_price and a new
        ''' PersonalKollenProductGroup.
        ''' </summary>
        Public Sub New()
            Me.uid = ""
            Me.name = ""
            Me.purchase_price = 0

            Me.group = New PersonalKollenProductGroup
        End Sub
        Public Property uid As String
        Public Property name As String
        Public Property purchase_price As Decimal

        Public Property group As PersonalKollenProductGroup
    End Class

#End Region

End Class
