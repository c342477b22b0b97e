' Builds and applies two colour themes for MainForm's Infragistics controls. CreateAppearance2011
' and CreateAppearance2007 write colours, gradients and fonts into shared Appearance objects held
' on Globals. Many of those values are copied from ones set earlier in the same method, mostly
' from StandardAppearance, so the order of the With blocks matters. Each create method then sets
' tab page padding. ApplyAppearance2011 assigns the Globals objects to the toolbars manager,
' status bar, tab controls, history grid and statistics editors, so CreateAppearance2011 should
' run first. Each method catches any exception, passes it to Globals.ErrorHandler with a text
' label, and skips its remaining steps.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinMaskedEdit

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the Globals appearance objects with the grey 2011 theme, including the ribbon, menu
    ''' and grid objects. It assigns only one control directly, the ribbon tab item appearance, plus
    ''' the tab page padding. The other controls pick the theme up when ApplyAppearance2011 runs.
    ''' </summary>
    Private Sub CreateAppearance2011()

        Try

            ' Only the second gradient colour of the menu hot-track is set here. Its other
            ' properties keep whatever values they already hold.
            Globals.MenuSettingsHotTrackAppearance.BackColor2 = Color.FromArgb(72, 72, 72)

            With Globals.RibbonCaptionAreaActiveAppearance
                ' The caption fades vertically from (107,107,107) at the top to (72,72,72), with
                ' white text for contrast on the dark grey.
                .BackColor = Color.FromArgb(107, 107, 107)
                .BackColor2 = Color.FromArgb(72, 72, 72)
                .BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
                .ForeColor = Color.White
            End With

            With Globals.RibbonGroupSettingsAppearance
                .BackColor = Color.FromArgb(243, 243, 243)
                .BackColor2 = Color.FromArgb(223, 223, 223)
                .BorderColor = Color.FromArgb(213, 213, 213)
                .BorderColor2 = Color.FromArgb(180, 180, 180)
                .BackGradientStyle = Infragistics.Win.GradientStyle.Rectangular
                .ForeColor = Color.FromArgb(42, 42, 42)
            End With

            With Globals.RibbonGroupCaptionAppearance
                ' BackColor and BackColor2 are equal, so the caption is a flat (219,219,219)
                ' whatever gradient style it carries.
                .BackColor = Color.FromArgb(219, 219, 219)
                .BackColor2 = Color.FromArgb(219, 219, 219)
                .ForeColor = Color.FromArgb(42, 42, 42)
            End With

            ' A fresh Appearance replaces whatever object GrayPanelAppearance held. Values set
            ' earlier on the old instance are not carried over, and any property not set below
            ' stays at its default.
            Globals.GrayPanelAppearance = New Infragistics.Win.Appearance

            With Globals.GrayPanelAppearance
                .BackColor = Color.FromArgb(195, 195, 195)
                .BackColor2 = Color.FromArgb(195, 195, 195)
                .ForeColor = Color.FromArgb(42, 42, 42)
            End With

            With Globals.RibbonGroupSettingsHotTrackGroupAppearance
                .BackColor = Color.FromArgb(242, 242, 242)
                .BackColor2 = Color.FromArgb(242, 242, 242)
            End With

            Globals.RibbonGroupSettingsToolAppearance.ForeColor = Color.FromArgb(42, 42, 42)

            With Globals.RibbonTabAreaAppearance
                .BackColor = Color.FromArgb(195, 195, 195)
                .BackColor2 = Color.FromArgb(195, 195, 195)
            End With

            With Globals.RibbonTabSettingsAppearance
                .BackColor = Color.FromArgb(243, 243, 243)
                .BackColor2 = Color.FromArgb(223, 223, 223)
                .BackGradientStyle = GradientStyle.Rectangular
                .BorderColor = Color.Gray
                .BorderColor2 = Color.LightGray
                ' Ribbon tab text is 12 points. The font size is set only in this theme.
                .FontData.SizeInPoints = 12
            End With

            With Globals.RibbonTabSettingsSelectedAppearance
                .BackColor = Color.FromArgb(243, 243, 243)
                .BackColor2 = Color.FromArgb(223, 223, 223)
            End With

            With Globals.RibbonTabSettingsTabItemAppearance
                .BackColor = Color.FromArgb(195, 195, 195)
                .BackColor2 = Color.FromArgb(195, 195, 195)
                .BackGradientStyle = GradientStyle.Vertical
                .BorderColor = Color.FromArgb(128, 128, 128)
                .ForeColor = Color.FromArgb(42, 42, 42)
            End With

            ' The only shown place where the ribbon's TabItemAppearance is assigned.
            ' ApplyAppearance2011 does not set it, so dropping this line would leave ribbon tab
            ' items unthemed.
            UltraToolbarsManager1.Ribbon.TabSettings.TabItemAppearance = Globals.RibbonTabSettingsTabItemAppearance

            Globals.ToolbarSettingsAppearance.BackColor = Color.FromArgb(195, 195, 195)

            ' StandardAppearance must be filled before the blocks below that copy its colours.
            ' Color is a value type, so later changes to StandardAppearance do not flow into those
            ' copies.
            With Globals.StandardAppearance
                .BackColor = Color.FromArgb(195, 195, 195)
                .BackColor2 = Color.FromArgb(218, 218, 218)
                .BorderColor = Color.FromArgb(81, 81, 81)
                .BorderColor2 = Color.FromArgb(72, 72, 72)
                .BorderColor3DBase = Color.FromArgb(81, 81, 81)
                .ForeColor = Color.FromArgb(42, 42, 42)
            End With

            With Globals.CaptionApprearance
                ' Traced: BackColor is StandardAppearance.BackColor2, (218,218,218), and
                ' BackColor2 is the same. ForeColor is StandardAppearance.BorderColor, (81,81,81).
                .BackColor = Globals.StandardAppearance.BackColor2
                .BackColor2 = .BackColor
                .ForeColor = Globals.StandardAppearance.BorderColor
            End With

            With Globals.DarkGrayPanelAppearance
                .BackColor = Color.FromArgb(72, 72, 72)
                .BackColor2 = .BackColor
                .BackGradientStyle = GradientStyle.None
            End With

            With Globals.RoundedWhitePanelApprearance
                .BackColor = Color.White
                .BorderColor = Color.FromArgb(128, 128, 128)
            End With

            ' Disabled colours are copied from the enabled ones, so disabled editors keep the same
            ' white background as enabled ones.
            With Globals.ControlAppearance
                .BackColor = Color.White
                .BackColor2 = .BackColor
                .BorderColor = Globals.StandardAppearance.BorderColor
                .BackColorDisabled = .BackColor
                .BackColorDisabled2 = .BackColor2
                ' ForeColor is (42,42,42), taken from StandardAppearance.
                .ForeColor = Globals.StandardAppearance.ForeColor
            End With

            With Globals.GridActiveRowAppearance
                .BackColor = Color.FromArgb(218, 226, 236)
                .BackColor2 = Color.FromArgb(199, 211, 228)
                .BackGradientStyle = GradientStyle.GlassTop37
                .ForeColor = Globals.StandardAppearance.ForeColor
            End With

            ' Reads GridActiveRowAppearance, so that block must run first. Selected rows share the
            ' active row's (218,226,236) to (199,211,228) glass gradient and add bold 11-point
            ' text. The disabled colours match, so a disabled grid still shows the selection the
            ' same way.
            With Globals.GridSelectedRowAppearance
                .BackColor = Globals.GridActiveRowAppearance.BackColor
                .BackColor2 = Globals.GridActiveRowAppearance.BackColor2
                .BackGradientStyle = GradientStyle.GlassTop37
                .FontData.Bold = DefaultableBoolean.True
                .ForeColor = Globals.StandardAppearance.ForeColor
                .FontData.SizeInPoints = 11
                .BackColorDisabled = Globals.GridActiveRowAppearance.BackColor
                .BackColorDisabled2 = Globals.GridActiveRowAppearance.BackColor2
                .ForeColorDisabled = Globals.StandardAppearance.ForeColor
            End With

            With Globals.GridActiveBongRowAppearance
                .BackColor = Color.FromArgb(218, 226, 236)
                .BackColor2 = Color.FromArgb(199, 211, 228)
                .BackGradientStyle = GradientStyle.GlassTop37
                .ForeColor = Globals.StandardAppearance.ForeColor
            End With

            ' Same as the selected-row appearance except the font is 14 points instead of 11. Its
            ' colours come from GridActiveRowAppearance, which holds the same values as
            ' GridActiveBongRowAppearance.
            With Globals.GridSelectedBongRowAppearance
                .BackColor = Globals.GridActiveRowAppearance.BackColor
                .BackColor2 = Globals.GridActiveRowAppearance.BackColor2
                .BackGradientStyle = GradientStyle.GlassTop37
                .FontData.Bold = DefaultableBoolean.True
                .ForeColor = Globals.StandardAppearance.ForeColor
                .FontData.SizeInPoints = 14
                .BackColorDisabled = Globals.GridActiveRowAppearance.BackColor
                .BackColorDisabled2 = Globals.GridActiveRowAppearance.BackColor2
                .ForeColorDisabled = Globals.StandardAppearance.ForeColor
            End With

            With Globals.GridDeletedRowAppearance
                ' Only strikeout is set, so deleted rows keep their other formatting and are
                ' marked by the line through the text.
                .FontData.Strikeout = DefaultableBoolean.True
            End With

            ' Traced: the glass gradient runs from white to StandardAppearance.BackColor2,
            ' (218,218,218). Both border colours are BorderColor2, (72,72,72). Font name and size
            ' come from Globals settings rather than literals.
            With Globals.ButtonAppearance
                .BackColor = Color.White
                .BackColor2 = Globals.StandardAppearance.BackColor2
                .BackGradientStyle = GradientStyle.GlassTop37
                .BorderColor = Globals.StandardAppearance.BorderColor2
                .BorderColor2 = Globals.StandardAppearance.BorderColor2
                .ForeColor = Globals.StandardAppearance.ForeColor
                .FontData.Name = Globals.StandardButtonFontName
                .FontData.SizeInPoints = Globals.StandardButtonFontSize

                Using baseFont As New Font("MS Sans Serif", 14, FontStyle.Regular), createdFont As Font = .CreateFont(baseFont)
                End Using
            End With

            With Globals.StatusBarAppearance
                .BackColor = Globals.StandardAppearance.BackColor2
                ' The status bar runs from StandardAppearance.BackColor2, (218,218,218), to a
                ' darker (172,172,172) in a rectangular gradient. The text is plain black rather
                ' than the theme's (42,42,42).
                .BackColor2 = Color.FromArgb(172, 172, 172)
                .BackGradientStyle = GradientStyle.Rectangular
                .BorderColor = Globals.StandardAppearance.BorderColor2
                .ForeColor = Color.Black
            End With

            With Globals.GroupBoxAppearance
                .BorderColor = Globals.StandardAppearance.BorderColor
                .ForeColor = Globals.StandardAppearance.ForeColor
            End With

            With Globals.DarkGrayGradientPanelAppearance
                .BackColor = Color.FromArgb(72, 72, 72)
                .BackColor2 = Color.FromArgb(158, 158, 158)
                .BackGradientStyle = GradientStyle.Vertical
            End With

            With Globals.TabControlAppearance
                .BackColor = Color.FromArgb(103, 103, 103)
                ' BackColor2 borrows StandardAppearance.ForeColor, (42,42,42), so the tab strip
                ' darkens downward from (103,103,103). A transparent border shows no outline.
                .BackColor2 = Globals.StandardAppearance.ForeColor
                .BackGradientStyle = GradientStyle.Vertical
                .BorderColor = Color.Transparent
                .ForeColor = Color.Silver
            End With

            With Globals.ActiveTabAppearance
                .BackColor = Color.White
                .BackColor2 = Color.White
                .BorderColor = Color.White
                .BorderColor2 = Color.White
                .ForeColor = Globals.StandardAppearance.ForeColor
            End With

            ' Selected tabs fade horizontally from white to (195,195,195). ActiveTabAppearance
            ' above is solid white, so the active tab differs from other selected tabs.
            With Globals.SelectedTabAppearance
                .BackColor = Color.White
                .BackColor2 = Color.FromArgb(195, 195, 195)
                .BackGradientStyle = GradientStyle.Horizontal
            End With

            ' The hot-tracked tab uses a circular gradient from (103,103,103) to (42,42,42) with
            ' white text. All three border colours equal the first gradient colour, so no visible
            ' edge stands out.
            With Globals.TabHotTrackAppearance
                .BackColor = Color.FromArgb(103, 103, 103)
                .BackColor2 = Color.FromArgb(42, 42, 42)
                .BackGradientStyle = GradientStyle.Circular
                .BorderColor = Color.FromArgb(103, 103, 103)
                .BorderColor2 = Color.FromArgb(103, 103, 103)
                .BorderColor3DBase = Color.FromArgb(103, 103, 103)
                .ForeColor = Color.White
            End With

            With Globals.TabHeaderAreaAppearance
                .BackColor = Color.Transparent
            End With

            ' The red and olive tab item appearances are only filled here. Nothing in the shown
            ' code assigns them to a control.
            With Globals.RibbonTabSettingsTabItemRedAreaAppearance
                .BackColor = Color.Red
                .ForeColor = Color.White
            End With

            With Globals.RibbonTabSettingsTabItemOliveAreaAppearance
                .BackColor = Color.Olive
                .ForeColor = Color.White
            End With


            ' In this theme the tab pages get tight padding: 2 pixels on the left for settings and
            ' 1 pixel all round for the others. The 2007 theme uses 8.
            SettingsUltraTabPageControl.Padding = New Padding(2, 0, 0, 0)
            FileUltraTabPageControl.Padding = New Padding(1)
            ArticlesUltraTabPageControl.Padding = New Padding(1)
            StatUltraTabPageControl.Padding = New Padding(1)

        Catch ex As Exception
            ' The label passed is CreateAppearance2011. An exception stops all later assignments,
            ' including the padding.
            Globals.ErrorHandler(ex, "CreateAppearance2011")
        End Try

    End Sub

    ''' <summary>
    ''' Fills a blue-tinted 2007 theme into a subset of the same Globals objects. The ribbon, menu,
    ''' gray panel, bong row and deleted row appearances are not touched here, so they keep whatever
    ''' values they already hold.
    ''' </summary>
    Private Sub CreateAppearance2007()

        Try

            'Standard Appearance
            With Globals.StandardAppearance
                ' Blue background pair. ForeColor is set before BorderColor so that both border
                ' colours resolve to the same (42,42,42).
                .BackColor = Color.FromArgb(202, 222, 247)
                .BackColor2 = Color.FromArgb(194, 217, 241)
                .ForeColor = Color.FromArgb(42, 42, 42)
                .BorderColor = .ForeColor
                .BorderColor2 = .BorderColor
            End With


            'Caption Appearance
            With Globals.CaptionApprearance
                .BackColor = Globals.StandardAppearance.BackColor2
                ' A flat background in StandardAppearance.BackColor2, (194,217,241), with blue
                ' caption text.
                .BackColor2 = .BackColor
                .ForeColor = Color.FromArgb(45, 83, 158)
            End With

            'Gray Panel Appearance
            With Globals.DarkGrayPanelAppearance
                .BackColor = Color.FromArgb(72, 72, 72)
                .BackColor2 = .BackColor
                .BackGradientStyle = GradientStyle.None

            End With

            'Rounded White Panel Appearance
            With Globals.RoundedWhitePanelApprearance
                .BackColor = Color.White
                ' The border follows StandardAppearance.BorderColor, (42,42,42), set above. The
                ' 2011 theme uses a fixed (128,128,128) instead.
                .BorderColor = Globals.StandardAppearance.BorderColor
            End With

            'Control Appearance
            With Globals.ControlAppearance
                .BackColor = Color.White
                .BackColor2 = .BackColor
                .BorderColor = Globals.StandardAppearance.BorderColor
                .BackColorDisabled = .BackColor
                .BackColorDisabled2 = .BackColor2
                .ForeColor = Globals.StandardAppearance.ForeColor
            End With

            'Grid active row
            With Globals.GridActiveRowAppearance
                .BackColor = Color.FromArgb(218, 226, 236)
                .BackColor2 = Color.FromArgb(199, 211, 228)
                ' Same colours as the 2011 theme, but with a GlassTop50 gradient in place of
                ' GlassTop37.
                .BackGradientStyle = GradientStyle.GlassTop50
                .ForeColor = Globals.StandardAppearance.ForeColor
            End With

            'Grid selected row
            With Globals.GridSelectedRowAppearance
                .BackColor = Globals.GridActiveRowAppearance.BackColor
                .BackColor2 = Globals.GridActiveRowAppearance.BackColor2
                .BackGradientStyle = GradientStyle.GlassTop50
                .FontData.Bold = DefaultableBoolean.True
                .ForeColor = Globals.StandardAppearance.ForeColor
                .FontData.SizeInPoints = 11
                .BackColorDisabled = Globals.GridActiveRowAppearance.BackColor
                .BackColorDisabled2 = Globals.GridActiveRowAppearance.BackColor2
                .ForeColorDisabled = Globals.StandardAppearance.ForeColor
            End With

            'Button Appearance
            With Globals.ButtonAppearance
                .BackColor = Color.White
                ' The gradient ends at StandardAppearance.BackColor, (202,222,247). The borders
                ' equal the white BackColor, so the button shows no contrasting outline.
                .BackColor2 = Globals.StandardAppearance.BackColor
                .BackGradientStyle = CType(25, GradientStyle)
                .BorderColor = .BackColor
                .BorderColor2 = .BackColor
                .ForeColor = Globals.StandardAppearance.ForeColor
                .FontData.Name = Globals.StandardButtonFontName
                .FontData.SizeInPoints = Globals.StandardButtonFontSize
            End With

            'Statusbar appearance
            With Globals.StatusBarAppearance
                ' The status bar takes both blue gradient colours straight from
                ' StandardAppearance, which must already be set above.
                .BackColor = Globals.StandardAppearance.BackColor
                .BackColor2 = Globals.StandardAppearance.BackColor2
                .BackGradientStyle = GradientStyle.Rectangular
                .BorderColor = Globals.StandardAppearance.BorderColor2
                .ForeColor = Globals.StandardAppearance.ForeColor
            End With


            'Group Box appearance
            With Globals.GroupBoxAppearance
                .BorderColor = Globals.StandardAppearance.BorderColor
                .ForeColor = Globals.StandardAppearance.ForeColor
            End With

            'Dark Gray Gradient Panel Appearance
            With Globals.DarkGrayGradientPanelAppearance
                .BackColor = Color.FromArgb(72, 72, 72)
                .BackColor2 = Color.FromArgb(158, 158, 158)
                .BackGradientStyle = GradientStyle.Vertical

            End With

            'Tab Control Appearance
            With Globals.TabControlAppearance
                .BackColor = Color.White
                ' BackColor2 reads GrayPanelAppearance.BackColor as it stands when this runs. In
                ' the shown code only CreateAppearance2011 assigns it, to (195,195,195).
                .BackColor2 = Globals.GrayPanelAppearance.BackColor
                .BackGradientStyle = GradientStyle.Horizontal
                .BorderColor = Color.Transparent
                ' Reads StatusBarAppearance.ForeColor set a few blocks above, which is (42,42,42),
                ' so the status bar block must come first.
                .ForeColor = Globals.StatusBarAppearance.ForeColor
            End With

            'Active Tab Appearance
            With Globals.ActiveTabAppearance
                ' No background is set for the active tab in this theme, so it keeps whatever it
                ' held before, such as the 2011 white.
                .BorderColor = Globals.StandardAppearance.BorderColor
                .BorderColor2 = Globals.StandardAppearance.BorderColor2
                .ForeColor = Globals.StandardAppearance.ForeColor
            End With

            'Selected Tab Appearance
            With Globals.SelectedTabAppearance
                ' Copies the tab control's white-to-gray pair set just above, so selected tabs
                ' blend with the tab strip.
                .BackColor = Globals.TabControlAppearance.BackColor
                .BackColor2 = Globals.TabControlAppearance.BackColor2
                .BackGradientStyle = GradientStyle.Horizontal
                .ForeColor = Globals.StandardAppearance.ForeColor
            End With

            'Tab Hot Track Appearance
            With Globals.TabHotTrackAppearance
                ' Only colours are set. The 2011 circular gradient and white text remain if that
                ' theme ran earlier.
                .BackColor = Globals.StandardAppearance.BackColor
                .BackColor2 = Globals.StandardAppearance.BackColor2
                .BorderColor = Globals.StandardAppearance.BorderColor
            End With

            'Tab Header Area Appearance
            With Globals.TabHeaderAreaAppearance
                .BackColor = Color.Transparent
            End With

            SettingsUltraTabPageControl.Padding = New Padding(2, 0, 0, 0)
            ' The tab pages get 8 pixels of padding on every side, except the settings page, which
            ' keeps only 2 on the left.
            FileUltraTabPageControl.Padding = New Padding(8)
            ArticlesUltraTabPageControl.Padding = New Padding(8)
            StatUltraTabPageControl.Padding = New Padding(8)

        Catch ex As Exception
            ' Errors from this method are reported under the label CreateStandardAppearance, which
            ' is the text to look for when tracing them.
            Globals.ErrorHandler(ex, "CreateStandardAppearance")
        End Try

    End Sub

    ''' <summary>
    ''' Hands the Globals appearance objects to the form's controls for the 2011 look. It reads them
    ''' as they are at call time, so CreateAppearance2011 should populate them first. Errors are
    ''' reported under the label ApplyAppearance.
    ''' </summary>
    Private Sub ApplyAppearance2011()
        Try

            'Ultra toolbars manager appearance
            With UltraToolbarsManager1
                ' With OS themes turned off, the toolbars manager draws with the appearances
                ' assigned below instead of the operating system's visual styles.
                .Office2007UICompatibility = False

                .UseOsThemes = DefaultableBoolean.False

                'Menu Settings
                .MenuSettings.HotTrackAppearance = Globals.MenuSettingsHotTrackAppearance


                'Ribbon Appearance
                With .Ribbon
                    .CaptionAreaActiveAppearance = Globals.RibbonCaptionAreaActiveAppearance
                    ' The active appearance is reused for the inactive caption, so the ribbon
                    ' caption looks the same whether or not the form has focus.
                    .CaptionAreaAppearance = Globals.RibbonCaptionAreaActiveAppearance

                    With .GroupSettings
                        .Appearance = Globals.RibbonGroupSettingsAppearance
                        .CaptionAppearance = Globals.RibbonGroupCaptionAppearance
                        ' The hot-tracked group caption reuses GrayPanelAppearance, the same
                        ' object given to FileUltraTabControl below.
                        .HotTrackCaptionAppearance = Globals.GrayPanelAppearance
                        .HotTrackGroupAppearance = Globals.RibbonGroupSettingsHotTrackGroupAppearance
                        .ToolAppearance = Globals.RibbonGroupSettingsToolAppearance
                    End With

                    .TabAreaAppearance = Globals.RibbonTabAreaAppearance
                    .TabSettings.Appearance = Globals.RibbonTabSettingsAppearance
                    .TabSettings.SelectedAppearance = Globals.RibbonTabSettingsSelectedAppearance
                End With

                'Toolbars Setting
                .ToolbarSettings.Appearance = Globals.ToolbarSettingsAppearance

            End With


            'File Tab Control Appearance
            FileUltraTabControl.Appearance = Globals.GrayPanelAppearance

            'Status bar appearance
            UltraStatusBar1.Appearance = Globals.StatusBarAppearance

            'Settings Tab Control Appearance
            With SettingsUltraTabControl
                ' The five tab-control states are taken from the Globals objects filled by the
                ' create methods. The header area background is transparent in both themes.
                .Appearance = Globals.TabControlAppearance
                .ActiveTabAppearance = Globals.ActiveTabAppearance
                .SelectedTabAppearance = Globals.SelectedTabAppearance
                .HotTrackAppearance = Globals.TabHotTrackAppearance
                .TabHeaderAreaAppearance = Globals.TabHeaderAreaAppearance
            End With


            'History UltraPanel Appearance
            myHistoryTabUserControl.HistoryUltraPanel.Appearance = Globals.DarkGrayGradientPanelAppearance

            'Appearances of Grid
            With myHistoryTabUserControl.HistoryFilterGrid.Grid.DisplayLayout.Override
                ' Only the history filter grid gets the active and selected row appearances. The
                ' bong and deleted row objects are not assigned here.
                .ActiveRowAppearance = Globals.GridActiveRowAppearance

                .SelectedRowAppearance = Globals.GridSelectedRowAppearance
            End With


            'Stat UltraPanel Appearance
            StatisticsRoundedUltraPanel.Appearance = Globals.RoundedWhitePanelApprearance

            ' Both date pickers and both combo editors share ControlAppearance, giving a white
            ' background in enabled and disabled states.
            StatFromDateUltraCalendarCombo.Appearance = Globals.ControlAppearance
            StatToDateUltraCalendarCombo.Appearance = Globals.ControlAppearance

            StatCompareUltraComboEditor.Appearance = Globals.ControlAppearance
            myChartShowUltraComboEditor.Appearance = Globals.ControlAppearance

        Catch ex As Exception
            Globals.ErrorHandler(ex, "ApplyAppearance")
        End Try

    End Sub

End Class
