' Builds an Excel workbook that compares planning data for an initial and a comparison scenario
' and year across a list of areas. All_PlanningData first sums zone-level values from the shared
' splitdata array into two 712-row matrices, one per selection. When interpolation is on, it runs
' that step twice and blends a lower and an upper scenario through the shared Intermatrix. It then
' rolls zone rows up into one row per AreaArray entry, rounding each zone value to a multiple of
' Round_Num_PD. Finally it writes four sheets through late-bound COM (initial, comparison,
' difference and growth factor), saves to Savefile.Text and resets countarea.
Namespace WindowsApplication1
Partial Public Class STEP_V1
    Inherits System.Windows.Forms.Form

#Region "Export Scripts"
    ''' <summary>
    ''' Works in three stages over local arrays: extraction into Matrix and dMatrix, aggregation
    ''' into vals and dvals, then export. Apart from Excel, it writes only two pieces of shared
    ''' state: Intermatrix when interpolating, and countarea at the end. Everything else it reads
    ''' from form controls and from shared arrays that must already be filled.
    ''' </summary>
    Private Sub All_PlanningData()

        ' Row index is the zone row, the same row index used in splitdata; only rows 0 to 711 are
        ' cleared, filled and read below. Column 0 copies splitdata column 0, columns 1 to 5 are
        ' sums, and columns 6 and 7 copy splitdata columns 6 and 7; nothing below fills columns 8
        ' to 20 from splitdata.
        Dim Matrix(715, 20) As Double
        ' Same layout as Matrix, but filled from rows that match the comparison year and
        ' StudyComp, so the two matrices can later be subtracted and divided cell by cell.
        Dim dMatrix(715, 20) As Double


        Dim interyr As Integer
        interyr = 1 'Counts the interpolation passes

        ' Study and StudyComp hold scenario codes from column 1 of a scenario table, matched
        ' against splitdata column 5; the two years are matched against splitdata column 4. They
        ' are declared outside the Do loop, so a value set on the first pass survives into the
        ' second unless a new match overwrites it.
        Dim initialyear, comparisonyear, Study, StudyComp As Integer

        ' Without interpolation interyr never changes, so the body runs once. With interpolation
        ' interyr goes 1, 2, 3 and the body runs twice: the first pass takes the lower scenarios,
        ' the second the upper ones. The loop ends when interyr reaches 3.
        Do
            ' Direct mode takes the years from ComboBox1 and ComboBox2 as typed; CInt throws if
            ' either text is not a whole number. It finds the scenario codes by comparing combo
            ' text with column 0 of the scenario tables.
            If Interpolate = False Then
                initialyear = CInt(ComboBox1.Text)
                comparisonyear = CInt(ComboBox2.Text)
                ' Scans all code rows without stopping at a match, so if two rows share a name the
                ' later row wins. With no match, the variable keeps whatever it held before, which
                ' is 0 on a fresh call.
                For ch = 0 To (code - 1)
                    If ComboBox3.Text = (scenario(ch, 0)) Then
                        Study = (scenario(ch, 1))
                    End If

                    ' With one dataset, the comparison name is looked up in the same scenario
                    ' table as the initial name. With any other Datasets value, it is looked up in
                    ' scenario2 instead, while the initial name always uses scenario.
                    If Datasets = 1 Then
                        If ComboBox4.Text = (scenario(ch, 0)) Then
                            StudyComp = (scenario(ch, 1))
                        End If
                    Else
                        If ComboBox4.Text = (scenario2(ch, 0)) Then
                            StudyComp = (scenario2(ch, 1))
                        End If

                    End If


                Next
            Else
                ' Interpolated mode reads both the scenario code (column 1) and its year (column
                ' 2) from the table for each named scenario. Pass 1 looks up the two _L text boxes
                ' and pass 2 the two _U text boxes. The interyr guard lets only the current pass's
                ' pair of tests assign.
                For ch = 0 To (code - 1)
                    If interyr = 1 And Int_Year_1_L.Text = (scenario(ch, 0)) Then
                        Study = (scenario(ch, 1))
                        initialyear = (scenario(ch, 2))
                    End If

                    If interyr = 1 And Int_Year_2_L.Text = (scenario(ch, 0)) Then
                        StudyComp = (scenario(ch, 1))
                        comparisonyear = (scenario(ch, 2))
                    End If

                    ' Pass 2 overwrites the same four variables that pass 1 set, so the extraction
                    ' code below runs unchanged and simply picks up the upper scenarios.
                    If interyr = 2 And Int_Year_1_U.Text = (scenario(ch, 0)) Then
                        Study = (scenario(ch, 1))
                        initialyear = (scenario(ch, 2))
                    End If

                    If interyr = 2 And Int_Year_2_U.Text = (scenario(ch, 0)) Then
                        StudyComp = (scenario(ch, 1))
                        comparisonyear = (scenario(ch, 2))
                    End If

                Next
            End If

            ' Clears both matrices at the start of every pass. Columns 1 to 5 are built with +, so
            ' without this reset pass 2 would add the upper scenario's sums on top of the lower
            ' one's.
            For mrow = 0 To 711
                For mcol = 0 To 20

                    Matrix(mrow, mcol) = 0
                    dMatrix(mrow, mcol) = 0

                Next
            Next


            Dim ctnum As Integer
            Dim row As Integer
            ' Val11 is the first splitdata column of an 11-column block, and Val11a to Val11j are
            ' offsets 1 to 10 within that block. They are Doubles used directly as array indexes.
            Dim Val11, Val11a, Val11b, Val11c, Val11d, Val11e, Val11f, Val11g, Val11h, Val11i, Val11j As Double


            ' Scans every splitdata layer from 0 to countk. A zone row that matches in several
            ' layers has its columns 1 to 5 summed across all of them, while columns 0, 6 and 7
            ' keep the value from the last matching layer.
            For ctnum = 0 To countk
                row = 0

                ' Visits rows 0 to 711 of the current layer. The same row index addresses
                ' splitdata and both matrices, so zone order is kept one to one.
                Do
                    ' Resets the block start to column 14 before each row's test, because a
                    ' previous While leaves the indexes past 100.
                    Val11 = 14
                    Val11a = Val11 + 1
                    Val11b = Val11a + 1
                    Val11c = Val11b + 1
                    Val11d = Val11c + 1
                    Val11e = Val11d + 1
                    Val11f = Val11e + 1
                    Val11g = Val11f + 1
                    Val11h = Val11g + 1
                    Val11i = Val11h + 1
                    Val11j = Val11i + 1

                    ' A row feeds Matrix only when both its year (column 4) equals initialyear and
                    ' its scenario code (column 5) equals Study.
                    If splitdata(ctnum, row, 4) = initialyear And splitdata(ctnum, row, 5) = Study Then
                        ' Walks eight blocks: Val11 takes 14, 25, 36, 47, 58, 69, 80 and 91, and
                        ' the step to 102 ends the loop, so columns 14 to 101 are read. In each
                        ' block, offset 0 goes to column 1; offsets 1, 2, 5 and 6 to column 2;
                        ' offsets 3, 4, 7 and 8 to column 3; offsets 9 and 10 to column 4; and all
                        ' eleven to column 5. Column 5 therefore always equals columns 1 to 4
                        ' combined.
                        While (Val11 < 101)

                            ' Columns 0, 6 and 7 are plain copies, so repeating them in every
                            ' block iteration leaves the same value. Only columns 1 to 5
                            ' accumulate.
                            Matrix(row, 0) = splitdata(ctnum, row, 0)
                            Matrix(row, 1) = Matrix(row, 1) + splitdata(ctnum, row, Val11)
                            Matrix(row, 2) = Matrix(row, 2) + splitdata(ctnum, row, Val11a) + splitdata(ctnum, row, Val11b) + splitdata(ctnum, row, Val11e) + splitdata(ctnum, row, Val11f)
                            Matrix(row, 3) = Matrix(row, 3) + splitdata(ctnum, row, Val11g) + splitdata(ctnum, row, Val11h) + splitdata(ctnum, row, Val11c) + splitdata(ctnum, row, Val11d)
                            Matrix(row, 4) = Matrix(row, 4) + splitdata(ctnum, row, Val11i) + splitdata(ctnum, row, Val11j)
                            Matrix(row, 5) = Matrix(row, 5) + splitdata(ctnum, row, Val11) + splitdata(ctnum, row, Val11a) + splitdata(ctnum, row, Val11b) + splitdata(ctnum, row, Val11e) + splitdata(ctnum, row, Val11f) + splitdata(ctnum, row, Val11g) + splitdata(ctnum, row, Val11h) + splitdata(ctnum, row, Val11c) + splitdata(ctnum, row, Val11d) + splitdata(ctnum, row, Val11i) + splitdata(ctnum, row, Val11j)
                            Matrix(row, 6) = splitdata(ctnum, row, 6)
                            Matrix(row, 7) = splitdata(ctnum, row, 7)

                            ' All eleven indexes advance by one block together; they must stay
                            ' exactly one apart, or values would land in the wrong output column.
                            Val11 = Val11 + 11
                            Val11a = Val11a + 11
                            Val11b = Val11b + 11
                            Val11c = Val11c + 11
                            Val11d = Val11d + 11
                            Val11e = Val11e + 11
                            Val11f = Val11f + 11
                            Val11g = Val11g + 11
                            Val11h = Val11h + 11
                            Val11i = Val11i + 11
                            Val11j = Val11j + 11

                        End While
                    End If

                    ' Repeats the reset, because the initial-year While above may already have
                    ' moved the indexes for this row.
                    Val11 = 14
                    Val11a = Val11 + 1
                    Val11b = Val11a + 1
                    Val11c = Val11b + 1
                    Val11d = Val11c + 1
                    Val11e = Val11d + 1
                    Val11f = Val11e + 1
                    Val11g = Val11f + 1
                    Val11h = Val11g + 1
                    Val11i = Val11h + 1
                    Val11j = Val11i + 1

                    ' A row only counts when both its year column (4) and its scenario column (5)
                    ' match. If no scenario entry matched above, StudyComp still holds 0 on the
                    ' first pass, so only rows whose column 5 is 0 would be taken.
                    If splitdata(ctnum, row, 4) = comparisonyear And splitdata(ctnum, row, 5) = StudyComp Then
                        ' Mirrors the initial-year block column for column, using dMatrix, so both
                        ' matrices share one layout for the difference and growth sheets.
                        While (Val11 < 101)

                            dMatrix(row, 0) = splitdata(ctnum, row, 0)
                            dMatrix(row, 1) = dMatrix(row, 1) + splitdata(ctnum, row, Val11)
                            dMatrix(row, 2) = dMatrix(row, 2) + splitdata(ctnum, row, Val11a) + splitdata(ctnum, row, Val11b) + splitdata(ctnum, row, Val11e) + splitdata(ctnum, row, Val11f)
                            dMatrix(row, 3) = dMatrix(row, 3) + splitdata(ctnum, row, Val11g) + splitdata(ctnum, row, Val11h) + splitdata(ctnum, row, Val11c) + splitdata(ctnum, row, Val11d)
                            dMatrix(row, 4) = dMatrix(row, 4) + splitdata(ctnum, row, Val11i) + splitdata(ctnum, row, Val11j)
                            dMatrix(row, 5) = dMatrix(row, 5) + splitdata(ctnum, row, Val11) + splitdata(ctnum, row, Val11a) + splitdata(ctnum, row, Val11b) + splitdata(ctnum, row, Val11e) + splitdata(ctnum, row, Val11f) + splitdata(ctnum, row, Val11g) + splitdata(ctnum, row, Val11h) + splitdata(ctnum, row, Val11c) + splitdata(ctnum, row, Val11d) + splitdata(ctnum, row, Val11i) + splitdata(ctnum, row, Val11j)
                            dMatrix(row, 6) = splitdata(ctnum, row, 6)
                            dMatrix(row, 7) = splitdata(ctnum, row, 7)

                            Val11 = Val11 + 11
                            Val11a = Val11a + 11
                            Val11b = Val11b + 11
                            Val11c = Val11c + 11
                            Val11d = Val11d + 11
                            Val11e = Val11e + 11
                            Val11f = Val11f + 11
                            Val11g = Val11g + 11
                            Val11h = Val11h + 11
                            Val11i = Val11i + 11
                            Val11j = Val11j + 11

                        End While
                    End If

                    ' Loop While tests after the increment, so rows 0 to 711 are each visited once
                    ' and the loop stops when row reaches 712.
                    row = row + 1
                Loop While row < (712)


            Next

            'This stage linearly interpolates the data
            If Interpolate = True Then

                ' Saves this pass into the shared Intermatrix at slice (interyr - 1) * 4 plus 0
                ' for the initial selection or plus 2 for the comparison. Pass 1 fills slices 0
                ' and 2 and pass 2 fills slices 4 and 6, which are exactly the four slices the
                ' blend below reads.
                For interprow = 0 To 711
                    For interpcol = 0 To 20
                        Intermatrix(((interyr - 1) * 4) + 0, interprow, interpcol) = Matrix(interprow, interpcol)
                        Intermatrix(((interyr - 1) * 4) + 2, interprow, interpcol) = dMatrix(interprow, interpcol)
                    Next
                Next


                ' Raising interyr to 2 repeats the loop for the upper scenarios; raising it to 3
                ' ends the loop.
                interyr = interyr + 1
            End If

        Loop While interyr = 2

        ' Linear blend per cell: lower + (upper - lower) * (target year - lower year) / (upper
        ' year - lower year). For example, with value 100 at year Y, 150 at Y + 5 and target Y +
        ' 2, the result is 100 + 50 * 2 / 5 = 120. A target outside the two years extrapolates
        ' along the same line. The lower and upper years must differ, since their difference is
        ' the divisor.
        If Interpolate = True Then
            For interprow = 0 To 711
                For interpcol = 0 To 20
                    ' Initial selection: blends slices 0 and 4 toward the year typed in
                    ' Int_Year_1, using the Int_Year_1_L_Year and Int_Year_1_U_Year bounds. CDbl
                    ' throws on non-numeric text.
                    Matrix(interprow, interpcol) = Intermatrix(0, interprow, interpcol) + ((Intermatrix(4, interprow, interpcol) - Intermatrix(0, interprow, interpcol)) * (CDbl(Int_Year_1.Text) - Int_Year_1_L_Year) / (Int_Year_1_U_Year - Int_Year_1_L_Year))
                    ' Comparison selection: blends slices 2 and 6 toward Int_Year_2 with its own
                    ' pair of bounds, so the two selections can bracket different years.
                    dMatrix(interprow, interpcol) = Intermatrix(2, interprow, interpcol) + ((Intermatrix(6, interprow, interpcol) - Intermatrix(2, interprow, interpcol)) * (CDbl(Int_Year_2.Text) - Int_Year_2_L_Year) / (Int_Year_2_U_Year - Int_Year_2_L_Year))
                Next
            Next
        End If

        ' Receives the area name split on spaces for the numeric test at the end of the chain.
        ' Split replaces the declared 101-element array with its own result.
        Dim somearray(100) As String
        ' vals holds initial totals and dvals comparison totals, one row per recognised area.
        ' Column j - 1 sums Matrix or dMatrix column j for j from 1 to 14, so vals column 0 comes
        ' from Matrix column 1. Row indexes run to 750.
        Dim vals(750, 14), dvals(750, 14) As Double
        ' Next free row in vals and dvals; each matched branch ends by advancing it by one.
        Dim whichrow As Integer = 0
        Dim AreaName As String

        ' Builds one output row per entry of AreaArray, in the same order. whichrow only advances
        ' when an entry matches a branch. So vals stays aligned with AreaArray, and with the
        ' labels written later at the same index, only if every entry is recognised. Names are
        ' compared as whole strings, so spelling and spacing must match exactly.
        For count3 = 0 To (countarea - 1)
            AreaName = AreaArray(count3)

            ' Only the first token matters below. A name such as "57 Something" yields "57", and a
            ' name without spaces yields the whole name.
            somearray = AreaName.Split(" "c)

            'Scotland
            If AreaName = ("Scotland") Then
                For j = 1 To 14
                    For i = 0 To 711
                        ' Each zone value is rounded to the nearest multiple of Round_Num_PD
                        ' before it is added. For example, with Round_Num_PD = 50, 1234 becomes 50
                        ' * CInt(24.68) = 1250. CInt rounds halves to even and throws if the
                        ' quotient leaves Integer range. Because rounding happens per zone, an
                        ' area total can differ from rounding the unrounded sum once.
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1
                'Aberdeenshire
            ElseIf AreaName = ("Aberdeenshire") Then
                ' Single-area branches sum one contiguous block of zone rows for each column; here
                ' that is rows 578 to 607, 30 rows.
                For j = 1 To 14
                    For i = 578 To 607
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'Angus
            ElseIf AreaName = ("Angus") Then
                For j = 1 To 14
                    For i = 564 To 577
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1
                'Argyll And Bute
            ElseIf AreaName = ("Argyll & Bute") Then
                For j = 1 To 14
                    For i = 646 To 661
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'City Of Aberdeen
            ElseIf AreaName = ("City Of Aberdeen") Then
                For j = 1 To 14
                    For i = 608 To 633
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    ' Adds row 711 once per column, outside the inner range loop, so that row
                    ' counts exactly once on top of rows 608 to 633.
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(711, j) / Round_Num_PD)
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(711, j) / Round_Num_PD)
                Next
                whichrow = whichrow + 1

                'City Of Dundee
            ElseIf AreaName = ("City Of Dundee") Then
                For j = 1 To 14
                    For i = 545 To 563
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'City Of Edinburgh
            ElseIf AreaName = ("City Of Edinburgh") Then
                For j = 1 To 14
                    For i = 60 To 117
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    ' Row 708 is added once per column on top of rows 60 to 117.
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(708, j) / Round_Num_PD)
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(708, j) / Round_Num_PD)
                Next
                whichrow = whichrow + 1

                'City Of Glasgow
            ElseIf AreaName = ("City Of Glasgow") Then
                For j = 1 To 14
                    For i = 244 To 321
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'Clackmannan
            ElseIf AreaName = ("Clackmannan") Then
                For j = 1 To 14
                    For i = 469 To 475
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'Dumfries And Galloway
            ElseIf AreaName = ("Dumfries & Galloway") Then
                For j = 1 To 14
                    ' Covers rows 0 to 20, the same rows the Swestrans branch and the start of
                    ' Southwest Region use.
                    For i = 0 To 20
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'East Ayrshire
            ElseIf AreaName = ("East Ayrshire") Then
                For j = 1 To 14
                    For i = 182 To 198
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'East Dunbartonshire 
            ElseIf AreaName = ("East Dunbartonshire") Then
                For j = 1 To 14
                    For i = 391 To 403
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'East Lothian 
            ElseIf AreaName = ("East Lothian") Then
                For j = 1 To 14
                    For i = 35 To 48
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'East Renfrewshire 
            ElseIf AreaName = ("East Renfrewshire") Then
                For j = 1 To 14
                    For i = 231 To 243
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'Eilean Siar 
            ElseIf AreaName = ("Eilean Siar") Then
                For j = 1 To 14
                    ' A two-row range, 662 and 663.
                    For i = 662 To 663
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'Falkirk 
            ElseIf AreaName = ("Falkirk") Then
                For j = 1 To 14
                    For i = 370 To 390
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'Fife 
            ElseIf AreaName = ("Fife") Then
                For j = 1 To 14
                    For i = 476 To 524
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'Highland 
            ElseIf AreaName = ("Highland") Then
                For j = 1 To 14
                    For i = 664 To 705
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'Inverclyde 
            ElseIf AreaName = ("Inverclyde") Then
                For j = 1 To 14
                    For i = 428 To 442
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'Midlothian
            ElseIf AreaName = ("Midlothian") Then
                For j = 1 To 14
                    For i = 49 To 59
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'Moray
            ElseIf AreaName = ("Moray") Then
                For j = 1 To 14
                    For i = 634 To 645
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'North Ayrshire
            ElseIf AreaName = ("North Ayrshire") Then
                For j = 1 To 14
                    For i = 213 To 230
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'North Lanarkshire 
            ElseIf AreaName = ("North Lanarkshire") Then
                For j = 1 To 14
                    For i = 322 To 369
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'Orkney Islands  
            ElseIf AreaName = ("Orkney Islands") Then
                For j = 1 To 14
                    ' Takes row 706 only, with no range loop.
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(706, j) / Round_Num_PD)
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(706, j) / Round_Num_PD)
                Next
                whichrow = whichrow + 1

                'Perth And Kinross 
            ElseIf AreaName = ("Perth & Kinross") Then
                For j = 1 To 14
                    For i = 525 To 544
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'Renfrewshire 
            ElseIf AreaName = ("Renfrewshire") Then
                For j = 1 To 14
                    For i = 404 To 427
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    ' Row 710 is added once per column on top of rows 404 to 427.
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(710, j) / Round_Num_PD)
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(710, j) / Round_Num_PD)
                Next
                whichrow = whichrow + 1

                'Scottish Borders
            ElseIf AreaName = ("Scottish Borders") Then
                For j = 1 To 14
                    For i = 21 To 34
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)

                    Next
                Next
                whichrow = whichrow + 1

                'Shettland Islands 
            ElseIf AreaName = ("Shetland Islands") Then
                For j = 1 To 14
                    ' Takes row 707 only; ZetTrans below reads the same row.
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(707, j) / Round_Num_PD)
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(707, j) / Round_Num_PD)
                Next
                whichrow = whichrow + 1

                'South Ayrshire 
            ElseIf AreaName = ("South Ayrshire") Then
                For j = 1 To 14
                    For i = 199 To 212
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    ' Row 709 is added once per column on top of rows 199 to 212.
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(709, j) / Round_Num_PD)
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(709, j) / Round_Num_PD)
                Next
                whichrow = whichrow + 1

                'South Lanarkshire
            ElseIf AreaName = ("South Lanarkshire") Then
                For j = 1 To 14
                    For i = 142 To 181
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'Stirling 
            ElseIf AreaName = ("Stirling") Then
                For j = 1 To 14
                    For i = 457 To 468
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'West Dunbartonshire
            ElseIf AreaName = ("West Dunbartonshire") Then
                For j = 1 To 14
                    For i = 443 To 456
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'West Lothian
            ElseIf AreaName = ("West Lothian") Then
                For j = 1 To 14
                    For i = 118 To 141
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'Pan Areas:
                'City Of Aberdeen And Shire
            ElseIf AreaName = ("Aberdeen City & Shire") Then
                For j = 1 To 14
                    ' Starts at row 579 rather than 578, and adds row 711 after the range;
                    ' Northern Region is the branch that adds row 578.
                    For i = 579 To 633
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(711, j) / Round_Num_PD)
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(711, j) / Round_Num_PD)
                Next
                whichrow = whichrow + 1

                'Glasgow And Clyde Valley
            ElseIf AreaName = ("Glasgow & Clyde Valley") Then
                ' Combines four separate ranges plus row 710. Rows 182 to 230, 370 to 390 and 446
                ' fall in the gaps and are not counted here.
                For j = 1 To 14
                    For i = 142 To 181
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 231 To 369
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 391 To 445
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 447 To 456
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(710, j) / Round_Num_PD)
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(710, j) / Round_Num_PD)
                Next
                whichrow = whichrow + 1

                'SESPlan
            ElseIf AreaName = ("SESplan") Then
                ' Sums 21 to 141 plus several short ranges between 476 and 515, and single rows
                ' 517 and 708. It skips 497, 505, 512, 513 and 516, which TAYplan takes.
                For j = 1 To 14
                    For i = 21 To 141
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 476 To 496
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 498 To 504
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 506 To 511
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 514 To 515
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(517, j) / Round_Num_PD)
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(517, j) / Round_Num_PD)
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(708, j) / Round_Num_PD)
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(708, j) / Round_Num_PD)
                Next
                whichrow = whichrow + 1

                'TAYPlan 
            ElseIf AreaName = ("TAYplan") Then
                ' Together with SESplan, covers rows 476 to 577 with no row counted in both:
                ' TAYplan takes 497, 505, 512, 513, 516 and 518 to 577, and SESplan takes the
                ' rest.
                For j = 1 To 14
                    For i = 512 To 513
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 518 To 577
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(497, j) / Round_Num_PD) '(497-519)
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(497, j) / Round_Num_PD) '(497-519)
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(505, j) / Round_Num_PD) '(497-519)
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(505, j) / Round_Num_PD) '(497-519)
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(516, j) / Round_Num_PD) '(497-519)
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(516, j) / Round_Num_PD) '(497-519)
                Next
                whichrow = whichrow + 1

                'Northern Region
            ElseIf AreaName = ("Northern Region") Then
                ' Sums three ranges and then adds three single rows, 213, 446 and 578. These are
                ' the rows that Southwest Region, Glasgow & Clyde Valley and Aberdeen City & Shire
                ' leave out of their ranges.
                For j = 1 To 14
                    For i = 370 To 390
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 457 To 475
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 634 To 707
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(213, j) / Round_Num_PD) '(213-230)
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(213, j) / Round_Num_PD) '(213-230)
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(446, j) / Round_Num_PD) '(446-456)
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(446, j) / Round_Num_PD) '(446-456)
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(578, j) / Round_Num_PD) '(578-633)
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(578, j) / Round_Num_PD) '(578-633)
                Next
                whichrow = whichrow + 1

                'Southwest Region
            ElseIf AreaName = ("Southwest Region") Then
                ' Sums 0 to 20, 182 to 212 and 214 to 230 plus row 709. Row 213 is skipped here
                ' and appears in Northern Region instead.
                For j = 1 To 14
                    For i = 0 To 20
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 182 To 212
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 214 To 230
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(709, j) / Round_Num_PD)
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(709, j) / Round_Num_PD)
                Next
                whichrow = whichrow + 1

                'HITRANS
            ElseIf AreaName = ("HITRANS") Then
                ' Sums rows 634 to 655 and 662 to 706; rows 656 to 661 are left out and appear in
                ' SPT.
                For j = 1 To 14
                    For i = 634 To 655
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 662 To 706
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'NESTRANS
            ElseIf AreaName = ("NESTRANS") Then
                ' Covers rows 578 to 633 plus 711, the same rows as the Aberdeenshire and City Of
                ' Aberdeen branches together.
                For j = 1 To 14
                    For i = 578 To 633
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(711, j) / Round_Num_PD) '(711-711)
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(711, j) / Round_Num_PD) '(711-711)
                Next
                whichrow = whichrow + 1

                'SESTRAN
            ElseIf AreaName = ("SESTRAN") Then
                ' Sums three ranges plus row 708, so it includes the Edinburgh-branch rows 60 to
                ' 117 and row 708.
                For j = 1 To 14
                    For i = 21 To 141
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 370 To 390
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 469 To 524
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(708, j) / Round_Num_PD)
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(708, j) / Round_Num_PD)
                Next
                whichrow = whichrow + 1

                'SPT
            ElseIf AreaName = ("SPT") Then
                ' Sums rows 142 to 369, 391 to 456, 656 to 661 and the two single rows 709 and
                ' 710.
                For j = 1 To 14
                    For i = 142 To 369
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 391 To 456
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 656 To 661
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 709 To 710
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'Swestrans
            ElseIf AreaName = ("Swestrans") Then
                For j = 1 To 14
                    ' Same rows as the Dumfries & Galloway branch.
                    For i = 0 To 20
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'TACTRAN
            ElseIf AreaName = ("TACTRAN") Then
                ' Sums the Stirling rows 457 to 468 and then rows 525 to 577.
                For j = 1 To 14
                    For i = 457 To 468
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                    For i = 525 To 577
                        vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                        dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                    Next
                Next
                whichrow = whichrow + 1

                'ZetTrans
            ElseIf AreaName = ("ZetTrans") Then
                For j = 1 To 14
                    ' Reads row 707 only, as the Shetland Islands branch does.
                    vals(whichrow, j - 1) = vals(whichrow, j - 1) + Round_Num_PD * CInt(Matrix(707, j) / Round_Num_PD)
                    dvals(whichrow, j - 1) = dvals(whichrow, j - 1) + Round_Num_PD * CInt(dMatrix(707, j) / Round_Num_PD)
                Next
                whichrow = whichrow + 1

            ElseIf (IsNumeric(somearray(0))) AndAlso CInt(somearray(0)) > 0 Then 'Puts data into the first few numeric array for up to 100 boundaries.
                Dim ValKey As Integer
                ValKey = somearray(0)

                For j = 1 To 14
                    For i = 0 To 711
                        ' Values are assigned, not added. If N is above 712, no row matches; vals
                        ' keeps zeros for that row while whichrow still advances.
                        If ValKey - 1 = i Then
                            vals(whichrow, j - 1) = Round_Num_PD * CInt(Matrix(i, j) / Round_Num_PD)
                            dvals(whichrow, j - 1) = Round_Num_PD * CInt(dMatrix(i, j) / Round_Num_PD)
                        End If
                    Next
                Next
                whichrow = whichrow + 1
            End If
        Next count3


        ' All Excel objects are typed Object, so every member call resolves at run time.
        ' Misspelled members or wrong argument types surface only when that line runs.
        Dim xlapp, xlbook, xlsheet, xlsheet1, xlsheet2, xlsheet3 As Object

        ' Starts a new Excel process through COM; CreateObject throws if Excel is not registered
        ' on the machine.
        xlapp = CreateObject("Excel.Application")

        xlbook = xlapp.Workbooks.Add

        ' The new workbook plus three added sheets must include sheets with Excel's default names
        ' Sheet1 to Sheet4, because the four output sheets are fetched by those names below.
        xlbook.worksheets.add()
        xlbook.worksheets.add()
        xlbook.worksheets.add()

        ' Sheet4 becomes the initial-year sheet, Sheet1 the comparison sheet, Sheet2 the
        ' difference sheet and Sheet3 the growth-factor sheet. Each is renamed right after
        ' formatting, so no later lookup may use its old name.
        xlsheet = xlbook.Worksheets("Sheet4")

        xlsheet.Columns("a:a").Columnwidth = 20
        xlsheet.Columns("b:o").Columnwidth = 18

        ' Bolds columns A and B, which hold labels, and rows 1 to 6, which hold notes and headers.
        xlsheet.Range("a:b").Font.bold = True
        xlsheet.Rows("1:6").Font.bold = True
        ' The format applies to every column. Numbers show as whole values with thousands
        ' separators, so 12345.6 displays as 12,346.
        xlsheet.Columns.Numberformat = "#,##0"

        xlsheet.name = "Initial Year Planning Data"

        ' Rows 2 and 3 record the inputs used. When interpolating, they show the typed target year
        ' and both bracketing scenario names; otherwise they show the year and scenario the lookup
        ' used.
        If Interpolate = True Then
            xlsheet.Range("A2").Value = "Initial Year: " & Int_Year_1.Text
            xlsheet.Range("A3").Value = "Initial Scenario: Interpolated from " & Int_Year_1_L.Text & " & " & Int_Year_1_U.Text
        Else
            xlsheet.Range("A2").Value = "Initial Year: " & initialyear
            xlsheet.Range("A3").Value = "Initial Scenario: " & ComboBox3.Text
        End If
        xlsheet.Range("A6").Value = "Selection"
        ' Three independent tests on the radio buttons; if none is checked, B6 stays empty.
        If RadioButton5.Checked = True Then
            xlsheet.Range("B6").Value = "LA"
        End If
        If RadioButton6.Checked = True Then
            xlsheet.Range("B6").Value = "RTP"
        End If
        If RadioButton7.Checked = True Then
            xlsheet.Range("B6").Value = "SDPA"
        End If

        xlsheet.Range("c6").Value = "Children"
        xlsheet.Range("d6").Value = "Working Adults"
        xlsheet.Range("e6").Value = "Non-Working Adults"
        xlsheet.Range("f6").Value = "Retired"
        xlsheet.Range("g6").Value = "Total Population"
        xlsheet.Range("h6").Value = "Households"
        xlsheet.Range("i6").Value = "Employment"


        ' Labels start at row 7 in AreaArray order. Column B takes the entry at the same index
        ' from the selection array that matches the checked button, so that array needs at least
        ' countarea entries.
        For location As Integer = 0 To (countarea - 1)
            xlsheet.Range("a" & (location + 7)).Value = AreaArray(location)
            If RadioButton5.Checked = True Then
                xlsheet.Range("b" & (location + 7)).Value = LASelection(location)
            End If
            If RadioButton6.Checked = True Then
                xlsheet.Range("b" & (location + 7)).Value = RTPselection(location)
            End If
            If RadioButton7.Checked = True Then
                xlsheet.Range("b" & (location + 7)).Value = SDPAselection(location)
            End If

        Next

        ' Writes the whole block in one COM call to a range of countarea rows by 7 columns
        ' starting at C7. Excel fills it from the top-left of vals, so columns 7 to 13 are not
        ' placed.
        xlsheet.Range("C7").Resize(countarea, 7).Value = vals

        ' The comparison sheet repeats the initial sheet's layout with dvals, so the same cell on
        ' each sheet refers to the same area and measure.
        xlsheet1 = xlbook.Worksheets("Sheet1")

        xlsheet1.Columns("a:a").Columnwidth = 20
        xlsheet1.Columns("b:o").Columnwidth = 18

        xlsheet1.Range("a:b").Font.bold = True
        xlsheet1.Rows("1:6").Font.bold = True
        xlsheet1.Columns.Numberformat = "#,##0"

        xlsheet1.name = "Comparison Year Planning Data"

        If Interpolate = True Then
            xlsheet1.Range("A2").Value = "Comparison Year: " & Int_Year_2.Text
            xlsheet1.Range("A3").Value = "Comparison Scenario: Interpolated from " & Int_Year_2_L.Text & " & " & Int_Year_2_U.Text
        Else
            xlsheet1.Range("A2").Value = "Comparison Year: " & comparisonyear
            xlsheet1.Range("A3").Value = "Comparison Scenario: " & ComboBox4.Text
        End If
        xlsheet1.Range("A6").Value = "Selection"
        If RadioButton5.Checked = True Then
            xlsheet1.Range("B6").Value = "LA"
        End If
        If RadioButton6.Checked = True Then
            xlsheet1.Range("B6").Value = "RTP"
        End If
        If RadioButton7.Checked = True Then
            xlsheet1.Range("B6").Value = "SDPA"
        End If

        xlsheet1.Range("c6").Value = "Children"
        xlsheet1.Range("d6").Value = "Working Adults"
        xlsheet1.Range("e6").Value = "Non-Working Adults"
        xlsheet1.Range("f6").Value = "Retired"
        xlsheet1.Range("g6").Value = "Total Population"
        xlsheet1.Range("h6").Value = "Households"
        xlsheet1.Range("i6").Value = "Employment"

        For location As Integer = 0 To (countarea - 1)
            xlsheet1.Range("a" & (location + 7)).Value = AreaArray(location)
            If RadioButton5.Checked = True Then
                xlsheet1.Range("b" & (location + 7)).Value = LASelection(location)
            End If
            If RadioButton6.Checked = True Then
                xlsheet1.Range("b" & (location + 7)).Value = RTPselection(location)
            End If
            If RadioButton7.Checked = True Then
                xlsheet1.Range("b" & (location + 7)).Value = SDPAselection(location)
            End If
        Next

        xlsheet1.Range("C7").Resize(countarea, 7).Value = dvals

        ' Difference is comparison minus initial per cell. For example, dvals 1200 and vals 1000
        ' give 200, and a fall shows as a negative number.
        Dim diffvals(750, 13) As Double


        For count7 = 0 To countarea
            For count8 = 0 To 13
                diffvals(count7, count8) = dvals(count7, count8) - vals(count7, count8)
            Next
        Next

        xlsheet2 = xlbook.Worksheets("Sheet2")

        xlsheet2.Columns("a:a").Columnwidth = 20
        xlsheet2.Columns("b:o").Columnwidth = 18

        xlsheet2.Range("a:b").Font.bold = True
        xlsheet2.Rows("1:6").Font.bold = True
        xlsheet2.Columns.numberformat = "#,##0"

        xlsheet2.name = "Difference"

        If Interpolate = True Then
            xlsheet2.Range("A2").Value = "Initial Year: " & Int_Year_1.Text
            xlsheet2.Range("A3").Value = "Initial Scenario: Interpolated from " & Int_Year_1_L.Text & " & " & Int_Year_1_U.Text
            xlsheet2.Range("A4").Value = "Comparison Year: " & Int_Year_2.Text
            xlsheet2.Range("A5").Value = "Comparison Scenario: Interpolated from " & Int_Year_2_L.Text & " & " & Int_Year_2_U.Text
        Else
            xlsheet2.Range("A2").Value = "Initial Year: " & initialyear
            xlsheet2.Range("A3").Value = "Initial Scenario: " & ComboBox3.Text
            xlsheet2.Range("A4").Value = "Comparison Year: " & comparisonyear
            xlsheet2.Range("A5").Value = "Comparison Scenario: " & ComboBox4.Text
        End If
        xlsheet2.Range("A6").Value = "Selection"
        If RadioButton5.Checked = True Then
            xlsheet2.Range("B6").Value = "LA"
        End If
        If RadioButton6.Checked = True Then
            xlsheet2.Range("B6").Value = "RTP"
        End If
        If RadioButton7.Checked = True Then
            xlsheet2.Range("B6").Value = "SDPA"
        End If

        xlsheet2.Range("c6").Value = "Children"
        xlsheet2.Range("d6").Value = "Working Adults"
        xlsheet2.Range("e6").Value = "Non-Working Adults"
        xlsheet2.Range("f6").Value = "Retired"
        xlsheet2.Range("g6").Value = "Total Population"
        xlsheet2.Range("h6").Value = "Households"
        xlsheet2.Range("i6").Value = "Employment"

        For location As Integer = 0 To (countarea - 1)
            xlsheet2.Range("a" & (location + 7)).Value = AreaArray(location)
            If RadioButton5.Checked = True Then
                xlsheet2.Range("b" & (location + 7)).Value = LASelection(location)
            End If
            If RadioButton6.Checked = True Then
                xlsheet2.Range("b" & (location + 7)).Value = RTPselection(location)
            End If
            If RadioButton7.Checked = True Then
                xlsheet2.Range("b" & (location + 7)).Value = SDPAselection(location)
            End If
        Next

        xlsheet2.Range("C7").Resize(countarea, 7).Value = diffvals

        ' Growth factor is comparison divided by initial, so 1200 / 1000 gives 1.2, displayed as
        ' 1.200.
        Dim GrowVals(750, 13) As Double

        For lRow = 0 To (countarea)
            For lCol = 0 To 13
                ' A zero initial value yields 0 instead of dividing by zero, so a 0 on this sheet
                ' can also mean a zero base rather than no change.
                If vals(lRow, lCol) = 0 Then
                    GrowVals(lRow, lCol) = 0
                Else
                    GrowVals(lRow, lCol) = dvals(lRow, lCol) / vals(lRow, lCol)
                End If
            Next
        Next

        xlsheet3 = xlbook.Worksheets("sheet3")

        xlsheet3.Columns("a:a").Columnwidth = 20
        xlsheet3.Columns("b:o").Columnwidth = 18

        xlsheet3.Range("a:b").Font.bold = True
        xlsheet3.Rows("1:6").Font.bold = True
        ' Three decimals suit ratios; the other three sheets show whole numbers.
        xlsheet3.Columns.Numberformat = "#,##0.000"

        xlsheet3.name = "Growth Factor"

        If Interpolate = True Then
            xlsheet3.Range("A2").Value = "Initial Year: " & Int_Year_1.Text
            xlsheet3.Range("A3").Value = "Initial Scenario: Interpolated from " & Int_Year_1_L.Text & " & " & Int_Year_1_U.Text
            xlsheet3.Range("A4").Value = "Comparison Year: " & Int_Year_2.Text
            xlsheet3.Range("A5").Value = "Comparison Scenario: Interpolated from " & Int_Year_2_L.Text & " & " & Int_Year_2_U.Text
        Else
            xlsheet3.Range("A2").Value = "Initial Year: " & initialyear
            xlsheet3.Range("A3").Value = "Initial Scenario: " & ComboBox3.Text
            xlsheet3.Range("A4").Value = "Comparison Year: " & comparisonyear
            xlsheet3.Range("A5").Value = "Comparison Scenario: " & ComboBox4.Text
        End If
        xlsheet3.Range("A6").Value = "Selection"
        If RadioButton5.Checked = True Then
            xlsheet3.Range("B6").Value = "LA"
        End If
        If RadioButton6.Checked = True Then
            xlsheet3.Range("B6").Value = "RTP"
        End If
        If RadioButton7.Checked = True Then
            xlsheet3.Range("B6").Value = "SDPA"
        End If

        xlsheet3.Range("c6").Value = "Children"
        xlsheet3.Range("d6").Value = "Working Adults"
        xlsheet3.Range("e6").Value = "Non-Working Adults"
        xlsheet3.Range("f6").Value = "Retired"
        xlsheet3.Range("g6").Value = "Total Population"
        xlsheet3.Range("h6").Value = "Households"
        xlsheet3.Range("i6").Value = "Employment"


        ' Row 1 of all four sheets records STEP_Version and the dataset name. When Datasets is 2,
        ' both dataset names are listed.
        If Datasets = 2 Then
            xlsheet.Range("A1").Value = "Created using STEP Version ( " & STEP_Version & ") and a combination of " & Dataset1.Text & " and " & Dataset2.Text
            xlsheet1.Range("A1").Value = "Created using STEP Version ( " & STEP_Version & ") and a combination of " & Dataset1.Text & " and " & Dataset2.Text
            xlsheet2.Range("A1").Value = "Created using STEP Version ( " & STEP_Version & ") and a combination of " & Dataset1.Text & " and " & Dataset2.Text
            xlsheet3.Range("A1").Value = "Created using STEP Version ( " & STEP_Version & ") and a combination of " & Dataset1.Text & " and " & Dataset2.Text
        Else
            xlsheet.Range("A1").Value = "Created using STEP Version ( " & STEP_Version & ") with " & Dataset1.Text
            xlsheet1.Range("A1").Value = "Created using STEP Version ( " & STEP_Version & ") with " & Dataset1.Text
            xlsheet2.Range("A1").Value = "Created using STEP Version ( " & STEP_Version & ") with " & Dataset1.Text
            xlsheet3.Range("A1").Value = "Created using STEP Version ( " & STEP_Version & ") with " & Dataset1.Text

        End If
        For location As Integer = 0 To (countarea - 1)
            xlsheet3.Range("a" & (location + 7)).Value = AreaArray(location)
            If RadioButton5.Checked = True Then
                xlsheet3.Range("b" & (location + 7)).Value = LASelection(location)
            End If
            If RadioButton6.Checked = True Then
                xlsheet3.Range("b" & (location + 7)).Value = RTPselection(location)
            End If
            If RadioButton7.Checked = True Then
                xlsheet3.Range("b" & (location + 7)).Value = SDPAselection(location)
            End If
        Next
        xlsheet3.Range("C7").Resize(countarea, 7).Value = GrowVals


        Dim count1 As Integer
        count1 = 0

        ' Counts sheets in collection order and, from the fifth onward, deletes the sheet named
        ' "sheet" plus that count; Excel matches sheet names without regard to case. The four
        ' renamed sheets no longer have default names, so only extra default sheets are targeted.
        For Each wsheet In xlbook.worksheets
            count1 = count1 + 1
            If count1 > 4 Then
                xlbook.worksheets("sheet" & count1).delete
            End If
        Next

        ' With alerts off, SaveAs replaces an existing file at Savefile.Text without a prompt;
        ' alerts are turned back on right after saving.
        xlapp.displayalerts = False

        'Allows correct file format to be saved

        If Val(xlapp.Version) < 12 Then
            ' Val reads the leading number of Excel's version text. Versions below 12 save with
            ' this FileFormat code, and later ones with the code in the Else branch, so the saved
            ' format depends on the installed Excel.
            xlbook.SaveAs(filename:=Savefile.Text, FileFormat:=-4143)
        Else
            xlbook.SaveAs(filename:=Savefile.Text, FileFormat:=56)
        End If


        xlapp.displayalerts = True
        ' Closes the workbook, then the Workbooks collection, then quits Excel, calling NAR on
        ' each object right after it is closed. The application object is handled last, after the
        ' objects it owns.
        xlbook.close()
        NAR(xlbook)
        xlapp.Workbooks.Close()
        NAR(xlapp.Workbooks)
        xlapp.quit()
        NAR(xlapp)

        'Removes all stored selections.
        countarea = 0

    End Sub
#End Region

End Class
End Namespace
