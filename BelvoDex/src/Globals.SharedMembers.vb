' Holds the shared state of a point-of-sale desktop application and a large set of static helpers
' around it. The state covers connection settings, cached data tables, appearance objects and the
' current customer and order fields. Most lookups load a shared table from SQL Server on first use
' and then filter it in memory, so every caller works with the same instances. ConnectionString
' must be set before any of them runs. Errors go to ErrorHandler, which appends to a dated log
' file and, when LicenseInfo is set, posts a report on a background thread; Logg does the same for
' ordinary messages. Some helpers need earlier setup: PrepareDictionaries before currency lookups,
' ClientTable and LicenseInfo before reporting, and VatTable, ArticlesTable and SettingsTable
' before the receipt and ticket builders.
Imports System.Text.RegularExpressions
Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing.Printing
Imports BelvoDex.Sync.Visma
Imports BelvoDex.Valnonia
Imports BelvoDex.Core
Imports System.IO.Ports
Imports System.Threading
Imports BelvoDex.Core.License

Public Class Globals

    ''' <summary>
    ''' Authentication value passed as the first argument to both back-office web service calls, the
    ''' exception report in SendExceptionLogToServer and the user log in SendUserLogToServer, so
    ''' changing it affects both.
    ''' </summary>
    Public Const wsAuth As String = "YOUR-WS-AUTH-GUID"

    Public Const KvittarApiKey As String = "YOUR-KVITTAR-API-KEY"

    Public Const KvittarApiSecretKey As String = "YOUR-KVITTAR-API-SECRET"

    Public Const WeightWatchersGetAuthGuid As String = "YOUR-WW-GET-AUTH-GUID"

    Public Const WeightWatchersSubmitAuthGuid As String = "YOUR-WW-SUBMIT-AUTH-GUID"

    ''' <summary>
    ''' Members take implicit values 0 to 5 in declaration order, so inserting a member anywhere but
    ''' the end shifts the value of every later one.
    ''' </summary>
    Public Enum ControlUnitType

        None

        PosPlus

        CleanCash

        Sam4s

        CleanCashServer

        PosPlusServer

    End Enum
    Public Shared StandardButtonTable As DataTable = Nothing
    ''' <summary>
    ''' Register identity copied into every user-log record that Logg sends; it stays 0 until
    ''' something assigns it.
    ''' </summary>
    Public Shared CashID As Long = 0
    Public Shared SIE_CorrectedReceipts As Boolean = False
    ''' <summary>
    ''' Guards GetArticlesTable so its NULL clean-up updates run only on the first call in the
    ''' process; nothing here resets it.
    ''' </summary>
    Private Shared myHasCheckedArticles As Boolean = False
    ''' <summary>
    ''' Once True, ErrorHandler returns immediately, so errors raised during shutdown are neither
    ''' written to the log nor reported to the server.
    ''' </summary>
    Public Shared ClosingSoftwareState As Boolean = False
    Public Shared DebugLoggHistory As String = ""
    ''' <summary>
    ''' Every lazy table loader and SQL helper in the class builds its connection from this value,
    ''' so it has to be set before any of them is called.
    ''' </summary>
    Public Shared ConnectionString As String = ""
    Public Shared SplashDlg As SplashDialog = Nothing
    Public Shared IsDemo As Boolean = False
    Public Shared PosPlusUnit As PosPlus = Nothing
    Public Shared PosPlusServerID As String = ""
    Public Shared ImagePath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
    Public Shared ArticlesTableView As DataTable = Nothing
    ''' <summary>
    ''' Primary resource source for Translate. When it is Nothing or lacks a key, Translate falls
    ''' back to the Swedish label resources, and then to the key itself.
    ''' </summary>
    Public Shared myRM As System.Resources.ResourceManager = Nothing
    Public Shared SupportPhone As String = "000-000 00 00"
    ''' <summary>
    ''' Maps internal column and command names to Swedish display labels. It starts empty and is
    ''' filled by PrepareDictionaries, so lookups made before that call find nothing.
    ''' </summary>
    Public Shared TranslationDictionary As New Dictionary(Of String, String)
    Public Shared AppName As String = "BelvoDex Kassa 2011"
    Public Shared WebServiceAuthGuid As String = "YOUR-WEBSERVICE-AUTH-GUID"
    Public Shared wsPinchos As BelvoDex.wsPinchos.BelvoDex = Nothing
    ''' <summary>
    ''' Per-user application data folder. ExchangeXmlFile is built from this value when the type
    ''' initialises, so assigning a new value later does not move that file.
    ''' </summary>
    Public Shared ApplicationData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\BelvoDex"
    Public Shared MyDocumentsCompanyFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\BelvoDex\Företag"
    Public Shared RegistryKeyName As String = "HKEY_CURRENT_USER\Software\BelvoDex"
    ''' <summary>
    ''' The RIGHT OUTER JOIN onto ArticlesTable keeps every article even when its group or VAT row
    ''' is missing; such articles get NULL in Varugrupp, Intäktskonto and Moms. The whole join is
    ''' wrapped as the derived table ArticleTableView, so callers can append WHERE or ORDER BY
    ''' clauses on the aliases, and the text ends in a space for that purpose. These three aliases
    ''' are the column keys that ArticlesFilterGrid_InitializeLayout looks up.
    ''' </summary>
    Public Shared ArticleGridSqlString As String = "SELECT * FROM (SELECT     ArticlesTable.ID, ArticlesTable.Active, ArticlesTable.Number, ArticlesTable.BarCode, ArticlesTable.Description, ArticlesTable.PurchasePrice, ArticlesTable.SellPrice, " & _
	    "ArticlesTable.ArticleGroupID, ArticlesTable.InStock, ArticlesTable.CreatedDateTime, ArticlesTable.ModifiedDateTime, ArticlesTable.SellPriceInclVat, " & _
	    "ArticlesTable.CampaignPrice, ArticlesTable.CampaignStartDate, ArticlesTable.CampaignEndDate, ArticlesTable.Advertisement, ArticlesTable.DiscountQuantity, " & _
	    "ArticlesTable.DiscountPrice, ArticlesTable.PackageArticleNumber2, ArticlesTable.PackagePrice, ArticlesTable.PlaceInStock, ArticlesTable.BongHot, " & _
	    "ArticlesTable.NeverDiscountThisArticle, ArticlesTable.CombiStartDate, ArticlesTable.CombiEndDate, ArticlesTable.CombiQuantity, ArticlesTable.CombiDiscountAmount, " & _
	    "ArticlesTable.PrintLunchBong, ArticlesTable.UnitCode, ArticlesTable.VatID, ArticlesTable.StockProduct, ArticlesTable.ExtraInfo, ArticlesTable.HotValue, " & _
		"ArticlesTable.WeightThisArticle, ArticlesTable.ImageModifiedDateTime, ArticlesTable.SearchDescription, ArticlesTable.Tags, " & _
		"ArticlesTable.CampaignDiscount, ArticlesTable.CampaignDiscountProcent, ArticlesTable.CampaignDiscountAmount, " & _
	    "ArticleGroupsTable.Description AS Varugrupp, " & _
		"ArticleGroupsTable.SalesAccountNumber AS [Intäktskonto], VatTable.AddProcent AS Moms " & _
		"FROM       VatTable LEFT OUTER JOIN " & _
		"ArticleGroupsTable ON VatTable.ID = ArticleGroupsTable.VatID RIGHT OUTER JOIN " & _
		"ArticlesTable ON ArticleGroupsTable.ID = ArticlesTable.ArticleGroupID ) AS ArticleTableView "


    ''' <summary>
    ''' Returns one row per member article of each combination offer whose start and end dates are
    ''' both set and enclose today's date. ArtIDs comes from the correlated FOR XML PATH('')
    ''' subquery: each member ID becomes '(id) ' and data() joins the values with spaces, so an
    ''' offer with members 12 and 15 yields roughly '(12)  (15) '. All rows of one offer share
    ''' CombiID and carry the same ArtIDs string.
    ''' </summary>
    Public Shared CombiArticlesSqlString As String = _
    "SELECT     dbo.CombiArticlesTable.ArticleID, dbo.CombiArticlesTable.ArticleNumber, dbo.ArticlesTable.Description, dbo.ArticlesTable.ID AS CombiID, " & _
    "dbo.ArticlesTable.CombiStartDate, dbo.ArticlesTable.CombiEndDate, dbo.ArticlesTable.CombiQuantity, dbo.ArticlesTable.CombiDiscountAmount, dbo.ArticlesTable.VatID, " & _
        "        (select '(' + CONVERT(varchar,ArticleID) + ') ' as 'data()' " & _
        "FROM    CombiArticlesTable " & _
        "WHERE CombiArticlesTable.ArticlesCombiID = ArticlesTable.ID " & _
        "        for xml path('')) as ArtIDs " & _
    "FROM    dbo.CombiArticlesTable INNER JOIN " & _
                      "        dbo.ArticlesTable ON dbo.CombiArticlesTable.ArticlesCombiID = dbo.ArticlesTable.ID " & _
    "WHERE   dbo.ArticlesTable.CombiEndDate IS NOT NULL AND dbo.ArticlesTable.CombiStartDate IS NOT NULL AND (CONVERT(DATE, GETDATE()) BETWEEN dbo.ArticlesTable.CombiStartDate AND dbo.ArticlesTable.CombiEndDate)"

    ''' <summary>
    ''' Row 0 supplies the organisation number, name, postal address and city read by ErrorHandler,
    ''' Logg and both PosPlus model builders, so the table must hold at least one row before any of
    ''' those run.
    ''' </summary>
    Public Shared ClientTable As SqlTable = Nothing

    ''' <summary>
    ''' When Nothing, ErrorHandler and Logg skip their server reports. The grid layout, the article
    ''' field list and the PosPlus builders call into it without a null check, so it must be loaded
    ''' before those run.
    ''' </summary>
    Public Shared LicenseInfo As LicenseInfo = Nothing

    Public Shared ModuleID As String = "JCAR"

    Public Shared ExchangeXmlFile As String = ApplicationData & "\Exchange.xml"

    Public Enum OrgNumberType
        Company
        Person
    End Enum
    ''' <summary>
    ''' Each member has an explicit number, so renaming a member is harmless, but changing a number
    ''' changes the meaning of any value already stored or compared as a number.
    ''' </summary>
    Public Enum PayType

        None = 0

        Cash = 1

        Card = 2

        GiftCard = 3

        CashRefund = 4

        Invoice = 5

        Autogiro = 6

        Coupon = 7

        Seqr = 8

        Withdrawl = 9

        ExternalOrder = 10

        ExternalInvoice = 11

        VismaOrder = 12

        VismaInvoice = 13

        EconomicOrder = 14

        VismaBusiness = 15

        DynamicsNAVOrder = 16

        PaynovaCreditcard = 17

        Klarna = 18

        Tip = 19

        Exchange = 20

        Paypal = 21

        PaynovaInvoice = 22

        Swish = 23

        VismaNetOrder = 24

        Vipps = 25

        FortnoxOrder = 26

        SveaEkonomi = 27

    End Enum

    ''' <summary>
    ''' Debit is 0 and Kredit is 1; GiftCardMode and MagneticCardMode both start in Debit.
    ''' </summary>
    Public Enum DebitMode
        Debit
        Kredit
    End Enum
    Public Shared GiftCardID As Long = 0

    Public Shared GiftCardAmount As Decimal = 0

    Public Shared GiftCardMode As DebitMode = DebitMode.Debit

    Public Shared MagneticCardMode As DebitMode = DebitMode.Debit

    ''' <summary>
    ''' MagneticCard_Add writes CardData, Amount and Debit into this table, so it must exist with
    ''' those columns before that call.
    ''' </summary>
    Public Shared MagneticCardTable As DataTable = Nothing

    ''' <summary>
    ''' Shared article cache. GetArticlesTable replaces it with a table limited to
    ''' ArticlesTableFields, while the sales summaries load all columns when it is still Nothing.
    ''' The hot-ticket pass in BongPrint filters it by ID and reads BongHot, so that column must be
    ''' present when hot tickets are printed.
    ''' </summary>
    Public Shared ArticlesTable As SqlTable = Nothing

    ''' <summary>
    ''' Comma-separated column list that GetArticlesTable loads; GetArticlesTableFields computes
    ''' such a list from the licensed features.
    ''' </summary>
    Public Shared ArticlesTableFields As String = ""
    Public Shared ArticleIdentifierTable As SqlTable = Nothing

    ''' <summary>
    ''' Loaded on first use by GetArticleGroupRow (ordered by Description) and by the sales
    ''' summaries (unordered). CreateArticleGroupsByVat reloads it after it saves new groups.
    ''' </summary>
    Public Shared ArticleGroupsTable As DataTable = Nothing

    Public Shared ArticleGroupCategoryTable As DataTable = Nothing

    ''' <summary>
    ''' Loaded on first use by GetVatRow and CreateArticleGroupsByVat. GetPosPlusModel and
    ''' GetPosPlusModel5 iterate it without loading it, so it must already be filled when they run.
    ''' </summary>
    Public Shared VatTable As DataTable = Nothing

    Public Shared UnitTable As SqlTable = Nothing

    Public Shared AccountTable As SqlTable = Nothing

    Public Shared CurrencyTable As SqlTable = Nothing

    ' Dictionary for alla tillgängliga valutor
    Public Shared CurrencySymbolDictionary As New Dictionary(Of String, String)
    ''' <summary>
    ''' Currency code to rate multiplier, filled by PrepareDictionaries.
    ''' </summary>
    Public Shared CurrencyExchangeDictionary As New Dictionary(Of String, Decimal)

    'Tabeller som håller inställningar för skrivbord och kassa
    Public Shared SettingsTable As SqlTable = Nothing

    Public Shared Theeme2011 As Boolean = False

    ''' <summary>
    ''' These appearance objects are shared instances. ArticlesFilterGrid_InitializeLayout assigns
    ''' GridActiveRowAppearance and GridSelectedRowAppearance by reference, so changing a property
    ''' on one of these objects changes every grid laid out that way.
    ''' </summary>
    Public Shared MenuSettingsHotTrackAppearance As New Infragistics.Win.Appearance
    Public Shared RibbonCaptionAreaActiveAppearance As New Infragistics.Win.Appearance
    Public Shared RibbonGroupSettingsAppearance As New Infragistics.Win.Appearance
    Public Shared RibbonGroupCaptionAppearance As New Infragistics.Win.Appearance
    Public Shared RibbonGroupSettingsHotTrackGroupAppearance As New Infragistics.Win.Appearance
    Public Shared RibbonGroupSettingsToolAppearance As New Infragistics.Win.Appearance
    Public Shared RibbonTabAreaAppearance As New Infragistics.Win.Appearance
    Public Shared RibbonTabSettingsAppearance As New Infragistics.Win.Appearance
    Public Shared RibbonTabSettingsSelectedAppearance As New Infragistics.Win.Appearance
    Public Shared RibbonTabSettingsTabItemAppearance As New Infragistics.Win.Appearance
    Public Shared ToolbarSettingsAppearance As New Infragistics.Win.Appearance
    Public Shared StandardAppearance As New Infragistics.Win.Appearance
    Public Shared StatusBarAppearance As New Infragistics.Win.Appearance
    Public Shared GrayPanelAppearance As New Infragistics.Win.Appearance
    Public Shared CaptionApprearance As New Infragistics.Win.Appearance
    Public Shared RoundedWhitePanelApprearance As New Infragistics.Win.Appearance
    Public Shared GridActiveRowAppearance As New Infragistics.Win.Appearance
    Public Shared GridSelectedRowAppearance As New Infragistics.Win.Appearance
    Public Shared GridActiveBongRowAppearance As New Infragistics.Win.Appearance
    Public Shared GridSelectedBongRowAppearance As New Infragistics.Win.Appearance
    Public Shared GridDeletedRowAppearance As New Infragistics.Win.Appearance
    Public Shared GroupBoxAppearance As New Infragistics.Win.Appearance
    Public Shared ControlAppearance As New Infragistics.Win.Appearance
    Public Shared ButtonAppearance As New Infragistics.Win.Appearance
    Public Shared DarkGrayGradientPanelAppearance As New Infragistics.Win.Appearance
    Public Shared DarkGrayPanelAppearance As New Infragistics.Win.Appearance
    Public Shared TabControlAppearance As New Infragistics.Win.Appearance
    Public Shared ActiveTabAppearance As New Infragistics.Win.Appearance
    Public Shared SelectedTabAppearance As New Infragistics.Win.Appearance
    Public Shared TabHeaderAreaAppearance As New Infragistics.Win.Appearance
    Public Shared TabHotTrackAppearance As New Infragistics.Win.Appearance
    Public Shared RibbonTabSettingsTabItemRedAreaAppearance As New Infragistics.Win.Appearance
    Public Shared RibbonTabSettingsTabItemOliveAreaAppearance As New Infragistics.Win.Appearance
    Public Shared StandardButtonFontName As String = "MS Sans Serif"
    Public Shared StandardButtonFontSize As Integer = 12
    Public Shared WizardButtonAppearance As Infragistics.Win.Appearance = Nothing
    Public Shared WizardFont As New Font("MS Sans Serif", 12.0!, FontStyle.Regular)

    Public Shared VismaIsFiveHundredVersion As Boolean = False

    ''' <summary>
    ''' Normal through Invoiced take implicit values 0 to 5, Warning is -1 and Registration is 6.
    ''' Reordering the first six members would change their numbers.
    ''' </summary>
    Public Enum ReceiptStatus
        Normal
        Cancelled
        TestMode
        Parked
        Corrected
        Invoiced
        Warning = -1
        Registration = 6
    End Enum

    ''' <summary>
    ''' Members take implicit values 0 to 4 in declaration order.
    ''' </summary>
    Public Enum CompanyType
        Leeds
        Customer
        Supplier
        CustomerAndSupplier
        LeedsAndSupplier
    End Enum

    ''' <summary>
    ''' Members take implicit values 0 to 3 in declaration order.
    ''' </summary>
    Public Enum RowState
        Unchanged
        Modified
        Deleted
        Added
    End Enum

    Public Shared UserName As String = ""
    Public Shared UserID As Integer = 1
    Public Shared UserPrincipalName As String = ""
    Public Shared NewRowID As Integer = 1
    ''' <summary>
    ''' Built once at type initialisation from the assembly version: the literal 20 is placed in
    ''' front of the major number, and minor and build follow after dots.
    ''' </summary>
    Public Shared Version As String = String.Format("20{0}.{1}.{2}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)
    Public Shared MyDocumentsBackupPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\BelvoDex\Backup"
    Public Shared MyDocumentsLoggPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\BelvoDex\Loggfiler"
    ''' <summary>
    ''' Two fixed arrays with 51 slots each (indices 0 to 50), filled by GetSqlServerToUse. The
    ''' index that method returns points into these arrays, and slots keep their values from earlier
    ''' calls.
    ''' </summary>
    Public Shared myServerName(50) As String
    Public Shared mySqlInstance(50) As String

    ' Webbservice references
    Public Shared BackOfficeWebService As wsBackOffice.Service2011 = Nothing

    ' Weight watchers webservice
    Public Shared wwWebService As wsZalneRia.ZalneRia = Nothing

    Public Shared KvittarSessionXml As String = ""

    Public Shared KvittarAccountNumber As String = ""

    Public Shared KvittarReceiptIdToSend As Long = 0

    Public Shared KvittarImage As Image = Nothing

    Public Shared IsChangingToPluginTab As Boolean = False

    Public Shared IsInitialized As Boolean = False

    Public Shared ReceiptDocument As BelvoDex.Pos.StarReceiptDocument = Nothing

    ''' <summary>
    ''' IsPluginPresent compares names in this list with exact, case-sensitive equality.
    ''' </summary>
    Public Shared ActivePlugins As New List(Of String)

    Public Shared CustomerIdentification As String = ""

    Public Shared CustomerReference As String = ""

    Public Shared CustomerNumber As String = ""

    Public Shared CustomerName As String = ""

    Public Shared OrderNumber As Double = 0

    Public Shared CustomerOrderNumber As String = ""

    Public Shared Reference As String = ""

    Public Shared YourOrderNumber As String = ""

    ''' <summary>
    ''' Format template in which {0} is the receipt ID and {1} the new State value. Besides setting
    ''' the state, the statement zeroes quantity, discount, total, every payment-type amount and
    ''' TableState.
    ''' </summary>
    Public Shared CancelReceiptSql As String = "UPDATE CashTable SET State={1}, Quantity=0, DiscountAmount=0, Total=0, CardAmount=0, CashAmount=0, GiftCardAmount=0, InvoiceAmount=0, AutoGiroAmount=0, CouponAmount=0, CardCashBackAmount=0, BackToCustomerAmount=0, TableState=0, SeqrAmount=0, KlarnaAmount=0, SilentOrderAmount=0, SwishAmount=0, PaynovaInvoiceAmount=0, SveaEkonomiAmount=0 WHERE ID={0}"

    Public Shared NavSalesOrderNo As String = ""
    Public Shared NavCustomerNo As String = ""
    Public Shared NavCustomerName As String = ""


    ' Om ett direkt integrationssystem används sätts denna
    Public Shared Integration As New BelvoDex.Integration.System


    Public Shared Function GetApplicationName() As String
        Return "BelvoDex Kassa"

    End Function

    ''' <summary>
    ''' MsgBox is modal, so the caller resumes only after the user closes the box; the caller must
    ''' still return on its own to keep the feature from running.
    ''' </summary>
    Public Shared Sub NotInFreeVersionMessage()
        MsgBox("Den här funktionen är inte tillgänglig i gratisversionen!" & vbNewLine & _
               vbNewLine & _
               "Kontakta BelvoDex på 000-000 00 00 om du vill uppgradera din gratisversion till en fullversion.", MsgBoxStyle.Exclamation, "Ej tillgänglig i gratisversionen")
    End Sub

    ''' <summary>
    ''' Appends one row to the shared MagneticCardTable and returns it. Debit is True only for a
    ''' positive amount, so amounts of 0 or below are recorded as credit rows. If the table is
    ''' Nothing or lacks a column, the error goes to ErrorHandler and the function returns Nothing.
    ''' </summary>
    Public Shared Function MagneticCard_Add(ByVal cardData As String, ByVal amount As Decimal) As DataRow
        Try
            Dim aNewRow As DataRow = MagneticCardTable.NewRow
            aNewRow.Item("CardData") = cardData
            aNewRow.Item("Amount") = amount
            aNewRow.Item("Debit") = IIf(amount > 0, True, False)
            MagneticCardTable.Rows.Add(aNewRow)
            Return aNewRow
        Catch ex As Exception
            ErrorHandler(ex)
        End Try
    End Function

    Public Enum DebugType
        None
        FileLogg
    End Enum

    ''' <summary>
    ''' Central exception sink for the class. It builds a short caller chain from the stack, posts a
    ''' report on a background thread when license data exists and no debugger is attached, then
    ''' appends the message to a daily log file. Failures inside the handler are swallowed (echoed
    ''' to the console under a debugger), so reporting never throws back into the caller. With a
    ''' debugger attached it always ends by breaking into it.
    ''' </summary>
    Public Shared Sub ErrorHandler(ByVal ex As Exception, Optional ByVal Message As String = "")
        Try
            If ClosingSoftwareState Then Return
            Dim licenseKey As String = ""
            Dim licenseEmail As String = ""
            If LicenseInfo IsNot Nothing Then
                licenseKey = LicenseInfo.LicenseKey.ToString
                licenseEmail = LicenseInfo.Email.ToString
            End If
            ' StackTrace(2) skips this method and its direct caller, so frame 0 is the caller's
            ' caller and frame 1 the level above that; the second StackTrace(1) adds the direct
            ' caller. For a chain where A calls B and B calls ErrorHandler, the text becomes
            ' 'caller-of-A;A;B', outermost first.
            Dim trace As New StackTrace(2)
            Dim callerNames As String = trace.GetFrame(1).GetMethod.Name.ToString & ";" & trace.GetFrame(0).GetMethod.Name.ToString
            trace = New StackTrace(1)
            callerNames += ";" & trace.GetFrame(0).GetMethod.Name.ToString
            Dim myMessage As String = "Exception: " & ex.Message & vbNewLine & vbTab & vbTab & "Stacktrace: " & callerNames

            ' The report reads ClientTable row 0 for the company fields, so ClientTable must be
            ' loaded whenever LicenseInfo is set. When UserPrincipalName is filled, it is paired
            ' with the domain instead of the Windows account name.
            If LicenseInfo IsNot Nothing And Not Debugger.IsAttached Then
                Dim sendExceptionInfo As New ExceptionLogInfo
                With sendExceptionInfo
                    .Message = ex.Message
                    If Not ex.InnerException Is Nothing Then
                        .InnerExcption = ex.InnerException.ToString
                    End If
                    .StackTrace = callerNames
                    .ExtraInfo = Message
                    .CorporateNumber = ClientTable.Rows(0).Item("OrgNumber")
                    If UserPrincipalName.Length > 0 Then
                        .UserName = String.Format("{0}\{1}", Environment.UserDomainName, UserPrincipalName)
                    Else
                        .UserName = String.Format("{0}\{1}", Environment.UserDomainName, Environment.UserName)
                    End If
                    .CompanyName = ClientTable.Rows(0).Item("Name")
                    .Address = ClientTable.Rows(0).Item("PostalAddress1")
                    .City = ClientTable.Rows(0).Item("PostalCity")
                    .LicenseKey = LicenseInfo.LicenseKey
                End With
                ' The web call runs on its own thread, so a slow or unreachable service does not
                ' hold up the calling thread. IsBackground lets the process exit without waiting
                ' for the report to finish.
                Dim thread As New Threading.Thread(New Threading.ParameterizedThreadStart(AddressOf SendExceptionLogToServer))
                With thread
                    .IsBackground = True
                    .Start(sendExceptionInfo)
                End With

            End If

            ' For installations licensed with PINCHOS, running outside a debugger, the method
            ' stops after the server report, with no local log file and no restart check.
            If LicenseInfo.IsAppPresent("PINCHOS") And Not System.Diagnostics.Debugger.IsAttached Then Return

            ' Loggag av fel i fil
            Dim loggPath As String = Tools.GetRegistryValue("Path", MyDocumentsLoggPath, "Log", "BelvoDex")
            If Not IO.Directory.Exists(loggPath) Then
                ' Check if logg directory exists
                IO.Directory.CreateDirectory(loggPath)
            End If
            ' When there is an inner exception, its full ToString text is written on its own line
            ' after the message line.
            If (Not ex.InnerException Is Nothing) Then
                My.Computer.FileSystem.WriteAllText(loggPath & String.Format("\BelvoDex {0:yyyy-MM-dd}.log", Now), String.Format("{1:HH:mm:ss}{2}{3}{0}{4}{0}", vbNewLine, Date.Now, vbTab, myMessage, ex.InnerException.ToString), True)
            Else
                My.Computer.FileSystem.WriteAllText(loggPath & String.Format("\BelvoDex {0:yyyy-MM-dd}.log", Now), String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, Date.Now, vbTab, myMessage), True)
            End If

            ' DoEvents processes pending window messages before the check below. The compared text
            ' is the Swedish framework message for failing to create a window handle. Only that
            ' exact text makes the application restart itself, so the check matches only when the
            ' framework reports the message in Swedish.
            Application.DoEvents()
            If ex.Message = "Det gick inte att skapa fönsterreferensen." Then
                Application.Restart()
            End If


        Catch ex2 As Exception
            If Debugger.IsAttached Then
                Console.WriteLine("ERROR !!!! " & ex2.Message)
            End If
        End Try
        ' Runs even when the logging above failed, so under a debugger the original message is
        ' always printed and execution always stops.
        If Debugger.IsAttached Then
            Console.WriteLine("ERROR !!!! " & ex.Message)
            Debugger.Break()
        End If

    End Sub

    ''' <summary>
    ''' Milliseconds since the Unix epoch, found by plain subtraction. The value's Kind is ignored,
    ''' so a local time gives local-clock milliseconds. The Double from TotalMilliseconds is
    ''' converted to Long by rounding.
    ''' </summary>
    Public Shared Function ToJavaMilliseconds(ByVal convertDate As DateTime) As Long

        Return convertDate.Subtract(New DateTime(1970, 1, 1)).TotalMilliseconds
    End Function

    ''' <summary>
    ''' Hands out the next kitchen ticket number from SettingsTable, restarting each day and
    ''' wrapping after 100. It reloads the shared SettingsTable from the database first, so anyone
    ''' holding the old instance keeps stale data. Trace: stored date yesterday with number 57 gives
    ''' date today and number 0, then 1; number 100 today gives 1; number 99 gives 100. Any error,
    ''' including an empty settings table, returns 1 without saving.
    ''' </summary>
    Public Shared Function GetBongNo() As Integer
        Try
            SettingsTable = New SqlTable(ConnectionString, "SettingsTable", True, "*", "", "", False)
            If SettingsTable.Rows(0).Item("BongDate") Is DBNull.Value Then
                SettingsTable.Rows(0).Item("BongDate") = Date.Now.Date
                SettingsTable.Rows(0).Item("BongNo") = 0
            ElseIf SettingsTable.Rows(0).Item("BongDate") < Date.Now.Date Then
                SettingsTable.Rows(0).Item("BongDate") = Date.Now.Date
                SettingsTable.Rows(0).Item("BongNo") = 0
            End If
            If SettingsTable.Rows(0).Item("BongNo") Is DBNull.Value Then
                SettingsTable.Rows(0).Item("BongNo") = 1
            ElseIf SettingsTable.Rows(0).Item("BongNo") >= 100 Then
                SettingsTable.Rows(0).Item("BongNo") = 1
            Else
                SettingsTable.Rows(0).Item("BongNo") += 1
            End If
            ' The new number is saved before it is returned, so the next call starts from it.
            SettingsTable.Save(True)
            Return SettingsTable.Rows(0).Item("BongNo")
        Catch ex As Exception
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Thread entry for the report started by ErrorHandler; param must be an ExceptionLogInfo.
    ''' Failures are swallowed apart from a debugger break, so an unreachable service never reaches
    ''' the user.
    ''' </summary>
    Private Shared Sub SendExceptionLogToServer(ByVal param As Object)
        Try
            Dim exceptionInfo As ExceptionLogInfo = param
            Dim backOffice As New wsExecptions.Exceptions
            backOffice.Save(wsAuth, exceptionInfo.Message, exceptionInfo.InnerExcption, exceptionInfo.StackTrace, exceptionInfo.ExtraInfo, exceptionInfo.CorporateNumber, exceptionInfo.UserName, exceptionInfo.CompanyName, exceptionInfo.Address, exceptionInfo.City, exceptionInfo.LicenseKey)
        Catch ex As Exception
            If System.Diagnostics.Debugger.IsAttached Then Debugger.Break()
        End Try
    End Sub

    Public Shared Sub EmailException(ByVal ex As Exception, Optional ByVal caption As String = "")
        Try
        Catch exi As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Rounds to whole currency units only under sv-SE, nb-NO or nn-NO; every other culture gets
    ''' the amount back unchanged. Adding 0.5 and applying Int, which floors, rounds halves up:
    ''' 12.49 gives 12 and 12.5 gives 13. For a negative exact half the offset becomes -0.5, so
    ''' -12.5 gives Int(-13.0) = -13. Other negatives still add 0.5, so -12.4 gives Int(-11.9) = -12
    ''' and -12.6 gives Int(-12.1) = -13. After an error it returns 0.
    ''' </summary>
    Public Shared Function RoundOffAmount(ByVal Amount As Decimal) As Decimal
        Tools.WriteConsole(Amount.ToString)
        Try
            Dim cult As String = Threading.Thread.CurrentThread.CurrentCulture.Name
            If cult = "sv-SE" OrElse cult = "nb-NO" OrElse cult = "nn-NO" Then
                Dim diff As Decimal = 0
                If Amount < 0 And Math.Abs(Amount) - Int(Math.Abs(Amount)) = 0.5 Then
                    diff = -0.5
                Else
                    diff = 0.5
                End If
                Return Int(Amount + diff)
            End If
            Return Amount
        Catch ex As Exception
            ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Shifts the amount down by 0.5 before calling RoundOffAmount. In the rounding cultures this
    ''' turns positive amounts into the whole unit at or below: 12.7 becomes 12.2 and then 12; 12.0
    ''' becomes 11.5 and then 12; 12.5 becomes 12.0 and stays 12.
    ''' </summary>
    Public Shared Function RoundDownAmount(ByVal Amount As Decimal) As Decimal
        Tools.WriteConsole(Amount.ToString)
        Try
            Return RoundOffAmount(Amount - 0.5)
        Catch ex As Exception
            ErrorHandler(ex)
        End Try
    End Function
    ''' <summary>
    ''' A newly created PrintDocument starts with the system default printer, so its PrinterName is
    ''' that printer's name.
    ''' </summary>
    Public Shared Function GetDefaultSystemPrinter() As String
        Tools.WriteConsole("")
        Dim systemDefaultPrinter As New PrintDocument()
        Return systemDefaultPrinter.PrinterSettings.PrinterName
    End Function

    ''' <summary>
    ''' Returns MAX(field) + 1 for the table. On an empty table MAX yields NULL, and adding 1 to
    ''' DBNull raises InvalidCastException; that case returns 1, so numbering starts at 1. Table and
    ''' field names are placed unquoted into the SQL text, so they must be plain identifiers. Any
    ''' other error is reported and the function returns Nothing.
    ''' </summary>
    Public Shared Function GetNextNumberFromTable(ByVal TableName As String, ByVal FieldName As String) As Object
        Tools.WriteConsole("")
        Try
            Dim nextCounter As Long = 0
            Dim minimumNumber As Long = 1
            Dim data As New BelvoDex.Core.SQLData(ConnectionString)
            Return data.RunQuery("SELECT MAX(" & FieldName & ") AS LastNumber FROM " & TableName, True, True, 0) + 1
        Catch ex As InvalidCastException
            Return 1
        Catch ex As Exception
            ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads the FileAs column of the company with the given ID. An unknown ID leaves no row 0, so
    ''' the error is reported and Nothing is returned.
    ''' </summary>
    Public Shared Function GetCompanyFileAsRef(ByVal companyID As Integer) As String
        Tools.WriteConsole("")
        Try
            Dim companyTable As New SqlTable(ConnectionString, "CompanyTable", True, "FileAs", "ID = " & companyID, "", False)
            Return companyTable.Rows(0).Item("FileAs").ToString
        Catch ex As Exception
            ErrorHandler(ex)
        End Try

    End Function

    ''' <summary>
    ''' Maps avatar indexes 0 to 5 to an image name with a size suffix; for example, index 2 with
    ''' the default size gives 'woman_32px'. Any other index falls through and returns Nothing.
    ''' </summary>
    Public Shared Function GetUserPictureFilePath(ByVal Index As Integer, Optional ByVal size As Integer = 32) As String
        Tools.WriteConsole("")
        Try
            Select Case Index
                Case 0
                    Return "user_" & size & "px"
                Case 1
                    Return "user2_" & size & "px"
                Case 2
                    Return "woman_" & size & "px"
                Case 3
                    Return "woman2_" & size & "px"
                Case 4
                    Return "woman3_" & size & "px"
                Case 5
                    Return "user3_" & size & "px"
                Case Else
            End Select
        Catch ex As Exception
            ErrorHandler(ex, "UserPicture")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Loads VatTable on first use, then filters it in memory. An unknown ID returns the first VAT
    ''' row rather than Nothing, so callers get a rate whenever the table has rows. With an empty
    ''' table Rows(0) throws, the error is reported and Nothing is returned.
    ''' </summary>
    Public Shared Function GetVatRow(ByVal vatID As Integer) As DataRow
        Tools.WriteConsole(vatID.ToString)
        Try
            If VatTable Is Nothing Then
                VatTable = New SqlTable(ConnectionString, "VatTable", True, "*", "", "", False)
            End If

            Dim vatRows() As DataRow = VatTable.Select("ID=" & vatID.ToString)
            If vatRows.Length Then
                Return vatRows(0)
            Else
                Return VatTable.Rows(0)
            End If
        Catch ex As Exception
            ErrorHandler(ex, "Globals.GetVatRow")
        End Try
    End Function

    ''' <summary>
    ''' Rejects non-numeric input first, which also keeps the unquoted value valid inside the Select
    ''' filter. An unknown number returns Nothing, and any error is swallowed silently and also
    ''' returns Nothing.
    ''' </summary>
    Public Shared Function GetAccountRow(ByVal number As String) As DataRow
        Tools.WriteConsole(number)
        Try
            If Not IsNumeric(number) Then Return Nothing
            If AccountTable Is Nothing Then
                AccountTable = New SqlTable(ConnectionString, "AccountTable", True, "*", "", "", False)
            End If

            Dim accountRows() As DataRow = AccountTable.Select("Number=" & number.ToString)
            If accountRows.Length Then
                Return accountRows(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns the Description of the unit with this ID from the lazily loaded ArticleUnitsTable,
    ''' or an empty string when no unit matches.
    ''' </summary>
    Public Shared Function GetUnitDescription(ByVal unitID As Integer) As String
        Tools.WriteConsole(unitID.ToString)
        Try
            If UnitTable Is Nothing Then
                UnitTable = New SqlTable(ConnectionString, "ArticleUnitsTable", True, "*", "", "", False)
            End If

            Dim unitRows() As DataRow = UnitTable.Select("ID=" & unitID.ToString)
            If unitRows.Length Then
                Return unitRows(0).Item("Description")
            Else
                Return ""
            End If
        Catch ex As Exception
            ErrorHandler(ex, "Globals.GetUnitDescription")
        End Try
    End Function

    ''' <summary>
    ''' Uses the same cache as GetUnitDescription but takes the ID as text and returns the whole
    ''' row. Non-numeric input or an unknown ID returns Nothing.
    ''' </summary>
    Public Shared Function GetUnitDataRow(ByVal unitid As String) As DataRow
        Tools.WriteConsole(unitid)
        Try
            If Not IsNumeric(unitid) Then Return Nothing
            If UnitTable Is Nothing Then
                UnitTable = New SqlTable(ConnectionString, "ArticleUnitsTable", True, "*", "", "", False)
            End If

            Dim unitRows() As DataRow = UnitTable.Select("ID=" & unitid.ToString)
            If unitRows.Length Then
                Return unitRows(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ErrorHandler(ex, "Globals.GetUnitDataRow")
        End Try
    End Function

    ''' <summary>
    ''' Loads the groups sorted by Description on first use. A positive ID that matches returns that
    ''' group. A positive ID with no match, or an ID of 0 or below, returns the first group in
    ''' description order. With an empty table the result is Nothing.
    ''' </summary>
    Public Shared Function GetArticleGroupRow(ByVal groupID As Integer) As DataRow
        Tools.WriteConsole(groupID.ToString)
        Try
            If ArticleGroupsTable Is Nothing Then
                ArticleGroupsTable = New SqlTable(ConnectionString, "ArticleGroupsTable", True, "*", "", "Description", False)
            End If
            If groupID > 0 Then

                Dim articleRows() As DataRow = ArticleGroupsTable.Select("ID=" & groupID.ToString)
                If articleRows.Length Then
                    Return articleRows(0)
                ElseIf ArticleGroupsTable.Rows.Count Then
                    Return ArticleGroupsTable.Rows(0)
                End If
            Else
                If ArticleGroupsTable.Rows.Count Then
                    Return ArticleGroupsTable.Rows(0)
                Else
                    Return Nothing
                End If
            End If
        Catch ex As Exception
            ErrorHandler(ex, "Globals.GetArticleGroupRow")
        End Try
    End Function

    ''' <summary>
    ''' Ensures each VAT rate has an article group named after it, for example 'Moms 25,00%' for a
    ''' rate of 25 under a comma-decimal culture. Rates that already have a group with that exact
    ''' description are skipped, so repeated runs add nothing. New groups get fixed sales and cost
    ''' account numbers and fixed take-away settings. After saving, the shared ArticleGroupsTable is
    ''' reloaded so later lookups see the new rows. The function returns no value, which reads as
    ''' False.
    ''' </summary>
    Public Shared Function CreateArticleGroupsByVat() As Boolean
        Try
            Dim groupsTable As New SqlTable(ConnectionString, "ArticleGroupsTable", True, "*", "", "Description", False)

            If VatTable Is Nothing Then
                VatTable = New SqlTable(ConnectionString, "VatTable", True, "*", "", "", False)
            End If

            For Each row As DataRow In VatTable.Rows
                ' The filter uses the same n2 format as the description written below, so whether
                ' an existing group is found depends on the current culture's number format.
                Dim rows() As DataRow = groupsTable.Select(String.Format("Description='Moms {0:n2}%'", row.Item("AddProcent")))
                If rows.Length = 0 Then
                    Dim newRow As DataRow = groupsTable.NewRow
                    newRow.Item("Description") = String.Format("Moms {0:n2}%", row.Item("AddProcent"))
                    newRow.Item("VatID") = row.Item("ID")
                    newRow.Item("SalesAccountNumber") = 3051
                    newRow.Item("CostAccountNumber") = 4010
                    newRow.Item("BongPrinterWord") = ""
                    newRow.Item("CategoryID") = 0
                    newRow.Item("TakeAwayVatID") = 1
                    newRow.Item("TakeAwaySalesAccountNumber") = 3051
                    groupsTable.Rows.Add(newRow)

                End If
            Next
            groupsTable.Save(True)
            ArticleGroupsTable = New SqlTable(ConnectionString, "ArticleGroupsTable", True, "*", "", "Description", False)

        Catch ex As Exception
            ErrorHandler(ex, "CreateArticleGroupsByVat")
        End Try
    End Function

    ''' <summary>
    ''' Looks up a currency in the lazily loaded CurrencyTable. A stored Exchange of 0 is changed to
    ''' 1 and saved at once, so the returned row never carries a zero rate. A code that is not in
    ''' the table, or an empty code, is passed to CreateSekCurrencyRow to add a row at rate 1.
    ''' </summary>
    Public Shared Function GetCurrencyRow(ByVal currencyCode As String) As DataRow
        Tools.WriteConsole(currencyCode)
        Try
            If CurrencyTable Is Nothing Then
                CurrencyTable = New SqlTable(ConnectionString, "CurrencyTable", True, "*", "", "", False)
            End If
            If currencyCode.Length > 0 Then

                Dim currencyRows() As DataRow = CurrencyTable.Select("Code='" & currencyCode & "'")
                If currencyRows.Length Then
                    If currencyRows(0).Item("Exchange") = 0 Then
                        currencyRows(0).BeginEdit()
                        currencyRows(0).Item("Exchange") = 1
                        currencyRows(0).EndEdit()
                        CurrencyTable.Save(True)
                    End If
                    Return currencyRows(0)
                Else
                    Return CreateSekCurrencyRow(currencyCode)
                End If
            Else
                Return CreateSekCurrencyRow(currencyCode)
            End If
        Catch ex As Exception
            ErrorHandler(ex, "Globals.GetCurrencyRow")
        End Try
    End Function

    ''' <summary>
    ''' Adds and saves a currency row with every rate set to 1, whatever code is passed. The symbol
    ''' comes from CurrencySymbolDictionary, so PrepareDictionaries must have run first. A code
    ''' missing from that dictionary, including the empty string, throws there; the error is
    ''' reported, Nothing is returned and no row is added.
    ''' </summary>
    Private Shared Function CreateSekCurrencyRow(ByVal currencyCode As String) As DataRow
        Tools.WriteConsole(currencyCode)
        Try
            Dim newRow As DataRow = CurrencyTable.NewRow
            newRow.Item("Code") = currencyCode
            newRow.Item("Symbol") = CurrencySymbolDictionary(currencyCode)
            newRow.Item("ExchangeOriginal") = 1
            newRow.Item("ProfitProcent") = 1
            newRow.Item("Exchange") = 1
            newRow.Item("CreatedDateTime") = Now
            CurrencyTable.Rows.Add(newRow)
            CurrencyTable.Save(False)
            Return newRow
        Catch ex As Exception
            ErrorHandler(ex, "CreateSekCurrencyRow")
        End Try
    End Function

    ''' <summary>
    ''' Builds an empty in-memory table for SIE4 export lines, with an auto-numbered unique ID
    ''' starting at 1. Number is Int16, so it cannot hold values above 32767. If building fails, an
    ''' empty table with the same name but no columns is returned.
    ''' </summary>
    Public Shared Function GetSieTable() As DataTable
        Tools.WriteConsole("")
        Try
            Dim sieTable As New DataTable("SIE4")
            Dim idColumn As New DataColumn("ID", GetType(Integer))
            With idColumn
                .AllowDBNull = False
                .AutoIncrement = True
                .AutoIncrementSeed = 1
                .AutoIncrementStep = 1
                .Unique = True
            End With
            sieTable.Columns.Add(idColumn)
            sieTable.Columns.Add("Created", GetType(String))
            sieTable.Columns.Add("Number", GetType(Int16))
            sieTable.Columns.Add("Name", GetType(String))
            sieTable.Columns.Add("Amount", GetType(Decimal))
            Return sieTable
        Catch ex As Exception
            Return New DataTable("SIE4")
        End Try

    End Function

    ''' <summary>
    ''' Treats the session as a terminal-server session when the lowercased machine name contains
    ''' 'igrid-'; otherwise it uses SystemInformation.TerminalServerSession. That property is found
    ''' by reflection over the SystemInformation type. If the property were not found, calling
    ''' GetValue on Nothing would throw and the method would return False.
    ''' </summary>
    Public Shared Function IsTermailServer() As Boolean
        Tools.WriteConsole("")
        Try
            If My.Computer.Name.ToLower.Contains("igrid-") Then
                Return True
            End If
            Dim metricType As Type = GetType(System.Windows.Forms.SystemInformation)
            Dim props() As System.Reflection.PropertyInfo = metricType.GetProperties()
            Dim propName As String = "TerminalServerSession"
            Dim terminalServerSession As System.Reflection.PropertyInfo = Nothing
            For i As Integer = 0 To props.Length - 1
                If (props(i).Name = propName) Then
                    terminalServerSession = props(i)
                End If
            Next
            Return terminalServerSession.GetValue(Nothing, Nothing)
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Fills the currency symbol, exchange rate and translation dictionaries. Dictionary.Add
    ''' rejects duplicate keys, so this must run only once: a second call throws on the first Add,
    ''' the error is reported, and nothing more is added. The SEK symbol is read from the culture
    ''' active at the time of the call.
    ''' </summary>
    Public Shared Sub PrepareDictionaries()
        Tools.WriteConsole("")
        Try
            With CurrencySymbolDictionary
                .Add("SEK", System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol)
                .Add("EUR", "€")
                .Add("USD", "$")
                .Add("NOK", "kr")
                .Add("DKK", "kr")
            End With

            With CurrencyExchangeDictionary
                .Add("SEK", 1)
                .Add("EUR", 8.6095D)
                .Add("USD", 1)
                .Add("NOK", 1)
            End With

            ' Create translation dictionary
            With TranslationDictionary
                ' Add column names in receipt window grid
                .Add("Active", "Aktiv")
                .Add("Number", "Nummer")
                .Add("BarCode", "Streckkod")
                .Add("Description", "Beskrivning")
                .Add("PurchasePrice", "Inköpspris")
                .Add("SellPrice", "Försäljningspris")
                .Add("ArticleGroupID", "ArtGruppID")
                .Add("UnitCode", "Enhet")
                .Add("VatID", "MomsID")
                .Add("InStock", "I lager")
                .Add("CreatedBy", "Skpad av")
                .Add("CreatedDateTime", "Skapad")
                .Add("ModifiedBy", "Ändrad av")
                .Add("ModifiedDateTime", "Ändrad")
                .Add("SupplierName", "Leverantör")
                .Add("Total", "Summa")
                .Add("Testmode", "Övningsläge")
                .Add("Cancelled", "Avbrutet köp")
                .Add("JournalNumber", "Journalnr")

                ' Add description in quick-buttons
                .Add("CancelReceipt", "Avbryt kvitto")
                .Add("ClearRow", "Ta bort rad")
                .Add("DiscountDialog", "Rabatt")
                .Add("SearchAllArticles", "Sök vara")
                .Add("GiftCardDialog", "Presentkort")
                .Add("SearchArticles", "Sök varor")
                .Add("PaymentDialog", "Betalsätt")
                .Add("PriceAndQuantityDialog", "Pris och antal")
                .Add("RefundDialog", "Retur och återköp")
                .Add("GiftCardPaymentDialog", "Betalning med presentkort")
                .Add("CashierID", "Kassanr")
                .Add("DescriptionAddTextDialog", "Fritext för rad")
                .Add("AbstractionDialog", "Utlägg")
                .Add("OpenCashDrawer", "Öppna kassalådan")
                .Add("XentaEnglish", "Kortterminal Engelska")
                .Add("TableNoteShowTableButtonLayer", "Restaurang Nota")
                .Add("Advertisement", "Reklamtext")
                .Add("TableNoteSaveAndPrintBongs", "Restaurang Bong")
                .Add("TableNoteSetTakeAwayVat", "Restaurang TakeAway")
                .Add("TableNoteMoveUp", "Flytta upp")
                .Add("TableNoteMoveDown", "Flytta ner")
                .Add("TableNoteInsertDivider", "Infoga avdelare")
                .Add("CouponDialog", "Kupong")

                .Add("SetTextOnRow", "Sätt text på en rad")
                .Add("SetDiscountProcent", "Sätt rabatt på en rad")
                .Add("SetDiscountProcentOnAllRows", "Sätt rabatt på alla rader")
                .Add("SortAllRowsOnLowestPrice", "Sortera alla kvittorader med lägsta pris överst")
                .Add("PreviousRow", "Markera föregående rad på kvittot")
                .Add("NextRow", "Markera nästa rad på kvittot")
                .Add("MergeAllRows", "Bunta ihop kvittorader")
                .Add("ShowPrice", "Pris på vara")
                .Add("ShowQuantity", "Antal på vara")

                .Add("Registration", "Registering av varor")
                .Add("EnterBarCodeNumber", "Oläslig streckkod")
                .Add("GetDynamicsNav2015SalesOrderByNumber", "Hämta försäljningsorder")
            End With
        Catch ex As Exception
            ErrorHandler(ex, "PrepareDictionaries")
        End Try
    End Sub

    ''' <summary>
    ''' Returns midnight of the Monday in fromDate's week, treating Monday as the first day: a
    ''' Sunday goes back six days and a Wednesday two. The time of day is dropped.
    ''' </summary>
    Public Shared Function GetFirstDayOfWeek(ByVal fromDate As DateTime) As DateTime
        Tools.WriteConsole(fromDate.ToString)
        Select Case fromDate.DayOfWeek
            Case DayOfWeek.Monday
                Return fromDate.Date
            Case DayOfWeek.Tuesday
                Return DateAdd(DateInterval.Day, -1, fromDate.Date)
            Case DayOfWeek.Wednesday
                Return DateAdd(DateInterval.Day, -2, fromDate.Date)
            Case DayOfWeek.Thursday
                Return DateAdd(DateInterval.Day, -3, fromDate.Date)
            Case DayOfWeek.Friday
                Return DateAdd(DateInterval.Day, -4, fromDate.Date)
            Case DayOfWeek.Saturday
                Return DateAdd(DateInterval.Day, -5, fromDate.Date)
            Case DayOfWeek.Sunday
                Return DateAdd(DateInterval.Day, -6, fromDate.Date)
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' Counts the whole months between DateTime.MinValue and fromDate, then adds that many months
    ''' back onto MinValue. The result is day 1 at midnight of fromDate's month, whatever day of the
    ''' month fromDate falls on.
    ''' </summary>
    Public Shared Function GetFirstDateOfMonth(ByVal fromDate As DateTime) As DateTime
        Tools.WriteConsole(fromDate.ToString)
        Return DateAdd(DateInterval.Month, DateDiff(DateInterval.Month, Date.MinValue, fromDate), Date.MinValue)
    End Function

    ''' <summary>
    ''' Moves one month ahead, then subtracts that date's day number, which lands on the last day of
    ''' fromDate's month. For day 31 of a month followed by a 30-day month, AddMonths clamps to day
    ''' 30, and subtracting 30 days gives day 31 of the starting month. The time of day is kept.
    ''' </summary>
    Public Shared Function GetLastDateOfMonth(ByVal fromDate As DateTime) As DateTime
        Tools.WriteConsole(fromDate.ToString)
        Return fromDate.AddMonths(1).AddDays(-fromDate.AddMonths(1).Day)
    End Function

    ''' <summary>
    ''' Records an operational message. With LicenseInfo set, a copy goes to the server on a
    ''' background thread, and under PINCHOS outside a debugger the method stops there. Otherwise,
    ''' terminal-server sessions write to the Windows event log, prefixed with the client's city,
    ''' address and Windows user name. Ordinary registers append a single line to a daily file named
    ''' after LogName. Every failure is swallowed, so logging never interrupts the caller.
    ''' </summary>
    Public Shared Sub Logg(ByVal message As String, Optional ByVal LogName As String = "BelvoDex")
        Tools.WriteConsole(message)
        Try
            ' Loggag av fel i fil


            If Not LicenseInfo Is Nothing Then
                Dim infoUserLog As New UserLogInfo
                With infoUserLog
                    .CreatedDateTime = Date.Now
                    .CorporateNumber = ClientTable.Rows(0).Item("OrgNumber")
                    .UserName = String.Format("{0}\{1}", Environment.UserDomainName, Environment.UserName)
                    .Message = message
                    .CompanyName = ClientTable.Rows(0).Item("Name")
                    .Address = ClientTable.Rows(0).Item("PostalAddress1")
                    .City = ClientTable.Rows(0).Item("PostalCity")
                    .CashID = CashID
                End With

                Dim thread As New Threading.Thread(New Threading.ParameterizedThreadStart(AddressOf SendUserLogToServer))
                With thread
                    .IsBackground = True
                    .Start(infoUserLog)
                End With
                If LicenseInfo.IsAppPresent("PINCHOS") And Not System.Diagnostics.Debugger.IsAttached Then Return
            End If


            If IsTermailServer() And Not System.Diagnostics.Debugger.IsAttached Then
                If ClientTable IsNot Nothing Then
                    message = $"{ClientTable.Rows(0).Item("PostalCity")} {ClientTable.Rows(0).Item("PostalAddress1")} {Environment.UserName} {message}"
                End If

                Core.Tools.WriteEventLog(message, EventLogEntryType.Information, 0, 0, "Kassa")
            Else
                ' Vanlig kassa
                message = message.Replace(vbNewLine, " - ").Replace(vbLf, " - ").Replace(vbCr, " - ")
                Dim loggPath As String = Tools.GetRegistryValue("Path", MyDocumentsLoggPath, "Log", "BelvoDex")
                If Not IO.Directory.Exists(loggPath) Then
                    ' Check if logg directory exists
                    IO.Directory.CreateDirectory(loggPath)
                End If
                My.Computer.FileSystem.WriteAllText(loggPath & String.Format("\{0} {1:yyyy-MM-dd}.log", LogName, Now), String.Format("{1:HH:mm:ss}{2}{3}{0}", vbNewLine, Date.Now, vbTab, message), True)

            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Thread entry for the copy started by Logg; param must be a UserLogInfo. Errors are ignored.
    ''' </summary>
    Private Shared Sub SendUserLogToServer(ByVal param As Object)
        Try

            Dim logInfo As UserLogInfo = param
            Dim backOffice As New wsLog.Log
            backOffice.Save2(wsAuth, logInfo.CreatedDateTime, logInfo.CorporateNumber, logInfo.UserName, logInfo.Message, logInfo.CompanyName, logInfo.Address, logInfo.City, logInfo.CashID)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes only when the Type value under the Log registry key is not 0, so debug tracing is off
    ''' unless that value is set. Entries get a timestamp with milliseconds. A message that is empty
    ''' or consists only of line breaks is written without a timestamp, so a bare line break
    ''' produces a blank line in the file.
    ''' </summary>
    Public Shared Sub DebugLogg(ByVal message As String)
        Try
            If Tools.GetRegistryValue("Type", 0, "Log", "BelvoDex") = 0 Then Return
            Dim loggPath As String = Tools.GetRegistryValue("Path", MyDocumentsLoggPath, "Log", "BelvoDex")
            If Not IO.Directory.Exists(loggPath) Then
                ' Check if logg directory exists
                IO.Directory.CreateDirectory(loggPath)
            End If
            My.Computer.FileSystem.WriteAllText(loggPath & String.Format("\BelvoDex Debug {0:yyyy-MM-dd}.log", Now), IIf(message.Replace(vbNewLine, "").Length > 0, String.Format("{1:HH:mm:ss fff}{2}{3}{0}", vbNewLine, Date.Now, vbTab, message), message), True)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same registry switch as DebugLogg. The JSON is spread over lines by breaking after
    ''' each opening brace and before each closing brace or bracket; opening brackets stay inline.
    ''' Each entry starts with three blank lines, then the time, a tab and the function name, with
    ''' the reshaped JSON on the following line.
    ''' </summary>
    Public Shared Sub JsonLogg(ByVal json As String, ByVal [function] As String)
        Try
            If Tools.GetRegistryValue("Type", 0, "Log", "BelvoDex") = 0 Then Return
            Dim myStr As String = json
            myStr = myStr.Replace("{", "{" & vbNewLine)
            myStr = myStr.Replace("}", vbNewLine & "}")
            myStr = myStr.Replace("]", vbNewLine & "]")
            Dim loggPath As String = Tools.GetRegistryValue("Path", Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\BelvoDex\Loggfiler", "Log", "BelvoDex")
            If Not IO.Directory.Exists(loggPath) Then
                ' Check if logg directory exists
                IO.Directory.CreateDirectory(loggPath)
            End If
            My.Computer.FileSystem.WriteAllText(loggPath & String.Format("\BelvoDex Sync Center Json {0:yyyy-MM-dd}.log", Now), String.Format("{0}{0}{0}{1:HH:mm:ss}{2}{4}{0}{3}{0}", vbNewLine, Date.Now, vbTab, myStr, [function]), True)
        Catch ex As Exception
        End Try

    End Sub

    Public Shared Function SendLogfiles(Optional ByVal sentBySupportDialog As Boolean = False) As Boolean
        Try
            Return True
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Splits each 'server\instance' entry into myServerName and mySqlInstance at the same index;
    ''' an entry without a backslash gets an empty instance. A running server whose instance name
    ''' contains SQLEXPRESS is chosen first, and if several qualify the last one wins. Otherwise the
    ''' first running server in array order is chosen. The list must fit into the 51 slots; a longer
    ''' one throws and the method returns -1.
    ''' </summary>
    Public Shared Function GetSqlServerToUse(ByVal servers As List(Of String)) As Integer
        Try
            Dim sqlExpressIndex As Integer = -1
            For i As Integer = 0 To servers.Count - 1
                Dim serverName As String = ""
                Dim sqlInstance As String = ""
                If servers(i).Contains("\") Then
                    serverName = servers(i).Substring(0, servers(i).IndexOf("\"))
                    sqlInstance = servers(i).Substring(servers(i).IndexOf("\") + 1)
                Else
                    serverName = servers(i)
                    sqlInstance = ""
                End If
                myServerName(i) = serverName
                mySqlInstance(i) = sqlInstance
                ' The instance name is compared in upper case, so 'sqlexpress' in any letter case
                ' also matches.
                If sqlInstance.ToUpper.Contains("SQLEXPRESS") Then
                    sqlExpressIndex = i
                End If
            Next
            If sqlExpressIndex > -1 Then
                If SqlServers.CheckIfSqlServerIsRunning(myServerName(sqlExpressIndex)) Then
                    Return sqlExpressIndex
                End If
            End If
            ' The fallback scans all 51 slots in index order, not only those filled by the current
            ' list.
            For i As Integer = 0 To myServerName.Length - 1
                If SqlServers.CheckIfSqlServerIsRunning(myServerName(i)) Then
                    Return i
                End If
            Next
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Lays out an article grid by hiding every column and then showing a chosen set in a fixed
    ''' order, depending on the licensed features. visiblePosIndex is the running position:
    ''' Description sits at 1 and each column handled after it takes the next slot, so adding or
    ''' removing a block shifts all later columns. Column keys must exist in the grid's data source,
    ''' including the aliases Varugrupp, Intäktskonto and Moms from ArticleGridSqlString. A missing
    ''' key throws, the outer catch swallows it, and the rest of the layout is not applied.
    ''' </summary>
    Public Shared Sub ArticlesFilterGrid_InitializeLayout(ByRef grid As UltraGrid)
        Tools.WriteConsole("")
        Try
            grid.DisplayLayout.Override.MinRowHeight = 30
            grid.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            With grid.DisplayLayout.Override
                .ActiveRowAppearance = GridActiveRowAppearance
                .SelectedRowAppearance = GridSelectedRowAppearance
            End With

            With grid.DisplayLayout.Bands(0)

                Dim count As Integer
                Dim visiblePosIndex As Integer
                For count = 0 To .Columns.Count - 1
                    .Columns(count).Hidden = True
                Next

                visiblePosIndex = 1

                With .Columns("Description")
                    .Hidden = False
                    .Header.Caption = "Benämning"
                    .Header.VisiblePosition = visiblePosIndex
                    .SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
                    .Width = 250
                End With
                ' Sorting ascending on Description while hiding its sort indicator gives an
                ' alphabetical list with no arrow in the header.
                .SortedColumns.Add(.Columns("Description"), False)

                With .Columns("Number")
                    .Hidden = False
                    .Header.Caption = "Nummer"
                    .Header.VisiblePosition = visiblePosIndex + 1
                    visiblePosIndex += 1
                    .Width = 110
                End With

                ' Purchase price is shown only when none of VBS, ASW or EEKONOMI is licensed. Its
                ' own try block lets the layout continue when the data source has no PurchasePrice
                ' column.
                If Not LicenseInfo.IsAppPresent("VBS") And Not LicenseInfo.IsAppPresent("ASW") And Not LicenseInfo.IsAppPresent("EEKONOMI") Then
                    Try
                        With .Columns("PurchasePrice")
                            .Hidden = False
                            .Header.Caption = "Inköpspris"
                            .Header.VisiblePosition = visiblePosIndex + 1
                            visiblePosIndex += 1
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        End With
                    Catch ex As Exception

                    End Try
                End If

                With .Columns("SellPriceInclVat")
                    .Hidden = False
                    .Header.Caption = "Försäljningspris"
                    If LicenseInfo.IsAppPresent("EEKONOMI") Then
                        .Header.Caption = "Pris inkl. moms"
                    End If
                    .Header.VisiblePosition = visiblePosIndex + 1
                    visiblePosIndex += 1
                    .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                    .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DoubleNonNegative
                End With

                With .Columns("UnitCode")
                    .Hidden = False
                    .Header.Caption = "Enhet"
                    .Header.VisiblePosition = visiblePosIndex + 1
                    visiblePosIndex += 1
                    .Width = 40
                End With

                If Not LicenseInfo.IsAppPresent("EEKONOMI") And Not LicenseInfo.IsAppPresent("FORTNOX") Then
                    With .Columns("Varugrupp")
                        .Hidden = False
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                    End With
                End If
                If Not LicenseInfo.IsAppPresent("NAV2015") And Not LicenseInfo.IsAppPresent("EEKONOMI") Then
                    With .Columns("BarCode")
                        .Hidden = False
                        .Header.Caption = "Streckkod"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                    End With
                End If

                If LicenseInfo.IsAppPresent("LUNCHBONG") Then
                    With .Columns("PrintLunchBong")
                        .Hidden = False
                        .Header.Caption = "Bong"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                        .CellActivation = Activation.Disabled
                    End With
                End If
                If LicenseInfo.IsAppPresent("WWATCH2") Then
                    With .Columns("Active")
                        .Hidden = False
                        .Header.Caption = "Aktiv"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                        .CellActivation = Activation.Disabled
                    End With
                End If
                ' Under TABLENOTE or PINCHOS, Active and Advertisement are positioned but stay
                ' hidden unless PINCHOS is present; hidden or not, each still takes a position
                ' slot. When WWATCH2 is also licensed, this block repositions the Active column
                ' that the previous block already placed.
                If LicenseInfo.IsAppPresent("TABLENOTE") Or LicenseInfo.IsAppPresent("PINCHOS") Then
                    With .Columns("Active")
                        .Hidden = Not LicenseInfo.IsAppPresent("PINCHOS")
                        .Header.Caption = "Aktiv"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                    End With

                    With .Columns("BongHot")
                        .Hidden = False
                        .Header.Caption = "Varmbong"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                    End With

                    If LicenseInfo.IsAppPresent("PINCHOS") Then
                        With .Columns("HotValue")
                            .Hidden = False
                            .Header.Caption = "Tillagas"
                            .Header.VisiblePosition = visiblePosIndex + 1
                            visiblePosIndex += 1
                            .Width = 30
                        End With
                    End If
                    With .Columns("NeverDiscountThisArticle")
                        .Hidden = False
                        .Header.Caption = "Ingen rabatt"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                    End With

                    With .Columns("Advertisement")
                        .Hidden = Not LicenseInfo.IsAppPresent("PINCHOS")
                        .Header.Caption = "Reklamtext"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .Width = 150
                    End With

                End If

                If LicenseInfo.IsAppPresent("DISCOUNTQUANTITY") Then
                    With .Columns("DiscountQuantity")
                        .Hidden = False
                        .Header.Caption = "Stafflat antal"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        .Width = 40
                    End With

                    With .Columns("DiscountPrice")
                        .Hidden = False
                        .Header.Caption = "Stafflat pris"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DoubleNonNegative
                    End With
                End If

                If LicenseInfo.IsAppPresent("PACKAGEARTICLE") Then
                    With .Columns("PackageArticleNumber2")
                        .Hidden = False
                        .Header.Caption = "Paketvara"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                    End With

                    With .Columns("PackagePrice")
                        .Hidden = False
                        .Header.Caption = "Paketpris"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DoubleNonNegative
                    End With
                End If
                If Not LicenseInfo.IsAppPresent("NAV2015") And Not LicenseInfo.IsAppPresent("VBS") And Not LicenseInfo.IsAppPresent("ASW") And Not LicenseInfo.IsAppPresent("EEKONOMI") And Not LicenseInfo.IsAppPresent("VISMAADMIN") And Not LicenseInfo.IsAppPresent("FORTNOX") Then
                    With .Columns("Intäktskonto")
                        .Hidden = False
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        .Width = 40
                    End With
                End If
                If Not LicenseInfo.IsAppPresent("NAV2015") And Not LicenseInfo.IsAppPresent("EEKONOMI") And Not LicenseInfo.IsAppPresent("VISMAADMIN") And Not LicenseInfo.IsAppPresent("FORTNOX") Then
                    With .Columns("Moms")
                        .Hidden = False
                        .Header.Caption = "Moms %"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        .Width = 40
                    End With
                End If

                If LicenseInfo.IsAppPresent("NAV2015") Or LicenseInfo.IsAppPresent("NAVISION") Then
                    With .Columns("SearchDescription")
                        .Hidden = False
                        .Header.Caption = "Sökbeskrivning"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                    End With
                End If
                With .Columns("InStock")
                    .Hidden = False
                    .Header.Caption = "Antal"
                    .Header.VisiblePosition = visiblePosIndex + 1
                    visiblePosIndex += 1
                    .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                    .Width = 40
                End With
                If LicenseInfo.IsAppPresent("NAV2015") Or LicenseInfo.IsAppPresent("VISMAADMIN") Then
                    With .Columns("PlaceInStock")
                        .Hidden = False
                        .Header.Caption = "Lagerplats"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .Width = 40
                    End With
                End If


                If LicenseInfo.IsAppPresent("CAMP") Then
                    With .Columns("CampaignStartDate")
                        .Hidden = False
                        .Header.Caption = "Kampanj börjar"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DateWithSpin
                        .CellActivation = Activation.Disabled
                    End With

                    With .Columns("CampaignEndDate")
                        .Hidden = False
                        .Header.Caption = "Kampanj slut"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DateWithSpin
                        .CellActivation = Activation.Disabled
                    End With

                    With .Columns("CampaignPrice")
                        .Hidden = False
                        .Header.Caption = "Kampanj rabatt"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DoubleNonNegative
                    End With
                End If

                If LicenseInfo.IsAppPresent("COMBIDISCOUNT") Then

                    With .Columns("CombiStartDate")
                        .Hidden = False
                        .Header.Caption = "Komb. börjar"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DateWithSpin
                        .CellActivation = Activation.Disabled
                    End With

                    With .Columns("CombiEndDate")
                        .Hidden = False
                        .Header.Caption = "Komb. slut"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DateWithSpin
                        .CellActivation = Activation.Disabled
                    End With

                    With .Columns("CombiQuantity")
                        .Hidden = False
                        .Header.Caption = "Komb. antal"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.IntegerNonNegative
                    End With

                    With .Columns("CombiDiscountAmount")
                        .Hidden = False
                        .Header.Caption = "Komb. pris"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                        .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        .Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DoubleNonNegative
                    End With

                End If

                ' For EEKONOMI, Number, Description, the price and the unit are moved to positions
                ' 1 to 4 after every other column has been placed.
                If LicenseInfo.IsAppPresent("EEKONOMI") Then
                    .Columns("Number").Header.VisiblePosition = 1
                    .Columns("Description").Header.VisiblePosition = 2
                    .Columns("SellPriceInclVat").Header.VisiblePosition = 3
                    .Columns("UnitCode").Header.VisiblePosition = 4
                End If

                If LicenseInfo.IsAppPresent("EMBERLINKBONG") Then
                    With .Columns("Tags")
                        .Hidden = False
                        .Header.Caption = "Taggar"
                        .Header.VisiblePosition = visiblePosIndex + 1
                        visiblePosIndex += 1
                    End With
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Sub RefreshLicense()
        Try
            MainForm.GetLicense()
            MainForm.CheckLicense()
        Catch ex As Exception
            ErrorHandler(ex, "RefreshLicense")
        End Try
    End Sub

    Public Shared Function CropReceiptImage(ByRef pictureBox As PictureBox) As Image
        Try
            Dim bMap As New Bitmap(pictureBox.Image)
            Dim lastRow As Integer = -1

            For t As Integer = bMap.Height - 1 To 1 Step -1

                For i As Integer = 0 To bMap.Width - 1

                    If Not bMap.GetPixel(i, t).ToArgb = Color.White.ToArgb Then
                        lastRow = t
                        Exit For
                    End If
                Next
                If lastRow > -1 Then
                    Exit For
                End If
            Next

            Dim bMapOut As New Bitmap(bMap.Width, lastRow)
            Using g As Drawing.Graphics = Drawing.Graphics.FromImage(bMapOut)
                g.DrawImage(bMap, 0, 0, New Rectangle(0, 0, bMap.Width, lastRow), GraphicsUnit.Pixel)
            End Using
            Return bMapOut
        Catch ex As Exception
            ErrorHandler(ex, "CropReceiptImage")
        End Try
    End Function

    Public Shared Function DecimalToIntegerIfNoDecimal(ByVal value As Decimal) As String
        Try
            Dim info As String = value
            If info.Contains(",") Then
                If info.Substring(info.IndexOf(",") + 1) > 0 Then
                    Return value.ToString
                Else
                    Return info.Substring(0, info.IndexOf(","))
                End If
            Else
                Return value.ToString
            End If
        Catch ex As Exception
            ErrorHandler(ex, "DecimalOrIntegerToString")
        End Try
    End Function

    ' Print kitchen-bong
    Public Shared Function BongPrint(ByVal id As Integer, ByVal tableNumber As Decimal, ByVal tableState As Integer, ByVal createdDateTime As Date, ByVal printerWord As String, ByVal printOut As Boolean, ByVal pictureBox As PictureBox, ByVal bongPrinterName As String) As Boolean
        ' hämta raderna med artikelgrupp för bong
        Try
            ' Loads the ticket's rows and, when there are any, renders them in up to two passes.
            ' The first pass builds a full ticket against the given PictureBox, or a throw-away
            ' one, and prints it only when printOut is set and a printer matches. The second pass,
            ' also only when printOut is set, builds a ticket of BongHot articles for the printer
            ' named in SettingsTable. The method returns True whenever no exception occurs, even
            ' if nothing was printed; on error it reports the error and returns False.
            Dim bongTable As New SqlTable(ConnectionString, "BongRowsTable", True, "*", String.Format("BongID={0}", id), "", False)
            If bongTable.Rows.Count > 0 Then
                Dim dummyPictureBox As New PictureBox
                ' The header reads 'TakeAway' when tableState is 2 and 'Bord' otherwise, followed
                ' by the table number with any zero fraction removed by
                ' DecimalToIntegerIfNoDecimal.
                Dim receiptDocument As New BelvoDex.Pos.StarReceiptDocument(IIf(pictureBox IsNot Nothing, pictureBox, dummyPictureBox), String.Format("{1} {0}", BelvoDex.Globals.DecimalToIntegerIfNoDecimal(tableNumber), IIf(tableState = 2, "TakeAway", "Bord")))

                With receiptDocument
                    ' Set document
                    .PrintDocument.PrintControlDialog.PrinterSettings.DefaultPageSettings.PaperSize = New PaperSize("72 mm x kvittens", 283, 11822)
                    .FontSize = 20
                    .PosTop = 10

                    .DrawText(String.Format("{1} {0}", BelvoDex.Globals.DecimalToIntegerIfNoDecimal(tableNumber), IIf(tableState = 2, "TakeAway", "Bord")), 0, .PosTop, FontStyle.Bold, False, printOut, True, Color.Black.Name)
                    .PosTop += .SpaceBetweenRows * 2
                    .FontSize = 14
                    .DrawText(String.Format("{0} - {1:HH:mm}", id, createdDateTime), 0, .PosTop, FontStyle.Regular, False, printOut, True, Color.Black.Name)
                    .PosTop += .SpaceBetweenRows * 2
                    For Each row As DataRow In bongTable.Rows
                        Try
                            .FontSize = 14
                            Dim articleDescription As String = row.Item("Description").ToString.Replace(vbNewLine, " ")
                            ' Quantities above 1 are prefixed, for example '3x Soup'. Rows with
                            ' Status 0 are drawn bold and struck through, all other rows bold.
                            If row.Item("Quantity") > 1 Then
                                .DrawTextMulti(String.Format("{0}x {1}", row.Item("Quantity"), articleDescription), 0, .PosTop, .PageWith, IIf(row.Item("Status") = 0, FontStyle.Bold Or FontStyle.Strikeout, FontStyle.Bold), False, False, True, Color.Black.Name, 14)
                            Else
                                .DrawTextMulti(articleDescription, 0, .PosTop, .PageWith, IIf(row.Item("Status") = 0, FontStyle.Bold Or FontStyle.Strikeout, FontStyle.Bold), False, False, True, Color.Black.Name, 14)
                            End If
                            .FontSize = 10
                            .PosTop += .SpaceBetweenRows + 1
                        Catch ex As Pos.Printing.OutOfPageException
                            .PrintDocument.NewPage()
                            .PosTop = 10
                        End Try
                    Next

                    If printOut Then

                        Dim printerName As String = ""
                        ' The printer is chosen by comparing printerWord case-insensitively with
                        ' the installed printer names. With no match nothing is printed, although
                        ' the layout has already been drawn. With a debugger attached, a fixed
                        ' printer name replaces the matched one.
                        If Not printerWord.Length = 0 Then
                            For Each printer As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                                If printer.ToString.ToLower = printerWord.ToString.ToLower Then
                                    printerName = printer
                                    Exit For
                                End If
                            Next
                        End If


                        If printerName.Length Then
                            If Debugger.IsAttached Then
                                .PrintDocument.Document.PrinterSettings.PrinterName = "Star TSP143GT Cutter"
                            Else
                                .PrintDocument.Document.PrinterSettings.PrinterName = printerName
                            End If

                            Try
                                .PosTop += .SpaceBetweenRows
                                .FontSize = 7
                                .DrawText(BelvoDex.Globals.Translate("Print_WeUseBelvoDex"), 0, .PosTop, FontStyle.Regular, False, False, True, Color.Black.Name)
                            Catch ex As Pos.Printing.OutOfPageException
                                .PrintDocument.NewPage()
                            End Try
                            .PrintDocument.Print(1)
                        End If
                    End If

                End With

                ' Skriv ut hotbong direkt om vald skrivare finns
                If printOut Then
                    ' The hot ticket is built in a fresh document on the throw-away PictureBox,
                    ' separate from any preview box passed in.
                    receiptDocument = New BelvoDex.Pos.StarReceiptDocument(dummyPictureBox, String.Format("{1} {0}", BelvoDex.Globals.DecimalToIntegerIfNoDecimal(tableNumber), IIf(tableState = 2, "TakeAway", "Bord")))

                    With receiptDocument

                        .PrintDocument.PrintControlDialog.PrinterSettings.DefaultPageSettings.PaperSize = New PaperSize("72 mm x kvittens", 283, 11822)
                        ' SettingsTable is loaded here only if nothing loaded it earlier. Its
                        ' BongHotPrinterName selects the hot-ticket printer; an empty or unmatched
                        ' name skips the second ticket entirely.
                        If SettingsTable Is Nothing Then
                            SettingsTable = New SqlTable(ConnectionString, "SettingsTable", True, "*", "", "", False)
                        End If

                        Dim hotBongPrinterName As String = ""
                        Try
                            For Each printer As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                                If printer.ToString.ToLower = SettingsTable.Rows(0).Item("BongHotPrinterName").ToString.ToLower Then
                                    hotBongPrinterName = printer
                                    Exit For
                                End If
                            Next
                        Catch ex As Exception
                        End Try


                        If hotBongPrinterName.Length Then

                            .PrintDocument.Document.PrinterSettings.PrinterName = hotBongPrinterName

                            .FontSize = 20
                            .PosTop = 10

                            .DrawText(String.Format("{1} {0}", BelvoDex.Globals.DecimalToIntegerIfNoDecimal(tableNumber), IIf(tableState = 2, "TakeAway", "Bord")), 0, .PosTop, FontStyle.Bold, False, printOut, True, Color.Black.Name)
                            .PosTop += .SpaceBetweenRows * 2
                            .FontSize = 14
                            .DrawText(String.Format("{0} - {1:HH:mm}", id, createdDateTime), 0, .PosTop, FontStyle.Regular, False, printOut, True, Color.Black.Name)
                            .PosTop += .SpaceBetweenRows * 2

                            Dim printHotBong As Boolean = False

                            ' Each ticket row is matched to ArticlesTable by ArticleID. Rows whose
                            ' article is missing, or whose BongHot is NULL or False, are left out,
                            ' and the ticket is printed only if at least one row qualified.
                            For Each row As DataRow In bongTable.Rows
                                Dim articleRow() As DataRow = ArticlesTable.Select("ID=" & row.Item("ArticleID").ToString)
                                If articleRow.Length Then
                                    If Not articleRow(0).Item("BongHot") Is DBNull.Value Then
                                        If articleRow(0).Item("BongHot") Then
                                            printHotBong = True
                                            Try
                                                .FontSize = 14
                                                Dim articleDescription As String = row.Item("Description").ToString.Replace(vbNewLine, " ")
                                                If row.Item("Quantity") > 1 Then
                                                    .DrawTextMulti(String.Format("{0}x {1}", row.Item("Quantity"), articleDescription), 0, .PosTop, .PageWith, IIf(row.Item("Status") = 0, FontStyle.Bold Or FontStyle.Strikeout, FontStyle.Bold), False, False, True, Color.Black.Name, 14)
                                                Else
                                                    .DrawTextMulti(articleDescription, 0, .PosTop, .PageWith, IIf(row.Item("Status") = 0, FontStyle.Bold Or FontStyle.Strikeout, FontStyle.Bold), False, False, True, Color.Black.Name, 14)
                                                End If
                                                .FontSize = 8
                                                .PosTop += .SpaceBetweenRows

                                            Catch ex As Pos.Printing.OutOfPageException
                                                .PrintDocument.NewPage()
                                                .PosTop = 10
                                            End Try
                                        End If
                                    End If
                                End If
                            Next

                            If printHotBong Then
                                Try
                                    .FontSize = 3
                                    .DrawText(".", 0, .PosTop, FontStyle.Regular, False, False, True, Color.Black.Name)
                                Catch ex As Pos.Printing.OutOfPageException
                                    .PrintDocument.NewPage()
                                End Try

                                .PrintDocument.Print(1)
                            End If

                        End If
                    End With
                End If
            End If
            Return True
        Catch ex As Exception
            ErrorHandler(ex, "BongPrint")
        End Try
    End Function

    ' Utskrivning av lunchbong
    Public Shared Function PrintLunchBong(ByRef rowsTable As DataTable) As Boolean
        ' Prints to the first installed printer whose name contains 'lunch' in any letter case,
        ' and returns False when there is none. The header takes BongNo and TableState from the
        ' first row, so rowsTable must hold at least one row. TableState 199 adds 'Äta ute' and 99
        ' adds 'Ta med'; other values add nothing. The time printed is the current time, not a
        ' stored one.
        Try
            Dim printerName As String = ""
            For Each printer As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                If printer.ToString.ToLower.Contains("lunch") Then
                    printerName = printer
                    Exit For
                End If
            Next

            If printerName.Length = 0 Then
                Return False
            End If

            Dim dummyPictureBox As New PictureBox
            Dim receiptDocument As New BelvoDex.Pos.StarReceiptDocument(dummyPictureBox, "Bong")
            With receiptDocument
                .PrintDocument.Document.PrinterSettings.PrinterName = printerName

                ' Set document
                .PrintDocument.PrintControlDialog.PrinterSettings.DefaultPageSettings.PaperSize = New PaperSize("72 mm x kvittens", 283, 11822)
                .FontSize = 20
                .PosTop = 10

                .DrawText(String.Format("Bong {0}", rowsTable.Rows(0).Item("BongNo")), 0, .PosTop, FontStyle.Bold, False, True, True, Color.Black.Name)

                .PosTop += .SpaceBetweenRows * 2

                If rowsTable.Rows(0).Item("TableState") = 199 Then
                    .DrawText("Äta ute", 0, .PosTop, FontStyle.Bold, False, True, True, Color.Black.Name)
                    .PosTop += .SpaceBetweenRows * 2
                ElseIf rowsTable.Rows(0).Item("TableState") = 99 Then
                    .DrawText("Ta med", 0, .PosTop, FontStyle.Bold, False, True, True, Color.Black.Name)
                    .PosTop += .SpaceBetweenRows * 2
                End If


                .FontSize = 12
                .DrawText(String.Format("{0:HH:mm}", Date.Now), 0, .PosTop, FontStyle.Regular, False, True, True, Color.Black.Name)
                .PosTop += .SpaceBetweenRows * 2

                For Each row As DataRow In rowsTable.Rows
                    Try
                        .FontSize = 12
                        .DrawTextMulti(String.Format("{0}x {1}", row.Item("Quantity"), row.Item("Description")), 0, .PosTop, .PageWith, FontStyle.Regular, False, False, True, Color.Black.Name, 12)
                        .PosTop += .SpaceBetweenRows + 1
                    Catch ex As Pos.Printing.OutOfPageException
                        .PrintDocument.NewPage()
                        .PosTop = 10
                    End Try
                Next

                Try
                    .PosTop += .SpaceBetweenRows * 2
                    .FontSize = 3
                    .DrawText(".", 0, .PosTop, FontStyle.Regular, False, False, True, Color.Black.Name)
                Catch ex As Pos.Printing.OutOfPageException
                    .PrintDocument.NewPage()
                End Try

                .PrintDocument.Print(1)
            End With

            Return True
        Catch ex As Exception
            ErrorHandler(ex, "PrintLunchBong")
        End Try
    End Function

    ''' <summary>
    ''' Checks a 10-digit number, dashes removed, with the Luhn checksum over its first nine digits;
    ''' the literal 'Demobolaget' always passes. The check digit is (10 − sum mod 10) mod 10. Trace
    ''' for 123456789x: the weighted digits give 2+2+6+4+1+6+5+8+9 = 43, 43 mod 10 = 3, so the check
    ''' digit is 7 and 1234567897 passes. Only 10-digit input can return True; anything else, or any
    ''' error, yields False.
    ''' </summary>
    Public Shared Function CheckOrgNumer(ByVal checkNumber As String) As Boolean
        Try
            If checkNumber = "Demobolaget" Then Return True
            Dim orgNumber As String = Replace(checkNumber, "-", "")
            Dim validOrgNumber As Boolean = False

            If orgNumber.Length = 10 Or orgNumber.Length = 9 Then
                If IsNumeric(orgNumber) Then
                    ' The first six digits are tested as a date to classify the number as a Person
                    ' or a Company.
                    Dim firstDate As String = orgNumber.Substring(0, 2) & "-" & orgNumber.Substring(2, 2) & "-" & orgNumber.Substring(4, 2)
                    Dim numberType As OrgNumberType
                    If IsDate(firstDate) Then
                        numberType = OrgNumberType.Person
                    Else
                        numberType = OrgNumberType.Company
                    End If
                    Dim sum As Integer = 0
                    For i As Integer = 1 To 9
                        Dim Current As Integer = Mid(orgNumber, i, 1)
                        ' i Mod 2 is non-zero for positions 1, 3, 5, 7 and 9, so the digits in
                        ' those positions are doubled.
                        If i Mod 2 Then
                            Current *= 2
                            ' A doubled digit of 10 to 18 is replaced by its digit sum; for
                            ' example, 7 doubled is 14, which counts as 5.
                            If Current.ToString.Length = 2 Then
                                Current = CInt(Current.ToString.Substring(0, 1)) + CInt(Current.ToString.Substring(1, 1))
                            End If
                        End If
                        sum += Current
                    Next i
                    Dim m As Integer = sum Mod 10
                    ' A remainder of 0 stays 0 instead of becoming 10.
                    If m Then m = 10 - m
                    If orgNumber.Length = 10 Then
                        If CStr(m) = orgNumber.Substring(9) Then
                            Return True
                        End If
                        Select Case numberType
                            Case "1"

                            Case "2"

                        End Select

                    End If
                End If

            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the default False when the key is not found; the comparison is exact and
    ''' case-sensitive.
    ''' </summary>
    Public Shared Function IsPluginPresent(ByVal key As String) As Boolean
        Try
            For Each plugin As String In ActivePlugins

                If plugin = key Then
                    Return True
                End If
            Next
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Looks the key up in myRM first. ResourceManager.GetString returns Nothing for a missing key,
    ''' and the Replace call then throws, which moves to the fallback: the Swedish label resources
    ''' in this assembly. If that lookup fails too, the key itself is returned, so a missing label
    ''' shows its key on screen. The two characters backslash and n in a resource become a real line
    ''' break.
    ''' </summary>
    Public Shared Function Translate(ByVal key As String) As String
        Try
            Return myRM.GetString(key).Replace("\n", vbNewLine)
        Catch ex As Exception
            Try
                Dim tempResources As New System.Resources.ResourceManager("BelvoDex.Labels_sv-SE", System.Reflection.Assembly.GetExecutingAssembly())
                Return tempResources.GetString(key).Replace("\n", vbNewLine)
            Catch exi As Exception
                Return key
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Always returns COM1 through COM20 in that order, whatever ports actually exist on the
    ''' machine.
    ''' </summary>
    Public Shared Function GetComPorts() As List(Of String)
        Dim ports As New List(Of String)
        Try

            For i As Integer = 1 To 20
                ports.Add(String.Format("COM{0}", i))
            Next
            Return ports
        Catch ex As IO.FileNotFoundException
            For i As Integer = 1 To 20
                ports.Add(String.Format("COM{0}", i))
            Next
            Return ports
        Catch ex As Exception
            For i As Integer = 1 To 20
                ports.Add(String.Format("COM{0}", i))
            Next
            Return ports
        End Try
    End Function



    ''' <summary>
    ''' Extracts 'COMn' from a display name such as 'USB Serial Port (COM12)'. The text after '(COM'
    ''' is '12)'; the bracket is removed, '12' is numeric, and the result is 'COM12'. If '(COM' is
    ''' absent, IndexOf returns -1 and the substring starts at index 3, so a name starting with
    ''' 'COM', such as 'COM5', gives 'COM5'. Extra text after the number keeps only the leading
    ''' digits: '(COM4) extra' gives 'COM4'. Empty input, or input without 'COM', returns an empty
    ''' string.
    ''' </summary>
    Public Shared Function GetComPortName(ByVal name As String) As String
        Tools.WriteConsole(name)
        Try

            If name.Length = 0 Or Not name.Contains("COM") Then
                Return ""
            End If
            Dim valueString As String = name.Substring(name.IndexOf("(COM") + 4)
            valueString = valueString.Replace(")", "")
            If IsNumeric(valueString) Then
                Return "COM" & valueString
            End If
            Dim portValue As String = ""
            For i As Integer = 0 To valueString.Length - 1
                If IsNumeric(valueString.Substring(i, 1)) Then
                    portValue &= valueString.Substring(i, 1)
                Else
                    Exit For
                End If
            Next
            Return "COM" & portValue
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Parses the name the same way as GetComPortName but returns the number. When there are no
    ''' digits to parse, or the input is empty or lacks 'COM', it returns 0.
    ''' </summary>
    Public Shared Function GetComPortValue(ByVal name As String) As Integer
        Tools.WriteConsole(name)
        Try

            If name.Length = 0 Or Not name.Contains("COM") Then
                Return 0
            End If

            Dim valueString As String = name.Substring(name.IndexOf("(COM") + 4)
            valueString = valueString.Replace(")", "")
            If IsNumeric(valueString) Then
                Return CInt(valueString)
            End If
            Dim portValue As String = ""
            For i As Integer = 0 To valueString.Length - 1
                If IsNumeric(valueString.Substring(i, 1)) Then
                    portValue &= valueString.Substring(i, 1)
                Else
                    Exit For
                End If
            Next
            Return CInt(portValue)
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Configures the scanner port from values under the BarCodeReader registry key. The defaults
    ''' are 9600 baud, 8 data bits, no handshake, no parity, the CR LF suffix on and no wait, and
    ''' each value is echoed to DebugLogg. An empty usePort leaves the port untouched. Handshake or
    ''' parity strings that are not recognised leave those settings as they were.
    ''' </summary>
    Public Shared Sub InitilizeBarCodeSerialPort(ByRef serialPort As BelvoDex.Pos.BarCodeReaderSerialPort, ByVal usePort As String)
        Try
            If usePort.Length = 0 Then Return
            With serialPort
                .PortName = GetComPortName(usePort)
                DebugLogg("BarCodePortName: " & .PortName.ToString)
                .BaudRate = Tools.GetRegistryValue("BaudRate", 9600, "BarCodeReader", "BelvoDex")
                DebugLogg("BarCodeBaudRate: " & .BaudRate.ToString)
                .DataBits = Tools.GetRegistryValue("DataBits", 8, "BarCodeReader", "BelvoDex")
                DebugLogg("BarCodeDataBits: " & .DataBits.ToString)

                Dim handShake As String = Tools.GetRegistryValue("Handshake", "None", "BarCodeReader", "BelvoDex").ToString
                DebugLogg("BarCodeHandShake: " & handShake)
                Select Case handShake
                    Case "None"
                        .Handshake = System.IO.Ports.Handshake.None
                    Case "XOnXOff"
                        .Handshake = System.IO.Ports.Handshake.XOnXOff
                    Case "RequestToSend"
                        .Handshake = System.IO.Ports.Handshake.RequestToSend
                    Case "RequestToSendXOnXOff"
                        .Handshake = System.IO.Ports.Handshake.RequestToSendXOnXOff
                    Case Else
                End Select

                Dim parityValue As String = Tools.GetRegistryValue("Parity", "None", "BarCodeReader", "BelvoDex").ToString
                DebugLogg("BarCodeParity: " & parityValue)
                Select Case parityValue
                    Case "None"
                        .Parity = System.IO.Ports.Parity.None
                    Case "Even"
                        .Parity = System.IO.Ports.Parity.Even
                    Case "Mark"
                        .Parity = System.IO.Ports.Parity.Mark
                    Case "Odd"
                        .Parity = System.IO.Ports.Parity.Odd
                    Case "Space"
                        .Parity = System.IO.Ports.Parity.Space
                    Case Else
                End Select

                Try
                    Dim stopBitsValue As String = Tools.GetRegistryValue("StopBits", "None", "BarCodeReader", "BelvoDex").ToString
                    DebugLogg("BarCodeStopBits: " & stopBitsValue)
                    Select Case stopBitsValue
                        Case "None"
                            .StopBits = System.IO.Ports.StopBits.None
                        Case "One"
                            .StopBits = System.IO.Ports.StopBits.One
                        Case "OnePointFive"
                            .StopBits = System.IO.Ports.StopBits.OnePointFive
                        Case "Two"
                            .StopBits = System.IO.Ports.StopBits.Two
                    End Select
                Catch ex As Exception
                End Try


                .SuffixCrLf = Tools.GetRegistryValue("SuffixCrLf", True, "BarCodeReader", "BelvoDex")
                DebugLogg("BarCodeReaderSuffixCrLf: " & .SuffixCrLf.ToString)
                .Ls7708 = Tools.GetRegistryValue("LS7708", False, "BarCodeReader", "BelvoDex")
                DebugLogg("BarCodeReaderLs7708: " & .Ls7708.ToString)
                .WaitInMilliseconds = Tools.GetRegistryValue("WaitInMilliseconds", 0, "BarCodeReader", "BelvoDex")
                DebugLogg("BarCodeReaderWaitInMilliseconds: " & .WaitInMilliseconds.ToString)


            End With
        Catch ex As Exception
            ErrorHandler(ex, "Initialize.BarCodeReader")
        End Try
    End Sub

    ''' <summary>
    ''' Splits on ';' and returns the first segment that begins with find, with 'find=' removed: for
    ''' 'Server=S1;Database=Shop' and find 'Database' the result is 'Shop'. The match is a
    ''' case-sensitive prefix, and a segment that starts with a space does not match. With no match
    ''' the function returns Nothing.
    ''' </summary>
    Public Shared Function GetDataFromConnectionString(ByVal connectionString As String, ByVal find As String) As String
        Dim dataArray As String() = connectionString.Split(";")

        For i As Integer = 0 To dataArray.Length - 1
            If dataArray(i).StartsWith(find) Then
                Return dataArray(i).Replace(find & "=", "")
            End If
        Next
    End Function

    ''' <summary>
    ''' On the first call in the process, it sets NULL InStock and PrintLunchBong values to 0 in the
    ''' database. It then reloads the shared ArticlesTable with the columns listed in
    ''' ArticlesTableFields.
    ''' </summary>
    Public Shared Sub GetArticlesTable()

        Try
            ' Ersätter felaktig instock från posplus, artikelbyte av nummer etc.
            If Not myHasCheckedArticles Then
                Dim dataSql As New BelvoDex.Core.SQLData(ConnectionString)
                dataSql.RunQuery("UPDATE ArticlesTable SET InStock=0 WHERE InStock IS NULL", False, True, 0)
                dataSql.RunQuery("UPDATE ArticlesTable SET PrintLunchBong=0 WHERE PrintLunchBong IS NULL", False, True, 0)
                myHasCheckedArticles = True
            End If

            DebugLogg("Globals.GetArticlesTable")
            ArticlesTable = New SqlTable(ConnectionString, "ArticlesTable", True, ArticlesTableFields, "", "", False)
        Catch ex As Exception
            ErrorHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the comma-separated column list for ArticlesTable from the live schema. A fixed set
    ''' of columns (Photo, Advertisement, the created and modified fields, ArticleUnitID, Active and
    ''' SupplierName) is always left out. Feature columns are included only when their license app
    ''' is present, and every other column is kept. LicenseInfo must be loaded. On error the method
    ''' reports it and returns Nothing.
    ''' </summary>
    Public Shared Function GetArticlesTableFields() As String
        Try
            Dim table As New SqlTable(ConnectionString, "ArticlesTable", True, "*", "", "", True)
            Dim returnSql As String = ""
            For Each column As DataColumn In table.Columns
                Dim myWord As String = column.ColumnName
                Select Case myWord
                    Case "Photo"
                        Continue For
                    Case "Advertisement"
                        Continue For
                    Case "ModifiedBy"
                        Continue For
                    Case "ModifiedDateTime"
                        Continue For
                    Case "CreatedBy"
                        Continue For
                    Case "CreatedDateTime"
                        Continue For
                    Case "ArticleUnitID"
                        Continue For
                    Case "Active"
                        Continue For
                    Case "SupplierName"
                        Continue For
                    Case "CampaignPrice", "CampaignStartDate", "CampaignEndDate"
                        If LicenseInfo.IsAppPresent("CAMP") Or LicenseInfo.IsAppPresent("WWATCH2") Then
                            returnSql &= column.ColumnName & ", "
                        End If
                        Continue For
                    Case "PackageArticleNumber2", "PackagePrice"
                        If LicenseInfo.IsAppPresent("PACKAGEARTICLE") Then
                            returnSql &= column.ColumnName & ", "
                        End If
                        Continue For
                    Case "DiscountQuantity", "DiscountPrice"
                        If LicenseInfo.IsAppPresent("DISCOUNTQUANTITY") Then
                            returnSql &= column.ColumnName & ", "
                        End If
                        Continue For
                    Case "BongPrinterName", "BongHot", "NeverDiscountThisArticle", "HotValue", "ImageModifiedDateTime"
                        If LicenseInfo.IsAppPresent("TABLENOTE") Or LicenseInfo.IsAppPresent("PINCHOS") Then
                            returnSql &= column.ColumnName & ", "
                        End If
                        Continue For
                    Case "CombiStartDate", "CombiEndDate", "CombiQuantity", "CombiDiscountAmount"
                        If LicenseInfo.IsAppPresent("COMBIDISCOUNT") Or LicenseInfo.IsAppPresent("WWATCH2") Then
                            returnSql &= column.ColumnName & ", "
                        End If
                        Continue For
                    Case "PlaceInStock"
                        If LicenseInfo.IsAppPresent("NAV2015") Or LicenseInfo.IsAppPresent("VISMAADMIN") Then
                            returnSql &= column.ColumnName & ", "
                        End If
                        Continue For
                    Case Else
                        returnSql &= column.ColumnName & ", "
                End Select

            Next
            ' Removes the ', ' left after the last column; this assumes at least one column was
            ' added.
            returnSql = returnSql.Substring(0, returnSql.Length - 2)
            Return returnSql
        Catch ex As Exception
            ErrorHandler(ex, "Globals.GetArticlesTableFields")
        End Try
    End Function

    Public Shared Sub GetArticleIdentifierTable()
        Try
            DebugLogg("Globals.GetArticleIdentifierTable")
            ArticleIdentifierTable = New SqlTable(ConnectionString, "ArticleIdentifierTable", True, "*", "", "", False)
        Catch ex As Exception
            ErrorHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a payment reference from pNum by appending a length digit and a check digit. The
    ''' length digit is (length + 2) mod 10, counting the two digits still to be added. If the
    ''' result has odd length, a leading 0 is added. Weights 1 and 2 then alternate from the left,
    ''' so the last digit gets weight 2; products of 10 or more count as their digit sum, and the
    ''' check digit makes the total a multiple of 10. Trace for '123': the length digit 5 gives
    ''' '1235', the weighted sum is 1+4+3+(1+0) = 9, the check digit is 1, and the result is
    ''' '12351'.
    ''' </summary>
    Public Shared Function ConvertToOcrNumber(ByVal pNum As String) As String
        Try
            Dim counter As Integer = pNum.Length + 2
            counter = counter Mod 10
            pNum = pNum & counter.ToString
            If pNum.Length Mod 2 = 1 Then
                pNum = "0" & pNum
            End If
            Dim viktTal As Integer = 1
            Dim CheckSum As Integer = 0
            For i As Integer = 0 To pNum.Length - 1
                Dim tmpInt As Integer = pNum.Substring(i, 1)
                tmpInt *= viktTal
                If viktTal = 2 Then
                    viktTal = 1
                Else
                    viktTal = 2
                End If
                ' Weighted values reach at most 18, so subtracting 10 and adding 1 gives the digit
                ' sum.
                If tmpInt >= 10 Then
                    CheckSum += 1
                    CheckSum += (tmpInt - 10)
                Else
                    CheckSum += tmpInt
                End If
            Next
            ' The check digit is 10 minus the last digit of the sum. A sum ending in 0 gives 10,
            ' which the step below reduces to its last digit, 0. A sum of 9 gives 1, a sum of 13
            ' gives 7, and a sum of 20 gives 0.
            Dim check As Integer = Microsoft.VisualBasic.Right(String.Format("{0:00}", CheckSum), 1)
            check = 10 - check
            Dim roundCheck As Integer = CheckSum + check
            check = roundCheck - CheckSum
            If check > 1 Then
                check = Microsoft.VisualBasic.Right(String.Format("{0:000}", check), 1)
            End If
            Return pNum & check
        Catch ex As Exception
            ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Totals sales amounts without VAT per article group, for rows flagged IncludeInStatitics, and
    ''' skips gift-card rows whose description starts with 'Presentkort'. Each row's gross is
    ''' PriceInclVat × (1 − Discount/100) × Quantity, set to 0 at a 100% discount. When
    ''' VatAddProcent is positive, VatSubtractProcent is applied as a fraction of the gross: price
    ''' 125, discount 20 and quantity 2 give 200, and with 0.2 the amount is 160. Rows without VAT
    ''' keep the gross. A NULL VatSubtractProcent is written back as 0 into the caller's table.
    ''' </summary>
    Public Shared Function GetSalesPerArticleGroup(ByVal rowsTable As DataTable) As DataView
        Try
            Dim returnTable As New DataTable("ReturnTable")
            With returnTable.Columns
                .Add("GroupID", GetType(Long))
                .Add("Description", GetType(String))
                .Add("Amount", GetType(Decimal))
            End With
            ' The group and article caches are loaded with all columns only when they are still
            ' Nothing; an ArticlesTable loaded earlier by GetArticlesTable is reused as it is.
            If ArticleGroupsTable Is Nothing Then
                ArticleGroupsTable = New SqlTable(ConnectionString, "ArticleGroupsTable", True, "*", "", "", False)

            End If

            If ArticlesTable Is Nothing Then
                ArticlesTable = New SqlTable(ConnectionString, "ArticlesTable", True, "*", "", "", False)
            End If

            For Each row As DataRow In rowsTable.Rows
                If CBool(row.Item("IncludeInStatitics")) Then
                    If row.Item("Description").ToString.StartsWith("Presentkort") Then
                        ' Hoppa över presentkort
                        Continue For
                    End If
                    Dim vat As Decimal = 0
                    Dim vatProcent As Decimal = 0
                    Dim rowVat As Decimal = row.Item("PriceInclVat") * (1 - (row.Item("Discount") / 100)) * row.Item("Quantity")
                    If row.Item("Discount") = 100 Then
                        rowVat = 0
                    End If
                    If row.Item("VatSubtractProcent") Is DBNull.Value Then
                        row.Item("VatSubtractProcent") = 0
                    End If
                    If row.Item("VatAddProcent") > 0 Then
                        ' Om moms finns
                        vat = rowVat * row.Item("VatSubtractProcent")
                        If rowVat = 0 Then
                            vatProcent = 0
                        Else
                            vatProcent = rowVat - vat
                        End If
                    Else
                        ' Om moms saknas
                        vatProcent = rowVat
                    End If
                    ' An article with a known group adds to that group's total under its ID. Rows
                    ' with an unknown article or an unknown group are totalled by their own
                    ' description and get GroupID -1.
                    Dim articleRows() As DataRow = ArticlesTable.Select(String.Format("ID={0}", row.Item("ArticleID")))
                    If articleRows.Length Then

                        Dim groupRows() As DataRow = ArticleGroupsTable.Select(String.Format("ID={0}", articleRows(0).Item("ArticleGroupID")))
                        If groupRows.Length Then
                            InsertSalesArticleGroupResultRow(returnTable, groupRows(0).Item("ID"), groupRows(0).Item("Description"), vatProcent)
                        Else
                            InsertSalesArticleGroupResultRowByDescription(returnTable, row.Item("Description") & ")", vatProcent)
                        End If

                    Else
                        InsertSalesArticleGroupResultRowByDescription(returnTable, "(" & row.Item("Description") & ")", vatProcent)
                    End If


                End If
            Next row

            Dim groupView As DataView = returnTable.DefaultView
            groupView.Sort = "Description"
            Return groupView
        Catch ex As Exception
            ErrorHandler(ex, "GetSalesPerArticleGroup")
        End Try
    End Function

    ''' <summary>
    ''' Adds a row for a new GroupID or adds the amount to the existing row, so each group appears
    ''' once in the result.
    ''' </summary>
    Private Shared Sub InsertSalesArticleGroupResultRow(ByRef myTable As DataTable, ByVal groupID As Long, ByVal description As String, ByVal amount As Decimal)
        Try
            Dim rows() As DataRow = myTable.Select(String.Format("GroupID={0}", groupID))
            If rows.Length = 0 Then
                Dim newRow As DataRow = myTable.NewRow
                newRow = myTable.NewRow
                newRow.Item("GroupID") = groupID
                newRow.Item("Description") = description
                newRow.Item("Amount") = amount
                myTable.Rows.Add(newRow)
            Else
                With rows(0)
                    .Item("Amount") += amount
                End With
            End If

        Catch ex As Exception
            ErrorHandler(ex, "InsertSalesArticleGroupResultRow")
        End Try
    End Sub

    ''' <summary>
    ''' Accumulates the same way, keyed by description, for rows without a group; these rows carry
    ''' GroupID -1.
    ''' </summary>
    Private Shared Sub InsertSalesArticleGroupResultRowByDescription(ByRef myTable As DataTable, ByVal description As String, ByVal amount As Decimal)
        Try
            Dim rows() As DataRow = myTable.Select(String.Format("Description='{0}'", description.Replace("'", "")))
            If rows.Length = 0 Then
                Dim newRow As DataRow = myTable.NewRow
                newRow = myTable.NewRow
                newRow.Item("GroupID") = -1
                newRow.Item("Description") = description
                newRow.Item("Amount") = amount
                myTable.Rows.Add(newRow)
            Else
                With rows(0)
                    .Item("Amount") += amount
                End With
            End If

        Catch ex As Exception
            ErrorHandler(ex, "InsertSalesArticleGroupResultRow")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same per-group calculation as GetSalesPerArticleGroup, additionally split by
    ''' seller. The seller is found by matching the row's CashID to cashTable and that receipt's
    ''' UserID to userTable; if either lookup fails, the row is filed under 'Övriga'. Results are
    ''' keyed by user and group, and sorted by user name and then description.
    ''' </summary>
    Public Shared Function GetSalesPerArticleGroupAndUser(ByVal cashTable As DataTable, ByVal rowsTable As DataTable, ByVal userTable As DataTable) As DataView
        Try
            Dim returnTable As New DataTable("ReturnTable")
            With returnTable.Columns
                .Add("UserName", GetType(String))
                .Add("GroupID", GetType(Long))
                .Add("Description", GetType(String))
                .Add("Amount", GetType(Decimal))
            End With
            If ArticleGroupsTable Is Nothing Then
                ArticleGroupsTable = New SqlTable(ConnectionString, "ArticleGroupsTable", True, "*", "", "", False)

            End If

            If ArticlesTable Is Nothing Then
                ArticlesTable = New SqlTable(ConnectionString, "ArticlesTable", True, "*", "", "", False)
            End If

            For Each row As DataRow In rowsTable.Rows
                If CBool(row.Item("IncludeInStatitics")) Then
                    If row.Item("Description").ToString.StartsWith("Presentkort") Then
                        ' Hoppa över presentkort
                        Continue For
                    End If
                    Dim userName As String = "Övriga"
                    Dim cashRows() As DataRow = cashTable.Select(String.Format("ID={0}", row.Item("CashID")))
                    If cashRows.Length Then
                        Dim userRows() As DataRow = userTable.Select(String.Format("ID={0}", cashRows(0).Item("UserID")))
                        If userRows.Length Then
                            userName = userRows(0).Item("Name")
                        End If
                    End If

                    Dim vat As Decimal = 0
                    Dim vatProcent As Decimal = 0
                    Dim rowVat As Decimal = row.Item("PriceInclVat") * (1 - (row.Item("Discount") / 100)) * row.Item("Quantity")
                    If row.Item("Discount") = 100 Then
                        rowVat = 0
                    End If
                    If row.Item("VatSubtractProcent") Is DBNull.Value Then
                        row.Item("VatSubtractProcent") = 0
                    End If
                    If row.Item("VatAddProcent") > 0 Then
                        ' Om moms finns
                        vat = rowVat * row.Item("VatSubtractProcent")
                        If rowVat = 0 Then
                            vatProcent = 0
                        Else
                            vatProcent = rowVat - vat
                        End If

                    Else
                        ' Om moms saknas
                        vatProcent = rowVat
                    End If
                    Dim articleRows() As DataRow = ArticlesTable.Select(String.Format("ID={0}", row.Item("ArticleID")))
                    If articleRows.Length Then

                        Dim groupRows() As DataRow = ArticleGroupsTable.Select(String.Format("ID={0}", articleRows(0).Item("ArticleGroupID")))
                        If groupRows.Length Then
                            InsertSalesArticleGroupAndUserResultRow(userName, returnTable, groupRows(0).Item("ID"), groupRows(0).Item("Description"), vatProcent)
                        Else
                            InsertSalesArticleGroupAndUserResultRowByDescription(userName, returnTable, row.Item("Description") & ")", vatProcent)
                        End If

                    Else
                        InsertSalesArticleGroupAndUserResultRowByDescription(userName, returnTable, "(" & row.Item("Description") & ")", vatProcent)
                    End If


                End If
            Next row

            Dim groupView As DataView = returnTable.DefaultView
            groupView.Sort = "UserName,Description"
            Return groupView
        Catch ex As Exception
            ErrorHandler(ex, "GetSalesPerArticleGroup")
        End Try
    End Function

    Private Shared Sub InsertSalesArticleGroupAndUserResultRow(userName As String, ByRef myTable As DataTable, ByVal groupID As Long, ByVal description As String, ByVal amount As Decimal)
        Try
            ' Apostrophes in the user name are doubled so that the DataTable filter expression
            ' stays valid.
            Dim rows() As DataRow = myTable.Select(String.Format("GroupID={0} AND UserName='{1}'", groupID, userName.Replace("'", "''")))
            If rows.Length = 0 Then
                Dim newRow As DataRow = myTable.NewRow
                newRow = myTable.NewRow
                newRow.Item("UserName") = userName
                newRow.Item("GroupID") = groupID
                newRow.Item("Description") = description
                newRow.Item("Amount") = amount
                myTable.Rows.Add(newRow)
            Else
                With rows(0)
                    .Item("Amount") += amount
                End With
            End If

        Catch ex As Exception
            ErrorHandler(ex, "InsertSalesArticleGroupResultRow")
        End Try
    End Sub

    Private Shared Sub InsertSalesArticleGroupAndUserResultRowByDescription(userName As String, ByRef myTable As DataTable, ByVal description As String, ByVal amount As Decimal)
        Try
            Dim rows() As DataRow = myTable.Select(String.Format("Description='{0}'  AND UserName='{1}'", description.Replace("'", "''"), userName.Replace("'", "''")))
            If rows.Length = 0 Then
                Dim newRow As DataRow = myTable.NewRow
                newRow = myTable.NewRow
                newRow.Item("UserName") = userName
                newRow.Item("GroupID") = -1
                newRow.Item("Description") = description
                newRow.Item("Amount") = amount
                myTable.Rows.Add(newRow)
            Else
                With rows(0)
                    .Item("Amount") += amount
                End With
            End If

        Catch ex As Exception
            ErrorHandler(ex, "InsertSalesArticleGroupResultRow")
        End Try
    End Sub

    ''' <summary>
    ''' Totals the same amounts without VAT per seller; unlike the group reports, gift-card rows are
    ''' not skipped here. UserTable is loaded fresh on every call. A row whose receipt or user
    ''' cannot be found is added under ID -1 with the name 'Okänd', so all unknown sellers share one
    ''' line.
    ''' </summary>
    Public Shared Function GetSalesPerUser(ByVal cashTable As DataTable, ByVal rowsTable As DataTable) As DataView
        Try
            Dim returnTable As New DataTable("ReturnTable")
            With returnTable.Columns
                .Add("UserID", GetType(Long))
                .Add("Name", GetType(String))
                .Add("Amount", GetType(Decimal))
            End With

            Dim userTable As New SqlTable(ConnectionString, "UserTable", True, "*", "", "", False)

            If ArticlesTable Is Nothing Then
                ArticlesTable = New SqlTable(ConnectionString, "ArticlesTable", True, "*", "", "", False)
            End If

            For Each row As DataRow In rowsTable.Rows
                If CBool(row.Item("IncludeInStatitics")) Then
                    Dim vat As Decimal = 0
                    Dim vatProcent As Decimal = 0
                    Dim rowVat As Decimal = row.Item("PriceInclVat") * (1 - (row.Item("Discount") / 100)) * row.Item("Quantity")
                    If row.Item("Discount") = 100 Then
                        rowVat = 0
                    End If
                    If row.Item("VatSubtractProcent") Is DBNull.Value Then
                        row.Item("VatSubtractProcent") = 0
                    End If
                    If row.Item("VatAddProcent") > 0 Then
                        ' Om moms finns
                        vat = rowVat * row.Item("VatSubtractProcent")
                        If rowVat = 0 Then
                            vatProcent = 0
                        Else
                            vatProcent = rowVat - vat
                        End If
                    Else
                        ' Om moms saknas
                        vatProcent = rowVat
                    End If
                    Dim cashRows() As DataRow = cashTable.Select(String.Format("ID={0}", row.Item("CashID")))
                    If cashRows.Length Then
                        Dim userRows() As DataRow = userTable.Select(String.Format("ID={0}", cashRows(0).Item("UserID")))
                        If userRows.Length Then
                            InsertSalesUserResultRow(returnTable, userRows(0).Item("ID"), userRows(0).Item("Name"), vatProcent)
                        Else

                            InsertSalesUserResultRow(returnTable, -1, "Okänd", vatProcent)
                        End If
                    Else
                        InsertSalesUserResultRow(returnTable, -1, "Okänd", vatProcent)

                    End If

                End If
            Next row

            Dim groupView As DataView = returnTable.DefaultView
            groupView.Sort = "Name"
            Return groupView
        Catch ex As Exception
            ErrorHandler(ex, "GetSalesPerArticleGroup")
        End Try
    End Function

    ''' <summary>
    ''' Keyed by UserID, so two users with the same name stay on separate lines.
    ''' </summary>
    Private Shared Sub InsertSalesUserResultRow(ByRef myTable As DataTable, ByVal userID As Long, ByVal userName As String, ByVal amount As Decimal)
        Try
            Dim rows() As DataRow = myTable.Select(String.Format("UserID={0}", userID))
            If rows.Length = 0 Then
                Dim newRow As DataRow = myTable.NewRow
                newRow = myTable.NewRow
                newRow.Item("UserID") = userID
                newRow.Item("Name") = userName
                newRow.Item("Amount") = amount
                myTable.Rows.Add(newRow)
            Else
                With rows(0)
                    .Item("Amount") += amount
                End With
            End If

        Catch ex As Exception
            ErrorHandler(ex, "InsertSalesUserResultRow")
        End Try
    End Sub

    ''' <summary>
    ''' Turns a 12-digit YYMMDDhhmmss string into a DateTime by inserting separators and parsing
    ''' with CDate, so the current culture decides how the two-digit year and the date order are
    ''' read. Any other length returns DateTime.MinValue.
    ''' </summary>
    Public Shared Function ConvertNumberDateToDateTime(ByVal d As String) As DateTime
        Dim returnDate As DateTime
        If d.Length = 12 Then
            returnDate = CDate(d.Substring(0, 2) & "-" & d.Substring(2, 2) & "-" & d.Substring(4, 2) & " " & d.Substring(6, 2) & ":" & d.Substring(8, 2) & ":" & d.Substring(10, 2))
        End If
        Return returnDate
    End Function

    Public Shared Function IsNet45OrNewer() As [Boolean]
        ' Class "ReflectionContext" exists from .NET 4.5 onwards.
        Return Type.[GetType]("System.Reflection.ReflectionContext", False) IsNot Nothing
    End Function

    ''' <summary>
    ''' Reads the runtime version instead of probing for types: major version 4 with a revision
    ''' above 17000 counts as True.
    ''' </summary>
    Public Shared Function IsDotNet45() As Boolean
        Return (Environment.Version.Major = 4 AndAlso Environment.Version.Revision > 17000)
    End Function

    ''' <summary>
    ''' Fills a control-unit model from a receipt row: date, cashier, number, receipt type, total,
    ''' the client's organisation number and the license key. VAT is summed into three totals by
    ''' VatID 1, 2 and 3. A row counts only if its VatID also exists in VatTable, and higher IDs are
    ''' ignored. VatTable, ClientTable and LicenseInfo must already be loaded; on error the method
    ''' reports it and returns Nothing.
    ''' </summary>
    Public Shared Function GetPosPlusModel(ByVal receipt As DataRow, ByVal rowsTable As DataTable, ByVal type As wsBackOffice.RecieptTypes) As wsBackOffice.PosPlusModel
        Try
            Dim posPlusInfo As New wsBackOffice.PosPlusModel
            With posPlusInfo
                .ReceiptDateTime = receipt.Item("CreatedDateTime")
                .CorporateNumber = ClientTable.Rows(0).Item("OrgNumber")
                .CashierID = receipt.Item("CashierID")
                .ReceiptNumber = receipt.Item("Number")
                .ReceiptType = type
                .Amount = receipt.Item("Total")
                For Each row As DataRow In rowsTable.Rows
                    ' The inner loop visits every VAT row, but when VAT IDs are unique each
                    ' receipt row is added at most once.
                    For Each vatRow As DataRow In VatTable.Rows
                        If row.Item("VatID") = vatRow.Item("ID") And row.Item("VatID") <= 3 Then
                            Select Case row.Item("VatID")
                                Case 1
                                    .Vat1Amount += row.Item("Vat")
                                Case 2
                                    .Vat2Amount += row.Item("Vat")
                                Case 3
                                    .Vat3Amount += row.Item("Vat")
                            End Select
                        End If
                    Next vatRow
                Next row
                .LicenseKey = LicenseInfo.LicenseKey
                .OrginReceiptID = receipt.Item("ID")
            End With
            Return posPlusInfo
        Catch ex As Exception
            ErrorHandler(ex, "GetPosPlusSchema")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Identical to GetPosPlusModel except that it fills the PosPlusModel5 type.
    ''' </summary>
    Public Shared Function GetPosPlusModel5(ByVal receipt As DataRow, ByVal rowsTable As DataTable, ByVal type As wsBackOffice.RecieptTypes) As wsBackOffice.PosPlusModel5
        Try
            Dim posPlusInfo As New wsBackOffice.PosPlusModel5
            With posPlusInfo
                .ReceiptDateTime = receipt.Item("CreatedDateTime")
                .CorporateNumber = ClientTable.Rows(0).Item("OrgNumber")
                .CashierID = receipt.Item("CashierID")
                .ReceiptNumber = receipt.Item("Number")
                .ReceiptType = type
                .Amount = receipt.Item("Total")
                For Each row As DataRow In rowsTable.Rows
                    For Each vatRow As DataRow In VatTable.Rows
                        If row.Item("VatID") = vatRow.Item("ID") And row.Item("VatID") <= 3 Then
                            Select Case row.Item("VatID")
                                Case 1
                                    .Vat1Amount += row.Item("Vat")
                                Case 2
                                    .Vat2Amount += row.Item("Vat")
                                Case 3
                                    .Vat3Amount += row.Item("Vat")
                            End Select
                        End If
                    Next vatRow
                Next row
                .LicenseKey = LicenseInfo.LicenseKey
                .OrginReceiptID = receipt.Item("ID")
            End With
            Return posPlusInfo
        Catch ex As Exception
            ErrorHandler(ex, "GetPosPlusSchema")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds '&lt;path&gt;\&lt;client&gt; &lt;short date&gt;.zip' from the client name, with
    ''' diacritics removed and characters that are unsafe in file names stripped. If that file
    ''' exists, it calls itself with counter 1, 2 and so on, producing '... 1.zip', '... 2.zip',
    ''' until a free name is found.
    ''' </summary>
    Public Shared Function GetBackupFileName(path As String, clientName As String, Optional counter As Integer = 0)
        Dim fileName As String = path & "\" & BelvoDex.Globals.SafeFileName(RemoveDiacritics(clientName)) & " " & FormatDateTime(Now, DateFormat.ShortDate) & IIf(counter > 0, " " & counter.ToString, "") & ".zip"
        If File.Exists(fileName) Then
            Return GetBackupFileName(path, clientName, counter + 1)
        Else
            Return fileName
        End If
    End Function

    ''' <summary>
    ''' Removes %, turns å, ä and ö in either case into a or o, drops every character the platform
    ''' forbids in file names, and removes the acute accent character. For example, 'Kök &amp; Bar:
    ''' Väst' becomes 'Kok &amp; Bar Vast'.
    ''' </summary>
    Public Shared Function SafeFileName(fileName As String) As String
        Dim invalidChars As Char() = Path.GetInvalidFileNameChars()
        fileName = fileName.Replace("%", "").Replace("å", "a").Replace("Å", "A").Replace("ä", "a").Replace("Ä", "A").Replace("ö", "o").Replace("Ö", "O")
        For Each invalidChar As Char In invalidChars
            fileName = fileName.Replace(invalidChar.ToString, "")
        Next

        Return fileName.Replace("´", "")
    End Function

    ''' <summary>
    ''' Decomposes the text to Unicode form D, where an accented letter becomes a base letter plus
    ''' combining marks, and keeps everything except non-spacing marks: 'é' becomes 'e' and 'å'
    ''' becomes 'a'. The spacing acute accent is not a combining mark, so a separate Replace removes
    ''' it.
    ''' </summary>
    Public Shared Function RemoveDiacritics(s As String)
        Dim sb As New System.Text.StringBuilder()
        Dim arr As String = s.Normalize(System.Text.NormalizationForm.FormD)
        For Each c As Char In arr
            Dim uc = Globalization.CharUnicodeInfo.GetUnicodeCategory(c)
            If uc <> Globalization.UnicodeCategory.NonSpacingMark Then
                sb.Append(c)
            End If
        Next
        Return sb.ToString().Replace("´", "")

    End Function


    ''' <summary>
    ''' Starts the separate backup program for the file recorded as LastBackup in the registry, and
    ''' returns quietly when that path is missing, empty or points to no file. The license e-mail is
    ''' stored under the License registry key before the start, so LicenseInfo must be set. The
    ''' process is started without waiting for it to finish.
    ''' </summary>
    Public Shared Sub SendLastBackup()
        Try
            Dim lastBackupPath As String = Tools.GetRegistryValue("LastBackup", "", "Backup", "BelvoDex")
            If lastBackupPath Is Nothing Then Return
            If lastBackupPath.Length = 0 Then Return
            If Not File.Exists(lastBackupPath) Then Return
            Tools.SetRegistryValue("Email", LicenseInfo.Email, "License", "BelvoDex")
            Logg(String.Format("Skickar säkerhetskopia till molnet - {0}", lastBackupPath))
            Process.Start(String.Format("{0}\BelvoDex Backup.exe", My.Application.Info.DirectoryPath))
        Catch ex2 As WebException
            ErrorHandler(ex2)
            Logg("Säkerhetskopiering - " & ex2.Message)
            If Debugger.IsAttached Then
                Debugger.Break()
            End If
        Catch ex As Exception
            ErrorHandler(ex)
            Logg("Säkerhetskopiering - " & ex.Message)
            If Debugger.IsAttached Then
                Debugger.Break()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Starts the Windows shell process through shell execute without waiting for it; KillExplorer
    ''' is the counterpart.
    ''' </summary>
    Public Shared Sub StartExplorer()
        Dim proc As New Process
        proc.StartInfo.UseShellExecute = True
        proc.StartInfo.CreateNoWindow = True
        proc.StartInfo.FileName = "c:\windows\explorer.exe"
        proc.Start()
    End Sub

    ''' <summary>
    ''' Force-terminates every explorer.exe process that taskkill can reach, in a hidden window, and
    ''' blocks until taskkill exits; StartExplorer brings the shell back.
    ''' </summary>
    Public Shared Sub KillExplorer()
        Dim info As New ProcessStartInfo("taskkill", "/F /IM explorer.exe")
        info.WindowStyle = ProcessWindowStyle.Hidden
        Dim myProcess As New Process
        myProcess.StartInfo = info
        myProcess.Start()

        myProcess.WaitForExit()
    End Sub


    ''' <summary>
    ''' Copies each source property's value to the destination property with the same name when the
    ''' destination type can accept the source type. Values are copied by assignment, so
    ''' reference-typed properties end up shared rather than cloned. Assignments that fail, such as
    ''' on read-only or indexed properties, are skipped silently. After the first name match, the
    ''' search moves on to the next source property.
    ''' </summary>
    Public Shared Sub CopyPropertyValues(source As Object, destination As Object)
        Try
            Dim myDestinationProperties As Reflection.PropertyInfo() = destination.[GetType]().GetProperties()
            For Each sourceProperty As Reflection.PropertyInfo In source.[GetType]().GetProperties()
                For Each destinationProperty As Reflection.PropertyInfo In myDestinationProperties
                    If destinationProperty.Name = sourceProperty.Name AndAlso destinationProperty.PropertyType.IsAssignableFrom(sourceProperty.PropertyType) Then
                        Try
                            destinationProperty.SetValue(destination, sourceProperty.GetValue(source, New Object(-1) {}), New Object(-1) {})
                        Catch ex As Exception

                        End Try
                        Exit For
                    End If
                Next
            Next

        Catch ex As Exception
            ErrorHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the translation web service to translate text from fromLang (Swedish by default) into
    ''' toLang, and returns the inner text of the XML reply. After a WebException the function falls
    ''' through and returns Nothing; any other error returns the original text.
    ''' </summary>
    Public Shared Function BingTranslation(ByVal text As String, ByVal toLang As String, Optional ByVal fromLang As String = "sv")
        Dim response As String = ""
        Try

            Dim wClient As New WebClient()
            wClient.Headers.Add("Ocp-Apim-Subscription-Key", "YOUR-TRANSLATOR-SUBSCRIPTION-KEY")
            Dim arrData As Byte() = wClient.DownloadData(String.Format("https://api.microsofttranslator.com/V2/Http.svc/Translate?appid=&from={1}&to={2}&text={0}", Uri.EscapeDataString(If(text, "")), fromLang, toLang))

            ' must match content-type
            response = System.Text.Encoding.UTF8.GetString(arrData)
            Dim xEl As XElement = XElement.Parse(response)
            Return xEl.Value
        Catch ex As WebException
            Dim resp As HttpWebResponse = ex.Response
        Catch ex As Exception
            Return text
        End Try

    End Function

    ''' <summary>
    ''' Keeps only ASCII letters, å, ä and ö in either case, digits and spaces, checked one
    ''' character at a time: 'Hej! 12-3 å' becomes 'Hej 123 å'. Any error returns an empty string.
    ''' </summary>
    Public Shared Function OnlyAllowTextAndNumbers(ByVal text As String) As String
        Try
            Dim returnText As String = ""
            For i As Integer = 0 To text.Length - 1
                Dim myChar As String = text.Substring(i, 1)
                Dim expression As New Regex("[a-zA-ZåäöÅÄÖ0-9 ]")
                Dim ok As Match = expression.Match(myChar)
                If ok.Success Then


                    returnText &= myChar
                End If
            Next i
            Return returnText
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Puts spaces between a left and a right text to fill a fixed width. The loop runs from the
    ''' combined length up to w inclusive and adds one space per step: l 'Tot' and r '99' with w 10
    ''' give six spaces and an 11-character result. When the combined length already exceeds w, the
    ''' two texts are joined with no space.
    ''' </summary>
    Public Shared Function LeftAndRightColum(l As String, r As String, w As Integer) As String
        Dim middleStr As String = ""
        For i As Integer = l.Length + r.Length To w
            middleStr &= " "
        Next
        Return l & middleStr & r

    End Function

    ''' <summary>
    ''' Formats a decimal in minor units as text. It uses the currency format with two decimals, a
    ''' period separator, no symbol and no grouping, then removes the period: 12.5 gives '12.50' and
    ''' then '1250', and 1234 gives '123400'. Sign placement and spacing still follow the current
    ''' culture's currency patterns.
    ''' </summary>
    Public Shared Function FormatAsMinorCurrency(value As Decimal) As String
        Dim numberFormat As System.Globalization.NumberFormatInfo = DirectCast(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        numberFormat.CurrencyDecimalDigits = 2
        numberFormat.CurrencyDecimalSeparator = "."
        numberFormat.CurrencySymbol = ""
        numberFormat.CurrencyGroupSeparator = ""
        Return value.ToString("c", numberFormat).Replace(".", "")
    End Function


End Class
