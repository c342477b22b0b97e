' Applies the stored license to the main form: it reads the license bytes from the registry,
' parses them into Globals.LicenseInfo, handles moving the license to this machine, and checks
' expiry and how long ago the license was last fetched. It then shows, hides, enables or disables
' ribbon tools, tabs and account editors according to the app keys the license holds. All later
' feature checks read that same shared LicenseInfo, so entries added to it early in the method
' change what the checks further down see. Without a stored license it selects the file tab and
' starts activation instead. Two background tasks are started without waiting, and a payment
' reminder may be shown at the end.
Imports System.Net
Imports BelvoDex.Core
Imports BelvoDex.Core.License
Imports BelvoDex.Core.Tools

Partial Public Class MainForm

   Inherits System.Windows.Forms.Form

   Implements BBS.BAXI.IBaxiEvents
   Implements Plugins.IPluginHost

   ''' <summary>
   ''' Returns True when the whole check ran without an exception reaching the outer Catch,
   ''' including the first-run path and the paths that ask the application to exit; it returns False
   ''' only when Globals.ErrorHandler was called.
   ''' </summary>
   Public Function CheckLicense() As Boolean

      ' Stays False unless execution reaches the last statement of the Try block, so any unhandled
      ' failure in the feature setup makes the method report failure.
      Dim myOK As Boolean = False
      Core.Tools.WriteConsole("")

      Try

         ' Shows the internet activity indicator for the whole check; the Finally block turns it
         ' off again on every path, including errors.
         StatusbarInternetPanel(True)

         ' The raw license bytes are what LicenseInfo parses; the separate key read below must
         ' also succeed, or the method treats this as a first run.
         Dim myLicenseKey As Byte() = License.GetLicenseByteInRegistry()

         ' Both registry values must be present. If either is missing, the Else branch at the end
         ' runs instead and nothing below is applied.
         If myLicenseKey IsNot Nothing And License.GetLicenseKeyInRegistry() IsNot Nothing Then

            'parse license
            Globals.LicenseInfo = New License.LicenseInfo(myLicenseKey)

            ' Runs right after LicenseInfo is replaced, so it works from the freshly parsed
            ' license and comes before any of the app-key checks below.
            SetAppStore()

  #Region " MoveLicense "
            ' An empty computer name means the license is not yet bound to a machine, so this
            ' machine is registered silently, with no question to the user.
            If Globals.LicenseInfo.ComputerName.ToString.Length = 0 Then

               ' Web and other failures are swallowed so that a missing network connection does
               ' not stop startup; the license simply stays unbound until a later run.
               Try
                  Dim myWs = New wsLicense.License
                  myWs.Move("LICENSE-SERVICE-KEY-PLACEHOLDER", Globals.LicenseInfo.LicenseKey, Environment.MachineName)
               Catch ex As WebException
               Catch ex As Exception
               End Try

            Else
               ' The user is asked only when the license names another machine. With a debugger
               ' attached this check is skipped, so developers can run against a customer's
               ' license.
               If Globals.LicenseInfo.ComputerName <> Environment.MachineName.ToString And Not Debugger.IsAttached Then
                  ' Ten moves are allowed in total. For example, with Moved = 3 the question is
                  ' asked, and after the move the message reports 10 - 3 = 7. With Moved = 10 the
                  ' Else branch closes the application.
                  If Globals.LicenseInfo.Moved <= 9 Then
                     If MsgBox(String.Format(Globals.Translate("MoveLicenseQuestion"), Globals.LicenseInfo.ComputerName), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical, Globals.Translate("License")) = MsgBoxResult.Yes Then
                        Try
                           Dim myWs = New wsLicense.License
                           ' Binds the license to this machine's name on the license web service;
                           ' a failure here is swallowed, and the success message below is then
                           ' not shown.
                           myWs.Move("LICENSE-SERVICE-KEY-PLACEHOLDER", Globals.LicenseInfo.LicenseKey, Environment.MachineName)
                           MsgBox(String.Format(Globals.Translate("LicenseHasBeenMoved"), 10 - Globals.LicenseInfo.Moved), MsgBoxStyle.Information, Globals.Translate("License"))
                        Catch ex As WebException
                        Catch ex As Exception
                        End Try
                     Else
                        ' If the user declines the move, the license is marked invalid and the
                        ' activation flow is started so that another license can be entered.
                        LicenseValid = False
                        LicenseActivate()
                     End If
                  Else
                     If Not Debugger.IsAttached Then
                        ' When the move limit is used up, the user is told and the application is
                        ' asked to exit. Application.Exit returns to this method, so the remaining
                        ' steps still run until the method ends.
                        MsgBox(Globals.Translate("LicenseHasBeenMovedTenTimes"), MsgBoxStyle.Critical, Globals.Translate("License"))
                        LicenseValid = False
                        Application.Exit()
                     End If
                  End If
               End If
            End If
  #End Region

            ' Set when the user should be reminded to pay; it is acted on only at the end of the
            ' method, together with the start-date check.
            Dim myInvoiceDebited As Boolean = False

  #Region " IsValid "

            ' Each license problem is handled by its own Catch clause below, and none of them
            ' stops the feature setup that follows.
            Try

               ' The body is empty; this read matters only for what it may raise into the Catch
               ' clauses below.
               If Globals.LicenseInfo.IsValid Then
               End If

               ' Reminds invoice customers from 15 days before expiry. For example, on the 10th
               ' with EndDate on the 20th, 20 <= 10 + 15 = 25 holds, so the flag is set. Autogiro
               ' licenses are never flagged here.
               If Globals.LicenseInfo.EndDate <= Now.Date.AddDays(15) And Not Globals.LicenseInfo.Autogiro Then
                  ' Nag User 15 days before license will expire
                  myInvoiceDebited = True
               End If

            Catch ex As Core.License.LicenseClosedException

               ' A closed license only shows a dialog and clears LicenseValid. The menus are still
               ' configured below, and the separate closed-license check near the end decides
               ' whether to stop.
               Dim myLicenseClosedDialog As New ClosedLicenseDialog
               myLicenseClosedDialog.ShowDialog(Me)
               LicenseValid = False

            Catch ex As Core.License.LicenseOutOfDateException

               ' 20140310 - Nu får Autogirokunder använda kassan så länge de vill och vi fortsätter debitera den.
               If Not Globals.LicenseInfo.Autogiro Then
                  ' An expired invoice license leads to the payment reminder at the end rather
                  ' than to a block.
                  myInvoiceDebited = True
               End If

            Catch ex As Core.License.LicenseKeyNotSameOnComputerException

               ' The key on the license does not match this computer, so the user is told and sent
               ' to activation, as on a declined move.
               MsgBox(Globals.Translate("LicenseIsCorrupt"), MsgBoxStyle.Critical, Globals.Translate("LicenseCorrupt"))
               LicenseValid = False
               LicenseActivate()

            End Try
  #End Region

            ' The license must have been fetched from the server within the last seven days. For
            ' example, if LastFetched is the 1st at noon, then on the 8th after noon 1st + 7 days
            ' < now, so the user is warned and the application is asked to exit.
            If Globals.LicenseInfo.LastFetched.AddDays(7) < DateTime.Now Then
               MsgBox(String.Format(Globals.Translate("LicenseHasNotBeenCheckedForAweek"), Date.Now), MsgBoxStyle.Critical, Globals.Translate("License"))
               Application.Exit()
            End If

            ' Litet system som visar på vad som händer med den nya licensen...
            With InfoUserControl
               ' Autogiro licenses show a fixed text instead of an end date, and they hide the
               ' invoice payment link. The activate-new link is shown for them only while
               ' debugging.
               If Globals.LicenseInfo.Autogiro Then
                  .ActivatedUltraLabel.Text = "Den här licensen betalas via autogiro"
                  .ActivateNewLinkLabel.Visible = IIf(Debugger.IsAttached, True, False)
                  .InvoicePaymentLinkLabel.Visible = False
               Else
                  ' Invoice licenses show their end date through the translated format string, and
                  ' both links stay visible.
                  .ActivatedUltraLabel.Text = String.Format(Globals.Translate("ProductLicensedUntil"), Globals.LicenseInfo.EndDate)
                  .ActivateNewLinkLabel.Visible = True
                  .InvoicePaymentLinkLabel.Visible = True
               End If
               .LicenseHeaderUltraLabel.Text = Globals.Translate("SubscriptionLicense")
               .ActivatedUltraLabel.ForeColor = Globals.StandardAppearance.ForeColor
               ' Shows the key and e-mail that were parsed from the registry bytes, so the info
               ' panel matches the license actually in use.
               .LicenseNumberLinkLabel.Text = Globals.LicenseInfo.LicenseKey
               .CustomerEmailLinkLabel.Text = Globals.LicenseInfo.Email

               .AboutHeaderUltraLabel.Text = "Om BelvoDex Kassa"

            End With

  #Region "Comment out CW"

            ' Evaluated before the PINCHOS block below, so this tab reflects only a MAGCARD entry
            ' present in the license itself, not one added for PINCHOS.
            SettingsUltraTabControl.Tabs("MagneticCard").Visible = Globals.LicenseInfo.IsAppPresent("MAGCARD")

            ' A PINCHOS license implies the MAGCARD, PHOTO and PARK apps. Each key is checked
            ' before it is added, so repeated calls never try to add a key twice. Every later
            ' IsAppPresent check for these keys then returns True.
            If Globals.LicenseInfo.IsAppPresent("PINCHOS") Then
               If Globals.LicenseInfo.IsAppPresent("MAGCARD") = False Then
                  Globals.LicenseInfo.AppDictionary.Add("MAGCARD", New License.LicenseInfo.AppInfo With {.AppEnabled = True, .AppKey = "MAGCARD"})
               End If
               If Globals.LicenseInfo.IsAppPresent("PHOTO") = False Then
                  Globals.LicenseInfo.AppDictionary.Add("PHOTO", New License.LicenseInfo.AppInfo With {.AppEnabled = True, .AppKey = "PHOTO"})
               End If
               If Globals.LicenseInfo.IsAppPresent("PARK") = False Then
                  Globals.LicenseInfo.AppDictionary.Add("PARK", New License.LicenseInfo.AppInfo With {.AppEnabled = True, .AppKey = "PARK"})
               End If
               ' Hides the park tool at this point; the PARK visibility line further down sets it
               ' again from the dictionary, which now contains PARK.
               UltraToolbarsManager1.Tools("Park").SharedProps.Visible = False
            End If

            ' With JCAD the gift-card option is forced on and locked. With only MAGCARD (possibly
            ' added for PINCHOS above) it is merely defaulted on when no settings table is loaded,
            ' so saved settings are not overwritten.
            If Globals.LicenseInfo.IsAppPresent("JCAD") Then
               With UseGiftCardsCheckBox
                  .Checked = True
                  .Enabled = False
               End With
            ElseIf Globals.LicenseInfo.IsAppPresent("MAGCARD") Then
               With UseGiftCardsCheckBox
                  If Globals.SettingsTable Is Nothing Then
                     .Checked = True
                  End If
               End With
            End If

            If Globals.LicenseInfo.IsAppPresent("JCAE") = False Then
               ' Without JCAE the statistics display group is hidden; it is never set visible
               ' here, so it is left as it was when the key is present.
               UltraToolbarsManager1.Ribbon.Tabs("StatTab").Groups("StatShowGroup").Visible = False
            End If

            ' JCAH controls the xenta settings tab and ribbon group. Without it the home menu
            ' entry is hidden and a disconnect command is sent through Bpti_Function.
            If Globals.LicenseInfo.IsAppPresent("JCAH") Then
               SettingsUltraTabControl.Tabs("xenta").Visible = True
               XentaRibbonGroup.Visible = True
            Else
               UltraToolbarsManager1.Tools("tabHome.XentaMenu").SharedProps.Visible = False
               Bpti_Function(New Bpti_FunctionParamenters With {.Command = Bpti_FunctionParamenters.Commands.disconnect})
            End If

            UltraToolbarsManager1.Tools("tabArticle.BarLabel").SharedProps.Visible = Globals.LicenseInfo.IsAppPresent("BARLABEL")


            ' The external display state is restored from the registry: the toggle is checked only
            ' if Active was saved, and Maximized is read only in that case. Both default to False.
            If Globals.LicenseInfo.IsAppPresent("EXTERNALDISPLAY") Then
               myScreenStateButtonTool.SharedProps.Visible = True
               If GetRegistryValue("Active", False, "ExternalDisplay", "BelvoDex") Then
                  myScreenStateButtonTool.Checked = True
                  If GetRegistryValue("Maximized", False, "ExternalDisplay", "BelvoDex") Then
                     ExternalScreenMaximizeToolStripMenuItem.Checked = True

                  End If
               End If
            Else
               myScreenStateButtonTool.SharedProps.Visible = False
               ' Without the EXTERNALDISPLAY app, an open display form is closed, with any close
               ' error ignored. The field is then cleared so that other code finds no form.
               If Not myExternalDisplayForm Is Nothing Then
                  Try
                     myExternalDisplayForm.Close()
                  Catch ex As Exception
                  End Try
                  myExternalDisplayForm = Nothing
               End If

            End If

            If Globals.LicenseInfo.IsAppPresent("JCAI") Then
               EuroStateButtonTool.SharedProps.Visible = True
            Else
               EuroStateButtonTool.SharedProps.Visible = False
            End If

            Dim myText As String = " - "

            ' Only the first matching key in this ElseIf chain applies, in this order: VISMAADMIN,
            ' FORTNOX, VISMANET, CUSTOMER, NAV2015. A license without any of them gets no
            ' Customers tab.
            If Globals.LicenseInfo.IsAppPresent("VISMAADMIN") Then
               ' The registry string is checked for "500"; for example a saved value containing
               ' 500 sets the flag to True, and an empty default sets it to False.
               Globals.VismaIsFiveHundredVersion = IIf(GetRegistryValue("VismaVersion", "", "Sync", "BelvoDex").ToString.Contains("500"), True, False)
               UltraToolbarsManager1.Ribbon.Tabs("CustomersTab").Visible = True

               ' The order filter grid is set up before the Order tool is made visible, so the
               ' tool never opens an uninitialised grid.
               myCustomersUserControl.InitlizeOrderFilterGrid()

               UltraToolbarsManager1.Tools("tabCustomers.Order").SharedProps.Visible = True
               UltraToolbarsManager1.Tools("tabArticle.ArticleGroups").SharedProps.Visible = False
               ' For VISMAADMIN every bookkeeping account editor is disabled, and the label below
               ' explains that the accounts come from the integration.
               CashPaymentAccountNumberUltraComboEditor.Enabled = False
               CashPaymentAccountNameUltraTextEditor.Enabled = False
               CardPaymentAccountNumberUltraComboEditor.Enabled = False
               CardPaymentAccountNumberUltraComboEditor.Enabled = False
               CardPaymentAccountNameUltraTextEditor.Enabled = False
               GiftCertificateAccountNumberUltraComboEditor.Enabled = False
               GiftCertificateAccountNameUltraTextEditor.Enabled = False
               GiftcardPurchaseUltraComboEditor.Enabled = False
               GiftcardPurchaseUltraTextEditor.Enabled = False
               AbstractionAccountNumberUltraComboEditor.Enabled = False
               AbstractionAccountNameUltraTextEditor.Enabled = False
               RoundOffAccountNumberUltraComboEditor.Enabled = False
               RoundOffAccountNameUltraTextEditor.Enabled = False
               Vat1AccountNumerUltraComboEditor.Enabled = False
               Vat1AccountNameUltraTextEditor.Enabled = False
               Vat2AccountNumerUltraComboEditor.Enabled = False
               Vat2AccountNameUltraTextEditor.Enabled = False
               Vat3AccountNumerUltraComboEditor.Enabled = False
               Vat3AccountNameUltraTextEditor.Enabled = False
               StockAccountNumberUltraComboEditor.Enabled = False
               StockAccountNameUltraTextEditor.Enabled = False
               DiffAccountNumberUltraComboEditor.Enabled = False
               DiffAccountNameUltraTextEditor.Enabled = False
               InvoiceAccountUltraComboEditor.Enabled = False
               InvoiceAccountUltraTextEditor.Enabled = False
               AutogiroAccountUltraComboEditor.Enabled = False
               AutogiroAccountUltraTextEditor.Enabled = False
               CouponAccountUltraComboEditor.Enabled = False
               CouponAccountUltraTextEditor.Enabled = False
               AccountInfoTextLabel.Text = "Dessa konton används inte vid integration mot Visma Administration." & vbCrLf & vbCrLf & "Alla bokföringskonton styrs av Vismas betalsätt och du ställer in vilka betalsätt som gäller i BelvoDex Sync Center."

            ElseIf Globals.LicenseInfo.IsAppPresent("FORTNOX") Then

               ' FORTNOX hides the Customers tab and blocks editing of articles in this program.
               ' New and Delete are disabled with an explanatory tooltip, and Save and Undo are
               ' hidden; each has its shortcut cleared so keyboard keys can't trigger it.
               UltraToolbarsManager1.Ribbon.Tabs("CustomersTab").Visible = False

               With UltraToolbarsManager1.Tools("tabArticle.New").SharedProps
                  .Enabled = False
                  .ToolTipText = "Nya varor läggs till i Fortnox och synkroniseras med BelvoDex Sync Center"
                  .Shortcut = Shortcut.None
               End With

               With UltraToolbarsManager1.Tools("tabArticle.Delete").SharedProps
                  .Enabled = False
                  .ToolTipText = "Varor tas bort i Fortnox och synkroniseras med BelvoDex Sync Center"
                  .Shortcut = Shortcut.None
               End With

               With UltraToolbarsManager1.Tools("tabArticle.Save").SharedProps
                  .Visible = False
                  .Shortcut = Shortcut.None
               End With
               With UltraToolbarsManager1.Tools("tabArticle.Undo").SharedProps
                  .Visible = False
                  .Shortcut = Shortcut.None
               End With

               UltraToolbarsManager1.Tools("tabArticle.ArticleGroups").SharedProps.Visible = False
               ' Compared with VISMAADMIN this branch leaves the gift-certificate, gift-card,
               ' abstraction, autogiro and coupon accounts editable, as the Swedish comment below
               ' notes for autogiro and coupon.
               CashPaymentAccountNumberUltraComboEditor.Enabled = False
               CashPaymentAccountNameUltraTextEditor.Enabled = False
               CardPaymentAccountNumberUltraComboEditor.Enabled = False
               CardPaymentAccountNumberUltraComboEditor.Enabled = False
               CardPaymentAccountNameUltraTextEditor.Enabled = False
               RoundOffAccountNumberUltraComboEditor.Enabled = False
               RoundOffAccountNameUltraTextEditor.Enabled = False
               Vat1AccountNumerUltraComboEditor.Enabled = False
               Vat1AccountNameUltraTextEditor.Enabled = False
               Vat2AccountNumerUltraComboEditor.Enabled = False
               Vat2AccountNameUltraTextEditor.Enabled = False
               Vat3AccountNumerUltraComboEditor.Enabled = False
               Vat3AccountNameUltraTextEditor.Enabled = False
               StockAccountNumberUltraComboEditor.Enabled = False
               StockAccountNameUltraTextEditor.Enabled = False
               DiffAccountNumberUltraComboEditor.Enabled = False
               DiffAccountNameUltraTextEditor.Enabled = False
               InvoiceAccountUltraComboEditor.Enabled = False
               InvoiceAccountUltraTextEditor.Enabled = False
               'Autogiro och Kupong kan användas
               AccountInfoTextLabel.Text = "Flera av dessa konton används inte vid integration mot Fortnox."

            ElseIf Globals.LicenseInfo.IsAppPresent("VISMANET") Then

               ' For VISMANET the Customers tab follows the SalesOrder registry flag rather than
               ' the license, and it defaults to hidden.
               UltraToolbarsManager1.Ribbon.Tabs("CustomersTab").Visible = Tools.GetRegistryValue("SalesOrder", False, "Integration\Visma NET", "BelvoDex")

               With UltraToolbarsManager1.Tools("tabArticle.New").SharedProps
                  .Enabled = False
                  .ToolTipText = "Nya varor läggs till i Visma.net Financials och synkroniseras med BelvoDex Sync Center"
                  .Shortcut = Shortcut.None
               End With

               With UltraToolbarsManager1.Tools("tabArticle.Delete").SharedProps
                  .Enabled = False
                  .ToolTipText = "Varor tas bort i Visma.net Financials och synkroniseras med BelvoDex Sync Center"
                  .Shortcut = Shortcut.None
               End With

               With UltraToolbarsManager1.Tools("tabArticle.Save").SharedProps
                  .Visible = False
                  .Shortcut = Shortcut.None
               End With

               With UltraToolbarsManager1.Tools("tabArticle.Undo").SharedProps
                  .Visible = False
                  .Shortcut = Shortcut.None
               End With

               UltraToolbarsManager1.Tools("tabArticle.ArticleGroups").SharedProps.Visible = False

               ' Customer records are handled like articles: they can't be created, deleted, saved
               ' or undone here, and all of these tools lose their shortcuts.
               With UltraToolbarsManager1.Tools("tabCustomers.New").SharedProps
                  .Enabled = False
                  .ToolTipText = "Nya kunder läggs till i Visma.net Financials och synkroniseras med BelvoDex Sync Center"
                  .Shortcut = Shortcut.None
               End With

               With UltraToolbarsManager1.Tools("tabCustomers.Delete").SharedProps
                  .Enabled = False
                  .ToolTipText = "Kunder tas bort i Visma.net Financials och synkroniseras med BelvoDex Sync Center"
                  .Shortcut = Shortcut.None
               End With

               With UltraToolbarsManager1.Tools("tabCustomers.Save").SharedProps
                  .Visible = False
                  .Shortcut = Shortcut.None
               End With

               With UltraToolbarsManager1.Tools("tabCustomers.Undo").SharedProps
                  .Visible = False
                  .Shortcut = Shortcut.None
               End With

               UltraToolbarsManager1.Tools("tabCustomers.Order").SharedProps.Visible = False

               ' Payment accounts are not disabled here but limited to choosing from the list,
               ' with their names read-only. Rounding, VAT, stock and difference accounts are
               ' fully disabled.
               CashPaymentAccountNumberUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
               CashPaymentAccountNameUltraTextEditor.ReadOnly = True
               CardPaymentAccountNumberUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
               CardPaymentAccountNameUltraTextEditor.ReadOnly = True
               GiftCertificateAccountNumberUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
               GiftCertificateAccountNameUltraTextEditor.ReadOnly = True
               GiftcardPurchaseUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
               GiftcardPurchaseUltraTextEditor.ReadOnly = True
               AbstractionAccountNumberUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
               AbstractionAccountNameUltraTextEditor.ReadOnly = True
               RoundOffAccountNumberUltraComboEditor.Enabled = False
               RoundOffAccountNameUltraTextEditor.Enabled = False
               Vat1AccountNumerUltraComboEditor.Enabled = False
               Vat1AccountNameUltraTextEditor.Enabled = False
               Vat2AccountNumerUltraComboEditor.Enabled = False
               Vat2AccountNameUltraTextEditor.Enabled = False
               Vat3AccountNumerUltraComboEditor.Enabled = False
               Vat3AccountNameUltraTextEditor.Enabled = False
               StockAccountNumberUltraComboEditor.Enabled = False
               StockAccountNameUltraTextEditor.Enabled = False
               DiffAccountNumberUltraComboEditor.Enabled = False
               DiffAccountNameUltraTextEditor.Enabled = False
               InvoiceAccountUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
               AutogiroAccountUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
               CouponAccountUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
               PrintCostAccountsUltraCheckEditor.Enabled = False
               AccountInfoTextLabel.Text = "Flera av dessa konton används inte vid integration mot Visma.net Financials."

            ElseIf Globals.LicenseInfo.IsAppPresent("CUSTOMER") Then
               ' CUSTOMER shows the Customers tab but hides its Orders sub-tab, so only plain
               ' customer records are available.
               UltraToolbarsManager1.Ribbon.Tabs("CustomersTab").Visible = True
               myCustomersUserControl.UltraTabControl1.Tabs("Orders").Visible = False
            ElseIf Globals.LicenseInfo.IsAppPresent("NAV2015") Then

               ' NAV2015 hides article groups, shows the Customers tab and the NAV article filter,
               ' and swaps the Orders sub-tab for the NAV2015 one.
               UltraToolbarsManager1.Tools("tabArticle.ArticleGroups").SharedProps.Visible = False

               UltraToolbarsManager1.Ribbon.Tabs("CustomersTab").Visible = True
               UltraToolbarsManager1.Tools("tabCustomers.Order").SharedProps.Visible = False

               UltraToolbarsManager1.Tools("tabArticle.NavArticleFilter").SharedProps.Visible = True


               myCustomersUserControl.UltraTabControl1.Tabs("Orders").Visible = False
               myCustomersUserControl.UltraTabControl1.Tabs("NAV2015").Visible = True

               ' The Order tool hidden just above is shown again here with a new caption and
               ' tooltip, so it ends visible with its NAV meaning of fetching an order onto a new
               ' receipt.
               With UltraToolbarsManager1.Tools("tabCustomers.Order").SharedProps
                  .Visible = True
                  .Caption = "Hämta order"
                  .ToolTipText = "Skapa ett nytt kvitto och hämta ordern till kvittot."
               End With

               With UltraToolbarsManager1.Tools("tabCustomers.Purchase").SharedProps
                  .Visible = True
                  .Caption = "Sätt kund till kvitto"
                  .ToolTipText = "Kvittot märks mot den här kunden och försäljningsfakturan i Dynamics NAV skapas på den här kunden."
               End With

               UltraToolbarsManager1.Tools("tabCustomers.Receipts").SharedProps.Visible = False

               With myArticlesUserControl
                  ' NAV2015 is the only branch that shows the stock-place field on articles.
                  .PlaceInStockUltraTextEditor.Visible = True
                  .PlaceInStockLabel.Visible = True
               End With

               ' As with VISMAADMIN, all payment, rounding, VAT, stock and difference account
               ' editors are disabled; the invoice, autogiro and coupon accounts are not touched
               ' in this branch.
               CashPaymentAccountNumberUltraComboEditor.Enabled = False
               CashPaymentAccountNameUltraTextEditor.Enabled = False

               CardPaymentAccountNumberUltraComboEditor.Enabled = False
               CardPaymentAccountNumberUltraComboEditor.Enabled = False
               CardPaymentAccountNameUltraTextEditor.Enabled = False

               GiftCertificateAccountNumberUltraComboEditor.Enabled = False
               GiftCertificateAccountNameUltraTextEditor.Enabled = False

               GiftcardPurchaseUltraComboEditor.Enabled = False
               GiftcardPurchaseUltraTextEditor.Enabled = False

               AbstractionAccountNumberUltraComboEditor.Enabled = False
               AbstractionAccountNameUltraTextEditor.Enabled = False

               RoundOffAccountNumberUltraComboEditor.Enabled = False
               RoundOffAccountNameUltraTextEditor.Enabled = False

               Vat1AccountNumerUltraComboEditor.Enabled = False
               Vat1AccountNameUltraTextEditor.Enabled = False

               Vat2AccountNumerUltraComboEditor.Enabled = False
               Vat2AccountNameUltraTextEditor.Enabled = False

               Vat3AccountNumerUltraComboEditor.Enabled = False
               Vat3AccountNameUltraTextEditor.Enabled = False

               StockAccountNumberUltraComboEditor.Enabled = False
               StockAccountNameUltraTextEditor.Enabled = False

               DiffAccountNumberUltraComboEditor.Enabled = False
               DiffAccountNameUltraTextEditor.Enabled = False

            Else
               UltraToolbarsManager1.Ribbon.Tabs("CustomersTab").Visible = False
            End If

            ' The member sub-tab is only ever hidden here; when MEMBER is present its visibility
            ' is left unchanged.
            If Not Globals.LicenseInfo.IsAppPresent("MEMBER") Then
               myCustomersUserControl.UltraTabControl1.Tabs("member").Visible = False
            End If

            ' Refreshes the window title now that LicenseInfo and its app entries are in place.
            Me.Text = GetMyTitle()

  #End Region
            ' Each optional payment method shows its caption editor and account editors only when
            ' licensed. The caption comes from the registry, with a default when nothing is saved.
            If Globals.LicenseInfo.IsAppPresent("PAYINVOICE") Then
               InvoicePaymentUltraTextEditor.Visible = True
               InvoicePaymentUltraTextEditor.Text = GetRegistryValue("InvoiceCaption", "Faktura", "Settings", "BelvoDex")
               InvoiceAccountUltraComboEditor.Visible = True
               InvoiceAccountUltraTextEditor.Visible = True
            End If

            If Globals.LicenseInfo.IsAppPresent("PAYGIRO") Then
               With AutogiroUltraTextEditor
                  .Text = GetRegistryValue("AutogiroCaption", "Valfritt betalsätt", "Settings", "BelvoDex")
                  .Visible = True
               End With
               AutogiroAccountUltraComboEditor.Visible = True
               AutogiroAccountUltraTextEditor.Visible = True
            End If

            If Globals.LicenseInfo.IsAppPresent("PAYCOUPON") Then
               CouponNameUltraTextEditor.Visible = True
               CouponNameUltraTextEditor.Text = GetRegistryValue("CouponCaption", "Kupong", "Settings", "BelvoDex")
               CouponAccountUltraComboEditor.Visible = True
               CouponAccountUltraTextEditor.Visible = True
            End If

            SettingsUltraTabControl.Tabs("iphone").Text = "Saldo i mobilen"

            ' The mobile-balance tab follows the JCAL key. The allakvitton tab below follows a
            ' registry flag under the root key rather than the license, and it defaults to hidden.
            SettingsUltraTabControl.Tabs("iphone").Visible = Globals.LicenseInfo.IsAppPresent("JCAL")
            SettingsUltraTabControl.Tabs("allakvitton").Visible = GetRegistryValue("Allakvitton", False, "", "BelvoDex")

            ' Park and Unpark follow PARK, which a PINCHOS license always has by this point
            ' because of the block above.
            UltraToolbarsManager1.Tools("Park").SharedProps.Visible = Globals.LicenseInfo.IsAppPresent("PARK")
            UltraToolbarsManager1.Tools("Unpark").SharedProps.Visible = Globals.LicenseInfo.IsAppPresent("PARK")

            ' TABLENOTE shows the full Bong ribbon tab. PINCHOS shows the bongs only under the
            ' file tab and leaves the ribbon tab as it was. Both hide the price-question tool and
            ' show the table-note article tab.
            If Globals.LicenseInfo.IsAppPresent("TABLENOTE") Then
               UltraToolbarsManager1.Ribbon.Tabs("BongTab").Visible = True
               UltraToolbarsManager1.Tools("Bong.Goto").SharedProps.Visible = True
               FileUltraTabControl.Tabs("Bongs").Visible = True
               UltraToolbarsManager1.Tools("tabHome.PriceQuestion").SharedProps.Visible = False
               ' The article grid is reloaded so that it picks up the table-note layout.
               myArticlesUserControl.ReloadGrid()
               myArticlesUserControl.UltraTabControl1.Tabs("TableNote").Visible = True

            ElseIf Globals.LicenseInfo.IsAppPresent("PINCHOS") Then
               '-- Visa bongar under filtabben
               UltraToolbarsManager1.Tools("Bong.Goto").SharedProps.Visible = True
               FileUltraTabControl.Tabs("Bongs").Visible = True
               UltraToolbarsManager1.Tools("tabHome.PriceQuestion").SharedProps.Visible = False
               myArticlesUserControl.ReloadGrid()
               myArticlesUserControl.UltraTabControl1.Tabs("TableNote").Visible = True

            Else
               UltraToolbarsManager1.Ribbon.Tabs("BongTab").Visible = False
               UltraToolbarsManager1.Tools("Bong.Goto").SharedProps.Visible = False
               FileUltraTabControl.Tabs("Bongs").Visible = False
               UltraToolbarsManager1.Tools("tabHome.PriceQuestion").SharedProps.Visible = True
               myArticlesUserControl.UltraTabControl1.Tabs("TableNote").Visible = False
               ' Without table notes, the article grid is limited to active articles. The Contains
               ' check keeps the filter from being appended a second time when this method runs
               ' again on the same shared string.
               If Globals.ArticleGridSqlString.Contains("WHERE") = False Then
                  Globals.ArticleGridSqlString += " WHERE ArticleTableView.Active=1 "
               End If

            End If

            ' Each article sub-tab follows its own app key, so a license can enable any
            ' combination of campaign, quantity-discount, package and combination-discount tabs.
            myArticlesUserControl.UltraTabControl1.Tabs("Campain").Visible = Globals.LicenseInfo.IsAppPresent("CAMP")
            myArticlesUserControl.UltraTabControl1.Tabs("DiscountQuantity").Visible = Globals.LicenseInfo.IsAppPresent("DISCOUNTQUANTITY")
            myArticlesUserControl.UltraTabControl1.Tabs("Package").Visible = Globals.LicenseInfo.IsAppPresent("PACKAGEARTICLE")
            myArticlesUserControl.UltraTabControl1.Tabs("Combi").Visible = Globals.LicenseInfo.IsAppPresent("COMBIDISCOUNT")

            ' PINCHOS implies PHOTO already, but both keys are tested. The grid is reloaded only
            ' when the photo panel is shown.
            If Globals.LicenseInfo.IsAppPresent("PHOTO") Or Globals.LicenseInfo.IsAppPresent("PINCHOS") Then
               myArticlesUserControl.PhotoPanel.Visible = True
               myArticlesUserControl.ReloadGrid()
            Else
               myArticlesUserControl.PhotoPanel.Visible = False
            End If
            myArticlesUserControl.UltraTabControl1.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Default

            ' The control unit type in the registry follows POSPLUS: the license forces type 5.
            ' Without it, a saved type 5 is reset to 0 and any other saved type is kept.
            If Globals.LicenseInfo.IsAppPresent("POSPLUS") Then
               SetRegistryValue("Type", 5, "ControlUnit", "BelvoDex")
            Else
               If GetRegistryValue("Type", 0, "ControlUnit", "BelvoDex") = 5 Then
                  SetRegistryValue("Type", 0, "ControlUnit", "BelvoDex")
               End If
            End If
            ' Runs after the registry value is settled, so it reads the type that matches the
            ' current license.
            ControlUnitGetInfo()

            SparakvittotButtonTool.SharedProps.Visible = Globals.LicenseInfo.IsAppPresent("SPARAKVITTOT")

            If Globals.LicenseInfo.IsAppPresent("NETS") Then

               ' NETS initialises the terminal integration and shows its settings and menu.
               ' Without it, an existing terminal is closed and all three related fields are
               ' cleared, so that later code finds no terminal.
               InitilizeBaxi()
               SettingsUltraTabControl.Tabs("baxi").Visible = True
               UltraToolbarsManager1.Tools("tabHome.BaxiMenu").SharedProps.Visible = True
               XentaRibbonGroup.Visible = True

            Else
               SettingsUltraTabControl.Tabs("baxi").Visible = False
               UltraToolbarsManager1.Tools("tabHome.BaxiMenu").SharedProps.Visible = False
               If myBaxiTerminal IsNot Nothing Then
                  myBaxiTerminal.Close()
                  myBaxiTerminal = Nothing
                  myBaxiPropertyGrid = Nothing
                  myBaxiProperties = Nothing
               End If

            End If

            ' The seqr settings tab and the history tool both follow the SVEAEKONOMI key.
            SettingsUltraTabControl.Tabs("seqr").Visible = Globals.LicenseInfo.IsAppPresent("SVEAEKONOMI")
            UltraToolbarsManager1.Tools("tabHistory.SveaEkonomi").SharedProps.Visible = Globals.LicenseInfo.IsAppPresent("SVEAEKONOMI")

            myArticlesUserControl.UltraTabControl1.Tabs("LunchBong").Visible = Globals.LicenseInfo.IsAppPresent("LUNCHBONG")

            ' The WWATCH2 tools appear only when the license has the key and the organisation
            ' number field holds this exact value; both conditions are required.
            If Globals.LicenseInfo.IsAppPresent("WWATCH2") And ClientOrgNumberTextBox.Text = "556165-9565" Then
               UltraToolbarsManager1.Tools("wwGetData").SharedProps.Visible = True
               UltraToolbarsManager1.Tools("wwMeeting").SharedProps.Visible = True
               UltraToolbarsManager1.Tools("wwMemberCard").SharedProps.Visible = True
               UltraToolbarsManager1.Ribbon.Tabs("StatTab").Groups("WeightWatchersStatisticsGroup").Visible = True
            Else
               UltraToolbarsManager1.Tools("wwMeeting").SharedProps.Visible = False
               UltraToolbarsManager1.Tools("wwMemberCard").SharedProps.Visible = False
               UltraToolbarsManager1.Ribbon.Tabs("StatTab").Groups("WeightWatchersStatisticsGroup").Visible = False
            End If

            ' SAMPORT also shows the xenta ribbon group, which the JCAH and NETS branches show
            ' too; none of these branches hides it.
            If Globals.LicenseInfo.IsAppPresent("SAMPORT") Then
               SettingsUltraTabControl.Tabs("SAMPORT").Visible = True
               XentaRibbonGroup.Visible = True
            Else
               SettingsUltraTabControl.Tabs("SAMPORT").Visible = False
            End If

            UltraToolbarsManager1.Ribbon.Tabs("PinchosRibbonTab").Visible = Globals.LicenseInfo.IsAppPresent("PINCHOS")
            FileUltraTabControl.Tabs("Pinchos").Visible = Globals.LicenseInfo.IsAppPresent("PINCHOS")

            UltraToolbarsManager1.Ribbon.Tabs("homeTab").Groups("UlriksdalGroup").Visible = Globals.LicenseInfo.IsAppPresent("ULRIKSDAL")
            UltraToolbarsManager1.Ribbon.Tabs("homeTab").Groups("GALSARIX").Visible = Globals.LicenseInfo.IsAppPresent("GALSARIX")
            ' The synchronise timer is started only for GALSARIX licenses, each time this check
            ' runs.
            If Globals.LicenseInfo.IsAppPresent("GALSARIX") Then GalsarixStartSyncronizeTimer()

            UltraToolbarsManager1.Tools("nordicEtail.PickList").SharedProps.Visible = Globals.LicenseInfo.IsAppPresent("NORDICETAIL")
            UltraToolbarsManager1.Tools("nordicEtail.ProductInfo").SharedProps.Visible = Globals.LicenseInfo.IsAppPresent("NORDICETAIL")
            UltraToolbarsManager1.Tools("nordicEtail.ProductInfoOnReceipts").SharedProps.Visible = Globals.LicenseInfo.IsAppPresent("NORDICETAIL")

            SettingsUltraTabControl.Tabs("STATHMOS").Visible = Globals.LicenseInfo.IsAppPresent("STATHMOS")

            ' The tabHome.BamboraMenu tool follows the SAMPORT key, as the SAMPORT settings tab
            ' above does.
            UltraToolbarsManager1.Tools("tabHome.BamboraMenu").SharedProps.Visible = Globals.LicenseInfo.IsAppPresent("SAMPORT")

            UltraToolbarsManager1.Tools("Kiosk").SharedProps.Visible = Globals.LicenseInfo.IsAppPresent("KIOSK")
            UltraToolbarsManager1.Tools("Clock").SharedProps.Visible = Globals.LicenseInfo.IsAppPresent("CLOCKKIOSK")

            SettingsUltraTabControl.Tabs("KLARNA").Visible = Globals.LicenseInfo.IsAppPresent("KLARNA")
            UltraToolbarsManager1.Tools("tabHistory.Klarna").SharedProps.Visible = Globals.LicenseInfo.IsAppPresent("KLARNA")

            SettingsUltraTabControl.Tabs("SWISH").Visible = Globals.LicenseInfo.IsAppPresent("SWISH")
            UltraToolbarsManager1.Tools("tabHistory.Swish").SharedProps.Visible = Globals.LicenseInfo.IsAppPresent("SWISH")


            ' This is a separate If, not part of the integration chain above, so for EEKONOMI it
            ' runs after that chain and overrides whatever the chain set on these same tools and
            ' editors.
            If Globals.LicenseInfo.IsAppPresent("EEKONOMI") Then

               With UltraToolbarsManager1.Tools("tabArticle.New").SharedProps
                  .Enabled = False
                  .ToolTipText = "Nya varor läggs till i Visma eEkonomi och synkroniseras med BelvoDex Sync Center"
                  .Shortcut = Shortcut.None
               End With

               With UltraToolbarsManager1.Tools("tabArticle.Delete").SharedProps
                  .Enabled = False
                  .ToolTipText = "Varor tas bort i Visma eEkonomi och synkroniseras med BelvoDex Sync Center"
                  .Shortcut = Shortcut.None
               End With

               With UltraToolbarsManager1.Tools("tabArticle.Save").SharedProps
                  .Visible = False
                  .Shortcut = Shortcut.None
               End With

               With UltraToolbarsManager1.Tools("tabArticle.Undo").SharedProps
                  .Visible = False
                  .Shortcut = Shortcut.None
               End With

               UltraToolbarsManager1.Tools("tabArticle.ArticleGroups").SharedProps.Visible = False

               ' As with VISMANET, accounts are limited to choosing from the list with read-only
               ' names. The card payment account is set to the fixed value 1580 and locked.
               CashPaymentAccountNumberUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
               CashPaymentAccountNameUltraTextEditor.ReadOnly = True
               With CardPaymentAccountNumberUltraComboEditor
                  .Enabled = False
                  .DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
               End With
               With CardPaymentAccountNumberUltraComboEditor
                  .Value = 1580
                  .Enabled = False
               End With
               CardPaymentAccountNameUltraTextEditor.ReadOnly = True
               GiftCertificateAccountNumberUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
               GiftCertificateAccountNameUltraTextEditor.ReadOnly = True
               GiftcardPurchaseUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
               GiftcardPurchaseUltraTextEditor.ReadOnly = True
               AbstractionAccountNumberUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
               AbstractionAccountNameUltraTextEditor.ReadOnly = True
               RoundOffAccountNumberUltraComboEditor.Enabled = False
               RoundOffAccountNameUltraTextEditor.ReadOnly = True
               Vat1AccountNumerUltraComboEditor.Enabled = False
               Vat1AccountNameUltraTextEditor.ReadOnly = True
               Vat2AccountNumerUltraComboEditor.Enabled = False
               Vat2AccountNameUltraTextEditor.ReadOnly = True
               Vat3AccountNumerUltraComboEditor.Enabled = False
               Vat3AccountNameUltraTextEditor.ReadOnly = True
               StockAccountNumberUltraComboEditor.Enabled = False
               StockAccountNameUltraTextEditor.ReadOnly = True
               DiffAccountNumberUltraComboEditor.Enabled = False
               DiffAccountNameUltraTextEditor.ReadOnly = True
               InvoiceAccountUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
               InvoiceAccountUltraTextEditor.ReadOnly = True
               AutogiroAccountUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
               AutogiroAccountUltraTextEditor.ReadOnly = True
               CouponAccountUltraComboEditor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
               CouponAccountUltraTextEditor.ReadOnly = True
               PrintCostAccountsUltraCheckEditor.Enabled = False
               AccountInfoTextLabel.Text = "Här anger du vilka konton du vill använda som betalsätt mot Visma eEkonomi." & vbCrLf &
               vbCrLf & "De konton som visas i listan är hämtade från Visma. Om du vill ändra eller lägga till ett konto gör du det i Visma och väljer Synkronisera i BelvoDex Sync Center så att kontona uppdateras här i kassan."
            End If


            ' The cash-handling ribbon group and the staff settings tab each follow their own key.
            CashGuardRibbonGroup.Visible = Globals.LicenseInfo.IsAppPresent("CASHGUARD")

            SettingsUltraTabControl.Tabs("PERSONALKOLLEN").Visible = Globals.LicenseInfo.IsAppPresent("PERSONALKOLLEN")

            ' The terminal container tool is shown when any of JCAH, NETS or SAMPORT is licensed;
            ' this method never hides it.
            If Globals.LicenseInfo.IsAppPresent("JCAH") Or Globals.LicenseInfo.IsAppPresent("NETS") Or Globals.LicenseInfo.IsAppPresent("SAMPORT") Then
               UltraToolbarsManager1.Tools("XentaContainerTool").SharedProps.Visible = True
            End If

            ' And binds tighter than Or, so this reads (CLOCKKIOSK And Closed) Or (PINCHOS And
            ' Closed). For example, a closed PINCHOS license shows the notice and then ends the
            ' process at once, while a closed license with neither key continues.
            If Globals.LicenseInfo.IsAppPresent("CLOCKKIOSK") And Globals.LicenseInfo.Closed Or Globals.LicenseInfo.IsAppPresent("PINCHOS") And Globals.LicenseInfo.Closed Then
               With New OkCancelDialog

                  With OkCancelDialog
                     .TextLabel.Text = "Den här licensen är uppsagd och stängd. Vänligen kontakta BelvoDex support för assistans."
                     .ErrorUltraButton.Visible = False

                     ' The dialog is made compact and has no accept button, so the notice has to
                     ' be dismissed deliberately.
                     .Height = 130
                     .AcceptButton = Nothing
                     .KeyPreview = True
                     .ShowDialog(Me)
                  End With

               End With

               End

            End If

            ' The service update and the backup upload run on the thread pool and are not awaited,
            ' so their exceptions never reach the Catch of this method and the check does not wait
            ' for them.
            Task.Run(Sub()
                        UpdateWindowsService()
                     End Sub)

            Task.Run(Sub() Globals.SendLastBackup())

            ' The payment dialog needs both the reminder flag and a license that has already
            ' started; for example, a license starting today gives no dialog until tomorrow.
            If myInvoiceDebited And Now.Date > Globals.LicenseInfo.StartDate Then
               ShowLicensePaymentDialog()
            End If


            ' Users whose group ID is above 1 get restricted access. For example, group 1 stays
            ' unrestricted and group 2 is restricted. Nothing changes when no user row is loaded.
            If Not myUserRow Is Nothing Then
               Globals.LicenseInfo.RestrictedAccess = IIf(myUserRow("UserGroupID") > 1, True, False)

            End If

         Else
            ' First run, with no license stored: the file tab becomes the start tab and activation
            ' begins. No feature setup above is applied, and the method still returns True.
            Globals.DebugLogg("First time user")
            myStartTab = "fileTab"
            UltraToolbarsManager1.Ribbon.SelectedTab = UltraToolbarsManager1.Ribbon.Tabs(myStartTab)
            LicenseActivate()

         End If

         myOK = True
      Catch ex As Exception

         ' Any unexpected failure is reported here, and myOK stays False.
         Globals.ErrorHandler(ex, "CheckLicense")

      Finally


         ' Always runs, so the internet indicator and the overlay panel are cleared even after an
         ' error.
         StatusbarInternetPanel(False)
         AlphaPanel1.Visible = False
      End Try

      Return myOK
   End Function

End Class
