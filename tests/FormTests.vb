' The jobs of the form itself: starting, the Help pages, the trip-end type and the area type.
Public Class FormTests
    Public Sub StartShowsTitleTabsAndIntroduction()
        Dim form = NewForm()
        ' The whole title text must match exactly.
        Same("STEP Version 1.0a Public Release", form.Text, "title")
        ' The tab captions are joined with spaces in TabPages order, so any reordering of the tabs
        ' fails this check.
        Same("Overview Inputs Define Area Outputs Run Help", String.Join(" ", form.TabControl1.TabPages.Cast(Of TabPage).Select(Function(p) p.Text)), "tabs")
        ' The Help text is checked at start-up, before the Help tab is chosen.
        Check(HelpPage(form).StartsWith("Introduction"), "help page: " & HelpPage(form))
    End Sub

    Public Sub ChoosingHelpTopicShowsItsPage()
        Dim form = NewForm()
        form.TabControl1.SelectedTab = form.TabPage5
        form.TreeView2.ExpandAll()
        ' This is the fifth child of the second child of the first root; ExpandAll runs first,
        ' before the node is selected.
        form.TreeView2.SelectedNode = form.TreeView2.Nodes(0).Nodes(1).Nodes(4)
        Check(HelpPage(form).StartsWith("Interpolation"), "help page: " & HelpPage(form))
    End Sub

    Public Sub TripEndTypeSetsPanelsAndPeriodsActAsOneChoice()
        Dim form = NewForm()
        form.TabControl1.SelectedTab = form.TabPage4
        form.TEnd_Car.Checked = True
        ' A car availability choice disables the period and mode boxes, enables Panel6 and shows
        ' Panel9.
        Check(Not form.AM.Enabled AndAlso Not form.WALK.Enabled AndAlso form.Panel6.Enabled AndAlso form.Panel9.Visible, "TEnd_Car")
        form.CAROWN.Checked = True
        Check(form.Panel4.Enabled AndAlso Not form.Panel6.Enabled AndAlso Not form.Panel11.Enabled AndAlso Not form.Panel9.Visible, "CAROWN")
        form.Planning.Checked = True
        Check(Not form.Panel4.Enabled AndAlso Not form.Panel5.Enabled, "Planning")
        form.TEnd_Period.Checked = True
        ' The period choice turns Panel4, Panel11, the periods and the modes back on and hides
        ' Panel9 again.
        Check(form.Panel4.Enabled AndAlso form.Panel11.Enabled AndAlso form.AM.Enabled AndAlso form.CYCLE.Enabled AndAlso Not form.Panel9.Visible, "TEnd_Period")
        form.AM.Checked = True
        form.SAT.Checked = True
        ' Ticking SAT after AM must leave only SAT ticked, so the period boxes act as one choice.
        Check(form.SAT.Checked AndAlso Not form.AM.Checked, "SAT clears AM")
        form.AVGWEEK.Checked = True
        Check(form.AVGWEEK.Checked AndAlso Not form.SAT.Checked, "AVGWEEK clears SAT")
    End Sub

    Public Sub AreaTypeBuildsTreeAndShowsMap()
        Dim form = NewForm()
        form.TabControl1.SelectedTab = form.TabPage3
        Check(Not form.RadioButton6.Visible, "RTP choice hidden")
        ' The local authority choice builds the tree with Scotland at its root and shows the LA
        ' map.
        form.RadioButton5.Checked = True
        Same("Scotland", form.TreeView1.Nodes(0).Text, "LA root")
        Same("Aberdeenshire", form.TreeView1.Nodes(0).Nodes(0).Text, "first local authority")
        Check(form.LA_Image.Visible AndAlso Not form.SDPA_Image.Visible, "LA map")
        form.RadioButton7.Checked = True
        ' Switching to RadioButton7 replaces the tree rather than adding a second root.
        Same(1, form.TreeView1.Nodes.Count, "one root")
        Same("Aberdeen City & Shire", form.TreeView1.Nodes(0).Nodes(0).Text, "first strategic region")
        Check(form.SDPA_Image.Visible AndAlso Not form.LA_Image.Visible, "SR map")
    End Sub
End Class
