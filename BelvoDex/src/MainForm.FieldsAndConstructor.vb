Imports BBS.Swish
Imports BBS.VismaEkonomi
Imports Infragistics.Win.UltraWinTabbedMdi
Imports BelvoDex.Common
Imports BelvoDex.Core
Imports BelvoDex.Integration
Imports BelvoDex.Pos
Imports BelvoDex.wsBackOffice
Imports BelvoDex.wsZalneRia
Imports System.Drawing.Printing
Imports System.ServiceProcess
Imports BBS.BAXI
Imports BBS.Valnonia.Pos.Bong
Imports BBS.Valnonia.Pos.CustomerOrder
Imports BelvoDex.Apps
Imports BelvoDex.CashGuard
Imports BelvoDex.wsValnonia
Imports BelvoDex.iPhone
Imports System.Drawing.Drawing2D
Imports BBS.NAV.Sync.Local
Imports BBS.Valnonia.Pos.CashDrawer
Imports System.Net.Sockets
Imports System.ComponentModel
Imports System.DirectoryServices.AccountManagement
Imports System.Net
Imports BelvoDex.Framework.UI.Images
Imports BBS.NAV.Sync.Data
Imports Infragistics.Win.UltraWinDock
Imports BBS.VismaNET
Imports Infragistics.Win
Imports System.Media
Imports BelvoDex.Plugins
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinSchedule

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IBaxiEvents
    Implements IPluginHost

#Region "Module Scope Variables"

    Private _UpdateLocalFileName As String = ""
    Private _UpdateCommandArgument As String = ""
    Private _UpdateDownloadFile As String = ""

    Private myPersonalkollenSettingsUserControl As PersonalkollenSettingsUserControl = Nothing
    Private WithEvents myPersonalkollenTimer As Timer = Nothing

    Private NewClientGuide As NewClientGuide = Nothing
    Public websocketThread As Threading.Thread = Nothing
    Public IsInMacroState As Boolean = False
    Private homeUserControl As HomeUserControl = Nothing

    Private myUseLocalhost As Boolean = False
    Dim bptiThread As Threading.Thread = Nothing
    Dim bptiLogInfo As New Bpti_LogInfo
    Dim bptiInSeparateThread As Boolean = True

    Private myXentaTable As Core.SqlTable = Nothing
    Private myXentaChangeTerminal As Boolean = False
    Private myXentaDemoTimerState As Integer = 0
    Private XentaSlipInfo As String = ""

    Private klarnaOrder As KlarnaOnline_Order = Nothing
    Private myCorrectReceiptCheck As Boolean = False
    Private myInitializeSettings As Boolean = False

    Private myBamboraMenu As PopupMenuTool = Nothing

    ''' <summary>
    ''' Field initializers like this run before the constructor body and InitializeComponent.
    ''' </summary>
    Private myGalsarixSeller As GalsarixSeller = New GalsarixSeller
    Private myGalsarixSyncronizeTimer As System.Windows.Forms.Timer = Nothing


    Private myStatusDataTimer As System.Windows.Forms.Timer = Nothing


#Region "Klarna"
    Private klarna As KlarnaOnline = Nothing
    Private klarnaSendThread As Threading.Thread = Nothing
    Public myKlarnaPayment As wsKlarna.Payment = Nothing
#End Region

#Region "Svea"
    Private sveaEkonomiOrder As SveaOrder = Nothing
    Private sveaEkonomiThread As Threading.Thread = Nothing
    Private sveaEkonomiOrderResponse As SveaOrderResponse = Nothing
    Private sveaEkonomiPostRetries As Integer = 0
#End Region

#Region "Kassa"
    ''' <summary>
    ''' Max ID String Value 9223372036854775807
    ''' </summary>
    ''' <remarks></remarks>
    Private wwMeetingID As Int64 = 0

    Private wwMeetingNumber As Int64 = 0
    ''' <summary>
    ''' Nothing gives DateTime.MinValue here, not a null date.
    ''' </summary>
    Private wwMeetingDate As DateTime = Nothing
    Private wwCoachNumber As Int64 = 0
    Private wwStatisticsStateButtonTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = Nothing
    Private wwStatisticsRibbonGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup = Nothing

    Private myDisableKeyPressEvent As Boolean = False

    ''' <summary>
    ''' This is local time when the form object was created, not when it was shown.
    ''' </summary>
    Private myStartedDateTime As DateTime = DateTime.Now
    Private mySearchReceiptDialog As SearchReceiptDialog = Nothing
    Private myHistoryDialog As HistoryDialog = Nothing
    Private myBarCodeCount As Integer = 0
    Private myNoOfRecipitsSinceLastArticleFetch As Integer = 0

    ''' <summary>
    ''' Contains the System DPI setting
    ''' </summary>
    ''' <remarks></remarks>
    Private myDpi As Size = Nothing

    ''' <summary>
    ''' Sparar Swish Kanal 2011-01-24
    ''' </summary>
    ''' <remarks></remarks>
    Private mySeqrSendInvoiceDialog As SeqrSendInvoiceDialog = Nothing
    ''' <summary>
    ''' Sparar seqr kund mobilenummer i minnet 2021-01-27
    ''' </summary>
    ''' <remarks></remarks>
    Private customerMobileNumber As String = ""

#Region "BarCodeScanner"

    ''' <summary>
    ''' Variable that holds the Chars of the Bar Code
    ''' </summary>
    ''' <remarks></remarks>
    Private myBarCodeBuffer As String = ""

#End Region

#End Region

#Region "BarCodeScanner"

    ''' <summary>
    ''' The Serial Port that the scanner is connected to
    ''' </summary>
    ''' <remarks></remarks>

#End Region

#Region "Customer Display"

    ''' <summary>
    ''' The Serial Port that the Customer Display is connected to
    ''' </summary>
    ''' <remarks></remarks>
    Private myExternalCustomerDisplayForm As CustomerDisplayForm = Nothing
    Private myExternalDisplayReceiptControl As BongTabReceiptControl = Nothing
    Private myBaxiMenu As PopupMenuTool = Nothing      ' Menyn BaxiTerminal
    Private myBaxiProperties As BaxiProperties = Nothing
    Private myBaxiPropertyGrid As PropertyGrid = Nothing     ' Propertygrid to BaxiTerminal Details
    Private myBaxiTerminal As BaxiTerminal = Nothing
    Private BaxiState As BaxiStates
    Private myBaxiLastMessage As String = ""
    Private myBaxiPrintText As String = ""
    Private myBaxiOperatorId As String = "0000"
    Private myBaxiCardInserted As Boolean = False
    Private myBaxiCodeUsed As Boolean = True
    Private myBaxiLastCashID As Int64 = 0

    Private myKlarnaSettingsUserControl As KlarnaSettingsUserControl = Nothing

#End Region

#Region "Swish"
    Private mySwishSettingsUserControl As SwishSettingsUserControl = Nothing
    Private swishSendThread As Threading.Thread = Nothing
    'Spara telefonnummret här.
    Private mySwishPhoneNumber As String = ""

    Private mySwishResponseStringForExtraInfo As String = ""
#End Region

    Private BamoraConnectAttempts As Integer = 0
    Private myClickedSearchArticle As Boolean = False
    Private myCombiArticlesView As SqlTable = Nothing

#Region "Fullscreen"
    'Fullscreen Assets
    Private intWidth As Integer = Screen.PrimaryScreen.Bounds.Width
    ''' <summary>
    ''' Both screen sizes are read once, when the form object is created. Later resolution or
    ''' monitor changes do not update them.
    ''' </summary>
    Private intHeight As Integer = Screen.PrimaryScreen.Bounds.Height
    Private intTop As Integer = 0
    Private intLeft As Integer = 0
    Private intX As Integer = 0
    Private intY As Integer = 0
#End Region

    ''' <summary>
    ''' Hanterar skapandet och plugins
    ''' </summary>


#Region "Kiosk"
    Public IdleShutdownMilliseconds As Integer = 0
    Private kioskGiftcardDialog As GiftcardScanForm = Nothing
#End Region

#Region "Öppettider"
#End Region

#Region "Table"
    ''' <summary>
    ''' Nothing on a value type gives its default, so these start at 0. A table number of 0 cannot
    ''' be told apart from no table.
    ''' </summary>
    Private myTableNumber As Decimal = Nothing
    Private myTableNumberBeforeSplit As Decimal = Nothing
    Private myCashIDBeforeSplit As Int64 = Nothing
    Private myTableState As Integer = Nothing
    Private myTableCode As Integer = Nothing
    Private myTableHasChanged As Boolean = False
#End Region

#Region "USER"
    Private myValnoniaNickName As String = ""
    Private myValnoniaDeviceToken As String = ""
    ''' <summary>
    ''' 20-01-02, Avrundning av tot ( inställningar -> tillbaks)
    ''' </summary>
    Private myRoundTotalAmount As Boolean = False
#End Region

#Region "Sparakvittot"
    ''' <summary>
    ''' 2017-04-04 Ändrat från Integer till Long vilket gjorde att waterfall inte
    ''' fungerade när man la till mer än 32.768 rader till juli 2017
    ''' </summary>
    ''' <remarks></remarks>
    Private myRecentReceiptID As Int64 = Nothing

    Private SparakvittotButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = Nothing

    ''' <summary>
    ''' Nothing on a Long gives 0, so "no receipt number" reads as 0.
    ''' </summary>
    Public mySparakvittotReceiptNumber As Long = Nothing

    Private mySparakvittotAccountNumber As String = ""

#End Region

#Region "Bong"

    Private myBongReadyID As Integer = 0

#End Region

#Region "Lagersaldo"

    Private myCreatedBy As String = ""
    Private myNavArticleFilterStateButtonTool As StateButtonTool = Nothing

#End Region

#Region "Bongar"

    Private myValnoniaShowBongStateButtonTool As StateButtonTool = Nothing
    Private myValnoniaBongFilterStateButtonTool As StateButtonTool = Nothing
    Private myValnoniaBongFilterOptionSet As ValnoniaBongFilterOptionSet = Nothing

#End Region

#Region "Historik"

    Private HistoryShowPaneStateButtonTool As StateButtonTool = Nothing

    Private HistoryTodayStateButtonTool As StateButtonTool = Nothing

    Private HistoryTodayAllStateButtonTool As StateButtonTool = Nothing

    Private HistoryYesterdayStateButtonTool As StateButtonTool = Nothing

    Private HistorySearchStateButtonTool As StateButtonTool = Nothing

#End Region

#Region "Customers"

    ''' <summary>
    ''' Contains the Customers
    ''' </summary>
    ''' <remarks></remarks>
    Private myCustomersTable As Core.SqlTable = Nothing
    Private myCustomersSaveButtonTool As ButtonTool = Nothing
    Private myCustomerID As Integer = 0

    ''' <summary>
    ''' 1-Customer list 2-History
    ''' </summary>
    ''' <remarks></remarks>
    Private CustomerUserControlShowsHistory As Boolean = False

#End Region

#Region "IPhone/IPad"
    Private myIphoneUserControl As IPhoneUserControl = Nothing
#End Region

#Region "Allakvitton"

    Private myAllakvittonUserControl As SaktaKvittoUserControl = Nothing

#End Region

#Region "VismaEkonoim Digitalfaktura"

    Private mySveaEkonomiUserControl As SveaEkonomiUserControl = Nothing

#End Region


#Region "Magnetkort"
    Private myMagneticCardUserControl As MagneticCardUserControl = Nothing
#End Region


#Region "Tabs"

    Public Enum RibbonState
        Loading = 0
        MainInFront = 1
        HistoryInFront = 2
        BongTabInFront = 3
        ValnoniaBongTabInFront = 4
        CustomerTabInFront = 5
        HistoryTabInFront = 6
        IphoneList = 7
        SveaEkonomList = 8
        WhiteWheightList = 9
    End Enum

    Public PluginsRibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab = Nothing
    Public myStartTab As String = "homeTab"
    Public VientoOrderIsInTimer As Boolean = False

    Private myControlUnitType As Integer = 0
    Private myControlUnitPort As String = ""      ' Vilken port Minikassan/Stathmos är ansluten till

    Public SettingsUserControl As SettingsUserControl = Nothing

#End Region

#Region "Statistics"

    ''' <summary>
    ''' 20-01-03 - Aktuell periods grupp.
    ''' </summary>
    Private myRibbonStatDateGroup As Infragistics.Win.UltraWinToolbars.RibbonGroup = Nothing

#End Region

    ''' <summary>
    ''' This default is used until the constructor reads Currency from the registry. It is kept if
    ''' the culture step throws before that.
    ''' </summary>
    Private myCurrency As String = "SEK"
    Public InstalledPrintersCount As Integer = 0


    Private myUseCardTerminal As Boolean = False

#Region "XBRL"

    Private myCurrencyConvertThread As Threading.Thread = Nothing
    Public CorporateNumber As String = ""

#End Region

#Region "CustomerDisplay"

    Private myCurrentCustomerDisplayText As String = ""

#End Region

#Region "User"

    Private myMenuUsers As Infragistics.Win.UltraWinStatusBar.UltraStatusBar = Nothing

#End Region

    Private myShiftIsPressed As Boolean = False

    Private myButtonCopyTable As DataTable = Nothing
    Private myButtonIsCutted As Boolean = False

#Region "License"

    Public LicenseValid As Boolean = True

#End Region


#Region "Article"

    Private myArticleSaveButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = Nothing

#End Region

#Region "International"

    Private PriceModeStateButtonTool As StateButtonTool = Nothing

    Private EuroStateButtonTool As StateButtonTool = Nothing

#End Region

    Private myDesignStateButtonTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = Nothing
    Private mySettingsStateButtonTool As StateButtonTool = Nothing
    Private myScreenStateButtonTool As StateButtonTool = Nothing
    Private myXentaActiveStateButtonTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = Nothing

    ''' <summary>
    ''' Innehåller page-Ribbongroups för hantering av filgenerering från maskinen mot Xenta-websidan
    ''' </summary>
    ''' <remarks></remarks>
    Private XentaRibbonGroup As RibbonGroup = Nothing

    Private myIsInHistoryMode As Boolean = False
    ''' <summary>
    ''' Returneras True från MainTableAdapter trigger om CasherID har ändrats
    ''' </summary>
    ''' <remarks></remarks>
    Private myCasherIdHasChanged As Boolean = False

    Private myClientPopUpTool As PopupMenuTool = Nothing

    ''' <summary>
    ''' Menu for Xenta WinCash functions
    ''' </summary>
    ''' <remarks></remarks>
    Private myUserMenu As PopupMenuTool = Nothing

    Private myXentaMenu As PopupMenuTool = Nothing

    ''' <summary>
    ''' XentaUserControl is at start a lite window with receiptcontrol test algo
    ''' </summary>
    ''' <remarks></remarks>
    Private XentaUserControl As XentaUserControl = Nothing

#Region "ShowSumOnDisplay"

    Private myShowSumOnDisplayTimer As System.Threading.Timer = Nothing

#End Region


    Private myCashButtonsTable As DataTable = Nothing

    Private reloadCashButtonsPanel As Boolean = False

#Region "KIOSK"

    Private myKioskIsInDesignMode As Boolean = False

#End Region

    Private myKioskButtonsTable As DataTable = Nothing

#Region "Table"

    ''' <summary>
    ''' Created with the form but hidden, so both table controls exist even when tables are not
    ''' used.
    ''' </summary>


#End Region

#Region "PayAmountUserControl"

#End Region

#Region "AmountAndQuantityUserControl"

#End Region


    Public LoggedOut As Boolean = False

    Private myInfoStatusPanel As UltraStatusPanel = Nothing


    Private myResultStatusPanel1 As UltraStatusPanel = Nothing

    Private myUserNameStatusPanel As UltraStatusPanel = Nothing


    Private myStatusBarDataPanel As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = Nothing
    Private myStatusBarInternetPanel As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = Nothing

    Private DisplayRibbonGroup As RibbonGroup = Nothing

    Public ClientName As String = ""

    Private myInProgress As Boolean = False
    Private myLastCashID As Int64 = 0
    Private myCleanCashUnitID As String = ""
    Private myCleanCashLastControlCode As String = ""
    Private myCleanCashIsC1F As Boolean = False

#Region "Data"

    Private CashTable As DataTable = Nothing
    Private RowsTable As Core.SqlTable = Nothing
    Private PayTable As DataTable = Nothing

    ''' <summary>
    ''' Används vid utskriftsvisning av bongen
    ''' </summary>
    ''' <remarks></remarks>
    Private PrintCashTable As DataTable = Nothing
    Private PrintCashRowsTable As DataTable = Nothing
    Private PrintCashPayTable As DataTable = Nothing

    Public myUsersTable As Core.SqlTable = Nothing
    Public myUserGroupsTable As DataTable = Nothing
    Public myUserFunctionsTable As DataTable = Nothing

#End Region

    Public myUserRow As DataRow = Nothing
    Public myArticleGroupRow As DataRow = Nothing

    Private myReceipt As BelvoDex.Pos.StarReceiptDocument = Nothing
    Private myRowID As Int64 = -1
    Private myRowArticleID As Int64 = -1
    Private myReceiptValue As Decimal = 0.0
    Private myReceiptVAT As Decimal = 0.0
    Private myReceiptRoundOff As Decimal = 0.0
    Private myReceiptCurrencyTotal As Decimal = 0.0
    Private myPayedCardAmount As Decimal = 0.0
    Private myPayedCashAmount As Decimal = 0.0
    Private myPayedCashRefundAmount As Decimal = 0.0
    Private myPayedGiftCardAmount As Decimal = 0.0
    Private myPayedInvoiceAmount As Decimal = 0.0
    Private myPayedAutoGiroAmount As Decimal = 0.0
    Private myPayedCouponAmount As Decimal = 0.0
    Private myPayedKlarnaAmount As Decimal = 0.0

    Private myPayedTip As Decimal = 0.0
    Private myPayedWithDrawalAmount As Decimal = 0.0

    Private myReceiptBalanceAmount As Decimal = 0.0


    Private myPayedSwishAmount As Decimal = 0.0
    Private myPayedSveaEkonomiAmount As Decimal = 0.0


    Private myIsInRefundState As Boolean = False

    ''' <summary>
    ''' Används i Avsluta dagen med att vi även säljer till Kommunen som data för Win-Cash
    ''' </summary>
    ''' <remarks></remarks>
    Private myDocumentCounter As Integer = 1

    Private myClickedUserID As Integer = 0

    Private myCurrentDatabase As String = ""

#Region "Statistics"

    Private myChartStateButtonTool As StateButtonTool = Nothing
    Private myChart3DStateButtonTool As StateButtonTool = Nothing
    Private myChartTypeOptionSet As ChartTypeOptionSet = Nothing

    ''' <summary>
    ''' The Label of the current period
    ''' </summary>
    ''' <remarks></remarks>
    Private myChartCurrentPeriodLabel As String = ""
    ''' <summary>
    ''' The Label of the compared period
    ''' </summary>
    ''' <remarks></remarks>
    Private myChartComparePeriodLabel As String = ""


#End Region

#Region "GiftCard"


    ''' <summary>
    ''' The VB bound (4) declares five elements, indexes 0 to 4, as listed below.
    ''' </summary>
    Private myGiftCardToUpdate(4) As String
    'myGiftCardToUpdate(0)	Sender.Tag.ToString
    'myGiftCardToUpdate(1)	sender.Text
    'myGiftCardToUpdate(2)	giftCardId
    'myGiftCardToUpdate(3)	giftCardValue
    'myGiftCardToUpdate(4)	If ConsumCard > 0, "0" for new card

#End Region

#Region "Stathmos"

    Private StathmosWeightBuffer As String = ""
    Private StathmosWeightRowID As Integer = 0

#End Region

#Region "Import"

#End Region

#Region "CashGuard"

    Private CashGuardUserControl As CashGuardUserControl = Nothing

    ''' <summary>
    ''' A number that the CashGuard terminal is using
    ''' </summary>
    ''' <remarks></remarks>
    Private CashGuardTransactionNumber As Integer = 1

    ''' <summary>
    ''' The ComPort that the CashGuard terminal is connected to.
    ''' </summary>
    ''' <remarks></remarks>
    Private CashGuardComPort As String = "COM1"

    Private CashGuardMenu As Infragistics.Win.UltraWinToolbars.PopupMenuTool = Nothing

    ''' <summary>
    ''' CashGuardConnectState is the ToolBarButton that shows the state of the Serial Port
    ''' </summary>
    ''' <remarks></remarks>
    Private CashGuardConnectStateButton As StateButtonTool = Nothing


    ''' <summary>
    ''' CashGuardConnectState is the ToolBarButton that shows the state of the Serial Port
    ''' </summary>
    ''' <remarks></remarks>
    Private CashGuardOnlineStateButton As StateButtonTool = Nothing
    ''' <summary>
    ''' The Amount that the CashGuard Terminal should handle
    ''' </summary>
    ''' <remarks></remarks>
    Private CashGuardAmount As Decimal = 0

    ''' <summary>
    ''' 2013-12-06 Rest vid betalning med växia mm. framtagningsbar btn in och Ribbongroup innehållande btn
    ''' </summary>
    Private CashGuardRestAmount As Decimal = 0

    Private CashGuardTransactionId As String = ""

    ''' <summary>
    ''' Skall innehålla de btn som behövs för access till CASHGUARD-support-program
    ''' </summary>
    ''' <remarks></remarks>
    Private CashGuardRibbonGroup As RibbonGroup = Nothing

    ''' <summary>
    ''' Innehåller eventuella varningsrader vid initiering or access av CashGuard-terminalen
    ''' </summary>
    ''' <remarks></remarks>
    Private CashGuardWarningList As New List(Of String)

    ''' <summary>
    ''' Sätts till true då en transaction påbörjats ända till avslutande av varje kvitto som mot CashGuard-terminalen
    ''' </summary>
    ''' <remarks></remarks>
    Private CashGuardInPaymentProgress As Boolean = False

#End Region

#Region "WaitPanel"

    Private waitUserControl As WaitUserControl = Nothing

#End Region

    Private myNavOrder As Sync.Dynamics.NAV.navSales_Order.Sales_Order = Nothing

#Region "Valnonia Iphones"
    Private myPushDeviceToken As String = ""
    Private myPushMessage As String = ""
#End Region

#End Region

    ''' <summary>
    ''' Huvudfönstret FÖR varje Deltagare i ett Centrum. Hanterar handletion och 
    ''' visar Kundernas existerande order, historik och sökfunktion
    ''' </summary>
    ''' <remarks>Initierar variabler och objekt</remarks>
    Public Sub New()

        BelvoDex.Core.Tools.WriteConsole("")
        Globals.DebugLogg("Mainform.New()")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Try

            Globals.DebugLogg("Mainform.IntilizedComponent()")

            ' These three tasks run on the thread pool alongside the rest of this constructor and
            ' are never awaited. Nothing later may assume DownloadProgramDataFiles, GetLicense or
            ' CheckRegistry has finished, and an exception thrown inside one of them is not seen
            ' here.
            Task.Run(Sub()
                         DownloadProgramDataFiles()
                     End Sub)

            Task.Run(Sub()
                         GetLicense()
                     End Sub)

            Task.Run(Sub()
                         CheckRegistry()
                     End Sub)

            ' A failure here is only written to the event log, and startup continues without
            ' VismaLoader initialized.
            Try
                VismaLoader.Initialize()
            Catch ex As Exception
                BelvoDex.Core.Tools.WriteEventLog(Globals.Translate("ErrorLoadExternalDlls"), EventLogEntryType.Error, 0, 0, "Kassa")
            End Try

            ' Timeout is in milliseconds: 5 * 1000 = 5000 ms, so a back-office call gives up after
            ' 5 seconds, while the ZalneRia service gets 60 seconds.
            Globals.BackOfficeWebService = New Service2011
            Globals.BackOfficeWebService.Timeout = 5 * 1000

            Globals.wwWebService = New wsZalneRia.ZalneRia
            Globals.wwWebService.Timeout = 60 * 1000

            Globals.wsValnonia = New wsValnonia.BelvoDex
            Globals.wsValnonia.Timeout = 5 * 1000

            'Urlarna ändrade för att använda lokalhost istället vid debug
            If Debugger.IsAttached And myUseLocalhost Then
                ' Both conditions are required. With myUseLocalhost False, the configured URLs
                ' stay in force even under a debugger.
                Globals.wwWebService.Url = "http://localhost:62019/secure.example/ZalneRia.asmx"
                Globals.wsValnonia.Url = "http://localhost:49209/belvodex.asmx"
            End If

            'Check the O/S, if XP then give a warning and shutdown after set data
            ' A list of the version number of windows can be found here :
            '         http://msdn.microsoft.com/en-us/library/ms724832(VS.85).aspx
            'WinXP = 5.1
            'Vista = 6.0
            'Win 7 = 6.1
            If Environment.OSVersion.Version.Major = 5 Or
                Environment.OSVersion.Version.Major = 6 And
                Environment.OSVersion.Version.Minor = 0 Then
                ' The outer test reads Major = 5 Or (Major = 6 And Minor = 0), because And binds
                ' tighter than Or. The string is converted to a Date before the comparison, so the
                ' block only acts after that day.
                If Date.Now.Date > "2017-01-31" Then
                    Dim OsDialog As New AbsolentOsDialog
                    ' ShowDialog blocks until the dialog closes. The End that follows terminates
                    ' the process on the spot, so none of the later startup steps run on these
                    ' systems.
                    OsDialog.ShowDialog(Me)
                    End ' The end the program.
                End If

            End If

            ' This setting applies to every control in the process. Touching a control from the
            ' thread-pool tasks started above, or from any other non-UI thread, throws
            ' InvalidOperationException, so such code must go through Invoke.
            Control.CheckForIllegalCrossThreadCalls = True


            Globals.DebugLogg("Check user rights on folders")
            ' Both folders are handled in order inside one Try. If the first call throws, the
            ' backup folder is not attempted, and the error is only logged.
            Try
                Tools.SetNetworkServicePermissionsOnFolder(Globals.MyDocumentsCompanyFolder)
                Tools.SetNetworkServicePermissionsOnFolder(Globals.MyDocumentsBackupPath)
            Catch ex As Exception
                BelvoDex.Core.Tools.WriteEventLog(String.Format(Globals.Translate("ErrorSetSecurityOnPaths"), Globals.MyDocumentsCompanyFolder, Globals.MyDocumentsBackupPath), EventLogEntryType.Error, 0, 0, "Kassa")
            End Try
            ' The top info panel starts hidden; only a culture containing "-NO" reopens it below.
            SplitContainerMainInfoTop.Panel1Collapsed = True

            TopInfoPictureBox.Image = BelvoDex.Framework.UI.Images.Image.GetImageByName("information2_22px")
            TopInfoClosePictureBox.Image = BelvoDex.Framework.UI.Images.Image.GetImageByName("close_cross_16px")

            ' This uses the same registry key and sv-SE default as the culture step below.
            ' Contains is case-sensitive, so a name like nb-NO matches but a lower-case suffix
            ' does not. For these cultures the info panel is shown and the update button is
            ' hidden.
            If Core.Tools.GetRegistryValue("Culture", "sv-SE", "Settings", "BelvoDex").ToString.Contains("-NO") Then
                SplitContainerMainInfoTop.Panel1Collapsed = False
                UpdateUltraButton.Visible = False
            End If

            Try
                ' An unknown culture name makes the first culture call throw. The catch then
                ' leaves myCurrency at its previous value (SEK by default), and Globals.myRM is
                ' not assigned here.
                Dim myCulture As String = Core.Tools.GetRegistryValue("Culture", "sv-SE", "Settings", "BelvoDex")

                Globals.DebugLogg("Checking Culture " & myCulture)

                ' Only the UI thread gets this culture. The tasks started above were captured
                ' under the culture in effect before this point.
                My.Application.ChangeCulture(myCulture)
                My.Application.ChangeUICulture(myCulture)
                Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(myCulture)

                myCurrency = Core.Tools.GetRegistryValue("Currency", "SEK", "Settings", "BelvoDex")

                Globals.DebugLogg("Checking Currency " & myCurrency)

                ' The base name is built from the culture, e.g. sv-SE gives BelvoDex.Labels_sv-SE.
                ' It must match an embedded resource in this assembly, and a missing resource only
                ' shows up when a string is looked up.
                Globals.myRM = New System.Resources.ResourceManager(String.Format("BelvoDex.Labels_{0}", Core.Tools.GetRegistryValue("Culture", "sv-SE", "Settings", "BelvoDex")), System.Reflection.Assembly.GetExecutingAssembly)
            Catch ex As Exception
                Globals.ErrorHandler(ex, "Changing Culture & Currency")
            End Try

            Using dpiGraphics As System.Drawing.Graphics = CreateGraphics()
                Globals.DebugLogg(String.Format("DPI: {0}x{1}", dpiGraphics.DpiX, dpiGraphics.DpiY))

            ' DpiX and DpiY are Single and are narrowed to Integer for Size, e.g. 96 x 96 at 100 %
            ' scaling or 144 x 144 at 150 %.
                myDpi = New Size(dpiGraphics.DpiX, dpiGraphics.DpiY)
            End Using

            ' This is set after InitializeComponent, so it overrides any minimum from the
            ' designer. The window cannot be made smaller than 1024 x 760 pixels.
            MinimumSize = New Size(1024, 760)

            ' This runs on every start. The version text puts "20" before the major number: major
            ' 24, minor 3, build 7 gives "Uppdaterat till version 2024.3.7". It is only logged
            ' when SetRegistryValue returns True.
            If Core.Tools.SetRegistryValue("ShowNews", True, "Update", "BelvoDex") Then
                Globals.Logg(String.Format("Uppdaterat till version 20{0}.{1}.{2}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build), "BelvoDex")
            End If

            ' The timer is created here but neither started nor given an interval in this
            ' constructor.
            myLogoutTimer = New Timer
            Globals.DebugLogg("End of init one")

        Catch ex As Exception
            ' Any exception above ends up here. It is reported, the remaining steps are skipped
            ' and the form is still constructed.
            Globals.ErrorHandler(ex, "MainForm.New")
        End Try

    End Sub

End Class
