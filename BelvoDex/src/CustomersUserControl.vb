' Declares a customer display control: the outgoing events it raises to its host, the fixed
' message texts, a ten-second timer and the shared state for undo, focus, field and value tables,
' and the photo location. The constructor builds the designer controls and applies the 2011 theme
' when that flag is set. It then sizes the grid and tab control to the rounded panel and attaches
' the photo tooltip. Finally, it shows or hides tabs and locks input fields according to which
' licensed application is present.
Imports System.Timers
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class CustomersUserControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BankAccountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BankTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DirectDebitTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MemberEndDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MemberStartDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SexTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents NotWantSmsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AddressLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents NavSalesOrderFilterGrid As BelvoDex.FilterGrid

    ' Interface variables
    Private myIsInProgress As Boolean = True
    Public Event CancelChanges As CancelChangesEventHandler
    Public Event IsInEditMode As IsInEditModeEventHandler
    Public Event CustomersEnable As CustomersEnableEventHandler
    Public Event SetSaveButton As SetSaveButtonEventHandler
    Public Event SelectionChanged As SelectionChangedEventHandler

    Public Event OrderSelected As OrderSelectedEventHandler
    Public Event OrderSelectedList As OrderSelectedListEventHandler

    Public Event NavFetchSalesOrderToGrid As NavFetchSalesOrderToGridEventHandler
    Public Event NavSalesOrderSelected As NavSalesOrderSelectedEventHandler

    ' Constants
    Private myChangedMessage As String = "Tryck spara eller spara inte för att ångra dina ändringar."
    Private myUndoChangesMessage As String = "Dina ändringar sparas inte!"
    Private mySyncMessage As String = "Kunden har uppdaterats i Visma Administration."
    ''' <summary>
    ''' The interval is 10000 ms, so Elapsed fires ten seconds after the timer is started.
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread unless SynchronizingObject is
    ''' set, so a handler that touches controls must marshal back to the UI thread.
    ''' </summary>
    Private WithEvents SyncMessageTimer As New System.Timers.Timer(10000)
    Private myUndoDataRow As DataRow = Nothing
    Private myLastFocuesControl As Control = Nothing
    Private myFieldTable As DataTable = Nothing
    Private myValueTable As DataTable = Nothing

    ''' <summary>
    ''' Field initializers run after MyBase.New and before the rest of the constructor body, so this
    ''' holds the current user's Pictures folder from the moment the control is created.
    ''' </summary>
    Private myImagePath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
    Private myImageFileName As String = ""

    Private myUltraToolTipManager As New Infragistics.Win.UltraWinToolTip.UltraToolTipManager

    Private Property ID As Integer

#Region "  Construction"
    ''' <summary>
    ''' Any exception is caught and passed to ErrorHandler, so the control is still created. Setup
    ''' steps after the failing one are skipped, which can leave layout or license restrictions
    ''' unapplied.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        MyBase.New()

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            ' Overrides default appearance
            Me.BackColor = Color.Transparent
            Me.BorderStyle = System.Windows.Forms.BorderStyle.None
            ' Theme styling copies the caption colours onto both heading labels so they match the
            ' 28-pixel caption strip.
            If Theeme2011 Then
                RoundedUltraPanel.Appearance = RoundedWhitePanelApprearance
                With SplitContainerNameHeadingLabel
                    .Height = 28
                    .BackColor = CaptionApprearance.BackColor
                End With
                NameHeadingLabel.ForeColor = CaptionApprearance.ForeColor
                MessageLabel.ForeColor = CaptionApprearance.ForeColor
                With Me.InfoUltraGroupBox
                    .Appearance = GroupBoxAppearance
                    .ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Default
                End With
            End If

            'Align controls
            Me.FilterGrid.Left = 0
            ' The grid is made 3 pixels wider than the panel and filled from its Top to the
            ' panel's bottom. For example, a panel 400 high with the grid Top at 40 gives a grid
            ' height of 360.
            Me.FilterGrid.Width = RoundedUltraPanel.Width + 3
            Me.FilterGrid.Height = (RoundedUltraPanel.Height - Me.FilterGrid.Top)

            Dim myUltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
            myUltraToolTipInfo.ToolTipText = "Högerklicka för att ändra eller ta bort bild"

            Me.myUltraToolTipManager.SetUltraToolTip(PhotoUltraPictureBox, myUltraToolTipInfo)

            ' Change location of Tab list
            With Me.UltraTabControl1
                ' The tab strip starts 2 pixels left of the panel edge and is 6 pixels wider, so
                ' it overhangs both sides and sits under the 28-pixel heading.
                .Location = New Point(-2, 28)
                .Width = RoundedUltraPanel.Width + 6
                ' The economic and Fields tabs are hidden in every license case, because no later
                ' branch makes them visible again.
                .Tabs("economic").Visible = False
            End With
            Me.UltraTabControl1.Tabs("Fields").Visible = False

            With Me.OrderFilterGrid
                .HideFilterComboBox()
                .HideFilterSearch()
            End With

            ' When license info exists, the Orders, member and NAV2015 tabs are hidden first and
            ' at most one branch shows one of them again. The ElseIf chain means only the first
            ' matching app counts, checked in the order VBS, VISMAADMIN, NAV2015, MEMBER,
            ' VISMANET. Without license info, the tabs keep their designer visibility.
            If Not IsNothing(Globals.LicenseInfo) Then
                Me.UltraTabControl1.Tabs("Orders").Visible = False
                Me.UltraTabControl1.Tabs("member").Visible = False
                Me.UltraTabControl1.Tabs("NAV2015").Visible = False

                ' Under VBS, identity, contact and notes fields become read-only and the address
                ' link and SMS checkbox are disabled, so the customer can only be viewed here.
                If (Globals.LicenseInfo.IsAppPresent("VBS")) Then
                    Me.AddressLinkLabel.Enabled = False
                    Me.NameTextBox.ReadOnly = True
                    Me.AddressCheckerTextBox1.ReadOnly = True
                    Me.NumberTextBox.ReadOnly = True
                    Me.CorporateNumberTextBox.ReadOnly = True
                    Me.PhoneTextBox.ReadOnly = True
                    Me.ReferenceTextBox.ReadOnly = True
                    Me.MobileTextBox.ReadOnly = True
                    Me.EmailTextBox.ReadOnly = True
                    Me.NotesTextBox.ReadOnly = True
                    Me.NotWantSmsCheckBox.Enabled = False
                ElseIf (Globals.LicenseInfo.IsAppPresent("VISMAADMIN")) Then
                    Me.NumberTextBox.ReadOnly = True
                    Me.UltraTabControl1.Tabs("Orders").Visible = True
                ElseIf (Globals.LicenseInfo.IsAppPresent("NAV2015")) Then
                    Me.MobileTextBox.Visible = False
                    ' The registry lookup falls back to "2013" when no Version value is stored.
                    ' The reference box is hidden only when the stored value is exactly "365 BC".
                    If (Core.Tools.GetRegistryValue("Version", "2013", "Integration\Dynamics NAV\Connection", "BelvoDex") = "365 BC") Then
                        Me.ReferenceTextBox.Visible = False
                    End If
                    Me.NotWantSmsCheckBox.Visible = False
                    Me.UltraTabControl1.Tabs("NAV2015").Visible = True
                ElseIf (Globals.LicenseInfo.IsAppPresent("MEMBER")) Then
                    Me.UltraTabControl1.Tabs("member").Visible = True
                ElseIf (Globals.LicenseInfo.IsAppPresent("VISMANET")) Then

                    Me.UltraTabControl1.Tabs("note").Visible = False
                    Me.MessageLabel.Text = ""
                    Me.AddressLinkLabel.Enabled = False
                    Me.NotWantSmsCheckBox.Visible = False
                    Me.PhotoUltraPictureBox.Visible = False

                    Me.NameTextBox.ReadOnly = True
                    Me.AddressCheckerTextBox1.ReadOnly = True
                    Me.NumberTextBox.ReadOnly = True
                    Me.CorporateNumberTextBox.ReadOnly = True
                    Me.PhoneTextBox.ReadOnly = True
                    Me.ReferenceTextBox.ReadOnly = True
                    Me.MobileTextBox.ReadOnly = True
                    Me.EmailTextBox.ReadOnly = True
                    Me.InfoUltraGroupBox.Visible = False
                End If
            End If

            DebugLogg("CustomersUserControl.New")

        Catch ex As Exception
            ErrorHandler(ex, "CustomersUserControl.New")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Starts False for every new control instance, so any one-time order grid setup that checks
    ''' this flag runs the first time it is reached.
    ''' </summary>
    Private HasInitlizeOrderFilterGrid As Boolean = False
    ''' <summary>
    ''' Stays Nothing until it is assigned, so code reading it must handle the empty case.
    ''' </summary>
    Friend NavSalesOrderTable As DataTable = Nothing
End Class
