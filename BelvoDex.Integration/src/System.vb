''' <summary>
''' Inside BelvoDex.Integration the name System binds to this class, so framework types must be
''' written with Global.System or through an Imports.
''' </summary>
Public Class System

    Public Property Type As Types = Types.None

    ''' <summary>
    ''' The machine name is read once, when the instance is constructed. An instance kept alive or
    ''' filled in later still holds that value until the property is reassigned. Calling ToString on
    ''' the String returns the same text.
    ''' </summary>
    Public Property ComputerName As String = Environment.MachineName.ToString()

    ''' <summary>
    ''' Now gives local time at construction, and nothing in this class refreshes it. Any code that
    ''' saves the instance has to reassign it if it wants the time of saving.
    ''' </summary>
    Public Property SavedDateTime As DateTime = Now

    ''' <summary>
    ''' Each settings object declared from here on is Nothing until a caller assigns it, so code
    ''' reading one must check for Nothing first. Nothing in this class links Type to which of these
    ''' objects is set.
    ''' </summary>
    Public Property VismaAdministration As VismaAdministrationClass

    Public Property DynamicsNAV As DynamicsNavClass

    Public Property Economic As EconomicClass

    Public Property Fortnox As FortnoxClass

    Public Property VismaEekonomi As VismaEekonomiClass

    Public Property VismaBusiness As VismaBusinessClass

    Public Property VismaNET As VismaNETClass

    Public Sub New()

        ' Property initializers run before the constructor body, so these assignments come after
        ' any defaults. For reference types they repeat the Nothing the properties already hold.
        Me.VismaAdministration = Nothing
        Me.DynamicsNAV = Nothing
        Me.Economic = Nothing
        Me.Fortnox = Nothing
        Me.VismaEekonomi = Nothing
        Me.VismaBusiness = Nothing
        Me.VismaNET = Nothing

    End Sub

#Region " Visma Administration "

    Public Class VismaAdministrationClass

        ''' <summary>
        ''' String settings start as an empty string rather than Nothing, so string methods called
        ''' on an unconfigured value do not throw.
        ''' </summary>
        Public Property CompanyName As String = ""

        Public Property CompanyPath As String = ""

        Public Property CompanyRootPath As String = ""

        Public Property ApiLogg As Boolean = False

        Public Property CustomerNumber As String = ""

        Public Property GiftcardAccount As String = ""

        Public Property ProfitCentre As String = ""

        Public Property PaymentAutogiro As String = ""

        Public Property PaymentCard As String = ""

        Public Property PaymentCash As String = ""

        Public Property PaymentCoupon As String = ""

        Public Property PaymentGiftcard As String = ""

        Public Property PaymentKlarna As String = ""

        Public Property PaymentSeqr As String = ""

        Public Property PaymentRoundOff As String = ""

        Public Property AbstrationAccount As String = ""

    End Class

#End Region

#Region " Dynamics NAV "

    Public Class DynamicsNavClass

        Public Property CheckSalesLineDiscounts As Boolean = False

        Public Property CheckSalesPriceForAllItems As Boolean = False

        Public Property CustomerNo As String = ""

        Public Property GetQuantityFromItemUnitsOfMeasure As Boolean = False

        Public Property GetSearchDescription As Boolean = False

        Public Property LocationCode As String = ""

        Public Property PostSalesInvoices As Boolean = False

        Public Property SalesPriceUseInsteadOfUnitPrice As Boolean = False

        Public Property UnitPriceIsInclVat As Boolean = False

        Public Property UseSalesPersonCode As Boolean = False

        Public Property UseStockkeepingUnitList As Boolean = False

        ''' <summary>
        ''' These three nested objects are created by their initializers, unlike the outer class's
        ''' settings. After construction they are not Nothing unless a caller sets them so.
        ''' </summary>
        Public Property PaymentAccounts As New NavAccounts

        Public Property Connection As New NavConnection

        Public Property CustomerValues As New NavCustomerDefaultValues

        Public Class NavAccounts

            Public Property CashAtPayment As String = ""

            Public Property CardAtPayment As String = ""

            Public Property GiftcardAtPayment As String = ""

            Public Property GiftcardAtSale As String = ""

            Public Property RoundingOff As String = ""

        End Class

        Public Class NavConnection

            Public Property Company As String = ""

            Public Property Domain As String = ""

            ''' <summary>
            ''' FetchSize and Timeout are Single values, defaulting to 1000 and 20. Their units are
            ''' not defined here.
            ''' </summary>
            Public Property FetchSize As Single = 1000

            Public Property Instance As String = ""

            Public Property Password As String = ""

            ''' <summary>
            ''' Port is kept as a String, so any parsing or range checking falls to the code that
            ''' reads it.
            ''' </summary>
            Public Property Port As String = ""

            Public Property Server As String = ""

            Public Property Timeout As Single = 20

            Public Property Username As String = ""

            Public Property UseSsl As Boolean = False

            Public Property Version As String = ""

        End Class

        Public Class NavCustomerDefaultValues

            Public Property GenBusPostingGroup As String = ""

            Public Property PostingGroup As String = ""

            Public Property VATBusPostingGroup As String = ""

        End Class

    End Class

#End Region

#Region " Visma eEkonomi "

    ''' <summary>
    ''' These classes declare no members. An instance can only record, by not being Nothing, that
    ''' the settings slot was assigned.
    ''' </summary>
    Public Class VismaEekonomiClass

    End Class

#End Region

#Region " e-conomic "

    Public Class EconomicClass

    End Class

#End Region

#Region " Visma Business "

    Public Class VismaBusinessClass

    End Class

#End Region

#Region " Fortnox "

    Public Class FortnoxClass

    End Class

#End Region

#Region " Visma NET "

    Public Class VismaNETClass

    End Class

#End Region

    ''' <summary>
    ''' Each member has an explicit number, so reordering members does not change the stored
    ''' integer. None is 0, the same as an unset Integer, which matches Type's default. Not every
    ''' member has a settings property of its own in the outer class.
    ''' </summary>
    Public Enum Types As Integer
        None = 0
        VismaAdministration = 1
        Economic = 2
        Fortnox = 3
        Navision = 4
        VismaBusiness = 5
        DynamicsNav2015 = 6
        FortnoxLight = 7
        Visma_eAccounting = 8
        Economic2016 = 9
        VismaAdministration2016 = 10
        VismaNET = 11
        Clock = 12
    End Enum

End Class
