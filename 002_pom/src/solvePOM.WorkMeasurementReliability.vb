' Turns the work-measurement and reliability inputs held in the shared matrix a into results, then
' displays them on the output1.Problem grid. Each routine works in two passes. First, depending on
' submodel, it computes results and writes them into spare rows or columns of a beyond nrows and
' ncols. Then it creates the grid with ssCreate and fills it row by row in a second loop. That
' second loop reads the layout chosen in the first pass, so its row and column indices have to
' match the sizes passed to ssCreate.
Partial Module solvePOM
    ''' <summary>
    ''' Submodel 1 averages time-study observations into normal and standard times. Submodel 2
    ''' computes the number of samples needed for a time study. Submodel 3 computes the number of
    ''' samples needed for a work-sampling proportion.
    ''' </summary>
    Public Sub slvWorkout()
        'Aggregate output from the workout tool.
        Dim average As Single
        Dim dev As Single
        Dim inum As Integer
        Dim i, J As Integer
        Dim SrvLvlFactor As Single
        Dim stdevNorm As Single
        Dim samplesrequired As Single
        Dim temp1 As Single
        Dim stempAvgtime As Single
        Dim varianceNorm As Single
        Dim Procnum As Single
        Dim stemp2 As Single
        Dim k As Integer
        With output1
            Select Case submodel
                Case 1
                    'Aggregate
                    For i = 1 To nrows
                        ' Each row is one element. a(i,1) holds its rating and columns 2 to ncols
                        ' hold observed times. Only positive cells count as observations, so zero
                        ' or blank cells are left out of both the average and the deviation.
                        stempAvgtime = 0.0#
                        inum = 0
                        For J = 2 To ncols
                            If (a(i, J) > 0.0#) Then
                                stempAvgtime = stempAvgtime + a(i, J)
                                inum = inum + 1
                            End If
                        Next J
                        'Average time
                        a(i, (ncols + 1)) = If(inum > 0, stempAvgtime / inum, 0.0#)
                        average = a(i, (ncols + 1))
                        stemp2 = 0.0#
                        inum = 0
                        For J = 2 To ncols
                            'Standard Deviation
                            If (a(i, J) > 0.0#) Then
                                stemp2 = stemp2 + Math.Pow((a(i, J) - average), 2)
                                inum = inum + 1
                            End If
                        Next J
                        ' The sample deviation divides by inum-1, so it needs at least two
                        ' positive observations. With observations 2.0 and 4.0 the average is 3.0
                        ' and the deviation is sqrt((1+1)/1)=1.414.
                        If (inum > 1) Then
                            a(i, (ncols + 2)) = sqr(stemp2 / (inum - 1))
                        End If
                        dev = a(i, (ncols + 2))
                        'normal time
                        If (Krajewski) Then
                            ' Under Krajewski the rating is a factor, so 3.0*1.1=3.3. Otherwise it
                            ' is a percentage, so 3.0*110/100=3.3.
                            a(i, (ncols + 3)) = (a(i, (ncols + 1)) * a(i, 1))
                        Else
                            a(i, (ncols + 3)) = (a(i, (ncols + 1)) * a(i, 1) / 100)
                        End If
                        'Sum of normal times
                        temp1 = temp1 + a(i, (ncols + 3))
                    Next i
                    ' The two summary rows below the data are preset to -9876 across columns 1 to
                    ' ncols+3. The display loop reads only column ncols+3 from them.
                    For i = (nrows + 1) To (nrows + 2)
                        For J = 1 To (ncols + 3)
                            a(i, J) = -9876
                        Next J
                    Next i
                    ' Row nrows+1 holds the sum of all rows' normal times.
                    a(nrows + 1, ncols + 3) = temp1
                    'Apply PFD.
                    If (Render) Then
                        ' The allowance value1 is a percentage. With a total of 10 and value1=20,
                        ' the Render form gives 10/(1-0.2)=12.5 and the other form gives
                        ' 10*1.2=12.
                        a(nrows + 2, ncols + 3) = temp1 / (1 - value1 / 100)
                    Else
                        a(nrows + 2, ncols + 3) = temp1 * (1 + value1 / 100)
                    End If
                    ' Grid columns are: 0 for the row name, 1 for the average, 2 for the
                    ' deviation, 3 for the normal time, and 4 onward for input columns 1 to ncols
                    ' (shifted by 3). That makes ncols+4 columns in all.
                    ssCreate(.Problem, (nrows + 2), (ncols + 4))
                    ycname(ncols + 1) = "Average"
                    ycname(ncols + 2) = "Sample Std dev"
                    ycname(ncols + 3) = "Normal"
                    If (method = 2) Then
                        ycname(ncols + 3) = "Samples required"
                    End If
                    For J = 1 To 3
                        .Problem.Columns(J).Name = ycname(ncols + J)
                    Next J
                    For J = 1 To ncols
                        .Problem.Columns(J + 3).Name = ycname(J)
                    Next J
                    ' With ncols=2 there is only one observation column, so no deviation can be
                    ' computed and its grid column is hidden.
                    If (ncols <= 2) Then
                        .Problem.Columns(2).Visible = False
                    End If
                    ssSetGridSizes(.Problem, 0.8, 0, 0)
                    ssAllowInput(.Problem, 0)
                    .lblTitle.Text = yptitle
                    .Problem.Refresh()
                    Exit Select
                Case 2
                    'Sample Size
                    'Set the service level's Z-value in case it is needed.
                    Select Case method
                        ' The method number picks a confidence level and its matching z multiplier
                        ' stdevNorm. Only stdevNorm enters the sample-size formulas below.
                        Case 1
                            SrvLvlFactor = 0.999937
                            stdevNorm = 4
                            Exit Select
                        Case 2
                            SrvLvlFactor = 0.9973
                            stdevNorm = 3
                            Exit Select
                        Case 3
                            SrvLvlFactor = 0.951
                            stdevNorm = 2
                            Exit Select
                        Case 4
                            SrvLvlFactor = 0.68
                            stdevNorm = 1
                            Exit Select
                        Case 5
                            SrvLvlFactor = 0.99
                            stdevNorm = 2.58
                            Exit Select
                        Case 6
                            SrvLvlFactor = 0.98
                            stdevNorm = 2.33
                            Exit Select
                        Case 7
                            SrvLvlFactor = 0.95
                            stdevNorm = 1.96
                            Exit Select
                        Case 8
                            SrvLvlFactor = 0.9
                            stdevNorm = 1.65
                            Exit Select
                    End Select
                    For i = 1 To nrows
                        'Average time
                        'Set up for sample time
                        'I.e. when average not calculated, but manually
                        'inputed
                        If (minmaxtog = 2) Then
                            ' With minmaxtog=2, the average and deviation are computed from the
                            ' observation columns, as in submodel 1. Otherwise they are read from
                            ' columns 2 and 3 as entered.
                            stempAvgtime = 0.0#
                            inum = 0
                            For J = 2 To ncols
                                If (a(i, J) > 0.0#) Then
                                    stempAvgtime = stempAvgtime + a(i, J)
                                    inum = inum + 1
                                End If
                            Next J
                            a(i, (ncols + 1)) = stempAvgtime / inum
                            average = a(i, (ncols + 1))
                            stemp2 = 0.0#
                            inum = 0
                            For J = 2 To ncols
                                'Standard Deviation
                                If (a(i, J) > 0.0#) Then
                                    stemp2 = stemp2 + Math.Pow((a(i, J) - average), 2)
                                    inum = inum + 1
                                End If
                            Next J
                            If (inum > 1) Then
                                a(i, (ncols + 2)) = sqr(stemp2 / (inum - 1))
                            End If
                            dev = a(i, (ncols + 2))
                        Else
                            average = a(i, 2)
                            dev = a(i, 3)
                        End If
                        ' The required count is (z*s/(a(i,1)*mean))^2 rounded up. For example,
                        ' z=1.96, s=0.5, a(i,1)=0.05 and mean 4 give (0.98/0.2)^2=24.01.
                        varianceNorm = stdevNorm * dev
                        Procnum = a(i, 1) * average
                        temp1 = Math.Pow(varianceNorm / Procnum, 2)
                        ' -Int(-x) is the ceiling, so 24.01 becomes 25 and whole numbers stay
                        ' unchanged.
                        temp1 = (-Int(-temp1))
                        'Sample size
                        If (minmaxtog = 1) Then
                            ' The manual-entry layout keeps columns 1 to 3 as inputs and puts the
                            ' answer in column 4. The computed layout puts it in ncols+3, matching
                            ' the submodel 1 grid.
                            a(i, 4) = temp1
                        Else
                            a(i, (ncols + 3)) = temp1
                        End If
                    Next i
                    ' The column count follows the layout chosen above: five columns (name plus
                    ' a(i,1..4)), or ncols+4 for the shifted observation layout.
                    If (minmaxtog = 1) Then
                        k = 5
                    Else
                        k = ncols + 4
                    End If
                    ssCreate(.Problem, nrows, k)
                    If (minmaxtog = 1) Then
                        ycname(4) = "Sample size"
                        ssColumnforeColor(.Problem, 4, solClranswer)
                        For J = 1 To 4
                            .Problem.Columns(J).Name = ycname(J)
                        Next J
                    Else
                        ycname(ncols + 1) = "Sample Average"
                        ycname(ncols + 2) = "Sample Std dev"
                        ycname(ncols + 3) = "Sample size"
                        For J = 1 To 3
                            .Problem.Columns(J).Name = ycname(ncols + J)
                        Next J
                        For J = 1 To ncols
                            .Problem.Columns(J + 3).Name = ycname(J)
                        Next J
                    End If
                    ssSetGridSizes(.Problem, 0.8, 0, 0)
                    ssAllowInput(.Problem, 0)
                    .lblTitle.Text = yptitle
                    .Problem.Refresh()
                    Exit Select
                Case 3
                    'Create standard normal index variable Z score.
                    Select Case method
                        Case 1
                            SrvLvlFactor = 0.999937
                            stdevNorm = 4
                            Exit Select
                        Case 2
                            SrvLvlFactor = 0.9973
                            stdevNorm = 3
                            Exit Select
                        Case 3
                            SrvLvlFactor = 0.951
                            stdevNorm = 2
                            Exit Select
                        Case 4
                            SrvLvlFactor = 0.68
                            stdevNorm = 1
                            Exit Select
                        Case 5
                            SrvLvlFactor = 0.99
                            stdevNorm = 2.58
                            Exit Select
                        Case 6
                            SrvLvlFactor = 0.98
                            stdevNorm = 2.33
                            Exit Select
                        Case 7
                            SrvLvlFactor = 0.95
                            stdevNorm = 1.96
                            Exit Select
                        Case 8
                            SrvLvlFactor = 0.9
                            stdevNorm = 1.65
                            Exit Select
                    End Select
                    ' The formula is n = z^2*p*(1-p)/e^2, with p in a(1,1) and accuracy e in
                    ' a(2,1). For example, z=1.96, p=0.3 and e=0.05 give 3.8416*0.21/0.0025≈322.7.
                    varianceNorm = stdevNorm * stdevNorm * a(1, 1) * (1 - a(1, 1))
                    Procnum = a(2, 1) * a(2, 1)
                    samplesrequired = varianceNorm / Procnum
                    ' Unlike submodel 2, this count is stored unrounded in the extra row nrows+1.
                    ' That row is the one added to the grid.
                    a(nrows + 1, 1) = samplesrequired
                    yrname((nrows + 1)) = "Sample size"
                    ssCreate(.Problem, (nrows + 1), 2)
                    ssSetGridSizes(.Problem, 0.8, 0, 0)
                    '2-column grid.
                    ssAllowInput(.Problem, 0)
                    Exit Select
            End Select
            ' This second pass fills the grid that ssCreate built. Grid row k maps to array row
            ' k+1, and grid column 0 always holds the row label from yrname.
            For k = 0 To (.Problem.RowCount - 1)
                Select Case submodel
                    Case 1
                        'Aggregate
                        'Fill the sheet
                        i = k + 1 'start from row 1 of actual array
                        ' Data rows show the average, deviation and normal time in columns 1 to 3.
                        ' Observations appear from column 4 onward, and only positive ones, so
                        ' empty inputs stay blank.
                        If (i <= nrows) Then
                            .Problem.Item(0, k).Value = yrname(i)
                            Call ssRowCellForeColor(.Problem, k, 1, solClranswer2)
                            .Problem.Item(1, k).Value = hFrmt(a(i, (ncols + 1)))
                            Call ssRowCellForeColor(.Problem, k, 2, solClranswer2)
                            .Problem.Item(2, k).Value = hFrmt(a(i, (ncols + 2)))
                            Call ssRowCellForeColor(.Problem, k, 3, solClranswer)
                            Call ssRowCellForeColor(.Problem, k, 3, RGB(255, 0, 0))
                            .Problem.Item(3, k).Value = hFrmt(a(i, (ncols + 3)))
                            For J = 1 To ncols
                                If (a(i, J) > 0) Then
                                    .Problem.Item((J + 3), k).Value = hFrmt(a(i, J))
                                End If
                            Next J
                        Else
                            ' The two summary rows show only column 3, taken from a(i,ncols+3).
                            ' Their labels are fixed text rather than yrname entries.
                            If (i = (nrows + 1)) Then
                                'Show solution
                                Call ssRowCellForeColor(.Problem, k, 3, solClranswer)
                                .Problem.Item(0, k).Value = "Normal proc time"
                                .Problem.Item(3, k).Value = hFrmt(a(i, (ncols + 3)))
                            Else
                                If (i = (nrows + 2)) Then
                                    'Times with PFD
                                    .Problem.Item(0, k).Value = "Standard time"
                                    Call ssRowCellForeColor(.Problem, k, 3, solClranswer)
                                    .Problem.Item(3, k).Value = hFrmt(a(i, (ncols + 3)))
                                End If
                            End If
                        End If
                        Exit Select
                    Case 2
                        'SampleSize
                        i = k + 1 'start from row 1 of actual array
                        .Problem.Item(0, k).Value = yrname(i)
                        ' In manual-entry mode the row's first four array columns are copied
                        ' straight across. Column 4 already holds the computed sample size.
                        If (minmaxtog = 1) Then
                            For J = 1 To 4
                                .Problem.Item(J, k).Value = hFrmt(a(i, J))
                            Next J
                        Else
                            .Problem.Item(0, k).Value = yrname(i)
                            Call ssRowCellForeColor(.Problem, k, 1, solClranswer2)
                            .Problem.Item(1, k).Value = hFrmt(a(i, (ncols + 1)))
                            Call ssRowCellForeColor(.Problem, k, 2, solClranswer2)
                            .Problem.Item(2, k).Value = hFrmt(a(i, (ncols + 2)))
                            Call ssRowCellForeColor(.Problem, k, 3, solClranswer)
                            .Problem.Item(3, k).Value = hFrmt(a(i, (ncols + 3)))
                            For J = 1 To ncols
                                If (a(i, J) > 0) Then
                                    .Problem.Item((J + 3), k).Value = hFrmt(a(i, J))
                                End If
                            Next J
                        End If
                        Exit Select
                    Case 3
                        i = k + 1
                        .Problem.Item(0, k).Value = yrname(i)
                        ' Grid row 3 (array row 3) is the only row given the answer colour; each
                        ' row shows its value from a(i,1).
                        If (i = 3) Then
                            Call ssRowCellForeColor(.Problem, k, 1, solClranswer2)
                        End If
                        .Problem.Item(1, k).Value = hFrmt(a(i, 1))
                        Exit Select
                End Select
            Next k
        End With
    End Sub
    ''' <summary>
    ''' Submodels 1 to 3 treat each column of a as components in parallel and chain the columns in
    ''' series. Submodels 4 and 5 take two of the three values in a(1..3,1) and solve for the
    ''' missing one, for parallel or series redundancy.
    ''' </summary>
    Public Sub slvrelout()
        Dim sSystRlb As String
        Dim i, j As Integer
        Dim col As Integer
        Dim index As Single
        Dim overallRel As Single
        With output1
            sSystRlb = "#.######"
            Select Case submodel
                Case 1, 2, 3
                    Dim systReliab As Single
                    systReliab = 1
                    ' A column's parallel reliability is 1 minus the product of its components'
                    ' failure probabilities. Non-positive cells are skipped, so columns may hold
                    ' different numbers of components. For example, 0.9 and 0.8 give
                    ' 1-0.1*0.2=0.98.
                    For j = 1 To ncols
                        Dim partProduct As Single
                        partProduct = 1
                        For i = 1 To nrows
                            If a(i, j) > 0 Then
                                partProduct = partProduct * (1 - a(i, j))
                            End If
                        Next
                        a(nrows + 1, j) = 1 - partProduct
                        ' The columns act in series, so the system value is the product of the
                        ' per-column values. For example, 0.98 and 0.95 give 0.931.
                        systReliab = systReliab * a(nrows + 1, j)
                    Next
                    overallRel = systReliab
                    a(nrows + 2, 1) = systReliab
                    ' Row nrows+2 keeps the system value in column 1 and -9876 elsewhere. The
                    ' display prints overallRel for that row rather than these cells.
                    For j = 2 To ncols
                        a(nrows + 2, j) = -9876
                    Next
                    yrname(nrows + 1) = "Prll System Rel"
                    yrname(nrows + 2) = results.rInstructionv5.Text
                    Call ssCreate(.Problem, (nrows + 2), (ncols + 1))
                    For j = 1 To ncols
                        .Problem.Columns(j).Name = ycname(j)
                    Next
                    ssSetGridSizes(.Problem, 0.8, 0, 0)
                    ssAllowInput(.Problem, 0)
                    .Problem.Refresh()
                    Exit Select
                Case 4, 5
                    'Redundancy
                    'Create the (3 x 2) grid.
                    Call ssCreate(.Problem, 3, 2)
                    ' Rows 1 to 3 of column 1 hold the count n, the single-unit reliability r and
                    ' the combined reliability R. Whichever pair is positive decides which of the
                    ' three is solved. The index of the solved row is kept for highlighting.
                    Select Case submodel

                        Case 4
                            'Attempt any possible calc
                            If a(1, 1) > 0 And a(2, 1) > 0 Then
                                ' This is parallel redundancy, R = 1-(1-r)^n. With n=2 and r=0.9,
                                ' R=1-0.01=0.99.
                                a(3, 1) = 1 - Math.Pow(1 - a(2, 1), a(1, 1))
                                index = 3
                            ElseIf a(1, 1) > 0 And a(3, 1) > 0 Then
                                ' This inverts the parallel formula for r. With R=0.99 and n=2,
                                ' exp(ln(0.01)/2)=0.1, so r=0.9.
                                a(2, 1) = 1 - Math.Exp(Math.Log(1 - a(3, 1)) / a(1, 1))
                                index = 2
                            Else
                                ' Solving for n gives ln(1-R)/ln(1-r). With R=0.99 and r=0.9 that
                                ' is ln 0.01/ln 0.1=2. The result can be fractional because
                                ' nothing rounds it.
                                a(1, 1) = Math.Log(1 - a(3, 1)) / Math.Log(1 - a(2, 1))
                                index = 1
                            End If


                        Case 5
                            overallRel = Math.Pow(a(1, 1), value1)
                            If a(1, 1) > 0 And a(2, 1) > 0 Then
                                ' This is series, R = r^n. With r=0.9 and n=2, R=0.81. The next
                                ' branches invert it as r=R^(1/n) and n=ln R/ln r.
                                a(3, 1) = Math.Pow(a(2, 1), a(1, 1))
                                index = 3
                            ElseIf a(1, 1) > 0 And a(3, 1) > 0 Then
                                a(2, 1) = Math.Pow(a(3, 1), 1 / a(1, 1))
                                index = 2
                            Else
                                a(1, 1) = Math.Log(a(3, 1)) / Math.Log(a(2, 1))
                                index = 1
                            End If
                    End Select
                    ssSetGridSizes(.Problem, 0.8, 0, 0)
                    '2-column grid.
                    If submodel >= 4 Then
                        ' Column 0 is widened by half again, so the three row labels fit in the
                        ' two-column redundancy grid.
                        .Problem.Columns(0).Width = 1.5 * .Problem.Columns(0).Width
                    End If
                    ssAllowInput(.Problem, 0)
                    Exit Select
            End Select
            ' Grid row j maps to array row j+1. The grid has nrows+2 rows in submodels 1 to 3, so
            ' the last one is the overall row.
            For j = 0 To (.Problem.RowCount - 1)
                Select Case submodel
                    Case 1, 2, 3
                        i = j + 1
                        If i <= nrows + 1 Then
                            .Problem.Item(0, j).Value = yrname(i)
                            For col = 1 To ncols
                                If i = nrows + 1 Then
                                    Call ssRowCellForeColor(.Problem, j, col, solClranswer2)
                                End If
                                ' Only positive values are written, so the -9876 cells and unused
                                ' component slots stay blank. The parallel row nrows+1 is coloured
                                ' as an answer.
                                If a(i, col) > 0 Then
                                    .Problem.Item(col, j).Value = hFrmt(CSng(a(i, col)))
                                End If
                            Next col
                            If i = nrows + 1 Then
                                Call ssRowCellForeColor(.Problem, j, 0, solClranswer2)
                                .Problem.Item(0, j).Value = "Prll System Rel"
                            End If
                        ElseIf i = nrows + 2 Then
                            ' The overall reliability is written in column 1 from overallRel, the
                            ' series product computed above.
                            Call ssRowCellForeColor(.Problem, j, 0, solClranswer)
                            .Problem.Item(0, j).Value = "Overall Reliability"
                            Call ssRowCellForeColor(.Problem, j, 1, solClranswer)
                            .Problem.Item(1, j).Value = hFrmt(overallRel)
                        End If
                    Case 4, 5
                        i = j + 1
                        .Problem.Item(0, j).Value = yrname(i)
                        .Problem.Item(1, j).Value = hFrmt((a(i, 1)))
                        ' Only the row solved for in the redundancy step gets the answer colour.
                        If (i = index) Then
                            Call ssRowCellForeColor(.Problem, j, 1, solClranswer)
                        End If
                        Exit Select
                End Select
            Next j
            'Output
        End With
    End Sub
End Module
