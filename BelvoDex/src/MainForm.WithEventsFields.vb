' Declares the WithEvents fields of the main form, which also implements the BAXI terminal event
' interface and the plugin host interface. The fields hold payment terminal clients, serial
' devices, child controls, dialogs and timers. Because they are WithEvents, any method of the
' class with a Handles clause on a field is attached when a value is assigned, and detached when
' the field is reassigned or set to Nothing. Only the barcode reader, customer display and plugin
' manager are created with the form; the rest stay Nothing until assigned.
Imports Microsoft.VisualBasic.Logging
Imports System.Threading
Imports BelvoDex.Design
Imports VB = Microsoft.VisualBasic
Imports BelvoDex.Plugins
Imports BelvoDex.Integration
Imports System.Timers
Imports BelvoDex.CashGuard
Imports WinForms = System.Windows.Forms

Imports Infragistics.Win.UltraWinNumericEditor
Imports Infragistics.Win
Imports BelvoDex.Framework.Bpti

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements BBS.BAXI.IBaxiEvents
    Implements BelvoDex.Plugins.IPluginHost
    Private WithEvents bptiTerminal As BelvoDex.Xenta.Emv.Client

    Private WithEvents BamboraTerminal As BelvoDex.Bambora.Core

    Private WithEvents wwStatisticsDateUltraCalendarCombo As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Private WithEvents wwStatisticsMeetingNumberUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Private WithEvents myNumPadUserControl As BelvoDex.NumPadUserControl
    ''' <summary>
    ''' Created along with the form and public, so code outside the form can reach the port; it is
    ''' never Nothing unless reassigned.
    ''' </summary>
    Public WithEvents myBarCodeScannerSerialPort As New BelvoDex.Pos.BarCodeReaderSerialPort
    Public WithEvents myCustomerDisplaySerialPort As New BelvoDex.Pos.CustomerDisplaySerialPort

    Private WithEvents myExternalDisplayForm As BelvoDex.ExternalDisplayForm
    Private WithEvents myBaxiSettingsUserControl As BelvoDex.BaxiSettingsUserControl
    ''' <summary>
    ''' Elapsed is raised on a thread-pool thread unless SynchronizingObject is set, so handlers
    ''' that touch controls need to marshal to the UI thread.
    ''' </summary>
    Private WithEvents myBaxiDisplayTimer As System.Timers.Timer
    Private WithEvents mySettingsSamportUserControl As BelvoDex.SamportSettingsUserControl
    ''' <summary>
    ''' The work of a System.Threading.Timer runs in the callback given at construction, on a
    ''' thread-pool thread rather than the UI thread.
    ''' </summary>
    Private WithEvents wwSendReciptsTimer As System.Threading.Timer
    Private WithEvents transferDataTimer As System.Threading.Timer
    Private WithEvents myRefreshArticlesTimer As System.Threading.Timer


    ''' <summary>
    ''' Created with the form, so plugins have a manager from the start.
    ''' </summary>
    Public WithEvents MainPluginManager As New PluginManager

    Private WithEvents KioskIdleTimer As System.Threading.Timer
    Private WithEvents kioskSettingsDialog As KioskSettingsDialog
    Private WithEvents ClockCloseTimer As System.Threading.Timer
    Private WithEvents ClockOpenTimer As System.Threading.Timer
    Private WithEvents myBongTabUserControl As BongTabUserControl
    Private WithEvents myBongTabFlashTimer As System.Threading.Timer
    Private WithEvents myBongRefreshTimer As System.Threading.Timer
    Private WithEvents myPinchosBongTabUserControl As PinchosBongTabUserControl2
    Private WithEvents myPinchosBongRefreshTimer As System.Threading.Timer
    Private WithEvents myHistoryTabUserControl As HistoryReciptUserControl
    Private WithEvents myCustomersUserControl As CustomersUserControl

    Private WithEvents myVismaCreateOrderGuideDialog As VismaCreateOrderGuideDialog
    Private WithEvents ReceiptControl As ReceiptUserControl1

    Private WithEvents myFlashFileTabInRedTimer As System.Threading.Timer

    Private WithEvents InfoUserControl As FileInfoPageUserControl

End Class
