' Holds the terminal, host, log and device-attribute settings as properties meant to be shown and
' edited in a property grid, which groups and explains them through the Category, Description and
' DefaultValue attributes. Every field is seeded when an instance is built, by calling
' Tools.GetRegistryValue with a value name, a default and the same two section strings, so each
' new instance picks up the values current at that moment. The properties are plain get/set pairs
' over those fields: nothing is validated, and no setter passes a value back through Tools.
Imports System.ComponentModel
Imports BelvoDex.Core

<DefaultProperty("ComPort")>
Public Class BaxiProperties

    ''' <summary>
    ''' Field initializers run inside New on every construction, before the empty constructor body,
    ''' which is why the constructor itself needs no code.
    ''' </summary>
    Private _logfilePrefix As String = Tools.GetRegistryValue("LogfilePrefix", "NetsBaxiLog", "Baxi", "BelvoDex")
    Private _logfilePath As String = Tools.GetRegistryValue("LogfilePath", MyDocumentsLoggPath, "Baxi", "BelvoDex")
    ''' <summary>
    ''' The default is passed as the integer 4 (LOG_ALWAYS) and the result is stored in an enum
    ''' field; a Visual Basic enum holds any Integer, so a stored value outside 0 to 4 would be kept
    ''' as is rather than rejected.
    ''' </summary>
    Private _logTraceLevel As TraceLevelEnum = Tools.GetRegistryValue("LogTraceLevel", CInt(TraceLevelEnum.LOG_ALWAYS), "Baxi", "BelvoDex")
    Private _baudRate As Integer = Tools.GetRegistryValue("BaudRate", 9600, "Baxi", "BelvoDex")
    Private _powerCycleCheck As Integer = Tools.GetRegistryValue("PowerCycleCheck", 0, "Baxi", "BelvoDex")
    Private _tidSuperVision As Integer = Tools.GetRegistryValue("TidSuperVision", 0, "Baxi", "BelvoDex")
    Private _hostPort As Integer = Tools.GetRegistryValue("HostPort", 9670, "Baxi", "BelvoDex")
    Private _hostIpAddress As String = Tools.GetRegistryValue("HostIpAddress", "91.102.24.142", "Baxi", "BelvoDex")
    Private _vendorInfoExtended As String = Tools.GetRegistryValue("VendorInfoExtended", "BBS;Retail;02.13.01;57807343803;", "Baxi", "BelvoDex")
    Private _cutterSupport As Integer = Tools.GetRegistryValue("CutterSupport", 0, "Baxi", "BelvoDex")
    Private _printerWidth As Integer = Tools.GetRegistryValue("PrinterWidth", 24, "Baxi", "BelvoDex")
    Private _displayWidth As Integer = Tools.GetRegistryValue("DisplayWidth", 20, "Baxi", "BelvoDex")
    Private _indicateEotTransaction As Integer = Tools.GetRegistryValue("IndicateEotTransaction", 1, "Baxi", "BelvoDex")
    Private _autoGetCustomerInfo As Integer = Tools.GetRegistryValue("AutoGetCustomerInfo", 0, "Baxi", "BelvoDex")
    Private _terminalReady As Integer = Tools.GetRegistryValue("TerminalReady", 0, "Baxi", "BelvoDex")
    Private _useDisplayTextID As Integer = Tools.GetRegistryValue("UseDisplayTextID", 0, "Baxi", "BelvoDex")
    Private _useExtendedLocalMode As Integer = Tools.GetRegistryValue("UseExtendedLocalMode", 0, "Baxi", "BelvoDex")


    Public Sub New()

    End Sub

    ''' <summary>
    ''' DefaultValue initializes nothing; a property grid uses it only to show a differing value in
    ''' bold and to decide what Reset restores, so the value read into the field can differ from it.
    ''' </summary>
    <Category("Logfile"), _
    Description("Prefix for the logfiles."), _
    DefaultValue("BaxiLog")>
    Public Property LogfilePrefix() As String
        Get
            Return _logfilePrefix
        End Get
        Set(ByVal value As String)
            _logfilePrefix = value
        End Set
    End Property

    <Category("Logfile"), _
    Description("Path where to create the logfiles."), _
    DefaultValue("C:\")>
    Public Property LogfilePath() As String
        Get
            Return _logfilePath
        End Get
        Set(ByVal value As String)
            _logfilePath = value
        End Set
    End Property

    <Category("Logfile"), _
    Description("0=Off (NEVER) 1=Errors (ERR), 2=Erros+Trace (TRACE), 3=Errors+Trace+Debug+LinkData (DEBUG), 4=All (ALWAYS)"), _
    DefaultValue(4)>
    Public Property TraceLevel() As TraceLevelEnum
        Get
            Return _logTraceLevel
        End Get
        Set(ByVal value As TraceLevelEnum)
            _logTraceLevel = value
        End Set
    End Property

    <Category("Terminal"), _
    Description("Baudrate for the terminal."), _
    DefaultValue(9600)>
    Public Property BaudRate() As Integer
        Get
            Return _baudRate
        End Get
        Set(ByVal value As Integer)
            _baudRate = value
        End Set
    End Property

    ''' <summary>
    ''' Flags like this one are Integers rather than Booleans, and the setter stores any Integer, so
    ''' nothing in this class limits them to 0 and 1.
    ''' </summary>
    <Category("Terminal"), _
    Description("Checks if the attached terminal has rebooted and gives a warning."), _
    DefaultValue(0)>
    Public Property PowerCycleCheck() As Integer
        Get
            Return _powerCycleCheck
        End Get
        Set(ByVal value As Integer)
            _powerCycleCheck = value
        End Set
    End Property

    <Category("Terminal"), _
    Description("Checks if the attached terminal has changed terminal id. Locks Baxi if TID mismatch!"), _
    DefaultValue(0)>
    Public Property TidSupervision() As Integer
        Get
            Return _tidSuperVision
        End Get
        Set(ByVal value As Integer)
            _tidSuperVision = value
        End Set
    End Property

    ''' <summary>
    ''' The converter gives the grid a drop-down of preset hosts while still accepting typed text;
    ''' the setter stores whatever string arrives without checking that it parses as an address.
    ''' </summary>
    <TypeConverter(GetType(HostIpAddressConverter)),
    Category("Host"),
    Description("Test=91.102.24.111, Production VPN=193.214.20.211, Production Secure Access=91.102.24.142"),
    DefaultValue("91.102.24.142")>
    Public Property HostIpAddress() As String
        Get
            Return _hostIpAddress
        End Get
        Set(ByVal value As String)
            _hostIpAddress = value
        End Set
    End Property

    <Category("Host"),
    Description("TCP port for communication"),
    DefaultValue(9670)>
    Public Property HostPort() As Integer
        Get
            Return _hostPort
        End Get
        Set(ByVal value As Integer)
            _hostPort = value
        End Set
    End Property

    ''' <summary>
    ''' The default is exactly 32 characters (4 for the first group with its semicolon, 7 for the
    ''' second, 9 for the dotted group, 12 for the digit group) and holds four semicolons; the
    ''' setter enforces neither limit, so a longer or differently delimited value is stored as
    ''' given.
    ''' </summary>
    <Category("DeviceAttributes"),
     Description("VendorInfoExtended can be max 32 characters long. All four delimiters are mandatory."),
     DefaultValue("BBS;Retail;02.13.01;57807343803;")>
    Public Property VendorInfoExtended() As String
        Get
            Return _vendorInfoExtended
        End Get
        Set(ByVal value As String)
            _vendorInfoExtended = value
        End Set
    End Property

    ''' <summary>
    ''' Held as an Integer even though the description gives the field a one-byte length; values
    ''' above 255 are not rejected here.
    ''' </summary>
    <Category("DeviceAttributes"),
    Description("Nb length of this field is 1 byte, should be set from ECR "),
    DefaultValue(0)>
    Public Property CutterSupport() As Integer
        Get
            Return _cutterSupport
        End Get
        Set(ByVal value As Integer)
            _cutterSupport = value
        End Set
    End Property

    ''' <summary>
    ''' Widths are plain counts with no bounds in this class; zero or negative values are stored
    ''' unchanged.
    ''' </summary>
    <Category("DeviceAttributes"),
    Description("Should be set from ECR"),
    DefaultValue(24)>
    Public Property PrinterWidth() As Integer
        Get
            Return _printerWidth
        End Get
        Set(ByVal value As Integer)
            _printerWidth = value
        End Set
    End Property

    <Category("DeviceAttributes"),
    Description("Should be set from ECR"),
    DefaultValue(20)>
    Public Property DisplayWidth() As Integer
        Get
            Return _displayWidth
        End Get
        Set(ByVal value As Integer)
            _displayWidth = value
        End Set
    End Property

    <Category("DeviceAttributes"),
    Description("IndicateEotTransaction is used to send the flag OP3 in Device Attribute. 1 = makes the Local Mode to set a flag for Offline Transactions."),
    DefaultValue(1)>
    Public Property IndicateEotTransaction() As Integer
        Get
            Return _indicateEotTransaction
        End Get
        Set(ByVal value As Integer)
            _indicateEotTransaction = value
        End Set
    End Property

    <Category("DeviceAttributes"),
    Description("Is used to enable automatic Customer Info retreival in the terminal."),
    DefaultValue(0)>
    Public Property AutoGetCustomerInfo() As Integer
        Get
            Return _autoGetCustomerInfo
        End Get
        Set(ByVal value As Integer)
            _autoGetCustomerInfo = value
        End Set
    End Property

    <Category("DeviceAttributes"),
    Description("Is used to signal that the terminal is reday for a new transaction."),
    DefaultValue(0)>
    Public Property TerminalReady() As Integer
        Get
            Return _terminalReady
        End Get
        Set(ByVal value As Integer)
            _terminalReady = value
        End Set
    End Property

    <Category("DeviceAttributes"),
    Description("Will enable the Display Text with Unique Text ID."),
    DefaultValue(0)>
    Public Property UseDisplayTextID() As Integer
        Get
            Return _useDisplayTextID
        End Get
        Set(ByVal value As Integer)
            _useDisplayTextID = value
        End Set
    End Property

    <Category("DeviceAttributes"),
    Description("Will enable the terminal to send all LocalModeFields (after stan_auth)."),
    DefaultValue(0)>
    Public Property UseExtendedLocalMode() As Integer
        Get
            Return _useExtendedLocalMode
        End Get
        Set(ByVal value As Integer)
            _useExtendedLocalMode = value
        End Set
    End Property

    ''' <summary>
    ''' Levels are ordered so each higher number adds to what the lower ones cover, as the
    ''' TraceLevel description lists; LOG_ALWAYS is the default passed when the field is seeded.
    ''' </summary>
    Public Enum TraceLevelEnum As Integer
        LOG_NEVER = 0
        LOG_ERR = 1
        LOG_TRACE = 2
        LOG_DEBUG = 3
        LOG_ALWAYS = 4
    End Enum

End Class
