Imports BBS.BAXI

''' <summary>
''' The till's handle on the Nets BAXI card terminal: a BaxiCtrl (New BaxiCtrl is stored here directly) with the
''' settings, commands and events the till uses passed through to it.
''' </summary>
Public Class BaxiTerminal

    ''' <summary>
    ''' Every event, command and setting below passes through to this control, and the class keeps
    ''' no other state.
    ''' </summary>
    Private ReadOnly myCtrl As BaxiCtrl

    ''' <summary>
    ''' The control is stored as given. Only the conversion operator below maps Nothing to Nothing.
    ''' </summary>
    Public Sub New(ctrl As BaxiCtrl)
        myCtrl = ctrl
    End Sub

    ''' <summary>
    ''' Widening lets a BaxiCtrl be used wherever a BaxiTerminal is expected, without a cast. Each
    ''' conversion makes a new wrapper, so converting the same control twice gives two distinct
    ''' objects that share one control.
    ''' </summary>
    Public Shared Widening Operator CType(ctrl As BaxiCtrl) As BaxiTerminal
        Return If(ctrl Is Nothing, Nothing, New BaxiTerminal(ctrl))
    End Operator

    ''' <summary>
    ''' Gives callers the control itself, for anything this class does not pass through.
    ''' </summary>
    Public ReadOnly Property Control As BaxiCtrl
        Get
            Return myCtrl
        End Get
    End Property

#Region "Events"
    ''' <summary>
    ''' The handlers are kept on the control, not here, so the control calls them with its own
    ''' sender. The RaiseEvent block is empty, so this class never raises the event itself. A
    ''' handler added through one wrapper can be removed through another wrapper of the same
    ''' control.
    ''' </summary>
    Public Custom Event OnDisplayText As DisplayTextEventHandler
        AddHandler(value As DisplayTextEventHandler)
            AddHandler myCtrl.OnDisplayText, value
        End AddHandler
        RemoveHandler(value As DisplayTextEventHandler)
            RemoveHandler myCtrl.OnDisplayText, value
        End RemoveHandler
        RaiseEvent(sender As Object, args As DisplayTextEventArgs)
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Error reports from the control go straight to the subscribed handlers, the same way as
    ''' OnDisplayText.
    ''' </summary>
    Public Custom Event OnError As BaxiErrorEventHandler
        AddHandler(value As BaxiErrorEventHandler)
            AddHandler myCtrl.OnError, value
        End AddHandler
        RemoveHandler(value As BaxiErrorEventHandler)
            RemoveHandler myCtrl.OnError, value
        End RemoveHandler
        RaiseEvent(sender As Object, args As BaxiErrorEventArgs)
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Local mode data from the terminal is passed through unchanged.
    ''' </summary>
    Public Custom Event OnLocalMode As LocalModeEventHandler
        AddHandler(value As LocalModeEventHandler)
            AddHandler myCtrl.OnLocalMode, value
        End AddHandler
        RemoveHandler(value As LocalModeEventHandler)
            RemoveHandler myCtrl.OnLocalMode, value
        End RemoveHandler
        RaiseEvent(sender As Object, args As LocalModeEventArgs)
        End RaiseEvent
    End Event

    ''' <summary>
    ''' The print text from the control goes to the subscribers, who decide where the slip is
    ''' printed.
    ''' </summary>
    Public Custom Event OnPrintText As PrintTextEventHandler
        AddHandler(value As PrintTextEventHandler)
            AddHandler myCtrl.OnPrintText, value
        End AddHandler
        RemoveHandler(value As PrintTextEventHandler)
            RemoveHandler myCtrl.OnPrintText, value
        End RemoveHandler
        RaiseEvent(sender As Object, args As PrintTextEventArgs)
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Standard responses are passed on to the subscribers as StdRspReceivedArgs.
    ''' </summary>
    Public Custom Event OnStdRsp As StdRspReceivedEventHandler
        AddHandler(value As StdRspReceivedEventHandler)
            AddHandler myCtrl.OnStdRsp, value
        End AddHandler
        RemoveHandler(value As StdRspReceivedEventHandler)
            RemoveHandler myCtrl.OnStdRsp, value
        End RemoveHandler
        RaiseEvent(sender As Object, args As StdRspReceivedArgs)
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Subscribing here subscribes on the control directly, with no buffering in between.
    ''' </summary>
    Public Custom Event OnTerminalReady As TerminalReadyEventHandler
        AddHandler(value As TerminalReadyEventHandler)
            AddHandler myCtrl.OnTerminalReady, value
        End AddHandler
        RemoveHandler(value As TerminalReadyEventHandler)
            RemoveHandler myCtrl.OnTerminalReady, value
        End RemoveHandler
        RaiseEvent(sender As Object, args As TerminalReadyEventArgs)
        End RaiseEvent
    End Event

    ''' <summary>
    ''' TLD data, like every event here, is neither filtered nor copied by this wrapper.
    ''' </summary>
    Public Custom Event OnTLDReceived As TLDReceivedEventHandler
        AddHandler(value As TLDReceivedEventHandler)
            AddHandler myCtrl.OnTLDReceived, value
        End AddHandler
        RemoveHandler(value As TLDReceivedEventHandler)
            RemoveHandler myCtrl.OnTLDReceived, value
        End RemoveHandler
        RaiseEvent(sender As Object, args As TLDReceivedArgs)
        End RaiseEvent
    End Event
#End Region

#Region "Commands"
    ''' <summary>
    ''' Each command returns the control's Integer result unchanged, and this class never reads that
    ''' result.
    ''' </summary>
    Public Function Open() As Integer
        Return myCtrl.Open()
    End Function

    Public Function Close() As Integer
        Return myCtrl.Close()
    End Function

    ''' <summary>
    ''' The amount arguments reach the control as they are, with no checks here.
    ''' </summary>
    Public Function TransferAmount(args As TransferAmountArgs) As Integer
        Return myCtrl.TransferAmount(args)
    End Function

    ''' <summary>
    ''' Administration commands are passed through the same way as TransferAmount.
    ''' </summary>
    Public Function Administration(args As AdministrationArgs) As Integer
        Return myCtrl.Administration(args)
    End Function
#End Region

#Region "Settings"
    ''' <summary>
    ''' Each setting reads and writes the control's property directly. A value read back is whatever
    ''' the control now holds, so there is no cached copy to keep in step.
    ''' </summary>
    Public Property BaudRate As Integer
        Get
            Return myCtrl.BaudRate
        End Get
        Set(value As Integer)
            myCtrl.BaudRate = value
        End Set
    End Property

    ''' <summary>
    ''' The port is a number: the settings page stores "COM3" as 3, and that is the value this
    ''' property takes.
    ''' </summary>
    Public Property ComPort As Integer
        Get
            Return myCtrl.ComPort
        End Get
        Set(value As Integer)
            myCtrl.ComPort = value
        End Set
    End Property

    Public Property PowerCycleCheck As Integer
        Get
            Return myCtrl.PowerCycleCheck
        End Get
        Set(value As Integer)
            myCtrl.PowerCycleCheck = value
        End Set
    End Property

    Public Property TidSupervision As Integer
        Get
            Return myCtrl.TidSupervision
        End Get
        Set(value As Integer)
            myCtrl.TidSupervision = value
        End Set
    End Property

    ''' <summary>
    ''' This is an Integer, while BaxiProperties holds a TraceLevelEnum. Passing LOG_ALWAYS means
    ''' giving its number, 4.
    ''' </summary>
    Public Property TraceLevel As Integer
        Get
            Return myCtrl.TraceLevel
        End Get
        Set(value As Integer)
            myCtrl.TraceLevel = value
        End Set
    End Property

    ''' <summary>
    ''' The path is passed to the control as given. This class creates no folder and checks nothing
    ''' about it.
    ''' </summary>
    Public Property LogFilePath As String
        Get
            Return myCtrl.LogFilePath
        End Get
        Set(value As String)
            myCtrl.LogFilePath = value
        End Set
    End Property

    Public Property LogFilePrefix As String
        Get
            Return myCtrl.LogFilePrefix
        End Get
        Set(value As String)
            myCtrl.LogFilePrefix = value
        End Set
    End Property

    ''' <summary>
    ''' Any string is passed on, in the same way that BaxiProperties stores any string.
    ''' </summary>
    Public Property HostIpAddress As String
        Get
            Return myCtrl.HostIpAddress
        End Get
        Set(value As String)
            myCtrl.HostIpAddress = value
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is passed through, with no range check here.
    ''' </summary>
    Public Property HostPort As Integer
        Get
            Return myCtrl.HostPort
        End Get
        Set(value As Integer)
            myCtrl.HostPort = value
        End Set
    End Property

    ''' <summary>
    ''' The string goes to the control as it is. The 32-character default in BaxiProperties is the
    ''' one shown for reference.
    ''' </summary>
    Public Property VendorInfoExtended As String
        Get
            Return myCtrl.VendorInfoExtended
        End Get
        Set(value As String)
            myCtrl.VendorInfoExtended = value
        End Set
    End Property

    Public Property CutterSupport As Integer
        Get
            Return myCtrl.CutterSupport
        End Get
        Set(value As Integer)
            myCtrl.CutterSupport = value
        End Set
    End Property

    Public Property PrinterWidth As Integer
        Get
            Return myCtrl.PrinterWidth
        End Get
        Set(value As Integer)
            myCtrl.PrinterWidth = value
        End Set
    End Property

    Public Property DisplayWidth As Integer
        Get
            Return myCtrl.DisplayWidth
        End Get
        Set(value As Integer)
            myCtrl.DisplayWidth = value
        End Set
    End Property

    ''' <summary>
    ''' The value goes to the control as given, so 0 and 1 are not enforced here either.
    ''' </summary>
    Public Property IndicateEotTransaction As Integer
        Get
            Return myCtrl.IndicateEotTransaction
        End Get
        Set(value As Integer)
            myCtrl.IndicateEotTransaction = value
        End Set
    End Property

    Public Property AutoGetCustomerInfo As Integer
        Get
            Return myCtrl.AutoGetCustomerInfo
        End Get
        Set(value As Integer)
            myCtrl.AutoGetCustomerInfo = value
        End Set
    End Property

    Public Property TerminalReady As Integer
        Get
            Return myCtrl.TerminalReady
        End Get
        Set(value As Integer)
            myCtrl.TerminalReady = value
        End Set
    End Property

    Public Property UseDisplayTextID As Integer
        Get
            Return myCtrl.UseDisplayTextID
        End Get
        Set(value As Integer)
            myCtrl.UseDisplayTextID = value
        End Set
    End Property

    ''' <summary>
    ''' This is the last pass-through setting, forwarded like the others with no state of its own.
    ''' </summary>
    Public Property UseExtendedLocalMode As Integer
        Get
            Return myCtrl.UseExtendedLocalMode
        End Get
        Set(value As Integer)
            myCtrl.UseExtendedLocalMode = value
        End Set
    End Property
#End Region

End Class
