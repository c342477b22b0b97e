Imports Infragistics.Win.UltraWinToolbars
Imports Xunit

Public Class RibbonTests

    ''' <summary>A form as the till's designer builds it: the manager, docked within the form, and its top dock area.</summary>
    Private Shared Function TillForm(ByRef manager As UltraToolbarsManager) As Form
        ' Builds a fresh form and manager for each test and hands the manager back through ByRef.
        ' HomeTab holds the Lås button on F12. StatTab holds two state buttons that share the
        ' ChartType option set. The True passed when adding that set is what lets a second click
        ' leave no button selected.
        Dim form As New Form With {.Width = 800, .Height = 400}
        manager = New UltraToolbarsManager With {.DockWithinContainer = form}
        ' The top dock area, tied to the manager and added to the form, is what puts the ribbon on
        ' screen for ShownItem to find.
        Dim top As New UltraToolbarsDockArea With {.DockedPosition = DockedPosition.Top, .ToolbarsManager = manager}
        form.Controls.Add(top)
        manager.Ribbon.Visible = True
        manager.OptionSets.Add(True, "ChartType")
        ' Tools go into the manager's collection first; the ribbon groups then place them by key
        ' with AddTool.
        manager.Tools.Add(New ButtonTool("tabHome.Logout") With {.Tag = Nothing})
        manager.Tools("tabHome.Logout").SharedProps.Caption = "Lås"
        manager.Tools("tabHome.Logout").SharedProps.Shortcut = Shortcut.F12
        For Each key In {"tabStat.Chart.Column", "tabStat.Chart.Line"}
            Dim state As New StateButtonTool(key) With {.OptionSet = manager.OptionSets("ChartType")}
            state.SharedProps.Caption = key
            manager.Tools.Add(state)
        Next
        Dim home = manager.Ribbon.Tabs.Add("HomeTab")
        home.Groups.Add("UserGroup").Tools.AddTool("tabHome.Logout")
        Dim stat = manager.Ribbon.Tabs.Add("StatTab")
        With stat.Groups.Add("StatCharts").Tools
            .AddTool("tabStat.Chart.Column")
            .AddTool("tabStat.Chart.Line")
        End With
        Return form
    End Function

    ''' <summary>The ribbon's items as the form shows them, by their text.</summary>
    Private Shared Function ShownItem(form As Form, text As String) As ToolStripItem
        ' Walks the whole control tree depth first, with the lambda recursing through the captured
        ' walk variable, and collects every ToolStrip. It returns the first item whose Text
        ' matches exactly; First throws when nothing matches, which fails the calling test.
        Dim strips = New List(Of ToolStrip)
        Dim walk As Action(Of Control) = Sub(c)
                                             If TypeOf c Is ToolStrip Then strips.Add(DirectCast(c, ToolStrip))
                                             For Each child As Control In c.Controls
                                                 walk(child)
                                             Next
                                         End Sub
        walk(form)
        Return strips.SelectMany(Function(s) s.Items.Cast(Of ToolStripItem)).First(Function(i) i.Text = text)
    End Function

    <Fact>
    Public Sub ClickOnRibbonButtonRaisesToolClickWithItsKey()
        Dim manager As UltraToolbarsManager = Nothing
        Using form = TillForm(manager)
            Dim clicked As New List(Of String)
            ' Records each clicked key so the later asserts can count clicks.
            AddHandler manager.ToolClick, Sub(s, e) clicked.Add(e.Tool.Key)
            ' Showing the form and pumping messages lets the ribbon create its strips before any
            ' item is looked up.
            form.Show()
            Application.DoEvents()

            ' A click on the rendered item must reach the manager's ToolClick carrying the tool's
            ' key.
            ShownItem(form, "Lås").PerformClick()
            Assert.Equal({"tabHome.Logout"}, clicked)

            ' A disabled tool, or one that BeforeToolActivate cancels, is not clicked.
            manager.Tools("tabHome.Logout").SharedProps.Enabled = False
            manager.PerformToolClick("tabHome.Logout")
            manager.Tools("tabHome.Logout").SharedProps.Enabled = True
            AddHandler manager.BeforeToolActivate, Sub(s, e) e.Cancel = e.Tool.Key.StartsWith("tabHome")
            manager.PerformToolClick("tabHome.Logout")
            ' The count is still one, so neither the disabled call nor the cancelled call raised
            ' ToolClick.
            Assert.Equal(1, clicked.Count)
        End Using
    End Sub

    <Fact>
    Public Sub EachGroupShowsCaptionedWithItsToolsAndFollowsLaterChanges()
        Dim manager As UltraToolbarsManager = Nothing
        Using form = TillForm(manager)
            Dim group = manager.Ribbon.Tabs("HomeTab").Groups("UserGroup")
            group.Caption = "Användare"
            form.Show()
            Application.DoEvents()
            Dim lock = ShownItem(form, "Lås")
            ' The group caption set before Show appears on the strip's parent, and the strip is
            ' tall enough for its item.
            Assert.Equal("Användare", lock.Owner.Parent.Text)
            Assert.True(lock.Owner.Height >= lock.GetPreferredSize(Drawing.Size.Empty).Height)

            ' A tool placed later shows in its group; a disabled one stays, greyed.
            manager.Tools.Add(New ButtonTool("tabHome.Park"))
            manager.Tools("tabHome.Park").SharedProps.Caption = "Parkera"
            group.Tools.AddTool("tabHome.Park")
            manager.Tools("tabHome.Logout").SharedProps.Enabled = False
            ' Messages are pumped for 600 ms instead of a single DoEvents, giving the shown ribbon
            ' time to pick up the added tool and the disabled state.
            Dim waited = Stopwatch.StartNew
            While waited.ElapsedMilliseconds < 600
                Application.DoEvents()
            End While
            Assert.Equal("Användare", ShownItem(form, "Parkera").Owner.Parent.Text)
            ' Enabled is false while Available stays true: the button is greyed, not hidden.
            Assert.False(ShownItem(form, "Lås").Enabled)
            Assert.True(ShownItem(form, "Lås").Available)
        End Using
    End Sub

    <Fact>
    Public Sub StateButtonsOfAnOptionSetAreDownOneAtATime()
        Dim manager As UltraToolbarsManager = Nothing
        Using form = TillForm(manager)
            Dim clicked As New List(Of String)
            ' Each entry pairs the key with Checked as seen inside ToolClick, that is, after the
            ' click has toggled it.
            AddHandler manager.ToolClick, Sub(s, e) clicked.Add(e.Tool.Key & "=" & DirectCast(e.Tool, StateButtonTool).Checked)
            manager.PerformToolClick("tabStat.Chart.Column")
            ' Tool keys match regardless of case, as the till writes them both ways.
            manager.PerformToolClick("TabStat.chart.line")
            ' Both clicks report Checked as True, yet Column is now up, because selecting Line
            ' released it within the set.
            Assert.Equal({"tabStat.Chart.Column=True", "tabStat.Chart.Line=True"}, clicked)
            Assert.False(DirectCast(manager.Tools("tabStat.Chart.Column"), StateButtonTool).Checked)
            Assert.Same(manager.Tools("tabStat.Chart.Line"), manager.OptionSets("ChartType").SelectedTool)
            ' The set allows all buttons up, so a second click turns the button up.
            manager.PerformToolClick("tabStat.Chart.Line")
            Assert.Null(manager.OptionSets("ChartType").SelectedTool)
            ' A placing on the ribbon is down or up with the manager's tool.
            DirectCast(manager.Ribbon.Tabs("StatTab").Groups("StatCharts").Tools("tabStat.Chart.Column"), StateButtonTool).Checked = True
            Assert.True(DirectCast(manager.Tools("tabStat.Chart.Column"), StateButtonTool).Checked)
        End Using
    End Sub

    <Fact>
    Public Sub RibbonTabChangeCanBeCancelledAndTabKeysIgnoreCase()
        Dim manager As UltraToolbarsManager = Nothing
        Using form = TillForm(manager)
            Dim entered As New List(Of String)
            ' The handler compares the tab's stored key, so it cancels StatTab even though the
            ' lookup below spells the key in lower case.
            AddHandler manager.BeforeRibbonTabSelected, Sub(s, e) e.Cancel = (e.Tab.Key = "StatTab")
            AddHandler manager.AfterRibbonTabSelected, Sub(s, e) entered.Add(e.Tab.Key)
            ' The lower-case key still finds StatTab; the cancel keeps HomeTab selected, and
            ' AfterRibbonTabSelected never fires.
            manager.Ribbon.SelectedTab = manager.Ribbon.Tabs("stattab")
            Assert.Equal("HomeTab", manager.Ribbon.SelectedTab.Key)
            Assert.Empty(entered)
        End Using
    End Sub

End Class
