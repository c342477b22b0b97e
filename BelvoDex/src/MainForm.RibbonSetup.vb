Imports System.Threading
Imports System.Drawing.Drawing2D
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinSchedule
Imports Infragistics.Win.UltraWinTabbedMdi
Imports BelvoDex.CashInterface
Imports BelvoDex.Design
Imports BelvoDex.Framework.UI.Images
Imports BelvoDex.Plugins
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.Win.UltraWinToolbars
Imports BelvoDex.Core.Tools
Imports BelvoDex.Pos
Imports BelvoDex.Common
Imports BelvoDex.iPhone
Imports BBS.BAXI

Partial Public Class MainForm
   Inherits System.Windows.Forms.Form
   Implements IBaxiEvents
   Implements IPluginHost

   ''' <summary>
   ''' Builds the whole ribbon in one pass on UltraToolbarsManager1. It adds the option sets first,
   ''' then every root tool through CreateButtonTool and CreateStateButtonTool, then the popup
   ''' menus, then the tabs and groups, and last the optional creation filter. The order matters: a
   ''' state button looks up its option set by key, and every AddTool call names a root tool, so
   ''' each key has to be registered before anything refers to it. Tools go into the manager under
   ''' fixed keys, so a second run would try to register the same keys again.
   ''' </summary>
   Private Sub InitializeRibbon()
      WriteConsole("")

      ' Everything runs inside one Try. If any step throws, for example a lookup by a key that was
      ' never added, the rest of the method is skipped. Every tab, group and tool after that point
      ' is then missing, while the ones built earlier stay in place.
      Try

         ' Manager-wide settings are applied before any tool exists, so every tool and tab created
         ' below is drawn with them.
         With UltraToolbarsManager1
            ' Office2016 style with the older compatibility mode off. Flat mode is turned on
            ' below.
            .Style = ToolbarStyle.Office2016
            .Office2007UICompatibility = False

            ' With the ribbon turned on, the tabs and groups built further down become the visible
            ' surface of the manager.
            .Ribbon.Visible = True
            ' Menu entries use their large images. Most CashGuard, Xenta and Bambora entries below
            ' are created with Nothing as the small image, so inside their popup menus they show
            ' the large image they were given.
            .UseLargeImagesOnMenu = True
            .Ribbon.FileMenuStyle = FileMenuStyle.Default
            ' A stored False does not hide tooltips. It switches them to balloon style. The
            ' default passed in is True.
            If My.Computer.Registry.GetValue(RegistryKeyName & "\Cash", "ShowToolbarToolTip", True) = False Then .ToolTipDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolTipDisplayStyle.BalloonTip
            ' This sets the base font for every ribbon tab caption. The tab defined further down
            ' overrides it with its own font.
            .Ribbon.TabSettings.Appearance.FontData.SizeInPoints = 12
            .UseFlatMode = DefaultableBoolean.True
         End With

         ' Option sets must exist before any state button that looks them up with
         ' OptionSets("key") further down. The first argument lets every button in a set be up at
         ' once. Inside a set, at most one button is down, and pressing one releases the others.
         UltraToolbarsManager1.OptionSets.Add(True, "Functions")
         ' Of the sets added in this block, only four end up shared by several buttons: Functions
         ' (two buttons), ChartType (nine), Valnonia.BongFilter (four) and tabHistory.Today
         ' (four). Each of the other sets receives exactly one state button further down, so it
         ' works as an independent on/off toggle rather than as a choice among buttons.
         UltraToolbarsManager1.OptionSets.Add(True, "EuroMode")
         UltraToolbarsManager1.OptionSets.Add(True, "Settings")
         UltraToolbarsManager1.OptionSets.Add(True, "ChartType")
         UltraToolbarsManager1.OptionSets.Add(True, "Chart3D")
         UltraToolbarsManager1.OptionSets.Add(True, "History.ShowPane")
         UltraToolbarsManager1.OptionSets.Add(True, "Valnonia.ShowBong")
         UltraToolbarsManager1.OptionSets.Add(True, "Valnonia.BongFilter")
         ' The two CashGuard sets are separate from the Xenta set. Pressing or releasing the
         ' card-terminal connect button therefore never changes either CashGuard button, and the
         ' reverse also holds.
         UltraToolbarsManager1.OptionSets.Add(True, "Xenta.Active")
         UltraToolbarsManager1.OptionSets.Add(True, "CashGuard.Active")
         UltraToolbarsManager1.OptionSets.Add(True, "CashGuard.Online")
         ' References to these two sets are kept once they exist. They have to be taken after the
         ' Add calls, because a lookup by key only finds sets that are already added.
         myValnoniaBongFilterOptionSet = UltraToolbarsManager1.OptionSets("Valnonia.BongFilter")
         ' Like myValnoniaBongFilterOptionSet, this field holds the set object itself, so the set
         ' can be reached without repeating the key string.
         myChartTypeOptionSet = UltraToolbarsManager1.OptionSets("ChartType")
         ' These four sets are added after the two references above. That order works because each
         ' set is only looked up by key later, when its state buttons are created.
         UltraToolbarsManager1.OptionSets.Add(True, "Screen")
         UltraToolbarsManager1.OptionSets.Add(True, "Stat.ZalneRia")
         UltraToolbarsManager1.OptionSets.Add(True, "tabHistory.Today")
         UltraToolbarsManager1.OptionSets.Add(True, "tabArticle.Filter")

         ' Global tools
         CreateButtonTool("VersionHistory", "Nyheter", My.Resources.newspaper_16, My.Resources.newspaper_32, True, Shortcut.None, "Visar information om nyheter och ändringar i den här och tidigare versioner", True)
         ' Each CreateButtonTool call registers one root tool under the key given first. That key
         ' is the name the menus and ribbon groups below pass to AddTool, so it has to be unique
         ' and spelled the same in both places. The tool just before this one passes fixed Swedish
         ' text, while this one and the next ones pass resource keys through Translate. Images
         ' come in pairs looked up by name: a 16px one in the small slot and a 32px one in the
         ' large slot.
         CreateButtonTool("tabFile.New", Translate("ButtonTool_Caption_ClientGuide"), Image.GetImageByName("office_building_16px"), Image.GetImageByName("office_building_32px"), True, Shortcut.None, Translate("ButtonTool_ToolTip_ClientGuide"), True)
         CreateButtonTool("BackupButtonTool", Translate("ButtonTool_Caption_BackupGuide"), Image.GetImageByName("shield_new_16px"), Image.GetImageByName("shield_new_32px"), True, Shortcut.None, Translate("ButtonTool_ToolTip_BackupGuide"), True)
         CreateButtonTool("Manual", Translate("ButtonTool_Caption_Manual"), My.Resources.book_blue_open2_16x16, My.Resources.book_blue_open2_32x32, True, Shortcut.None, Translate("ButtonTool_ToolTip_Manual"), True)
         ' The X and Z report buttons share one image pair, so only their keys and translated
         ' captions tell them apart. Both end up in the history tab's print group.
         CreateButtonTool("tabFile.PrintXSlip", Translate("ButtonTool_Caption_PrintXreport"), Image.GetImageByName("scroll2_16px"), Image.GetImageByName("scroll2_32px"), True, Shortcut.None, Translate("ButtonTool_ToolTip_PrintXreport"), True)
         CreateButtonTool("tabFile.PrintZSlip", Translate("ButtonTool_Caption_PrintZreport"), Image.GetImageByName("scroll2_16px"), Image.GetImageByName("scroll2_32px"), True, Shortcut.None, Translate("ButtonTool_ToolTip_PrintZreport"), True)
         ' This tool sits in the history tab's print group, next to the two report buttons above.
         CreateButtonTool("tabFile.PrintHistory", Translate("ButtonTool_Caption_History"), Image.GetImageByName("history_16px"), Image.GetImageByName("history_32px"), True, Shortcut.None, Translate("ButtonTool_ToolTip_History"), True)
         ' The settings toggle has its own option set, and a reference to it is kept in a field.
         mySettingsStateButtonTool = CreateStateButtonTool("tabFile.Settings", Translate("StateButtonTool_Caption_Settings"), UltraToolbarsManager1.OptionSets("Settings"), False, "ShowSettings", Image.GetImageByName("registry_16px"), Image.GetImageByName("registry_32px"), Translate("StateButtonTool_ToolTip_Settings"), Shortcut.None, True)
         ' Kiosk and Clock share the same images and tooltip text, so in the home tab's common
         ' group only the caption tells them apart.
         CreateButtonTool("Kiosk", "Kioskläge", My.Resources.atm_16px, My.Resources.atm_32px, True, Shortcut.None, "Sätter kassan i ett låst läge för självskanning.", False)
         CreateButtonTool("Clock", "Clock kiosk", My.Resources.atm_16px, My.Resources.atm_32px, True, Shortcut.None, "Sätter kassan i ett låst läge för självskanning.", False)
         ' This shares the "Functions" option set with tabHome.PriceQuestion, so design mode and
         ' price-question mode exclude each other. Pressing one releases the other.
         myDesignStateButtonTool = CreateStateButtonTool("tabFile.DesignClick", Translate("StateButtonTool_Caption_ChangeButton"), UltraToolbarsManager1.OptionSets("Functions"), False, "function", Image.GetImageByName("monitor_brush_16px"), Image.GetImageByName("monitor_brush_32px"), Translate("StateButtonTool_ToolTip_ChangeButton"), Shortcut.None, True)

         ' tabFile.Import is placed in two groups: the file tab's tools group and the articles
         ' tab's tools group. Both buttons raise the same key.
         CreateButtonTool("tabFile.Import", Translate("ButtonTool_Caption_ImportExport"), Image.GetImageByName("data_into_16px"), Image.GetImageByName("data_into_32px"), True, Shortcut.None, Translate("ButtonTool_ToolTip_ImportExport"), True)
         ' The same 32-pixel image is used for both sizes.
         CreateButtonTool("PluginManagerDialog", Translate("ButtonTool_Caption_PluginManager"), My.Resources.components_32x32, My.Resources.components_32x32, True, Shortcut.None, Translate("ButtonTool_ToolTip_PluginManager"), True)

         ' The three ww tools end up in different places. wwMeeting and wwMemberCard go to the
         ' home tab's common group, and wwGetData goes to the file tab's tools group.
         CreateButtonTool("wwMeeting", "Öppna möte", My.Resources.graduate_16x16, My.Resources.graduate_32x32, True, Shortcut.None, "Öppnar och visar mötesinformation", False)
         ' Unlike the tools around it, wwMemberCard is passed False as its fifth argument.
         CreateButtonTool("wwMemberCard", "Medlemskort", My.Resources.barcode16x16, My.Resources.barcode_32x32, False, Shortcut.None, "Läs av och registrera medlemskort", False)
         ' The same 48-pixel image is passed for both the small and the large slot.
         CreateButtonTool("wwGetData", "Synkronisera", My.Resources.documents_exchange_48x48, My.Resources.documents_exchange_48x48, True, Shortcut.None, "Hämta och skicka data till webbportalen", False)

         ' CashGuard tools
         CreateButtonTool("CashGuard.Change", "Växla", Nothing, My.Resources.components_32x32, False, Shortcut.None, "Betalar ut växel på ilagda pengar.", True)
         ' This and the other CashGuard action tools get Nothing as the small image and only a
         ' large one. They are placed only in CashGuardMenu, where the large image is shown
         ' because UseLargeImagesOnMenu is set at the top.
         CreateButtonTool("CashGuard.RegretLastNote", "Ångra senaste sedeln", Nothing, My.Resources.delete_48px, False, Shortcut.None, "Ånga och mata ut senaste sedeln och alla mynt tillbaka till kunden.", True)
         CreateButtonTool("CashGuard.RegretAll", "Ångra sedlar och mynt", Nothing, My.Resources.delete_48px, False, Shortcut.None, "Ånga och mata ut alla sedlar och mynt tillbaka till kunden.", True)
         ' There is one button per unreadable note value. The number at the end of each key is the
         ' amount in its caption, for example CashGuard.500 for a 500 kr note. All six note
         ' buttons share one image.
         CreateButtonTool("CashGuard.1000", "Oläslig 1000 kr", Nothing, My.Resources.money_32x32, False, Shortcut.None, "Ta emot en oläslig 1000 kr sedel.", True)
         CreateButtonTool("CashGuard.500", "Oläslig 500 kr", Nothing, My.Resources.money_32x32, False, Shortcut.None, "Ta emot en oläslig 500 kr sedel.", True)
         CreateButtonTool("CashGuard.200", "Oläslig 200 kr", Nothing, My.Resources.money_32x32, False, Shortcut.None, "Ta emot en oläslig 200 kr sedel.", True)
         CreateButtonTool("CashGuard.100", "Oläslig 100 kr", Nothing, My.Resources.money_32x32, False, Shortcut.None, "Ta emot en oläslig 100 kr sedel.", True)
         CreateButtonTool("CashGuard.50", "Oläslig 50 kr", Nothing, My.Resources.money_32x32, False, Shortcut.None, "Ta emot en oläslig 50 kr sedel.", True)
         CreateButtonTool("CashGuard.20", "Oläslig 20 kr", Nothing, My.Resources.money_32x32, False, Shortcut.None, "Ta emot en oläslig 20 kr sedel.", True)
         ' Warnings and logs are passed True as the fifth argument, while the change, undo and
         ' note buttons above are passed False.
         CreateButtonTool("CashGuard.Warnings", "Visa varningar", Nothing, My.Resources.sign_warning64x64, True, Shortcut.None, "Visar alla varningar från CashGuard.", True)
         CreateButtonTool("CashGuard.Logs", "Visa loggfiler", Nothing, My.Resources.folder3_document_32px, True, Shortcut.None, "Öppnar katalog med loggfiler.", True)

         ' Connect and online each sit in a separate option set, so either one can be down without
         ' affecting the other.
         CashGuardConnectStateButton = CreateStateButtonTool("CashGuard.Activate", "Anslut", UltraToolbarsManager1.OptionSets("CashGuard.Active"), False, "CashGuard.IsActive", My.Resources.plug_lan_32px, My.Resources.plug_lan_32px, "Öppnar eller stänger kommunikationen mot CashGuard.", Shortcut.None, True)
         ' Both connection buttons pass the same CashGuard.IsActive string, so that argument alone
         ' does not tell them apart; their keys and option sets do. Only this one is passed False
         ' as its last argument.
         CashGuardOnlineStateButton = CreateStateButtonTool("CashGuard.Online", "Sätt online", UltraToolbarsManager1.OptionSets("CashGuard.Online"), False, "CashGuard.IsActive", My.Resources.plug_lan_32px, My.Resources.plug_lan_32px, "Sätter CashGuard i online eller offline läge vid service.", Shortcut.None, False)

         ' The menu is added to the manager before its entries. Each AddTool call then refers to a
         ' root tool created above.
         CashGuardMenu = New PopupMenuTool("CashGuardMenu")
         ' Adding the menu to the manager registers it as a root tool, which CashGuardRibbonGroup
         ' later names by key.
         UltraToolbarsManager1.Tools.Add(CashGuardMenu)
         With CashGuardMenu
            ' Entries appear in the menu in the order of these AddTool calls, so moving a call
            ' moves the entry. The separators set below are tied to keys, not to positions, so
            ' they follow their tools.
            .Tools.AddTool("CashGuard.Change")
            .Tools.AddTool("CashGuard.RegretLastNote")
            .Tools.AddTool("CashGuard.RegretAll")
            .Tools.AddTool("CashGuard.1000")
            .Tools.AddTool("CashGuard.500")
            .Tools.AddTool("CashGuard.200")
            .Tools.AddTool("CashGuard.100")
            .Tools.AddTool("CashGuard.50")
            .Tools.AddTool("CashGuard.20")
            .Tools.AddTool("CashGuard.Warnings")
            .Tools.AddTool("CashGuard.Logs")
            .Tools.AddTool("CashGuard.Activate")
            .Tools.AddTool("CashGuard.Online")
            ' IsFirstInGroup is an instance property of the menu entry, so it can only be set
            ' after AddTool has put that key in the menu. It draws a separator above the tool and
            ' splits the menu into: change, undo, unreadable notes, warnings and logs, connection.
            .Tools("CashGuard.RegretLastNote").InstanceProps.IsFirstInGroup = True
            .Tools("CashGuard.1000").InstanceProps.IsFirstInGroup = True
            .Tools("CashGuard.Warnings").InstanceProps.IsFirstInGroup = True
            .Tools("CashGuard.Activate").InstanceProps.IsFirstInGroup = True
            ' The CashGuard, Bambora, Xenta and Baxi menus all use the caption Funktioner. On
            ' screen they differ only by image, tooltip and the group they sit in.
            With .SharedProps
               .Caption = "Funktioner"
               ' This copies the form's Enabled value at this moment. Later changes to the form's
               ' state do not update the menu.
               .Enabled = Me.Enabled
               .Visible = True
               .ToolTipText = "Meny för funktioner till CashGuard"
               ' Only a large image is set. The menu is shown in CashGuardRibbonGroup, whose
               ' preferred tool size is Large.
               .AppearancesLarge.Appearance.Image = My.Resources.CashGuard_36px
            End With
         End With

         ' --- tabHome tools
         CreateButtonTool("tabHome.Exchange", Translate("ButtonTool_Caption_Exchange"), Image.GetImageByName("money_16px"), Image.GetImageByName("money_32px"), True, Shortcut.None, Translate("ButtonTool_ToolTip_Exchange"), True)
         ' Only a large image is given. This button has no small image when shown at normal size.
         PriceModeStateButtonTool = CreateStateButtonTool("tabHome.PriceQuestion", "Prisfråga", UltraToolbarsManager1.OptionSets("Functions"), False, "function", Nothing, Image.GetImageByName("help2_32px"), "Ställ en prisfråga utan att påverka en pågående försäljning", Shortcut.None, True)

         ' Park goes into the home tab's common group. Its counterpart UnPark is placed in the
         ' history tab's common group instead.
         CreateButtonTool("Park", "Parkera", My.Resources.parking_16x16, My.Resources.parking_32x32, True, Shortcut.None, "Parkera aktuellt kvitto. Kan senare hämtas upp från kvittolistan på fliken kvitton.", False)
         ' The screen toggle has its own option set, so it does not interact with the "Functions"
         ' modes.
         myScreenStateButtonTool = CreateStateButtonTool("tabFile.Screen", "Visa extern kundskärm", UltraToolbarsManager1.OptionSets("Screen"), False, "ShowScreen", My.Resources.monitor2_32px, My.Resources.monitor2_32px, "Visar eller stänger extern kund och reklam display", Shortcut.None, False)

         ' UnPark uses a different large image from Park but the same small one.
         CreateButtonTool("UnPark", "Återuppta", My.Resources.parking_16x16, My.Resources.unpark_32x32, True, Shortcut.None, "Återuppta parkerat kvitto och lägg till kassabilden.", True)
         ' The returned tool is kept in SparakvittotButtonTool. Its key is added both to the home
         ' tab's common group and to the history tab's common group.
         SparakvittotButtonTool = CreateButtonTool("Sparakvittot", "Skicka till Sparakvittot", My.Resources.sparakvittot_logo_32px, My.Resources.sparakvittot_logo_32px, True, Shortcut.None, "Skicka kvittot till Sparakvittot", False)

         ' The euro toggle is kept in a field and sits in its own "EuroMode" set.
         EuroStateButtonTool = CreateStateButtonTool("tabHome.Euro", "Visa i euro", UltraToolbarsManager1.OptionSets("EuroMode"), False, "function", Image.GetImageByName("symbol_euro_16px"), Image.GetImageByName("symbol_euro_32px"), "Visa försäljning i euro eller kronor. Högerklicka för inställningar.", Shortcut.None, False)

         ' F12 is bound to this tool, so the lock works from the keyboard on any tab.
         CreateButtonTool("tabHome.Logout", "Lås", My.Resources.lock_open_16x16, Image.GetImageByName("lock_open_32px"), True, Shortcut.F12, "Tryck F12 eller klicka här för att låsa skärmen", True)

         ' tabHome.UserMenu
         myUserMenu = New PopupMenuTool("tabHome.UserMenu")
         ' The user menu gets its shared properties before it is added to the manager, the reverse
         ' of the CashGuard menu above. Either order works, because the properties belong to the
         ' tool object itself.
         With myUserMenu.SharedProps
            .Caption = "Fler användare"
            .Enabled = Me.Enabled
            .ToolTipText = "Visa fler användare"
            ' The image is set on the shared large appearance, so it applies wherever the menu is
            ' placed.
            .AppearancesLarge.Appearance.Image = Image.GetImageByName("users_32px")
         End With
         UltraToolbarsManager1.Tools.Add(myUserMenu)

         ' tabHome.BamboraMenu
         CreateButtonTool("Bambora.ManualCardPayment", "Manuellt köp", Nothing, Image.GetImageByName("credit_card_32px"), False, Shortcut.None, "Ger dig möjlighet att knappa in kundens kortnummer manuellt på terminalen.", True)
         ' The Bambora entries are created before their menu, because AddTool below can only name
         ' keys the manager already holds. InitilizeRequest and SoftwareRequest are passed Nothing
         ' for both images.
         CreateButtonTool("Bambora.InitilizeRequest", "Initiera parametrar", Nothing, Nothing, True, Shortcut.None, "Hämtar nya parametrar till terminalen från Bambora.", True)
         CreateButtonTool("Bambora.SoftwareRequest", "Uppdatera programvara", Nothing, Nothing, True, Shortcut.None, "Hämtar programuppdatering till terminalen från Bambora.", True)
         ' The manual-payment entry comes first, followed by a separator and the terminal update
         ' requests.
         myBamboraMenu = New PopupMenuTool("tabHome.BamboraMenu")
         ' The menu is registered with the manager before its entries are linked, in the same way
         ' as the CashGuard menu.
         UltraToolbarsManager1.Tools.Add(myBamboraMenu)
         With myBamboraMenu
            .Tools.AddTool("Bambora.ManualCardPayment")
            .Tools.AddTool("Bambora.InitilizeRequest")
            .Tools.AddTool("Bambora.SoftwareRequest")
            .Tools("Bambora.InitilizeRequest").InstanceProps.IsFirstInGroup = True
            With .SharedProps
               .Caption = "Funktioner"
               .Enabled = Me.Enabled
               .Visible = True
               .ToolTipText = "Visa utskrifter och funktioner för kortterminalen"
               ' The Bambora, Xenta and Baxi menus share caption, tooltip and image, and all three
               ' are added to XentaRibbonGroup. Only their keys set them apart.
               .AppearancesLarge.Appearance.Image = Image.GetImageByName("credit_card_32px")
            End With
         End With

         ' tabHome.XentaMenu
         CreateButtonTool("Xenta.English", "Engelska", Nothing, My.Resources.flag_united_kingdom_32px, False, Shortcut.None, "Sätt terminalen till engelska för det här köpet.", True)
         ' The terminal actions are created first and switched off further down, before they are
         ' linked into the Xenta menu.
         CreateButtonTool("Xenta.CashBack", "Kontantuttag", Nothing, My.Resources.money_32x32, False, Shortcut.None, "Visa en beloppsdialog för kontantuttag i samband med kortköp.", True)
         CreateButtonTool("Xenta.ManualCardPayment", "Manuellt köp", Nothing, Image.GetImageByName("credit_card_32px"), False, Shortcut.None, "Ger dig möjlighet att knappa in kundens kortnummer manuellt på terminalen.", True)
         ' The report entries from here to PrintConfiguration form one section of the Xenta menu.
         ' The separator placed on NotSentTransactions marks where that section starts.
         CreateButtonTool("Xenta.NotSentTransactions", "Ej skickade köp", Nothing, Image.GetImageByName("scroll2_32px"), True, Shortcut.None, "Skriver en lista över öppna transaktioner som inte skickats till banken", True)
         CreateButtonTool("Xenta.LastTransactions", "Senaste köp", Nothing, Image.GetImageByName("scroll2_32px"), True, Shortcut.None, "Skriver en rapport över senaste köpet", True)
         CreateButtonTool("Xenta.OpenBunch", "X dagsrapport", Nothing, Image.GetImageByName("scroll2_32px"), True, Shortcut.None, "Skriver en lista över öppna transaktioner i terminalen", True)
         ' Baxi.CloseBunch below uses the same caption and tooltip, so the two Z-report entries
         ' differ only by key and by menu.
         CreateButtonTool("Xenta.CloseBunch", "Z dagsrapport", Nothing, Image.GetImageByName("scroll2_32px"), True, Shortcut.None, "Stänger alla öppna transaktioner i terminalen (görs normalt av dagsrapporten).", True)
         CreateButtonTool("Xenta.TestConnection", "Testa anslutning", Nothing, Image.GetImageByName("earth_network_32px"), True, Shortcut.None, "Testa anslutning mot banken", True)
         CreateButtonTool("Xenta.PrintConfiguration", "Konfiguration", Nothing, Image.GetImageByName("scroll2_32px"), True, Shortcut.None, "Skriv ut en rapport över terminalens konfiguration", True)
         ' Xenta.Close and Baxi.Close share caption, tooltip and image.
         CreateButtonTool("Xenta.Close", "Stäng terminal", Nothing, Image.GetImageByName("navigate_close_32px"), True, Shortcut.None, "Stänger kommunikationen med terminalen och öppnas automatiskt vid ett nytt köp.", True)
         ' The connect button is the one Xenta tool left out of the disable list below. It is kept
         ' in a field, and its option set holds only this button.
         myXentaActiveStateButtonTool = CreateStateButtonTool("Xenta.Activate", "Anslut", UltraToolbarsManager1.OptionSets("Xenta.Active"), False, "Xenta.IsActive", My.Resources.plug_lan_32px, My.Resources.plug_lan_32px, "Öppnar eller stänger kommunikationen mot terminalen.", Shortcut.None, True)
         ' The menu is created only after all its entries exist. It is added to the manager before
         ' the entries are disabled and linked.
         myXentaMenu = New PopupMenuTool("tabHome.XentaMenu")
         UltraToolbarsManager1.Tools.Add(myXentaMenu)
         ' Every terminal action starts disabled here, whatever was passed when it was created.
         ' Xenta.Activate is not in this list and stays usable, so a connection can still be
         ' opened.
         UltraToolbarsManager1.Tools("Xenta.English").SharedProps.Enabled = False
         ' Xenta.CashBack is also placed in the Baxi menu further down, so this line also leaves
         ' the Baxi menu's cash-back entry disabled at start.
         UltraToolbarsManager1.Tools("Xenta.CashBack").SharedProps.Enabled = False
         UltraToolbarsManager1.Tools("Xenta.ManualCardPayment").SharedProps.Enabled = False
         UltraToolbarsManager1.Tools("Xenta.NotSentTransactions").SharedProps.Enabled = False
         UltraToolbarsManager1.Tools("Xenta.LastTransactions").SharedProps.Enabled = False
         UltraToolbarsManager1.Tools("Xenta.OpenBunch").SharedProps.Enabled = False
         UltraToolbarsManager1.Tools("Xenta.CloseBunch").SharedProps.Enabled = False
         UltraToolbarsManager1.Tools("Xenta.PrintConfiguration").SharedProps.Enabled = False
         UltraToolbarsManager1.Tools("Xenta.TestConnection").SharedProps.Enabled = False
         UltraToolbarsManager1.Tools("Xenta.Close").SharedProps.Enabled = False

         ' The order of these calls is the menu order: purchase options first, then reports, then
         ' the connection actions added after the separator line.
         With myXentaMenu
            .Tools.AddTool("Xenta.English")
            .Tools.AddTool("Xenta.CashBack")
            .Tools.AddTool("Xenta.ManualCardPayment")
            .Tools.AddTool("Xenta.NotSentTransactions")
            .Tools.AddTool("Xenta.LastTransactions")
            .Tools.AddTool("Xenta.OpenBunch")
            .Tools.AddTool("Xenta.CloseBunch")
            .Tools.AddTool("Xenta.PrintConfiguration")
            ' The separator marks where the report entries start. The TestConnection separator
            ' further down only works because it is set after that tool is added.
            .Tools("Xenta.NotSentTransactions").InstanceProps.IsFirstInGroup = True
            .Tools.AddTool("Xenta.TestConnection")
            .Tools.AddTool("Xenta.Close")
            .Tools.AddTool("Xenta.Activate")
            .Tools("Xenta.TestConnection").InstanceProps.IsFirstInGroup = True
            With .SharedProps
               .Caption = "Funktioner"
               .Enabled = Me.Enabled
               .Visible = True
               .ToolTipText = "Visa utskrifter och funktioner för kortterminalen"
               .AppearancesLarge.Appearance.Image = Image.GetImageByName("credit_card_32px")
            End With
         End With

         ' tabHome.BaxiMenu
         CreateButtonTool("Baxi.CloseBunch", "Z dagsrapport", Nothing, Image.GetImageByName("scroll2_32px"), True, Shortcut.None, "Stänger alla öppna transaktioner i terminalen (görs normalt av dagsrapporten).", True)
         ' None of the Baxi tools is disabled after creation, unlike the Xenta actions above.
         CreateButtonTool("Baxi.OpenBunch", "X dagsrapport", Nothing, Image.GetImageByName("scroll2_32px"), True, Shortcut.None, "Skriver en lista över öppna transaktioner i terminalen", True)
         ' Reversal gets its own delete image. The other Baxi entries reuse the images of the
         ' matching Xenta tools.
         CreateButtonTool("Baxi.Reversal", "Makulera senaste köp", Nothing, Image.GetImageByName("delete_32px"), True, Shortcut.None, "Makulera senaste kortköp, kundens kort behövs inte", True)
         CreateButtonTool("Baxi.Close", "Stäng terminal", Nothing, Image.GetImageByName("navigate_close_32px"), True, Shortcut.None, "Stänger kommunikationen med terminalen och öppnas automatiskt vid ett nytt köp.", True)

         ' The Baxi menu borrows Xenta.CashBack instead of creating its own cash-back tool, so it
         ' has four entries but only three Baxi keys.
         myBaxiMenu = New PopupMenuTool("tabHome.BaxiMenu")
         UltraToolbarsManager1.Tools.Add(myBaxiMenu)
         With myBaxiMenu
            ' This adds the same root tool that sits in the Xenta menu. Shared properties such as
            ' Enabled and Visible belong to the root tool. Enabling or disabling Xenta.CashBack
            ' therefore affects both terminal menus.
            .Tools.AddTool("Xenta.CashBack")
            ' After the shared cash-back entry come Reversal, then the X report and then the Z
            ' report. That is the reverse of the order in which the X and Z tools were created.
            .Tools.AddTool("Baxi.Reversal")
            .Tools.AddTool("Baxi.OpenBunch")
            .Tools.AddTool("Baxi.CloseBunch")
            ' Visible is set again inside the SharedProps block below. The value that ends up on
            ' the menu is the one assigned last.
            .SharedProps.Visible = False
            With .SharedProps
               .Caption = "Funktioner"
               .Enabled = Me.Enabled
               .Visible = True
               .ToolTipText = "Visa utskrifter och funktioner för kortterminalen"
               .AppearancesLarge.Appearance.Image = Image.GetImageByName("credit_card_32px")
            End With
         End With

         ' --- tabArticle tools
         CreateButtonTool("tabArticle.New", "Ny vara", Nothing, Image.GetImageByName("document_plain_new_32px"), True, Shortcut.CtrlN, "Lägg till en ny vara", True)
         ' Save is kept in a field and, like tabCustomers.Save later, is passed False as the fifth
         ' argument. New, Undo and Delete are passed True.
         myArticleSaveButtonTool = CreateButtonTool("tabArticle.Save", "Spara", Nothing, Image.GetImageByName("floppy_disk_yellow_32px"), False, Shortcut.CtrlS, "Spara aktuell ändringar på varan", True)
         CreateButtonTool("tabArticle.Undo", "Spara inte", Nothing, Image.GetImageByName("delete_32px"), True, Shortcut.CtrlZ, "Spara inte ändringar på varan", True)
         CreateButtonTool("tabArticle.Delete", "Ta bort vara", Nothing, Image.GetImageByName("garbage_32px"), True, Shortcut.None, "Ta bort aktuell vara", True)
         ' Five tools are given F5 in this method: tabArticle.Refresh, tabHistory.Refresh,
         ' Bong.Refresh, Valnonia.Refresh and tabCustomers.Refresh.
         CreateButtonTool("tabArticle.Refresh", "Uppdatera", Nothing, Image.GetImageByName("refresh_32px"), True, Shortcut.F5, "Uppdatera listan om exempelvis andra i ditt nätverk förändrat någon vara", True)
         ' The article navigation buttons get Nothing as the small image and only a 32px one. They
         ' all sit in the articles tab's navigation group, whose preferred size is Large.
         CreateButtonTool("tabArticle.First", "Första", Nothing, Image.GetImageByName("navigate_beginning_32px"), True, Shortcut.None, "Visa första varan", True)
         CreateButtonTool("tabArticle.PageUp", "Sida upp", Nothing, Image.GetImageByName("navigate_up2_32px"), True, Shortcut.None, "Visa en sida upp med varor", True)
         CreateButtonTool("tabArticle.Previous", "Föregående", Nothing, Image.GetImageByName("navigate_up_32px"), True, Shortcut.None, "Visa föregående vara", True)
         CreateButtonTool("tabArticle.Next", "Nästa", Nothing, Image.GetImageByName("navigate_down_32px"), True, Shortcut.None, "Visa nästa vara", True)
         CreateButtonTool("tabArticle.PageDown", "Sida ner", Nothing, Image.GetImageByName("navigate_down2_32px"), True, Shortcut.None, "Visa en sida ner med varor", True)
         CreateButtonTool("tabArticle.Last", "Sista", Nothing, Image.GetImageByName("navigate_end_32px"), True, Shortcut.None, "Visa sista varan", True)
         CreateButtonTool("tabArticle.Sell", "Handla vara", Nothing, Image.GetImageByName("shopping_cart_empty_32px"), True, Shortcut.None, "Sälj aktuell vara och skapa ett nytt kvitto om du inte redan har ett påbörjat", True)
         ' tabArticle.GotoHome is placed in four groups: the file tab's Gå till group, the
         ' articles tab's Gå till group, historyCashier and the statistics tab's Gå till group.
         ' All four buttons raise this one key and carry the F2 shortcut.
         CreateButtonTool("tabArticle.GotoHome", "Kassan", My.Resources.stepx16, Image.GetImageByName("step_32px"), True, Shortcut.F2, "Gå till Kassan", True)
         ' GotoArticles appears only in the file tab's Gå till group, beside tabArticle.GotoHome,
         ' and carries F3.
         CreateButtonTool("GotoArticles", "Varor", My.Resources.stepx16, Image.GetImageByName("step_32px"), True, Shortcut.F3, "Gå till Varor", True)
         CreateButtonTool("tabArticle.ArticleGroups", "Varu grupper", Nothing, Image.GetImageByName("shopping_bags_32px"), True, Shortcut.None, "Visar dialog med varugrupper", True)
         ' This key is also added to the statistics tab's tools group, so the Excel button there
         ' raises tabArticle.Excel too.
         CreateButtonTool("tabArticle.Excel", "Spara lista till Excel", Nothing, Image.GetImageByName("excel_document_32px"), True, Shortcut.None, "Sparar aktuell lista till Microsoft Excel", True)
         CreateButtonTool("tabArticle.Active", "Sätt aktiv", Nothing, Image.GetImageByName("checkbox_32px"), True, Shortcut.None, "Välj hur du definierar aktiv vara, exempelvis att den är såld under en viss period. I en guide kan du uppdatera alla dina varor med ett filter.", True)
         ' Ctrl+P is given to this tool only.
         CreateButtonTool("tabArticle.BarLabel", "Skriv ut etikett", My.Resources.barcode16x16, My.Resources.barcode_32x32, True, Shortcut.CtrlP, "Skriver ut streckkodsetikett för aktuell vara.", True)
         ' The NAV barcode tool is passed False as its last argument and is added first to the
         ' articles tab's tools group.
         CreateButtonTool("tabArticle.Barcode.Nav2015", "Lägg till streckkod", My.Resources.barcode16x16, My.Resources.barcode_32x32, True, Shortcut.None, "Lägg in en streckkod på den här varan och spara den i Dynamics NAV.", False)
         ' The in-stock filter is alone in its set. Because all buttons may be up, it works as a
         ' plain on/off toggle.
         myNavArticleFilterStateButtonTool = CreateStateButtonTool("tabArticle.NavArticleFilter", "Finns i lager", UltraToolbarsManager1.OptionSets("tabArticle.Filter"), False, "ShowOnlyArticlesInStock", My.Resources.funnel_16px, My.Resources.funnel_32px, "Visa alla varor eller bara dem som finns i lager.", Shortcut.None, False)

         ' --- tabHistory tools
         CreateButtonTool("tabHistory.Correction", "Felslag", Nothing, Image.GetImageByName("hand_thumb_down_32px"), False, Shortcut.None, "Korrigera ett kvitto och skapa ett felslagskvitto", True)
         ' Klarna, SveaEkonomi, Swish and Refund all use the caption Retur & återköp. Only the key
         ' and image tell them apart, and all four sit in the history tab's common group.
         CreateButtonTool("tabHistory.Klarna", "Retur & återköp", My.Resources.klarna_k_16px, My.Resources.klarna_k_32px, True, Shortcut.None, "Gör återköp på ett Klarna köp i kassan.", False)
         CreateButtonTool("tabHistory.SveaEkonomi", "Retur & återköp", My.Resources.SveaEkonomi_symbol_32x32px, My.Resources.SveaEkonomi_symbol_32x32px, True, Shortcut.None, "Gör återköp på en Svea Ekonomi faktura i kassan.", False)
         CreateButtonTool("tabHistory.Swish", "Retur & återköp", My.Resources.swish_48px, My.Resources.swish_48px, True, Shortcut.None, "Gör en retur och återköp på ett Swish köp i kassan.", False)
         ' Correction, PrintCopy and Refund are passed False as the fifth argument, while the
         ' history navigation and refresh tools are passed True.
         CreateButtonTool("tabHistory.PrintCopy", "Skriv ut kvittokopia", Nothing, Image.GetImageByName("bill_printer_32px"), False, Shortcut.None, "Skriv ut en kvittokopia", True)
         CreateButtonTool("tabHistory.Refresh", "Uppdatera", My.Resources.refreshx16, Image.GetImageByName("refresh_32px"), True, Shortcut.F5, "Uppdatera listan med kvitton för att exempelvis se kvitton från andra kassor", True)
         CreateButtonTool("tabHistory.Refund", "Retur & återköp", My.Resources.undo_32px, My.Resources.undo_32px, False, Shortcut.None, "Gör en retur och återköp av hela kvittot.", True)
         ' Unlike the article navigation tools, the history navigation tools get a 16px image from
         ' My.Resources as well as the 32px one.
         CreateButtonTool("tabHistory.PageUp", "Sida upp", My.Resources.navigate_up2x16, Image.GetImageByName("navigate_up2_32px"), True, Shortcut.None, "Visa en sida upp med kvitton", True)
         CreateButtonTool("tabHistory.Previous", "Föregående", My.Resources.navigate_upx16, Image.GetImageByName("navigate_up_32px"), True, Shortcut.None, "Visa föregående kvitto", True)
         CreateButtonTool("tabHistory.Next", "Nästa", My.Resources.navigate_downx16, Image.GetImageByName("navigate_down_32px"), True, Shortcut.None, "Visa nästa kvitto", True)
         CreateButtonTool("tabHistory.PageDown", "Sida ner", My.Resources.navigate_down2x16, Image.GetImageByName("navigate_down2_32px"), True, Shortcut.None, "Visa en sida ner med kvitton", True)
         ' The receipt preview pane starts down. Its set holds only this button.
         HistoryShowPaneStateButtonTool = CreateStateButtonTool("History.ShowPane", "Kvitto till höger", UltraToolbarsManager1.OptionSets("History.ShowPane"), True, "History.ShowPane", My.Resources.window_sidebar_16x16, My.Resources.window_sidebar_32x32, "Förhandsgranskar kvittot till höger.", Shortcut.None, True)

         ' --- tabHistory OptionSet="tabHistory.Today"
         HistoryTodayStateButtonTool = CreateStateButtonTool("tabHistory.Today", "   Idag   ", UltraToolbarsManager1.OptionSets("tabHistory.Today"), True, "today", My.Resources.calendar_1_32x32, My.Resources.calendar_1_32x32, "Visa dagens kvitton för den här kassan", Shortcut.None, True)
         ' All four history views share one option set, so exactly one view is down at a time.
         ' Among them, only Today is passed True.
         HistoryTodayAllStateButtonTool = CreateStateButtonTool("tabHistory.TodayAll", "Idag alla kassor", UltraToolbarsManager1.OptionSets("tabHistory.Today"), False, "todayall", My.Resources.calendar_1_32x32, My.Resources.calendar_1_32x32, "Visa dagens kvitton för alla kassor", Shortcut.None, True)
         ' Yesterday uses a different calendar image from Today and TodayAll, which share one
         ' image.
         HistoryYesterdayStateButtonTool = CreateStateButtonTool("tabHistory.Yesterday", "   Igår   ", UltraToolbarsManager1.OptionSets("tabHistory.Today"), False, "yesterday", My.Resources.calendar_5_32x32, My.Resources.calendar_5_32x32, "Visa gårdagens kvitton", Shortcut.None, True)
         ' Search is the last of the four view buttons, and all four go into the history tab's
         ' Visa group.
         HistorySearchStateButtonTool = CreateStateButtonTool("tabHistory.Search", "Sök i allt...", UltraToolbarsManager1.OptionSets("tabHistory.Today"), False, "search", My.Resources.find_32px, My.Resources.find_32px, "Sök och filtrera bland gamla kvitton", Shortcut.None, True)

         ' These four tools are created only with Ctrl+Shift shortcuts and empty tooltips. They
         ' are not placed in any group here.
         CreateButtonTool("tabHistory.addrow", "Lägg till rad på kvittot", Nothing, Nothing, True, Shortcut.CtrlShiftN, "", True)
         CreateButtonTool("tabHistory.sync", "Sätt synkroniserad och klar", Nothing, Nothing, True, Shortcut.CtrlShiftS, "", True)
         CreateButtonTool("tabHistory.correct", "Korrigera kvitton automatiskt", Nothing, Nothing, True, Shortcut.CtrlShiftC, "", True)
         CreateButtonTool("tabHistory.check", "Sök fel i journaler", Nothing, Nothing, True, Shortcut.CtrlShiftQ, "", True)

         ' All chart types share the "ChartType" option set, so one type is shown at a time.
         ' Column is the only one passed True. A reference to it is kept.
         myChartStateButtonTool = CreateStateButtonTool("tabStat.Chart.Column", "Stapel", UltraToolbarsManager1.OptionSets("ChartType"), True, "Column", Image.GetImageByName("chart_column_32px"), Nothing, "Visar stapeldiagram", Shortcut.None, True)
         ' Each chart type passes its own name as the string argument, for example Line here. The
         ' 32px image is passed in the small-image slot and Nothing in the large-image slot, and
         ' the 3D toggle below does the same.
         CreateStateButtonTool("tabStat.Chart.Line", "Linje", UltraToolbarsManager1.OptionSets("ChartType"), False, "Line", Image.GetImageByName("chart_line_32px"), Nothing, "Visar linjediagram", Shortcut.None, True)
         CreateStateButtonTool("tabStat.Chart.Pie", "Cirkel", UltraToolbarsManager1.OptionSets("ChartType"), False, "Pie", Image.GetImageByName("chart_pie_32px"), Nothing, "Visar cirkeldiagram", Shortcut.None, True)
         CreateStateButtonTool("tabStat.Chart.Bar", "Liggande stapel", UltraToolbarsManager1.OptionSets("ChartType"), False, "Bar", Image.GetImageByName("chart_bar_32px"), Nothing, "Visar liggande stapeldiagram", Shortcut.None, True)
         CreateStateButtonTool("tabStat.Chart.Area", "Yta", UltraToolbarsManager1.OptionSets("ChartType"), False, "Area", Image.GetImageByName("chart_area_32px"), Nothing, "Visar ytdiagram", Shortcut.None, True)
         CreateStateButtonTool("tabStat.Chart.Dot", "Punkt", UltraToolbarsManager1.OptionSets("ChartType"), False, "Dot", Image.GetImageByName("chart_dot_32px"), Nothing, "Visar punktdiagram", Shortcut.None, True)
         CreateStateButtonTool("tabStat.Chart.Bubble", "Bubbla", UltraToolbarsManager1.OptionSets("ChartType"), False, "Bubble", Image.GetImageByName("chart_bubble_32px"), Nothing, "Visar bubbeldiagram", Shortcut.None, True)
         CreateStateButtonTool("tabStat.Chart.Radar", "Polär", UltraToolbarsManager1.OptionSets("ChartType"), False, "Radar", Image.GetImageByName("chart_radar_32px"), Nothing, "Visar polärt diagram", Shortcut.None, True)
         CreateStateButtonTool("tabStat.Chart.Donut", "Ring", UltraToolbarsManager1.OptionSets("ChartType"), False, "Donut", Image.GetImageByName("chart_donut_32px"), Nothing, "Visar ringdiagram", Shortcut.None, True)
         ' 3D has its own option set, so it switches on and off independently of the chart type.
         myChart3DStateButtonTool = CreateStateButtonTool("tabStat.Chart.3D", "Visa i 3D", UltraToolbarsManager1.OptionSets("Chart3D"), False, "Chart3D", Image.GetImageByName("objects_32px"), Nothing, "Visar diagrammet i 3D där du med Alt tangenten och musen kan vrida och storleksförändra diagrammet", Shortcut.None, True)

         ' --- tabStatSymeBex tools
         wwStatisticsStateButtonTool = CreateStateButtonTool("Stat.ZalneRia", "Sök möte", UltraToolbarsManager1.OptionSets("Stat.ZalneRia"), False, "ww", My.Resources.funnel_32px, My.Resources.funnel_32px, "", Shortcut.None, True)

         ' --- Tab all tools
         CreateButtonTool("GetStarted", "Komma igång", Image.GetImageByName("film_16px"), Image.GetImageByName("film_32px"), True, Shortcut.None, "Visar filmer hur du enkelt kommer igång med olika funktioner", True)

         ' --- Tab Help
         CreateButtonTool("tabAll.Help", "Support", Nothing, Image.GetImageByName("user_headset_32px"), True, Shortcut.None, "Visar supportalternativ", True)
         ' Teamviewer's image comes from My.Resources, while the other help tools take theirs from
         ' Image.GetImageByName.
         CreateButtonTool("tabAll.Teamviewer", "Teamviewer", Nothing, My.Resources.Teamviewer_32x32px, True, Shortcut.None, "Startar Teamviewer för fjärrstyrning av din dator med supporten", True)
         CreateButtonTool("GetLicense", "Hämta ny licens", Nothing, Image.GetImageByName("document_certificate_32px"), True, Shortcut.None, "Om du köpt nya eller tagit bort appar från din licens behöver du hämta en ny licens till programmet genom att klicka här.", True)
         ' tabHelp.Update is given the same tooltip text as tabAll.Help.
         CreateButtonTool("tabHelp.Update", "Sök uppdatering", Nothing, Image.GetImageByName("box_software_32px"), True, Shortcut.None, "Visar supportalternativ", True)
         CreateButtonTool("Plugins.Info", "Information", Nothing, Image.GetImageByName("information_32px"), True, Shortcut.None, "Visar information om pluggar.", True)

         ' --- TabBong tools
         CreateButtonTool("Bong.Goto", "Gå till bongar", My.Resources.stepx16, Image.GetImageByName("step_32px"), True, Shortcut.None, "Gå till bongar", False)
         ' Bong.Goto, created just above, goes into the home tab's common group. Bong.GotoHome is
         ' placed on both bong tabs, BongTab and the Valnonia tab.
         CreateButtonTool("Bong.GotoHome", "Gå till kassan", My.Resources.stepx16, Image.GetImageByName("step_32px"), True, Shortcut.None, "Gå till kassan", True)
         ' Bong.Ready and Valnonia.Ready share caption, tooltip and image, as do the Print,
         ' Refresh and Clear pairs. The Bong and Valnonia prefixes keep their keys apart.
         CreateButtonTool("Bong.Ready", "Ta bort bongen och sätt som klar", Nothing, My.Resources.signal_flag_checkered_32x32, False, Shortcut.None, "Markera bongen som klar och ta bort från listan", True)
         CreateButtonTool("Bong.Print", "Skriv ut på nytt", Nothing, My.Resources.bill_printer_32x32, False, Shortcut.None, "Skriv ut bongen på nytt om pappret trasslat eller den saknas", True)
         CreateButtonTool("Bong.Refresh", "Uppdatera", Nothing, Image.GetImageByName("refresh_32px"), True, Shortcut.F5, "Uppdatera listan om exempelvis andra i ditt nätverk förändrat någon vara", True)
         CreateButtonTool("Bong.Clear", "Nollställ", Nothing, Image.GetImageByName("delete_32px"), True, Shortcut.None, "Radera alla bongar och nollställ nummerserien för att skapa bong nummer 1 som första bong.", True)
         CreateButtonTool("Bong.HotFoodBong", "Bong för varmkök", My.Resources.cook_32px, My.Resources.cook_32px, False, Shortcut.None, "Välj vilka bongar du vill skriva en ny bong för till varm köket", True)

         ' --- tabValnonia
         myValnoniaShowBongStateButtonTool = CreateStateButtonTool("Valnonia.ShowBong", "Förhands- granska", UltraToolbarsManager1.OptionSets("Valnonia.ShowBong"), True, "Valnonia.ShowBong", My.Resources.window_sidebar_16x16, My.Resources.window_sidebar_32x32, "Förhandsgranskar bongen till vänster om bonglistan.", Shortcut.None, True)
         CreateButtonTool("Valnonia.Push", "Skicka push meddelande", Nothing, My.Resources.pda2_write_32px, False, Shortcut.None, "Skicka push meddelande till kundens telefon", True)
         CreateButtonTool("Valnonia.Ready", "Ta bort bongen och sätt som klar", Nothing, My.Resources.signal_flag_checkered_32x32, False, Shortcut.None, "Markera bongen som klar och ta bort från listan", True)
         CreateButtonTool("Valnonia.Refresh", "Uppdatera", Nothing, Image.GetImageByName("refresh_32px"), True, Shortcut.F5, "Uppdatera listan om exempelvis andra i ditt nätverk förändrat någon vara", True)
         CreateButtonTool("Valnonia.Print", "Skriv ut på nytt", Nothing, My.Resources.bill_printer_32x32, False, Shortcut.None, "Skriv ut bongen på nytt om pappret trasslat eller den saknas", True)
         CreateButtonTool("Valnonia.Clear", "Nollställ", Nothing, Image.GetImageByName("delete_32px"), True, Shortcut.None, "Radera alla bongar och nollställ nummerserien för att skapa bong nummer 1 som första bong.", True)
         ' Bong.HotFoodBong is passed False as its fifth argument, while this tool is passed True
         ' and gets a different caption.
         CreateButtonTool("Valnonia.HotFoodBong", "Skriv bongar till varmköket", My.Resources.cook_32px, My.Resources.cook_32px, True, Shortcut.None, "Välj vilka bongar du vill skriva en ny bong för till varm köket", True)
         CreateButtonTool("Valnonia.Settings", "Inställningar...", Image.GetImageByName("registry_16px"), Image.GetImageByName("registry_32px"), True, Shortcut.None, "Visar inställningar för Valnonia", True)
         ' The four filters share one option set, so at most one filter is down. None is passed
         ' True, and a reference to the first filter is kept.
         myValnoniaBongFilterStateButtonTool = CreateStateButtonTool("Valnonia.Filter.Food", "Maträtter i luckan", UltraToolbarsManager1.OptionSets("Valnonia.BongFilter"), False, "Mat", My.Resources.forkknife4_48px, My.Resources.forkknife4_48px, "Visar alla bongar för mat som inte är klara", Shortcut.None, True)
         CreateStateButtonTool("Valnonia.Filter.Drinks", "Dryck i baren", UltraToolbarsManager1.OptionSets("Valnonia.BongFilter"), False, "Dryck", My.Resources.wine_48px, My.Resources.wine_48px, "Visar alla bongar för dryck som inte är klara", Shortcut.None, True)
         CreateStateButtonTool("Valnonia.Filter.Hot", "Varma rätter", UltraToolbarsManager1.OptionSets("Valnonia.BongFilter"), False, "Hot", My.Resources.hot1_48px, My.Resources.hot1_48px, "Visar bongar för tillagning i varmköket", Shortcut.None, True)
         CreateStateButtonTool("Valnonia.Filter.Pushed", "Pushade och klara", UltraToolbarsManager1.OptionSets("Valnonia.BongFilter"), False, "Pushed", My.Resources.iphone3_48px, My.Resources.iphone3_48px, "Visar alla bongar som är klara och pushade", Shortcut.None, True)

         ' --- tabCustomers
         CreateButtonTool("tabCustomers.New", "Ny kund", Nothing, Image.GetImageByName("document_plain_new_32px"), True, Shortcut.CtrlN, "Lägg till en ny kund", True)
         ' The customer tools follow the article pattern: the same names after the tab prefix, the
         ' same images and shortcuts, and Save kept in a field.
         myCustomersSaveButtonTool = CreateButtonTool("tabCustomers.Save", "Spara", Nothing, Image.GetImageByName("floppy_disk_yellow_32px"), False, Shortcut.CtrlS, "Spara aktuell ändringar på kunden", True)
         CreateButtonTool("tabCustomers.Undo", "Spara inte", Nothing, Image.GetImageByName("delete_32px"), True, Shortcut.CtrlZ, "Spara inte ändringar på kunden", True)
         CreateButtonTool("tabCustomers.Delete", "Ta bort kund", Nothing, Image.GetImageByName("garbage_32px"), True, Shortcut.None, "Ta bort aktuell kund", True)
         CreateButtonTool("tabCustomers.Refresh", "Uppdatera", Nothing, Image.GetImageByName("refresh_32px"), True, Shortcut.F5, "Uppdatera listan om exempelvis andra i ditt nätverk förändrat någon kund", True)
         CreateButtonTool("tabCustomers.First", "Första", Nothing, Image.GetImageByName("navigate_beginning_32px"), True, Shortcut.None, "Visa första kunden", True)
         CreateButtonTool("tabCustomers.PageUp", "Sida upp", Nothing, Image.GetImageByName("navigate_up2_32px"), True, Shortcut.None, "Visa en sida upp med kunder", True)
         CreateButtonTool("tabCustomers.Previous", "Föregående", Nothing, Image.GetImageByName("navigate_up_32px"), True, Shortcut.None, "Visa föregående kund", True)
         CreateButtonTool("tabCustomers.Next", "Nästa", Nothing, Image.GetImageByName("navigate_down_32px"), True, Shortcut.None, "Visa nästa kund", True)
         CreateButtonTool("tabCustomers.PageDown", "Sida ner", Nothing, Image.GetImageByName("navigate_down2_32px"), True, Shortcut.None, "Visa en sida ner med kunder", True)
         CreateButtonTool("tabCustomers.Last", "Sista", Nothing, Image.GetImageByName("navigate_end_32px"), True, Shortcut.None, "Visa sista kunden", True)
         CreateButtonTool("tabCustomers.Excel", "Spara lista till Excel", Nothing, Image.GetImageByName("excel_document_32px"), True, Shortcut.None, "Sparar aktuell lista till Microsoft Excel", True)
         ' Purchase, Order and Sms are passed False as the fifth argument, like Save.
         CreateButtonTool("tabCustomers.Purchase", "Kund handlar", Nothing, Image.GetImageByName("shopping_cart_empty_32px"), False, Shortcut.None, "Sätt den här kunden till aktuellt kvitto", True)
         CreateButtonTool("tabCustomers.Order", "Öppna order", Nothing, My.Resources.folder3_document_32px, False, Shortcut.None, "Öppna ordern och lägg till ett nytt kvitto", True)
         CreateButtonTool("tabCustomers.Receipts", "Visa kvitton", Nothing, Image.GetImageByName("scroll_32px"), True, Shortcut.None, "Visa kvitton som den här kunden köpt", True)
         CreateButtonTool("tabCustomers.Sms", "Skicka SMS", Nothing, My.Resources.pda_into_32x32, False, Shortcut.None, "Skicka SMS till en eller flera kunder", True)

         ' --- Nordic Etail
         CreateButtonTool("nordicEtail.PickList", "Skriv ut plocklista", My.Resources.bill_printer_32x32, My.Resources.bill_printer_32x32, False, Shortcut.None, "Skriver ut en plocklista av aktuellt kvitto", False)
         ' The nordicEtail tools are passed False as their last argument. PickList and ProductInfo
         ' go into the home tab's common group, and ProductInfoOnReceipts goes into the articles
         ' tab's tools group.
         CreateButtonTool("nordicEtail.ProductInfo", "Visa info om varan", My.Resources.valrelia_32x32, My.Resources.valrelia_32x32, False, Shortcut.None, "Öppnar din webbläsare för markerad vara.", False)
         CreateButtonTool("nordicEtail.ProductInfoOnReceipts", "Visa info om varan", My.Resources.valrelia_32x32, My.Resources.valrelia_32x32, True, Shortcut.None, "Öppnar din webbläsare för markerad vara.", False)

         ' --------- Tabs and ribbon groups -----------------
         Dim FileTab As RibbonTab = UltraToolbarsManager1.Ribbon.Tabs.Add("FileTab")

         ' Tabs appear in the order they are added: Arkiv, Kassa, Varor, Kvitton, Statistik,
         ' Bongar, Kunder, the Valnonia tab and Hjälp. Bongar, Kunder and the Valnonia tab start
         ' hidden.
         With FileTab
            .Caption = "Arkiv"
         End With
         ' Each group is added to its tab and kept in a local variable. AddTool then places an
         ' instance of an existing root tool in the group by key.
         Dim myRibbonClientGroup As RibbonGroup = FileTab.Groups.Add("ClientGroup")
         With myRibbonClientGroup
            .Caption = "Företag"
            ' A tool can appear in several groups. tabFile.Import, tabArticle.GotoHome and
            ' Sparakvittot are each placed on more than one tab and share one set of properties.
            .Tools.AddTool("tabFile.New")
            .Tools.AddTool("BackupButtonTool")
            ' PreferredToolSize is set after the tools are added. It is a group setting, so it
            ' covers every tool in the group unless a tool's instance says otherwise, as the
            ' statistics groups do further down.
            .PreferredToolSize = RibbonToolSize.Large
         End With
         ' This group collects tools created in different sections above: wwGetData, the exchange
         ' tool, the settings toggle, the plugin manager and Import.
         Dim myRibbonToolsGroup As RibbonGroup = FileTab.Groups.Add("ToolsGroup")
         With myRibbonToolsGroup
            .Caption = "Verktyg"
            .Tools.AddTool("wwGetData")
            ' Although it is created among the home-tab tools, tabHome.Exchange is placed only
            ' here in this method.
            .Tools.AddTool("tabHome.Exchange")
            .Tools.AddTool("tabFile.Settings")
            .Tools.AddTool("PluginManagerDialog")
            .Tools.AddTool("tabFile.Import")
            .PreferredToolSize = RibbonToolSize.Large
         End With
         Dim myRibbonFileGotoGroup As RibbonGroup = FileTab.Groups.Add("FileGotoGroup")
         With myRibbonFileGotoGroup
            .Caption = "Gå till"
            .Tools.AddTool("tabArticle.GotoHome")
            .Tools.AddTool("GotoArticles")
            .PreferredToolSize = RibbonToolSize.Large
         End With

         ' The home tab holds the common group, two groups for single setups that start hidden,
         ' the user group, and the terminal and CashGuard groups, which also start hidden.
         Dim myRibbonTab As RibbonTab = UltraToolbarsManager1.Ribbon.Tabs.Add("HomeTab")
         myRibbonTab.Caption = "Kassa"
         ' --- HomeTab.CommonGroup ---
         Dim myHomeCommonRibbonGroup As RibbonGroup = myRibbonTab.Groups.Add("CommonGroup")
         ' The common group holds thirteen tools. PriceQuestion and DesignClick sit together here
         ' and share the Functions option set.
         With myHomeCommonRibbonGroup
            .Caption = "Allmänt"
            .Tools.AddTool("nordicEtail.ProductInfo")
            .Tools.AddTool("tabHome.PriceQuestion")
            .Tools.AddTool("tabFile.Screen")
            .Tools.AddTool("Park")
            .Tools.AddTool("nordicEtail.PickList")
            .Tools.AddTool("tabHome.Euro")
            .Tools.AddTool("Bong.Goto")
            .Tools.AddTool("Sparakvittot")
            .Tools.AddTool("wwMeeting")
            .Tools.AddTool("wwMemberCard")
            .Tools.AddTool("Kiosk")
            .Tools.AddTool("Clock")
            .Tools.AddTool("tabFile.DesignClick")
            .PreferredToolSize = RibbonToolSize.Large
         End With

         ' These tools are created here, not with the other tools, because their group comes next.
         ' They only need to exist before the AddTool calls below.
         CreateButtonTool("Rentatec.Customer", "Kundorder", My.Resources.truck_green_32px, My.Resources.truck_green_32px, True, Shortcut.None, "Skapa en kund order i Visma Administration där du kan lägga leverans.", True)
         ' Both Rentatec tools pass one image for both sizes. They are created just before their
         ' group because they are used nowhere else.
         CreateButtonTool("Rentatec.PurchaseArticle", "Beställnings- vara", My.Resources.flower_white_32px, My.Resources.flower_white_32px, True, Shortcut.None, "Lägg till en beställningsvara till befintligt kvitto.", True)
         Dim myNav2015RentatecRibbonGroup As RibbonGroup = myRibbonTab.Groups.Add("RentatecGroup")
         With myNav2015RentatecRibbonGroup
            .Caption = "Slottsträdgården Rentatec"
            .Tools.AddTool("Rentatec.Customer")
            .Tools.AddTool("Rentatec.PurchaseArticle")
            .PreferredToolSize = RibbonToolSize.Large
            ' This group starts hidden. Nothing in this method shows it.
            .Visible = False
         End With

         ' Tidning
         CreateButtonTool("Galsarix.Seller", "Säljare", My.Resources.users2_32, My.Resources.users2_32, True, Shortcut.None, "Visa information om en säljare.", True)
         ' Galsarix.Settings reuses the registry image pair that tabFile.Settings and
         ' Valnonia.Settings also use.
         CreateButtonTool("Galsarix.Settings", "Inställningar...", Image.GetImageByName("registry_16px"), Image.GetImageByName("registry_32px"), True, Shortcut.None, "Visar inställningar för stadsbladet tidning", True)
         Dim myGalsarixTidningRibbonGroup As RibbonGroup = myRibbonTab.Groups.Add("GALSARIX")
         With myGalsarixTidningRibbonGroup
            .Caption = "stadsbladet tidning"
            .Tools.AddTool("Galsarix.Seller")
            .Tools.AddTool("Galsarix.Settings")
            .PreferredToolSize = RibbonToolSize.Large
            ' Hidden from the start, like the other groups that belong to a single setup.
            .Visible = False
         End With

         Dim myRibbonUserGroup As RibbonGroup = myRibbonTab.Groups.Add("UserGroup")

         With myRibbonUserGroup
            .Caption = "Användare"
            ' This adds an option set to the manager, not to the group, even though it sits inside
            ' the With block. The group gets no tools here, and myUserMenu is not added to it.
            UltraToolbarsManager1.OptionSets.Add(True, "UsersOptionSet")
            .PreferredToolSize = RibbonToolSize.Large
         End With

         ' The container tool hosts a user control, filled to the tool's size, to show the
         ' terminal's status inside the ribbon group.
         Dim myXentaContainerTool As New ControlContainerTool("XentaContainerTool")
         ' The control is stored in the XentaUserControl field before it is wrapped. The container
         ' tool is then registered, so the group below can name XentaContainerTool.
         XentaUserControl = New XentaUserControl
         With myXentaContainerTool
            .Control = XentaUserControl
            .Control.Dock = DockStyle.Fill
            .SharedProps.Visible = True
         End With
         UltraToolbarsManager1.Tools.Add(myXentaContainerTool)

         ' Kort terminal
         XentaRibbonGroup = myRibbonTab.Groups.Add("XentaRibbonGroup")
         ' The terminal group is kept in the XentaRibbonGroup field. It shows the status control
         ' first, then the Baxi, Xenta and Bambora menus.
         With XentaRibbonGroup
            .Caption = "Kortterminal"
            .Tools.AddTool("XentaContainerTool")
            .Tools.AddTool("tabHome.BaxiMenu")
            .Tools.AddTool("tabHome.XentaMenu")
            .Tools.AddTool("tabHome.BamboraMenu")
            .PreferredToolSize = RibbonToolSize.Large
            .Visible = False
         End With

         ' CashGuard
         CashGuardUserControl = New XentaUserControl
         ' CashGuard uses a second, separate instance of the same control type as the terminal.
         ' Its status text and red theme are set before it is placed in the ribbon, so it starts
         ' out showing Frånkopplad.
         With CashGuardUserControl
            .StatusLabel.Text = "Frånkopplad"
            .Theeme = XentaUserControl.ColorTheeme.Red
         End With
         ' This control is wrapped the same way as the terminal control: docked to fill, made
         ' visible, and then registered so the CashGuard group can name it.
         Dim myCashGuardContainerTool As New ControlContainerTool("CashGuardContainerTool")
         With myCashGuardContainerTool
            .Control = CashGuardUserControl
            .Control.Dock = DockStyle.Fill
            .SharedProps.Visible = True
         End With
         UltraToolbarsManager1.Tools.Add(myCashGuardContainerTool)

         ' The cash-machine group starts hidden, like the terminal group.
         CashGuardRibbonGroup = myRibbonTab.Groups.Add("CashGuardRibbonGroup")
         With CashGuardRibbonGroup
            .Caption = "CashGuard"
            ' The group shows the status control first, then the CashGuard menu built near the top
            ' of the method.
            .Tools.AddTool("CashGuardContainerTool")
            .Tools.AddTool("CashGuardMenu")
            .PreferredToolSize = RibbonToolSize.Large
            .Visible = False
         End With

         ' --- tabVara
         Dim articlesRibbonTab As RibbonTab = UltraToolbarsManager1.Ribbon.Tabs.Add("ArticlesTab")
         ' The articles tab has four groups: common editing, navigation with the stock filter,
         ' tools, and Gå till.
         articlesRibbonTab.Caption = "Varor"
         Dim articlesCommonGroup As RibbonGroup = articlesRibbonTab.Groups.Add("articlesCommonGroup")
         With articlesCommonGroup
            .Caption = "Allmänt"
            .Tools.AddTool("tabArticle.New")
            .Tools.AddTool("tabArticle.Save")
            .Tools.AddTool("tabArticle.Undo")
            .Tools.AddTool("tabArticle.Delete")
            .PreferredToolSize = RibbonToolSize.Large
         End With
         Dim articlesNavigateGroup As RibbonGroup = articlesRibbonTab.Groups.Add("articlesNavigateGroup")
         With articlesNavigateGroup
            .Caption = "Navigering"
            .Tools.AddTool("tabArticle.Refresh")
            ' The in-stock filter toggle sits among the navigation buttons, right after Refresh.
            .Tools.AddTool("tabArticle.NavArticleFilter")
            .Tools.AddTool("tabArticle.First")
            .Tools.AddTool("tabArticle.PageUp")
            .Tools.AddTool("tabArticle.Previous")
            .Tools.AddTool("tabArticle.Next")
            .Tools.AddTool("tabArticle.PageDown")
            .Tools.AddTool("tabArticle.Last")
            .PreferredToolSize = RibbonToolSize.Large
         End With
         ' The tools group mixes article tools with the shared tabFile.Import and
         ' nordicEtail.ProductInfoOnReceipts.
         Dim articlesToolsGroup As RibbonGroup = articlesRibbonTab.Groups.Add("articlesToolsGroup")
         With articlesToolsGroup
            .Caption = "Verktyg"
            .Tools.AddTool("tabArticle.Barcode.Nav2015")
            .Tools.AddTool("nordicEtail.ProductInfoOnReceipts")
            .Tools.AddTool("tabArticle.BarLabel")
            .Tools.AddTool("tabArticle.ArticleGroups")
            .Tools.AddTool("tabArticle.Excel")
            .Tools.AddTool("tabFile.Import")
            .PreferredToolSize = RibbonToolSize.Large
         End With
         Dim articlesSellGroup As RibbonGroup = articlesRibbonTab.Groups.Add("articlesSellGroup")
         With articlesSellGroup
            .Caption = "Gå till"
            .Tools.AddTool("tabArticle.Sell")
            .Tools.AddTool("tabArticle.GotoHome")
            .PreferredToolSize = RibbonToolSize.Large
         End With

         ' --- tabHistory
         ' tabHistory.CommonGroup
         Dim myHistoryRibbonTab As RibbonTab = UltraToolbarsManager1.Ribbon.Tabs.Add("HistoryTab")
         ' The history tab has four groups. The first three cannot collapse, while historyCashier
         ' keeps the default setting.
         myHistoryRibbonTab.Caption = "Kvitton"
         Dim historyCommonGroup As RibbonGroup = myHistoryRibbonTab.Groups.Add("historyCommonGroup")
         With historyCommonGroup
            .Caption = "Allmänt"
            .Tools.AddTool("tabHistory.Correction")
            .Tools.AddTool("tabHistory.PrintCopy")
            .Tools.AddTool("tabHistory.Refund")
            .Tools.AddTool("tabHistory.Klarna")
            .Tools.AddTool("tabHistory.SveaEkonomi")
            .Tools.AddTool("tabHistory.Swish")
            .Tools.AddTool("UnPark")
            .Tools.AddTool("Sparakvittot")
            .PreferredToolSize = RibbonToolSize.Large
            ' These three history groups cannot collapse, so their buttons stay visible when the
            ' window is narrow.
            .Settings.CanCollapse = DefaultableBoolean.False
         End With
         ' The four view buttons share the tabHistory.Today set. History.ShowPane sits in the same
         ' group but in its own set, so toggling the pane never changes the selected view.
         Dim historyShow As RibbonGroup = myHistoryRibbonTab.Groups.Add("historyShow")
         With historyShow
            .Caption = "Visa"
            .Tools.AddTool("tabHistory.Today")
            .Tools.AddTool("tabHistory.TodayAll")
            .Tools.AddTool("tabHistory.Yesterday")
            .Tools.AddTool("tabHistory.Search")
            .Tools.AddTool("History.ShowPane")
            .PreferredToolSize = RibbonToolSize.Large
            .Settings.CanCollapse = DefaultableBoolean.False
         End With
         ' The print group holds the X report, Z report and history print tools created among the
         ' global tools.
         Dim PrintGroup2 As RibbonGroup = myHistoryRibbonTab.Groups.Add("PrintGroup2")
         With PrintGroup2
            .Caption = "Utskrift"
            .Tools.AddTool("tabFile.PrintXSlip")
            .Tools.AddTool("tabFile.PrintZSlip")
            .Tools.AddTool("tabFile.PrintHistory")
            .PreferredToolSize = RibbonToolSize.Large
            .Settings.CanCollapse = DefaultableBoolean.False
         End With
         ' Gå till kassan
         Dim historyCashier As RibbonGroup = myHistoryRibbonTab.Groups.Add("historyCashier")
         With historyCashier
            .Caption = "Gå till"
            .Tools.AddTool("tabArticle.GotoHome")
            .PreferredToolSize = RibbonToolSize.Large
         End With

         ' --- tabStat
         Dim statTab As RibbonTab = UltraToolbarsManager1.Ribbon.Tabs.Add("StatTab")
         ' The statistics tab is built in this order: meeting search, hidden meeting details,
         ' Period, the measure combo, charts, tools and Gå till.
         With statTab
            .Caption = "Statistik"
         End With
         ' tabStat.ZalneRia.StatisticsGroup
         Dim wwSearchRibbonGroup As RibbonGroup = statTab.Groups.Add("ZalneRiaStatisticsGroup")
         ' Unlike the meeting-details group below, this search group is not hidden. It holds only
         ' the Stat.ZalneRia toggle, which has its own option set and an empty tooltip.
         With wwSearchRibbonGroup
            .Caption = "Melverio"
            .Tools.AddTool("Stat.ZalneRia")
            .PreferredToolSize = RibbonToolSize.Large
         End With
         ' Both editors are created here and stored in fields. The container tools below only
         ' refer to them.
         wwStatisticsDateUltraCalendarCombo = New UltraCalendarCombo
         wwStatisticsMeetingNumberUltraNumericEditor = New UltraNumericEditor
         With wwStatisticsMeetingNumberUltraNumericEditor
            ' A null prompt character leaves empty positions blank instead of showing a
            ' placeholder.
            .PromptChar = ChrW(0)
         End With
         ' These two container tools hold the meeting-statistics editors. They have to be added to
         ' the manager before the group below refers to their keys.
         Dim wwStatisticsDateControlContainerTool As New Infragistics.Win.UltraWinToolbars.ControlContainerTool("Stat.ZalneRia.FromDate")
         Dim wwStatisticsMeetingNumberControlContainerTool As New Infragistics.Win.UltraWinToolbars.ControlContainerTool("Stat.ZalneRia.MeetingNumber")

         ' The captions are set on the shared properties, so they are the labels shown next to the
         ' editors wherever the tools appear.
         With wwStatisticsDateControlContainerTool
            .SharedProps.Caption = "Datum:"
            .Control = wwStatisticsDateUltraCalendarCombo
         End With
         With wwStatisticsMeetingNumberControlContainerTool
            .SharedProps.Caption = "Mötesnummer:"
            .Control = wwStatisticsMeetingNumberUltraNumericEditor
         End With
         ' AddRange registers both tools in one call. They must be in the manager before the group
         ' below adds them by key.
         UltraToolbarsManager1.Tools.AddRange(New ToolBase() {wwStatisticsDateControlContainerTool, wwStatisticsMeetingNumberControlContainerTool})
         ' Only the date is kept, so the meeting-statistics date starts at midnight today.
         wwStatisticsDateUltraCalendarCombo.Value = Now.Date
         ' The meeting-statistics group starts hidden, and its controls are laid out side by side
         ' at the top of the group.
         wwStatisticsRibbonGroup = statTab.Groups.Add("Stat.SymeBex.StatGroup")
         With wwStatisticsRibbonGroup
            .Visible = False
            .Caption = "Mötesinformation"
            .LayoutAlignment = RibbonGroupLayoutAlignment.VerticalTop
            .LayoutDirection = RibbonGroupToolLayoutDirection.Horizontal
            ' With the horizontal layout, MeetingNumber is added first, so it comes before
            ' FromDate in the group.
            .Tools.AddTool("Stat.ZalneRia.MeetingNumber")
            .Tools.AddTool("Stat.ZalneRia.FromDate")
            .PreferredToolSize = RibbonToolSize.Normal
            ' Size settings on InstanceProps apply only to this group's copy of the tool. Normal
            ' as both preferred and minimum keeps the ribbon from shrinking the editor when space
            ' runs short.
            With .Tools("Stat.ZalneRia.MeetingNumber").InstanceProps
               .PreferredSizeOnRibbon = RibbonToolSize.Normal
               .MinimumSizeOnRibbon = RibbonToolSize.Normal
            End With
            With .Tools("Stat.ZalneRia.FromDate")
               With .InstanceProps
                  .PreferredSizeOnRibbon = RibbonToolSize.Normal
                  .MinimumSizeOnRibbon = RibbonToolSize.Normal
               End With
               ' Left text alignment is set only on FromDate here. MeetingNumber keeps the default
               ' alignment.
               With .SharedProps
                  .AppearancesLarge.Appearance.TextHAlign = HAlign.Left
                  .AppearancesSmall.Appearance.TextHAlign = HAlign.Left
               End With
            End With
         End With

         ' The period controls are form fields, so they already exist. This only wraps them in
         ' ribbon tools.
         Dim statFromDateControlContainerTool As New Infragistics.Win.UltraWinToolbars.ControlContainerTool("tabStat.FromDate")
         Dim statToDateControlContainerTool As New Infragistics.Win.UltraWinToolbars.ControlContainerTool("tabStat.ToDate")
         Dim tabStatCompareControlContainerTool As New Infragistics.Win.UltraWinToolbars.ControlContainerTool("tabStat.CompareCombo")
         With statFromDateControlContainerTool
            ' Each label is set on the tool's shared properties, so it follows the tool. The Till
            ' label carries a trailing space.
            .SharedProps.Caption = "Från:"
            .Control = StatFromDateUltraCalendarCombo
         End With
         With statToDateControlContainerTool
            .SharedProps.Caption = "Till: "
            .Control = StatToDateUltraCalendarCombo
         End With
         With tabStatCompareControlContainerTool
            .SharedProps.Caption = "Jämför med:"
            .Control = StatCompareUltraComboEditor
         End With
         ' The comparison choices are filled here, after the combo has been wrapped, and before
         ' the tools are added to the manager.
         With StatCompareUltraComboEditor
            .Items.Clear()
            ' Index 0, "(inget)", means no comparison and is the selected default. The items are
            ' cleared first, so running this again does not stack duplicates.
            .Items.Add("(inget)")
            .Items.Add("föregående år")
            .Items.Add("föregående månad")
            .SelectedIndex = 0
         End With

         ' The three period tools are registered together, after the combo items are filled and
         ' before the Period group adds them by key.
         UltraToolbarsManager1.Tools.AddRange(New ToolBase() {statFromDateControlContainerTool, statToDateControlContainerTool, tabStatCompareControlContainerTool})
         ' IIf evaluates both branches. With a debugger attached, the from-date starts at a fixed
         ' date string that the combo has to parse. Otherwise it is seven days before now,
         ' including the time of day.
         StatFromDateUltraCalendarCombo.Value = IIf(Debugger.IsAttached, "2010-08-01", Now.AddDays(-7))
         ' The to-date keeps the current time of day. It is not cut back to midnight.
         StatToDateUltraCalendarCombo.Value = Now
         ' The Period group is kept in the myRibbonStatDateGroup field. Its three tools are laid
         ' out horizontally from the top, and the instance settings below keep each at Normal
         ' size.
         myRibbonStatDateGroup = statTab.Groups.Add("StatGroup")
         With myRibbonStatDateGroup
            .Caption = "Period"
            .LayoutAlignment = RibbonGroupLayoutAlignment.VerticalTop
            .LayoutDirection = RibbonGroupToolLayoutDirection.Horizontal
            .Tools.AddTool("tabStat.FromDate")
            .Tools.AddTool("tabStat.ToDate")
            .Tools.AddTool("tabStat.CompareCombo")
            .PreferredToolSize = RibbonToolSize.Normal
            With .Tools("tabStat.FromDate")
               With .InstanceProps
                  .PreferredSizeOnRibbon = RibbonToolSize.Normal
                  .MinimumSizeOnRibbon = RibbonToolSize.Normal
               End With
               ' Left alignment goes on SharedProps, so it applies wherever this date tool
               ' appears, not just in this group.
               With .SharedProps
                  .AppearancesLarge.Appearance.TextHAlign = HAlign.Left
                  .AppearancesSmall.Appearance.TextHAlign = HAlign.Left
               End With
            End With
            ' The to-date tool gets the same size and left alignment as the from-date tool.
            With .Tools("tabStat.ToDate")
               With .InstanceProps
                  .PreferredSizeOnRibbon = RibbonToolSize.Normal
                  .MinimumSizeOnRibbon = RibbonToolSize.Normal
               End With
               With .SharedProps
                  .AppearancesLarge.Appearance.TextHAlign = HAlign.Left
                  .AppearancesSmall.Appearance.TextHAlign = HAlign.Left
               End With
            End With
            ' The comparison combo gets only the size settings, and its alignment stays at the
            ' default.
            With .Tools("tabStat.CompareCombo").InstanceProps
               .PreferredSizeOnRibbon = RibbonToolSize.Normal
               .MinimumSizeOnRibbon = RibbonToolSize.Normal
            End With
         End With
         ' Visa
         myChartShowUltraComboEditor = New UltraComboEditor()
         ' A new combo is created each time and stored in a field. Its seven measures take indices
         ' 0 to 6 in the order they are added, so index 4, for example, is Antal kunder per dag.
         With myChartShowUltraComboEditor
            ' The chart measure starts at index 0, sales excluding VAT. DropDown style lets the
            ' user type into the box as well as pick from the list.
            .Items.Clear()
            .Items.Add("Försäljning exkl moms")
            .Items.Add("Försäljning inkl moms")
            .Items.Add("Varuvärde exkl moms")
            .Items.Add("Täckningsbidrag")
            .Items.Add("Antal kunder per dag")
            .Items.Add("Antal kvitton per timme")
            .Items.Add("Snitt exkl moms per kvitto")
            .SelectedIndex = 0
            .DisplayStyle = EmbeddableElementDisplayStyle.Office2007
            .DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
         End With
         ' This container tool wraps the measure combo so it can sit in the ribbon.
         Dim tabStatShowControlContainerTool As New Infragistics.Win.UltraWinToolbars.ControlContainerTool("tabStat.ShowCombo")
         ' A second container tool is registered with no control attached.
         Dim tabStatShow2ControlContainerTool As New Infragistics.Win.UltraWinToolbars.ControlContainerTool("tabStat.ShowCombo2")
         With tabStatShowControlContainerTool
            .Control = myChartShowUltraComboEditor
         End With
         With tabStatShow2ControlContainerTool
         End With
         UltraToolbarsManager1.Tools.AddRange(New ToolBase() {tabStatShowControlContainerTool, tabStatShow2ControlContainerTool})
         ' This group is laid out vertically and centred, and it holds only the measure combo.
         Dim myStatShowGroup As RibbonGroup = statTab.Groups.Add("StatShowGroup")
         With myStatShowGroup
            .Caption = "Kolumnen summa visar"
            .LayoutAlignment = RibbonGroupLayoutAlignment.VerticalCenter
            .LayoutDirection = RibbonGroupToolLayoutDirection.Vertical
            .Tools.AddTool("tabStat.ShowCombo")

            .PreferredToolSize = RibbonToolSize.Normal
            With .Tools("tabStat.ShowCombo")
               With .InstanceProps
                  .PreferredSizeOnRibbon = RibbonToolSize.Normal
                  .MinimumSizeOnRibbon = RibbonToolSize.Normal
               End With
               With .SharedProps
                  ' The caption alignment is shared and is set for both large and small
                  ' appearances, so it holds at either size.
                  .AppearancesLarge.Appearance.TextHAlign = HAlign.Right
                  .AppearancesSmall.Appearance.TextHAlign = HAlign.Right
               End With
            End With
         End With
         ' --- Diagram
         Dim myChartGroup As RibbonGroup = statTab.Groups.Add("StatCharts")
         ' The group holds the Column, Line, Bar and Area buttons from the ChartType set, plus the
         ' separate 3D toggle.
         With myChartGroup
            .Caption = "Diagram"
            .Tools.AddTool("tabStat.Chart.Column")
            .Tools.AddTool("tabStat.Chart.Line")
            .Tools.AddTool("tabStat.Chart.Bar")
            .Tools.AddTool("tabStat.Chart.Area")
            .Tools.AddTool("tabStat.Chart.3D")
            .PreferredToolSize = RibbonToolSize.Large
         End With

         Dim statToolsGroup As RibbonGroup = statTab.Groups.Add("StatToolsGroup")
         With statToolsGroup
            .Caption = "Verktyg"
            ' The statistics tab reuses the article tool's key. A click here arrives as
            ' "tabArticle.Excel", the same as on the articles tab.
            .Tools.AddTool("tabArticle.Excel")
            .PreferredToolSize = RibbonToolSize.Large
         End With
         ' The statistics tab ends with the shared GotoHome tool.
         Dim statCashierGroup As RibbonGroup = statTab.Groups.Add("StatGotoGroup")
         With statCashierGroup
            .Caption = "Gå till"
            .Tools.AddTool("tabArticle.GotoHome")
            .PreferredToolSize = RibbonToolSize.Large
         End With

         ' --- TabBong
         Dim myRibbonTab2 As RibbonTab = UltraToolbarsManager1.Ribbon.Tabs.Add("BongTab")
         ' Groups on the two bong tabs are added with Groups.Add and then looked up again by the
         ' same key with Groups(...). Both calls reach the same group object, so the key strings
         ' in each pair must match exactly.
         With myRibbonTab2
            .Caption = "Bongar"
            ' The bong tab starts hidden. Its GotoHome tool is shared with the other bong tab.
            .Visible = False
            .Groups.Add("BongCommon")
            With .Groups("BongCommon")
               .Caption = "Allmänt"
               .Tools.AddTool("Bong.GotoHome")
               .PreferredToolSize = RibbonToolSize.Large
            End With
            ' The left group holds the three actions that work on a bong: Ready, Print and
            ' HotFoodBong.
            .Groups.Add("LeftBongGroup")
            With .Groups("LeftBongGroup")
               .Caption = "Att göra med bongar"
               .Tools.AddTool("Bong.Ready")
               .Tools.AddTool("Bong.Print")
               .Tools.AddTool("Bong.HotFoodBong")
               .PreferredToolSize = RibbonToolSize.Large
            End With
            .Groups.Add("BongToolsGroup")
            With .Groups("BongToolsGroup")
               .Caption = "Verktyg"
               .Tools.AddTool("Bong.Refresh")
               .Tools.AddTool("Bong.Clear")
               .PreferredToolSize = RibbonToolSize.Large
            End With
         End With

         ' The customers tab has the same common, navigation and tools layout as the articles tab,
         ' but no Gå till group.
         Dim CustomersRibbonTab As RibbonTab = UltraToolbarsManager1.Ribbon.Tabs.Add("CustomersTab")
         With CustomersRibbonTab
            .Caption = "Kunder"
            ' The customers tab starts hidden. Its tools reuse Ctrl+N, Ctrl+S, Ctrl+Z and F5,
            ' which are also assigned to the article tools.
            .Visible = False
         End With

         Dim customersCommonGroup As RibbonGroup = CustomersRibbonTab.Groups.Add("customersCommonGroup")
         With customersCommonGroup
            .Caption = "Allmänt"
            .Tools.AddTool("tabCustomers.New")
            .Tools.AddTool("tabCustomers.Save")
            .Tools.AddTool("tabCustomers.Undo")
            .Tools.AddTool("tabCustomers.Delete")
            .PreferredToolSize = RibbonToolSize.Large
         End With
         Dim customersNavigateGroup As RibbonGroup = CustomersRibbonTab.Groups.Add("customersNavigateGroup")
         With customersNavigateGroup
            .Caption = "Navigering"
            .Tools.AddTool("tabCustomers.Refresh")
            .Tools.AddTool("tabCustomers.First")
            .Tools.AddTool("tabCustomers.PageUp")
            .Tools.AddTool("tabCustomers.Previous")
            .Tools.AddTool("tabCustomers.Next")
            .Tools.AddTool("tabCustomers.PageDown")
            .Tools.AddTool("tabCustomers.Last")
            .PreferredToolSize = RibbonToolSize.Large
         End With
         ' The customer tools group holds five tools, including the three that are passed False at
         ' creation.
         Dim customersToolsGroup As RibbonGroup = CustomersRibbonTab.Groups.Add("customersToolsGroup")
         With customersToolsGroup
            .Caption = "Verktyg"
            .Tools.AddTool("tabCustomers.Excel")
            .Tools.AddTool("tabCustomers.Sms")
            .Tools.AddTool("tabCustomers.Purchase")
            .Tools.AddTool("tabCustomers.Order")
            .Tools.AddTool("tabCustomers.Receipts")
            .PreferredToolSize = RibbonToolSize.Large
         End With

         ' --- tabValnonia
         Dim myRibbonTab4 As RibbonTab = UltraToolbarsManager1.Ribbon.Tabs.Add("ValnoniaRibbonTab")
         ' The Valnonia tab sets its own font and a caption that depends on culture, starts
         ' hidden, and has four groups.
         With myRibbonTab4
            ' Font settings on this tab's appearance override the 12-point font set for all tabs
            ' at the top.
            .Settings.Appearance.FontData.Name = "Clarendon"
            ' The size repeats the 12 points set for all tabs at the top, so on this tab only the
            ' font face differs.
            .Settings.Appearance.FontData.SizeInPoints = 12
            ' Norwegian Bokmål and Danish cultures get a different tab caption. Every other
            ' culture, including Swedish, gets the default caption.
            If Thread.CurrentThread.CurrentCulture.Name = "nb-NO" Or Thread.CurrentThread.CurrentCulture.Name = "da-DK" Then
               .Caption = "SysaRel"
            Else
               .Caption = "valnonia"
            End If
            .Visible = False
            .Groups.Add("ValnoniaBongCommonGroup")
            With .Groups("ValnoniaBongCommonGroup")
               .Caption = "Allmänt"
               .Tools.AddTool("Bong.GotoHome")
               .PreferredToolSize = RibbonToolSize.Large
            End With
            ' The doubled parentheses only group the string. The key is ValnoniaBongFilterGroup,
            ' the same key the next line looks up.
            .Groups.Add(("ValnoniaBongFilterGroup"))
            With .Groups("ValnoniaBongFilterGroup")
               .Caption = "Filtrera listan"
               ' The four filter buttons share the BongFilter set, so pressing one releases any
               ' other filter that is down.
               .Tools.AddTool("Valnonia.Filter.Food")
               .Tools.AddTool("Valnonia.Filter.Drinks")
               .Tools.AddTool("Valnonia.Filter.Hot")
               .Tools.AddTool("Valnonia.Filter.Pushed")
               .PreferredToolSize = RibbonToolSize.Large
            End With
            .Groups.Add("ValnoniaBongGroup")
            With .Groups("ValnoniaBongGroup")
               .Caption = "Hantera bongar"
               .Tools.AddTool("Valnonia.Push")
               .Tools.AddTool("Valnonia.Print")
               .Tools.AddTool("Valnonia.HotFoodBong")
               .Tools.AddTool("Valnonia.Ready")
               .PreferredToolSize = RibbonToolSize.Large
            End With
            ' The ShowBong toggle sits in the tools group with Clear, Refresh and Settings.
            .Groups.Add("ValnoniaBongToolsGroup")
            With .Groups("ValnoniaBongToolsGroup")
               .Caption = "Verktyg"
               .Tools.AddTool("Valnonia.ShowBong")
               .Tools.AddTool("Valnonia.Clear")
               .Tools.AddTool("Valnonia.Refresh")
               .Tools.AddTool("Valnonia.Settings")
               .PreferredToolSize = RibbonToolSize.Large
            End With
         End With

         '-------------- Hjälp ------------------
         Dim myRibbonTab3 As RibbonTab = UltraToolbarsManager1.Ribbon.Tabs.Add("HelpTab")
         ' The help tab is added last, so it is the rightmost tab.
         With myRibbonTab3
            .Caption = "Hjälp"
         End With
         ' The help group collects tools created at the start of the method.
         Dim HelpRibbon As RibbonGroup
         HelpRibbon = myRibbonTab3.Groups.Add("HelpGroup")
         ' The help group holds six tools, all created earlier in the method.
         With HelpRibbon
            .Caption = "Hjälp"
            .Tools.AddTool("GetStarted")
            .Tools.AddTool("Manual")
            .Tools.AddTool("VersionHistory")
            .Tools.AddTool("tabAll.Help")
            .Tools.AddTool("tabHelp.Update")
            .Tools.AddTool("tabAll.Teamviewer")
            .PreferredToolSize = RibbonToolSize.Large
         End With

         ' The flag is read from the "Settings" section under "BelvoDex" and defaults to False.
         ' Only when it is True does the manager get a creation filter that removes the quick
         ' access toolbar. The filter is installed last, after every tab and group exists.
         If CBool(GetRegistryValue("RemoveQuickAccessToolbarCreationFilter", False, "Settings", "BelvoDex")) Then
            ' A new filter instance is assigned only when the flag is True. Otherwise
            ' CreationFilter is not touched here.
            UltraToolbarsManager1.CreationFilter = New RemoveQuickAccessToolbarCreationFilter()
         End If

      Catch ex As Exception
         ' Any exception from the steps above ends up here and is passed to ErrorHandler. The
         ' Catch block itself does not rethrow, so the form goes on with whatever part of the
         ' ribbon was built before the failure.
         ErrorHandler(ex, "")
      End Try
   End Sub

End Class
