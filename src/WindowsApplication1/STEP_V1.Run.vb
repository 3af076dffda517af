' Collects the user's run settings, checks them, creates the Excel output workbook and then builds
' the area selections that drive the data export routines. Button3 fills Savefile with the chosen
' output path. Button2 reads that path, validates every setting, saves a blank workbook there and,
' only if that save succeeds, turns the checked TreeView1 nodes into AreaArray and the
' LASelection, RTPselection and SDPAselection tables before calling the output routines. The
' TreeView handlers copy or clear check marks on child nodes when a node is expanded or collapsed,
' which changes which areas ExtractCheckedAreas picks up.
Imports System
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Windows
Namespace WindowsApplication1
Partial Public Class STEP_V1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Lets the user choose the output workbook path and stores it in Savefile, where Button2 later
    ''' checks that it is not empty and whether the file already exists.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Proceed = True
        'DO THE OUTPUT FILE FIRST
        Dim saveFileDialog As New SaveFileDialog()

        ' The dialog opens in the Outputs folder under mypath, but the user may still browse
        ' anywhere.
        saveFileDialog.InitialDirectory = mypath & "\Outputs"


        saveFileDialog.Title = "Select a File"

        saveFileDialog.Filter = "Excel 97-2003 Workbook (*.xls)|*.xls|All Files (*.*)|*.*"
        ' Any result other than Cancel keeps the chosen name; cancelling clears Savefile, so
        ' Button2 will then refuse to run with "Please select output file".
        If saveFileDialog.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
            Savefile.Text = saveFileDialog.FileName
        Else
            Savefile.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Runs the whole export: validation, overwrite confirmation, creation of the output workbook,
    ''' area lookups and finally the selected output routines. Proceed holds the go or stop state
    ''' between these stages.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click


        ' The work below runs on the UI thread, so the wait label is shown and the button
        ' disabled, and Refresh forces a repaint before the long work starts. Both are restored at
        ' the end of the method on every path.
        Please_Wait.Visible = True
        Button2.Enabled = False
        Me.Refresh()
        ' Every check below runs, even after one has failed, so the user can see several messages
        ' in a row; any failure leaves Proceed False.
        Proceed = True
        If Dataset1.Text = "" Then
            MsgBox("Please browse to STEP dataset")
            Proceed = False
        End If

        If Savefile.Text = "" Then
            MsgBox("Please select output file")
            Proceed = False
        End If

        ' The three options are tested one by one rather than as a group, so more than one can be
        ' checked, and each checked one gets its own lookup pass further down.
        If RadioButton5.Checked = False And RadioButton6.Checked = False And RadioButton7.Checked = False Then
            MsgBox("Please select at least one output area")
            Proceed = False
        End If


        ' In interpolation mode, each year needs a year value plus a lower and an upper pivot
        ' scenario; otherwise ComboBox1 to ComboBox4 supply one year and one scenario each.
        If Interpolate = True Then


            If Int_Year_1.Text = "" Then
                MsgBox("Please select Base Year")
                Proceed = False
            End If

            If Int_Year_1_L.Text = "" Then
                MsgBox("Please select two Base Year Pivots")
                Proceed = False
            End If
            If Int_Year_1_U.Text = "" Then
                MsgBox("Please select two Base Year Pivots")
                Proceed = False
            End If

            If Int_Year_2.Text = "" Then
                MsgBox("Please select Forecast Year")
                Proceed = False
            End If

            If Int_Year_2_L.Text = "" Then
                MsgBox("Please select two Forecast Year Pivots")
                Proceed = False
            End If
            If Int_Year_2_U.Text = "" Then
                MsgBox("Please select two Forecast Year Pivots")
                Proceed = False
            End If

            ' Two empty pivot boxes also count as equal, so a missing pair brings up this message
            ' as well as the earlier ones.
            If Int_Year_1_L.Text = Int_Year_1_U.Text Then
                MsgBox("Please select two different interpolation scenarios")
                Proceed = False
            End If

            If Int_Year_2_L.Text = Int_Year_2_U.Text Then
                MsgBox("Please select two different interpolation scenarios")
                Proceed = False
            End If


        Else

            If ComboBox1.Text = "" Then
                MsgBox("Please select Base Year")
                Proceed = False
            End If
            If ComboBox2.Text = "" Then
                MsgBox("Please select Forecast Year")
                Proceed = False
            End If

            If ComboBox3.Text = "" Then
                MsgBox("Please select Base Year Scenario")
                Proceed = False
            End If
            If ComboBox4.Text = "" Then
                MsgBox("Please select Forecast Year Scenario")
                Proceed = False
            End If

        End If

        ' This check runs even when earlier checks have already failed. Answering No stops the
        ' run, and Yes lets the SaveAs below overwrite the existing file.
        If My.Computer.FileSystem.FileExists(Savefile.Text) Then
            Dim Xresponse As MsgBoxResult = MsgBox("Are you sure you want to overwrite the output file?", MsgBoxStyle.YesNo)

            ' Check the user response.
            If Xresponse = MsgBoxResult.No Then
                Proceed = False
                MsgBox("Please change the output file and run STEP again")
            End If
        End If

        '------- Check output file is not open
        If Proceed = False Then
        Else


            ' Create a output file
            Proceed = False
            ' Proceed was just reset to False, so it becomes True only if the workbook below is
            ' created and saved without an exception.
            Dim XLApp
            Try

                ' XLApp and XLWorkbook2 are declared without a type, so they are Object and every
                ' Excel member below is bound late, at run time.
                XLApp = CreateObject("Excel.Application")

                Dim XLWorkbook2
                XLWorkbook2 = XLApp.Workbooks.Add

                ' Excel alerts are turned off only for the SaveAs, so an existing file is replaced
                ' without Excel asking again; the user already confirmed above.
                XLApp.displayalerts = False
                XLWorkbook2.SaveAs(Savefile.Text)
                XLApp.displayalerts = True

                ' The workbook, the Workbooks collection and the application are each passed to
                ' NAR once they have been used, and Excel is quit before NAR gets the application
                ' itself.
                NAR(XLWorkbook2)
                XLApp.Workbooks.Close()
                NAR(XLApp.Workbooks)
                XLApp.Quit()
                NAR(XLApp)

                ' Reached only if every Excel call above succeeded; the Finally block uses this
                ' flag to decide whether to go on.
                Proceed = True
            Catch ex As Exception
                Dim mylen As Integer
                Dim dirpath As String


                ' Scans the path from its end for the last backslash to get the folder. For
                ' "C:\Out\run.xls" (14 characters), the first backslash found going back is at
                ' position 7, so dirpath becomes the first 6 characters, "C:\Out".
                For mylen = Len(Savefile.Text) To 1 Step -1
                    If Strings.Right(Strings.Left(Savefile.Text, mylen), 1) = "\" Then
                        dirpath = Strings.Left(Savefile.Text, mylen - 1)
                        Exit For
                    End If
                Next
                ' If the folder exists, the failure is taken to mean the workbook is open in Excel
                ' and locked; otherwise the folder in the path is reported as invalid.
                If My.Computer.FileSystem.DirectoryExists(dirpath) Then
                    MsgBox("Please close the output workbook")
                Else
                    MsgBox("Invalid output directory")
                End If
                ' XLApp is Nothing when Excel could not be started. Otherwise the hidden instance
                ' is quit here, as on the success path.
                If XLApp IsNot Nothing Then
                    XLApp.displayalerts = True
                    XLApp.Quit()
                    NAR(XLApp)
                End If


            Finally
                ' Finally runs after both the success path and the Catch, so this check on Proceed
                ' is what keeps the data steps from running after a failed save or failed
                ' validation.
                If Proceed = False Then
                Else
                    If Proceed = True Then


                        ' Must run first: it fills AreaArray and countarea, which every lookup
                        ' loop below walks through.
                        ExtractCheckedAreas()


                        Dim OSR As IO.StreamReader
                        ' All three reference files are opened whatever output areas are chosen,
                        ' and all three are closed together once the lookups are done.
                        OSR = New IO.StreamReader(mypath & "\Planning Data\LARef.csv")

                        Dim RTPSR As IO.StreamReader
                        RTPSR = New IO.StreamReader(mypath & "\Planning Data\RTPRef.csv")

                        Dim SDPAR As IO.StreamReader
                        SDPAR = New IO.StreamReader(mypath & "\Planning Data\SDPARef.csv")

                        Dim mystring As String
                        ' The 1501-slot array is replaced by the result of each Split, so its
                        ' declared size does not limit how many fields a line can have.
                        Dim parts(1500) As String
                        Dim xpart As Integer
                        Dim i As Integer
                        Dim j As Integer
                        Dim k As Integer
                        Dim p As Integer
                        Dim q As Integer
                        Dim RY As Integer
                        Dim RY2 As Integer
                        Dim RY3 As Integer

                        ' Each lookup block first loads exactly 712 lines from its reference file
                        ' into a 712 by 3 table, taking the first three comma-separated fields of
                        ' each line. The file must therefore have at least 712 lines, each with at
                        ' least three fields.
                        If RadioButton5.Checked = True Then
                            '############## Extract LA refs

                            For i = 0 To 711

                                mystring = OSR.ReadLine()
                                parts = mystring.Split(",")
                                For j = 0 To 2
                                    LARef(i, j) = parts(j)
                                Next
                            Next
                            ' lacount is reset for each run and counts how many checked entries
                            ' are whole-area names that map to "Total".
                            lacount = 0
                            For p = 0 To countarea - 1


                                mystring = AreaArray(p)
                                ' Only the first space-separated token of the node text is used,
                                ' and only for the numeric lookup below; the name tests compare
                                ' the full text.
                                parts = mystring.Split(" ")

                                ' A checked node whose full text exactly matches one of these area
                                ' names is mapped to "Total". The match is case-sensitive, so the
                                ' text must be written exactly as here.
                                If mystring = "Scotland" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If mystring = "Dumfries & Galloway" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If mystring = "Scottish Borders" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "East Lothian" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "Midlothian" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "City Of Edinburgh" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "West Lothian" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "South Lanarkshire" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "East Ayrshire" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "South Ayrshire" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "North Ayrshire" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "East Renfrewshire" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "City Of Glasgow" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "North Lanarkshire" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "Falkirk" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "East Dunbartonshire" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "Renfrewshire" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "Inverclyde" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "West Dunbartonshire" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "Stirling" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "Clackmannan" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "Fife" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "Perth & Kinross" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "City Of Dundee" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "Angus" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "Aberdeenshire" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "City Of Aberdeen" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "Moray" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "Argyll & Bute" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "Eilean Siar" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "Highland" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "Orkney Islands" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If
                                If AreaArray(p) = "Shetland Islands" Then
                                    LASelection(p) = "Total"
                                    lacount = lacount + 1
                                End If


                                ' Node text that begins with a number is looked up by that number.
                                ' For "12 Something", parts(0) is "12", so xpart is 12 and
                                ' LASelection(p) takes the third column of the row whose first
                                ' column equals 12.
                                If IsNumeric(parts(0)) Then
                                    xpart = CInt(parts(0))


                                    For RY = 0 To 711


                                        ' All 712 rows are scanned without stopping early, so if
                                        ' several rows share the reference the last one wins. If
                                        ' none matches, LASelection(p) keeps whatever value it
                                        ' already held.
                                        If LARef(RY, 0) = xpart Then 'searches every cell for the reference
                                            LASelection(p) = LARef(RY, 2)

                                        End If
                                    Next

                                End If


                            Next

                        End If
                        ' Same two-step pattern as the LA block, using RTPRef and RTPselection:
                        ' named regions map to "Total", and numeric prefixes are looked up in
                        ' column 0.
                        If RadioButton6.Checked = True Then
                            '############## Extract RTP refs

                            For i = 0 To 711

                                mystring = RTPSR.ReadLine()
                                parts = mystring.Split(",")
                                For j = 0 To 2
                                    RTPRef(i, j) = parts(j)
                                Next
                            Next


                            For p = 0 To countarea - 1


                                mystring = AreaArray(p)

                                parts = mystring.Split(" ")

                                ' k counts the named regions matched in this pass and plays the
                                ' same role as lacount in the LA block.
                                If mystring = "Scotland" Then
                                    RTPselection(p) = "Total"
                                    k = k + 1
                                End If
                                If mystring = "Swestrans" Then
                                    RTPselection(p) = "Total"
                                    k = k + 1
                                End If
                                If mystring = "SESTRAN" Then
                                    RTPselection(p) = "Total"
                                    k = k + 1
                                End If
                                If mystring = "SPT" Then
                                    RTPselection(p) = "Total"
                                    k = k + 1
                                End If
                                If AreaArray(p) = "TACTRAN" Then
                                    RTPselection(p) = "Total"
                                    k = k + 1
                                End If
                                If AreaArray(p) = "NESTRANS" Then
                                    RTPselection(p) = "Total"
                                    k = k + 1
                                End If
                                If AreaArray(p) = "HITRANS" Then
                                    RTPselection(p) = "Total"
                                    k = k + 1
                                End If
                                If AreaArray(p) = "ZetTrans" Then
                                    RTPselection(p) = "Total"
                                    k = k + 1
                                End If

                                If IsNumeric(parts(0)) Then
                                    xpart = CInt(parts(0))


                                    For RY2 = 0 To 711


                                        If RTPRef(RY2, 0) = xpart Then 'searches every cell for the reference
                                            RTPselection(p) = RTPRef(RY2, 2)

                                        End If
                                    Next

                                End If

                            Next

                        End If


                        ' Same pattern again, using SDPARef and SDPAselection, with q counting the
                        ' named areas that map to "Total".
                        If RadioButton7.Checked = True Then


                            '############## Extract SDPA refs

                            For i = 0 To 711

                                mystring = SDPAR.ReadLine()
                                parts = mystring.Split(",")
                                For j = 0 To 2
                                    SDPARef(i, j) = parts(j)
                                Next
                            Next

                            For p = 0 To countarea - 1

                                mystring = AreaArray(p)
                                parts = mystring.Split(" ")
                                If mystring = "Scotland" Then
                                    SDPAselection(p) = "Total"
                                    q = q + 1
                                End If
                                If mystring = "TAYplan" Then
                                    SDPAselection(p) = "Total"
                                    q = q + 1
                                End If
                                If mystring = "Aberdeen City & Shire" Then
                                    SDPAselection(p) = "Total"
                                    q = q + 1
                                End If
                                If AreaArray(p) = "Glasgow & Clyde Valley" Then
                                    SDPAselection(p) = "Total"
                                    q = q + 1
                                End If
                                If AreaArray(p) = "SESplan" Then
                                    SDPAselection(p) = "Total"
                                    q = q + 1
                                End If
                                If AreaArray(p) = "Northern Region" Then
                                    SDPAselection(p) = "Total"
                                    q = q + 1
                                End If
                                If AreaArray(p) = "Southwest Region" Then
                                    SDPAselection(p) = "Total"
                                    q = q + 1
                                End If

                                If IsNumeric(parts(0)) Then
                                    xpart = CInt(parts(0))


                                    For RY3 = 0 To 711


                                        If SDPARef(RY3, 0) = xpart Then 'searches every cell for the reference
                                            SDPAselection(p) = SDPARef(RY3, 2)

                                        End If
                                    Next


                                End If
                            Next

                        End If


                        ' The readers are closed before the output routines run. A reader whose
                        ' option was unchecked is closed without any line having been read from
                        ' it.
                        OSR.Close()
                        RTPSR.Close()
                        SDPAR.Close()

                        ' Each output routine below is called once for every checked area option,
                        ' so if two options are checked, All_CarOwndata runs twice.
                        If CAROWN.Checked = True Then

                            If RadioButton5.Checked = True Then


                                All_CarOwndata()

                            End If
                            If RadioButton6.Checked = True Then

                                All_CarOwndata()

                            End If
                            If RadioButton7.Checked = True Then


                                All_CarOwndata()

                            End If

                        End If
                        If Planning.Checked = True Then

                            If RadioButton5.Checked = True Then

                                All_PlanningData()

                            End If
                            If RadioButton6.Checked = True Then

                                All_PlanningData()

                            End If
                            If RadioButton7.Checked = True Then

                                All_PlanningData()


                            End If

                        End If

                        If TEnd_Period.Checked = True Then

                            If RadioButton5.Checked = True Then

                                TEnd_Period_By_TP()

                            End If
                            If RadioButton6.Checked = True Then

                                TEnd_Period_By_TP()

                            End If
                            If RadioButton7.Checked = True Then

                                TEnd_Period_By_TP()


                            End If

                        End If
                        ' Unlike the blocks above, this routine is called once whatever output
                        ' area options are checked.
                        If TEnd_Car.Checked = True Then


                            TEnd_Period_By_Car_Own()

                        End If

                    End If

                    ' Plays the notification sound in the background so that the message box below
                    ' is not held up by it. Both run only on the success path.
                    My.Computer.Audio.Play(My.Resources.Notify, AudioPlayMode.Background)
                    MsgBox("Your selections have been created.")
                End If


            End Try
        End If


        ' Restores the controls that were changed at the start, whether the run finished, failed
        ' validation or could not save the workbook.
        Please_Wait.Visible = False
        Button2.Enabled = True

    End Sub
    ''' <summary>
    ''' When a node is expanded, its check state is copied down to all of its descendants. Expanding
    ''' a checked node therefore checks every child area, and expanding an unchecked one clears
    ''' them.
    ''' </summary>
    Private Sub trvArea_AfterExpand(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterExpand


        Dim parent_node As TreeNode
        Dim is_checked As Boolean

        parent_node = e.Node
        is_checked = parent_node.Checked

        ' Set the check state for the node's descendants.
        For i As Integer = 0 To e.Node.Nodes.Count - 1
            ' Only the direct children are visited here; SetSubtreeChecked recurses through the
            ' deeper levels.
            SetSubtreeChecked(parent_node.Nodes(i), is_checked)
        Next i
    End Sub
    ''' <summary>
    ''' Sets this node and then, depth first, every node beneath it to the same check state. The
    ''' depth of the recursion equals the depth of the subtree.
    ''' </summary>
    Private Sub SetSubtreeChecked( _
        ByVal parent_node As TreeNode, ByVal is_checked As Boolean)

        parent_node.Checked = is_checked

        For i As Integer = 0 To parent_node.Nodes.Count - 1
            SetSubtreeChecked(parent_node.Nodes(i), is_checked)
        Next i
    End Sub
    ''' <summary>
    ''' When a node is collapsed, all of its descendants are unchecked, while the collapsed node
    ''' keeps its own check state.
    ''' </summary>
    Private Sub trvArea_AfterCollapse(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterCollapse


        Dim parent_node As TreeNode
        Dim is_checked As Boolean

        parent_node = e.Node
        is_checked = parent_node.Checked
        ' This assignment replaces the parent's state read on the line above, so descendants are
        ' cleared whether or not the parent is checked.
        is_checked = False

        ' Set the check state for the node's descendants.
        For i As Integer = 0 To e.Node.Nodes.Count - 1
            SetSubtreeCollapse(parent_node.Nodes(i), is_checked)
        Next i

    End Sub

    ''' <summary>
    ''' Works the same way as SetSubtreeChecked; the AfterCollapse handler uses it to clear whole
    ''' subtrees.
    ''' </summary>
    Private Sub SetSubtreeCollapse( _
         ByVal parent_node As TreeNode, ByVal is_checked As Boolean)

        parent_node.Checked = is_checked

        For i As Integer = 0 To parent_node.Nodes.Count - 1
            SetSubtreeCollapse(parent_node.Nodes(i), is_checked)
        Next i
    End Sub
    ''' <summary>
    ''' Rebuilds AreaArray from scratch on each run. countarea is reset to zero here and then
    ''' incremented by the recursive walk, so afterwards it equals the length of AreaArray.
    ''' </summary>
    Private Sub ExtractCheckedAreas()

        Dim Items As New List(Of String)
        countarea = 0
        'first argument is a reference to my TreeView.
        ExtractTextFromNodes(TreeView1.Nodes, Items)
        ' The array follows the walk order: each node comes before its descendants, and siblings
        ' stay in tree order, so every lookup loop keeps that same order.
        AreaArray = Items.ToArray
    End Sub


    ''' <summary>
    ''' Adds the text of each checked node to buffer and adds one to countarea for each one. A
    ''' checked parent and its checked children are all added, so a region and its member areas can
    ''' appear together.
    ''' </summary>
    Private Sub ExtractTextFromNodes(ByVal nodeList As TreeNodeCollection, ByVal buffer As List(Of String))
        For Each nd As TreeNode In nodeList
            If nd.Checked Then
                buffer.Add(nd.Text)
                countarea = countarea + 1
            End If

            ' The recursion goes into every child collection, checked or not, so checked nodes
            ' beneath an unchecked parent are still collected.
            ExtractTextFromNodes(nd.Nodes, buffer) 'recursive call to itself, so we eventually get every node in the treeview
        Next


    End Sub

End Class
End Namespace
