' The Run tab: each output written end to end, its checks, the area tree and the selection files.
Public Class RunTests
    ' Works through the tabs in order: picks the output, loads the dataset through Browse, picks
    ' the years and scenarios, ticks the named area and chooses a new output file.
    Private Function Ready(output As String, area As String, ParamArray names As String()) As STEP_V1
        Dim form = NewForm()
        ' Searching all children finds the radio button inside nested panels; (0) throws if no
        ' control has that name.
        CType(form.Controls.Find(output, True)(0), RadioButton).Checked = True
        form.TabControl1.SelectedTab = form.TabPage2
        ' Answer is set just before the Browse click that loads the dataset.
        Answer = MakeDataset(names)
        form.Button1.PerformClick()
        ' Val reads the leading number of a name, so "2007 Base" gives 2007. The first name is the
        ' base and the last is the forecast.
        form.ComboBox1.SelectedItem = Val(names(0))
        form.ComboBox3.SelectedItem = names(0)
        form.ComboBox2.SelectedItem = Val(names(names.Length - 1))
        form.ComboBox4.SelectedItem = names(names.Length - 1)
        form.TabControl1.SelectedTab = form.TabPage3
        form.RadioButton5.Checked = True
        ' First throws if the area is not a child of the first root, which stops the test there.
        form.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = area).Checked = True
        form.TabControl1.SelectedTab = form.TabPage6
        ' A Guid in the name makes a new file for each call, so no workbook from an earlier run
        ' can be read back.
        Answer = IO.Path.Combine(IO.Path.GetTempPath(), "STEP run " & Guid.NewGuid().ToString() & ".xls")
        form.Button3.PerformClick()
        Return form
    End Function

    ' Loads the named scenario as Dataset 2 through its Browse button and picks it to compare with.
    Private Sub CompareWith(form As STEP_V1, name As String)
        form.TabControl1.SelectedTab = form.TabPage2
        Answer = MakeDataset(name)
        form.Button4.PerformClick()
        ' Val takes 2030 from "2030 High", so the forecast year and scenario both come from
        ' Dataset 2.
        form.ComboBox2.SelectedItem = Val(name)
        form.ComboBox4.SelectedItem = name
        form.TabControl1.SelectedTab = form.TabPage6
    End Sub

    ' Runs and reads the workbook back: each sheet's rows, cells split at tabs.
    Private Function Run(form As STEP_V1) As Dictionary(Of String, List(Of String()))
        ' Messages is emptied so that callers see only what this run reports.
        Messages.Clear()
        form.Button2.PerformClick()
        Dim sheets As New Dictionary(Of String, List(Of String()))
        ' The workbook is read back as text: each sheet's name on a line, then its rows with
        ' tab-separated cells.
        Dim lines = IO.File.ReadAllLines(form.Savefile.Text)
        For i = 0 To lines.Length - 1
            ' A sheet's name stands on the line before its A1 credit line, so row r is item r - 1.
            If i + 1 < lines.Length AndAlso lines(i + 1).StartsWith("Created using") Then
                sheets(lines(i)) = New List(Of String())
            ElseIf sheets.Count > 0 Then
                ' Lines before the first sheet name are skipped. Split keeps empty cells, so index
                ' 0 is column A and index 7 is column H.
                sheets.Last().Value.Add(lines(i).Split(vbTab))
            End If
        Next
        Return sheets
    End Function

    Public Sub RunWithEmptyFieldsSaysWhatIsMissingAndWritesNothing()
        Dim form = NewForm()
        form.TabControl1.SelectedTab = form.TabPage6
        form.Button2.PerformClick()
        ' All six messages must appear, in this order, joined by "|".
        Same("Please browse to STEP dataset|Please select output file|Please select Base Year|Please select Forecast Year|Please select Base Year Scenario|Please select Forecast Year Scenario", String.Join("|", Messages), "messages")
        form = Ready("Planning", "Clackmannan", "2007 Base", "2017 Core")
        ' Only the forecast scenario is blanked, so exactly one message is expected.
        form.ComboBox4.Text = ""
        Messages.Clear()
        form.Button2.PerformClick()
        Same("Please select Forecast Year Scenario", String.Join("|", Messages), "one field empty")
        ' The Guid path from Ready did not exist before, so any file there could only come from
        ' this run.
        Check(Not IO.File.Exists(form.Savefile.Text), "no workbook written")
        Check(form.Button2.Enabled AndAlso Not form.Please_Wait.Visible, "Run ready again")
    End Sub

    Public Sub TickedAreaTicksItsZonesOnExpandAndCollapseUnticksThem()
        Dim form = NewForm()
        form.TabControl1.SelectedTab = form.TabPage3
        form.RadioButton5.Checked = True
        Dim area = form.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Clackmannan")
        area.Checked = True
        area.Expand()
        ' Count > 0 is needed because All is true on an empty node list.
        Check(area.Nodes.Count > 0 AndAlso area.Nodes.Cast(Of TreeNode).All(Function(n) n.Checked), "zones ticked")
        area.Collapse()
        ' Collapsing keeps the area ticked but unticks every one of its zones.
        Check(area.Checked AndAlso Not area.Nodes.Cast(Of TreeNode).Any(Function(n) n.Checked), "zones unticked")
    End Sub

    Private Function State(box As Object) As String
        ' box is Object, so Checked is read late-bound. Tick and radio boxes compare by Checked
        ' and every other control by Text.
        Return If(TypeOf box Is CheckBox OrElse TypeOf box Is RadioButton, box.Checked.ToString(), box.Text)
    End Function

    Public Sub SavedSelectionLoadsBack()
        Dim form = Ready("TEnd_Period", "Clackmannan", "2007 Base", "2017 Core")
        ' These three changes must come back identically in the form that loads the file.
        form.PM.Checked = True
        form.HBW.Checked = False
        form.ALLPT.Checked = True
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "STEP selection.PRM")
        IO.File.Delete(file)
        Answer = file
        form.Save_Params.PerformClick()
        Check(IO.File.ReadLines(file).First() = "STEP Selection Save File", "header")
        Dim loaded = NewForm()
        loaded.TabControl1.SelectedTab = loaded.TabPage6
        Answer = file
        loaded.Load_Param.PerformClick()
        ' Each named control is found in both forms and compared by State.
        For Each name In {"TEnd_Period", "PM", "HBW", "ALLPT", "WALK", "Dataset1", "ComboBox1", "ComboBox2", "ComboBox3", "ComboBox4", "Savefile", "RadioButton5"}
            Dim saved = form.Controls.Find(name, True)(0)
            Dim back = loaded.Controls.Find(name, True)(0)
            Same(State(saved), State(back), name)
        Next
        Same("Clackmannan", String.Join(",", loaded.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode).Where(Function(n) n.Checked).Select(Function(n) n.Text)), "areas")
        Answer = IO.Path.Combine(IO.Path.GetTempPath(), "STEP other.PRM")
        ' A file whose first line is not the header must be refused with one message.
        IO.File.WriteAllText(Answer, "Some other file" & vbLf)
        Messages.Clear()
        loaded.Load_Param.PerformClick()
        Same("This selection file is invalid.  Please select a valid file", String.Join("|", Messages), "invalid file")
        Messages.Clear()
        ' Only setting the text is needed to bring the message; no button is clicked.
        form.SaveParam_Loc.Text = IO.Path.Combine(IO.Path.GetTempPath(), "no such folder", "STEP selection.PRM")
        Same("Problem with file or directory name", String.Join("|", Messages), "unwritable path")
    End Sub

    ' The row of the named area on the sheet whose name starts with the given words.
    Private Function Row(sheets As Dictionary(Of String, List(Of String())), sheet As String, area As String) As String()
        ' Sheets are matched by how their names start, and rows by their first cell. First throws
        ' when there is no match.
        Return sheets.First(Function(s) s.Key.StartsWith(sheet)).Value.First(Function(r) r(0) = area)
    End Function

    ' Households (column 6) of the area's zones in the given year, each rounded as the output rounds
    ' them, from the test's own dataset and the zone-to-area file.
    Private Function Households(area As String, year As Integer) As Double
        ' In LARef.csv, field 0 is the zone and field 2 is the area. For example, zone 5 in 2007
        ' has 7 × 1000 + 5 + 0.006 = 7005.006, which rounds to 7005 before the sum.
        Return IO.File.ReadLines("Planning Data/LARef.csv").Select(Function(l) l.Split(","c)).Where(Function(f) f(2) = area).Sum(Function(f) Math.Round(Value(CInt(f(0)), 6, year)))
    End Function

    Public Sub PlanningDataSumsTheArea()
        Dim form = Ready("Planning", "Clackmannan", "2007 Base", "2017 Core")
        Dim sheets = Run(form)
        Same("Your selections have been created.", String.Join("|", Messages), "message")
        ' Index 7 is column H, the households cell.
        Same(Households("Clackmannan", 2007), CDbl(Row(sheets, "Initial Year", "Clackmannan")(7)), "initial households")
        Same(Households("Clackmannan", 2017), CDbl(Row(sheets, "Comparison Year", "Clackmannan")(7)), "comparison households")
        Same(Households("Clackmannan", 2017) - Households("Clackmannan", 2007), CDbl(Row(sheets, "Difference", "Clackmannan")(7)), "difference")
        ' Both sides are rounded to nine places, so tiny differences in the written decimals do
        ' not fail the test.
        Same(Math.Round(Households("Clackmannan", 2017) / Households("Clackmannan", 2007), 9), Math.Round(CDbl(Row(sheets, "Growth Factor", "Clackmannan")(7)), 9), "growth factor")
    End Sub

    Public Sub PlanningDataInterpolatesBetweenScenarios()
        Dim form = Ready("Planning", "Clackmannan", "2007 Base", "2017 Core", "2027 Core")
        form.TabControl1.SelectedTab = form.TabPage2
        form.Allow_Inter.PerformClick()
        ' Value is linear in year, so halfway between 2007 and 2017 equals Value at 2012. Zone 5,
        ' column 6: 7005.006 and 17005.006 average to 12005.006.
        form.Int_Year_1.SelectedItem = 2012
        form.Int_Year_2.SelectedItem = 2022
        form.TabControl1.SelectedTab = form.TabPage6
        Dim sheets = Run(form)
        Same(Households("Clackmannan", 2012), CDbl(Row(sheets, "Initial Year", "Clackmannan")(7)), "2012 households")
        Same(Households("Clackmannan", 2022), CDbl(Row(sheets, "Comparison Year", "Clackmannan")(7)), "2022 households")
    End Sub

    Public Sub PlanningDataComparesWithTheSecondDataset()
        Dim form = Ready("Planning", "Clackmannan", "2007 Base", "2017 Core")
        CompareWith(form, "2030 High")
        Dim sheets = Run(form)
        Same(Households("Clackmannan", 2007), CDbl(Row(sheets, "Initial Year", "Clackmannan")(7)), "initial households")
        Same(Households("Clackmannan", 2030), CDbl(Row(sheets, "Comparison Year", "Clackmannan")(7)), "2030 households")
        ' A share of 36 takes the whole person count of columns 14 to 85 per zone, compared in
        ' column G.
        Same(TripEnds("Clackmannan", 2030, 36), CDbl(Row(sheets, "Comparison Year", "Clackmannan")(6)), "2030 population")
    End Sub

    Public Sub CarOwnershipSumsTheArea()
        Dim form = Ready("CAROWN", "Clackmannan", "2007 Base", "2017 Core")
        Dim sheets = Run(form)
        Same("Your selections have been created.", String.Join("|", Messages), "message")
        ' Value(1)(0) is cell A2 of the sheet.
        Same("Initial Year: 2007", sheets.First(Function(s) s.Key.StartsWith("Initial Year")).Value(1)(0), "A2")
        ' A car ownership cell sums one group of nine person counts.
        Same(9 * Households("Clackmannan", 2007), CDbl(Row(sheets, "Initial Year", "Clackmannan")(2)), "initial one adult no car")
        ' The nine counts are equal because the household check uses column 6 of the same Value.
        Same(9 * Households("Clackmannan", 2017), CDbl(Row(sheets, "Comparison Year", "Clackmannan")(2)), "comparison one adult no car")
    End Sub

    ' A purpose's share of one period and mode is a 36th of the zone's person counts (PlanningData
    ' columns 14 to 85) with the shipped split tables; each zone is rounded, then summed.
    Private Function TripEnds(area As String, year As Integer, share As Double) As Double
        ' CInt rounds each zone before the sum. Zone 1 in 2007: 72 × 7001 + 3.564 = 504075.564,
        ' and divided by 36 that is 14002.099, which gives 14002 for share 1.
        Return IO.File.ReadLines("Planning Data/LARef.csv").Select(Function(l) l.Split(","c)).Where(Function(f) f(2) = area).Sum(
            Function(f) CInt(Enumerable.Range(14, 72).Sum(Function(c) Value(CInt(f(0)), c, year)) / 36 * share))
    End Function

    Public Sub TripEndsByTimePeriodTakeThePeriodPurposesAndModes()
        Dim form = Ready("TEnd_Period", "Clackmannan", "2007 Base", "2017 Core")
        form.SAT.Checked = True
        ' Unticking these leaves two purposes (Work and School) and two modes (Cycle and All PT).
        For Each box In {form.HBE, form.HBSHOP, form.HBPB, form.HBREC, form.HBVISIT, form.HBHOL, form.WALK, form.ALLCAR}
            box.Checked = False
        Next
        Dim sheets = Run(form)
        Same("Your selections have been created.", String.Join("|", Messages), "message")
        Dim initial = sheets.First(Function(s) s.Key.StartsWith("Initial Year")).Value
        ' initial(5) is row 6, which holds the period label and the purpose titles; row 7 holds
        ' the mode titles.
        Check(initial(5)(0).StartsWith("Saturday"), "period label: " & initial(5)(0))
        ' Skip(1) drops the period label, and the empty cells between purpose titles are removed.
        Same("Total,Home-Based Work,Home-Based School", String.Join(",", initial(5).Where(Function(c) c <> "").Skip(1)), "purposes")
        Same("Cycle,Cycle,All PT,All PT", String.Join(",", initial(6).Skip(2).Take(4)), "modes")
        Dim area = Row(sheets, "Initial Year", "Clackmannan")
        ' 14 cells: the area name and another cell, then Total, Work and School with two modes and
        ' two cells each.
        Same(14, area.Length, "total and two purposes, two modes each")
        Same(TripEnds("Clackmannan", 2007, 1), CDbl(area(6)), "HBW cycle productions")
        Same(TripEnds("Clackmannan", 2007, 4), CDbl(area(4)), "total PT productions")
        Same(TripEnds("Clackmannan", 2017, 2), CDbl(Row(sheets, "Comparison Year", "Clackmannan")(12)), "HBS PT productions")
    End Sub

    Public Sub TripEndsByCarAvailabilityCompareWithTheSecondDataset()
        Dim form = Ready("TEnd_Car", "Clackmannan", "2007 Base", "2017 Core")
        CompareWith(form, "2030 High")
        Dim sheets = Run(form)
        Dim initial = Row(sheets, "Initial Year", "Clackmannan")
        Dim comparison = Row(sheets, "Comparison Year", "Clackmannan")
        ' From column C on, every 2030 value must be above the 2007 value.
        Check(Enumerable.Range(2, initial.Length - 2).All(Function(c) CDbl(comparison(c)) > CDbl(initial(c))), "2030 above 2007: " & String.Join(" ", comparison.Take(10)))
    End Sub

    Public Sub TripEndsByCarAvailabilityWriteTheArea()
        Dim form = Ready("TEnd_Car", "Clackmannan", "2007 Base", "2017 Core")
        Dim sheets = Run(form)
        Same("Your selections have been created.", String.Join("|", Messages), "message")
        Check(sheets.First(Function(s) s.Key.StartsWith("Initial Year")).Value(6).Contains("Home-Based Work Car"), "purpose titles")
        For Each sheet In {"Initial Year", "Comparison Year", "Growth Factor"}
            Dim area = Row(sheets, sheet, "Clackmannan")
            ' The first two cells are skipped; every cell after them must be a number above zero.
            Check(area.Length > 20 AndAlso area.Skip(2).All(Function(v) IsNumeric(v) AndAlso CDbl(v) > 0), sheet & ": " & String.Join(" ", area))
        Next
    End Sub

    ' With split shares only on group 0's widened column 7, which takes the rest of column 5 after
    ' sr17array(0, 0), productions grow with that column in every zone, as attractions do.
    Public Sub TripEndsByCarAvailabilityGrowByTheSplitTables()
        Dim tables = IO.Path.Combine(WorkingFolder("STEP split shares"), "Planning Data")
        IO.File.WriteAllLines(IO.Path.Combine(tables, "sr17array.csv"), {"0,0", "0,0"})
        ' There are 288 rows of 11 values, with a 1 only in column 7 of every eighth row (0, 8 …
        ' 280): 36 rows.
        IO.File.WriteAllLines(IO.Path.Combine(tables, "SRARRAY.csv"), Enumerable.Range(0, 288).Select(
            Function(r) String.Join(",", Enumerable.Range(0, 11).Select(Function(y) If(r Mod 8 = 0 AndAlso y = 7, 1, 0)))))
        Dim here = CurDir()
        ' The parent of the copied Planning Data is made current only while Ready builds the form,
        ' so that the form reads the changed tables.
        ChDir(IO.Path.GetDirectoryName(tables))
        Dim form = Ready("TEnd_Car", "Clackmannan", "2007 Base", "2017 Core")
        ChDir(here)
        Dim sheets = Run(form)
        ' Value(7) is row 8, where each column's title says whether it holds productions.
        Dim titles = sheets.First(Function(s) s.Key.StartsWith("Growth Factor")).Value(7)
        Dim area = Row(sheets, "Growth Factor", "Clackmannan")
        ' A productions factor above 2 shows growth with that column, not just a change in the
        ' households.
        Check(Enumerable.Range(2, area.Length - 2).Any(Function(c) titles(c) = "Productions" AndAlso CDbl(area(c)) > 2), "productions grow: " & String.Join(" ", area.Take(12)))
    End Sub
End Class
