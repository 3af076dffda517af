' The dataset jobs of the Inputs tab: loading one or two datasets, clearing them and interpolation.
Public Class DatasetTests
    ''' <summary>
    ''' Each item is turned into text by its own default conversion and joined with ", ", so the
    ''' year lists read "2012, 2017" and an empty box gives "".
    ''' </summary>
    Private Function Items(box As ComboBox) As String
        Return String.Join(", ", box.Items.Cast(Of Object))
    End Function

    ''' <summary>
    ''' The form is switched to TabPage2, the Inputs tab, before any test loads a dataset or reads
    ''' its lists.
    ''' </summary>
    Private Function Inputs() As STEP_V1
        Dim form = NewForm()
        form.TabControl1.SelectedTab = form.TabPage2
        Return form
    End Function

    Public Sub Dataset1ListsYearsAndAYearListsItsScenarios()
        Dim form = Inputs()
        ' The four names hold three distinct years, 2012, 2017 and 2022, so each year must be
        ' listed once however many scenarios it has.
        Answer = MakeDataset("2012 Base", "2017 Core", "2022 Core", "2022 High")
        form.Button1.PerformClick()
        Same("2012, 2017, 2022", Items(form.ComboBox1), "base years")
        Same("2012, 2017, 2022", Items(form.ComboBox2), "forecast years")
        Check(form.Dataset2.Enabled AndAlso form.Allow_Inter.Enabled, "Dataset 2 and interpolation enabled")
        ' OpenFiles reads the process's open file links, so the Dataset 1 path must no longer be
        ' among them once the load ends.
        Check(Not OpenFiles().Contains(form.Dataset1.Text), "Dataset 1 closed")
        ' Index 2 is 2022, the third year, so only the two names starting with 2022 are expected
        ' as its scenarios.
        form.ComboBox1.SelectedIndex = 2
        Same("2022 Core, 2022 High", Items(form.ComboBox3), "base scenarios")
        form.ComboBox2.SelectedIndex = 2
        Same("2022 Core, 2022 High", Items(form.ComboBox4), "forecast scenarios")
    End Sub

    Public Sub Dataset2ListsItsYearsAndScenarios()
        Dim form = Inputs()
        ' The paths go straight into the text boxes here, without a Browse click, and the lists
        ' below still fill.
        form.Dataset1.Text = MakeDataset("2012 Base", "2017 Core")
        form.Dataset2.Text = MakeDataset("2030 High", "2035 High", "2035 Low")
        Same("2012, 2017", Items(form.ComboBox1), "base years")
        ' The forecast years come from Dataset 2 alone, 2030 and 2035, while the base years stay
        ' with Dataset 1.
        Same("2030, 2035", Items(form.ComboBox2), "forecast years")
        Check(Not OpenFiles().Contains(form.Dataset2.Text), "Dataset 2 closed")
        form.ComboBox2.SelectedIndex = 1
        Same("2035 High, 2035 Low", Items(form.ComboBox4), "forecast scenarios")
    End Sub

    Public Sub MissingDatasetsAreReported()
        Dim form = Inputs()
        form.Dataset1.Text = "no such file.mdb"
        ' Exactly one message is expected, so Messages must hold nothing else at this point.
        Same("Dataset 1 does not exist", String.Join("|", Messages), "Dataset 1")
        Check(Not form.Dataset2.Enabled, "Dataset 2 stays disabled")
        form.Dataset1.Text = MakeDataset("2012 Base", "2017 Core")
        ' Messages is emptied so that the next check sees only what the bad Dataset 2 path
        ' reports.
        Messages.Clear()
        form.Dataset2.Text = "no such file.mdb"
        Same("Dataset 2 does not exist", String.Join("|", Messages), "Dataset 2")
        ' The failed Dataset 2 leaves the forecast list holding Dataset 1's years rather than
        ' emptying it.
        Same("2012, 2017", Items(form.ComboBox2), "Dataset 1's years stay")
    End Sub

    Public Sub ClearDatasetsEmptiesPathsAndLists()
        Dim form = Inputs()
        form.Dataset1.Text = MakeDataset("2012 Base", "2017 Core")
        form.Dataset2.Text = MakeDataset("2030 High", "2035 High")
        ' Interpolation is turned on first, so the clear must also empty the interpolation boxes
        ' that are checked below.
        form.Allow_Inter.PerformClick()
        form.Clear_Datasets.PerformClick()
        Same("", form.Dataset1.Text & form.Dataset2.Text, "paths")
        ' Both the item count and the text are checked, since a combo box can keep its text after
        ' its items are gone.
        For Each box In {form.ComboBox1, form.ComboBox2, form.ComboBox3, form.ComboBox4, form.Int_Year_1, form.Int_Year_1_L, form.Int_Year_2_U}
            Check(box.Items.Count = 0 AndAlso box.Text = "", box.Name & " emptied")
        Next
        Check(Not form.Dataset2.Enabled AndAlso Not form.Button4.Enabled AndAlso Not form.Allow_Inter.Enabled, "Dataset 2 and interpolation disabled")
    End Sub

    Public Sub InterpolationPicksNearestScenariosAroundTheYear()
        Dim form = Inputs()
        form.Dataset1.Text = MakeDataset("2012 Base", "2017 Core", "2017 High", "2027 Core")
        form.Allow_Inter.PerformClick()
        Check(form.Interpolation_Panel.Visible AndAlso Not form.Year_Selection_Panel.Visible AndAlso Not form.ComboBox1.Enabled, "interpolation panel")
        Same("2012 Base, 2017 Core, 2017 High, 2027 Core", Items(form.Int_Year_1_U), "scenarios")
        ' Enumerable.Range(2012, 16) gives 2012 to 2027, every year from the first scenario year
        ' to the last.
        Same(String.Join(", ", Enumerable.Range(2012, 16)), Items(form.Int_Year_2), "years")
        form.Int_Year_1.SelectedItem = 2020
        ' 2020 lies between 2017 and 2027; of the two 2017 scenarios, 2017 Core is the expected
        ' lower one.
        Same("2017 Core to 2027 Core", form.Int_Year_1_L.Text & " to " & form.Int_Year_1_U.Text, "2020")
        form.Int_Year_2.SelectedItem = 2013
        Same("2012 Base to 2017 Core", form.Int_Year_2_L.Text & " to " & form.Int_Year_2_U.Text, "2013")
        form.Dis_Inter.PerformClick()
        Check(form.Year_Selection_Panel.Visible AndAlso Not form.Interpolation_Panel.Visible AndAlso form.ComboBox1.Enabled, "year panel back")
        ' A sum of zero shows that both interpolation lists were emptied by Dis_Inter.
        Same(0, form.Int_Year_1.Items.Count + form.Int_Year_1_L.Items.Count, "interpolation lists emptied")
    End Sub
    ' The split tables are read at the first load; a missing or short one stops the load.
    Public Sub MissingOrShortSplitTableStopsTheLoad()
        ' A temp copy is broken here, so the Planning Data in the working folder is left intact.
        Dim folder = WorkingFolder("STEP split tables")
        Dim tables = IO.Path.Combine(folder, "Planning Data")
        IO.File.Delete(IO.Path.Combine(tables, "sr18array.csv"))
        ' Only the first 287 lines are kept, which makes FHSfactor.csv a short table.
        IO.File.WriteAllLines(IO.Path.Combine(tables, "FHSfactor.csv"), IO.File.ReadLines("Planning Data/FHSfactor.csv").Take(287))
        For Each broken In {"sr18array.csv", "FHSfactor.csv"}
            Dim here = CurDir()
            ChDir(folder)
            Dim form = Inputs()
            ChDir(here)
            Answer = MakeDataset("2012 Base")
            Try
                ' A thrown exception counts as a stop and is swallowed. Finishing without one is
                ' recorded as a failure, and the year list is checked either way.
                form.Button1.PerformClick()
                Failures.Add(broken & ": the load went on")
            Catch ex As Exception
            End Try
            Same("", Items(form.ComboBox1), broken & ": no years listed")
            ' The overwrite flag lets the copy replace a file that already exists from an earlier
            ' round.
            IO.File.Copy("Planning Data/sr18array.csv", IO.Path.Combine(tables, "sr18array.csv"), True)
        Next
    End Sub
End Class
