' Computes and displays the solution grid for the quality-control model picked by the module-level
' submodel. The models are acceptance-sampling plans (1 to 3), p and c control charts (4 and 6),
' x-bar and range charts (5) and a process capability index (7). For submodels 1, 2, 3 and 5 it
' first loads factor tables from a comma-separated file beside the executable, which the sampling
' and x-bar/range code index by acceptance number or sample size. Each branch reads the shared
' array a and globals such as value1, value2, nrows, ncols, method, minmaxtog and resultsOptscale,
' and leaves results in module-level variables like sqc_z, pbar and sqc_aaa. A final loop over the
' grid rows then writes inputs and results, so the branch must size output1.Problem before that
' loop runs.
Option Strict Off
Option Explicit On

Partial Module solvePOM

    ''' <summary>
    ''' Fills output1.Problem with the results for the current submodel; submodel 5 can stop early
    ''' with solution_error set to True, before any grid is built.
    ''' </summary>
    Public Sub slvSQCout()
        ' inited is a local that starts False on every call, so the factor file is read each time
        ' a table-using submodel is solved.
        Dim inited As Boolean
        Dim nos_deviations As Object
        Dim sampleSize, sqc_n1_act, sqc_n2_act As Single
        Dim temp As Object
        Dim deadControlLine, sqc_c1_act, sqc_c2_act As Single
        ' Factor tables indexed by sample size: the file fills SQCdata_n and SQCdata2 from index 2
        ' and SQCdata1 from index 7, all up to 25, and the x-bar and range code reads them at
        ' index sqc_n.
        Dim SQCdata_n(25) As Object
        Dim sqcA2, sqcD3 As Single
        Dim penalty As Integer
        Dim SQCdata1(25) As Object
        Dim SQCdata2(25) As Object
        Dim sqcOffset As Single
        Dim i, iMin, iMax, nNP, planColumn, nPbar As Integer
        Dim sqcplr As Object
        Dim recordvariable As Long
        Dim sqcPCXL, tempN As Object
        Dim tempRows As Integer
        Dim sr As Double
        Dim confidence As Object
        Dim Problem As System.Windows.Forms.DataGridView
        Dim tempCriticalNumber As Single
        Dim rangeShift, den As Object
        Dim probAccept As Double
        Dim xdiff, sqcAverage As Object
        ' sqc_array rows 0 to 49 are indexed by acceptance number and its columns 1 to 6 by plan
        ' column; sqc_p holds, per acceptance number, two values that are divided by the AQL to
        ' give a sample size.
        Dim sqc_array(50, 6) As Object
        Dim sqc_p(50, 2) As Object
        Dim methodArray As String
        Dim cellValue, sqcD3x, max, min As Object
        Dim sqcZvalue, qq2 As Single
        Dim sqcD4x As Object
        Dim mbar As Single
        Dim ztitle As String
        Dim alphaIndex, betaIndex, alphaFraction, betaFraction, zAlpha, zBeta As Single
        ' delta holds one z value per whole percent of risk, indexes 0 to 11; submodel 2
        ' interpolates between neighbours.
        Dim delta(11) As Object
        ' Problem refers to the grid on output1, so every sizing call and cell write below changes
        ' that form's grid directly.
        Problem = output1.Problem
        Dim meanDiff As Single
        Dim sqc_n_defects As String
        Dim tempRR As Integer

        ' Only the submodels that use the factor tables read the file; 4, 6 and 7 work from the
        ' input data alone.
        If submodel <= 3 Or submodel = 5 Then
            'read data from file
            If inited = False Then
                Dim f As String
                f = pathname(Application.StartupPath)
                f = f & "sqcdata.txt"
                ' The handler stays in force for the rest of the Sub, so a runtime error in any
                ' later step also shows this file message and exits.
                On Error GoTo filereadError
                ' Jumps over the handler label so the message appears only after an error.
                GoTo readSqcData
filereadError:
                MsgBox("Bad or missing file, " & f & " with values for computing control charts")
                Exit Sub
readSqcData:
                ' TextFieldParser splits each line on commas; fields are stored as strings and
                ' converted when late-bound arithmetic uses them.
                Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(f)
                    MyReader.TextFieldType = FileIO.FieldType.Delimited
                    MyReader.SetDelimiters(",")
                    Dim currentRow As String()
                    ' The layout is read purely by position, with one heading line skipped before
                    ' each block; a line with too few fields raises an error that the handler
                    ' above reports.
                    currentRow = MyReader.ReadFields
                    currentRow = MyReader.ReadFields
                    ' Two lines give 14 and 10 values for SQCdata_n indexes 2 to 25.
                    For i = 0 To 13
                        SQCdata_n(i + 2) = currentRow(i)
                    Next
                    currentRow = MyReader.ReadFields
                    For i = 0 To 9
                        SQCdata_n(i + 16) = currentRow(i)
                    Next
                    currentRow = MyReader.ReadFields
                    currentRow = MyReader.ReadFields
                    ' SQCdata1 gets indexes 7 to 20 here and 21 to 25 from the next line; indexes
                    ' below 7 stay empty.
                    For i = 0 To 13
                        SQCdata1(i + 7) = currentRow(i)
                    Next
                    currentRow = MyReader.ReadFields
                    For i = 0 To 4
                        SQCdata1(i + 21) = currentRow(i)
                    Next
                    currentRow = MyReader.ReadFields
                    currentRow = MyReader.ReadFields
                    ' SQCdata2 takes 12 values per line, for indexes 2 to 13 and then 14 to 25.
                    For i = 0 To 11
                        SQCdata2(i + 2) = currentRow(i)
                    Next
                    currentRow = MyReader.ReadFields
                    For i = 0 To 11
                        SQCdata2(i + 14) = currentRow(i)
                    Next
                    currentRow = MyReader.ReadFields
                    currentRow = MyReader.ReadFields
                    ' Fifty lines each give columns 1 to 3 of sqc_array for acceptance numbers 0
                    ' to 49; the next block adds columns 4 to 6 for the same rows.
                    For i = 0 To 49
                        currentRow = MyReader.ReadFields
                        For j As Integer = 1 To 3
                            sqc_array(i, j) = currentRow(j - 1)
                        Next
                    Next
                    currentRow = MyReader.ReadFields
                    For i = 0 To 49
                        currentRow = MyReader.ReadFields
                        For j As Integer = 4 To 6
                            sqc_array(i, j) = currentRow(j - 4)
                        Next
                    Next
                    currentRow = MyReader.ReadFields
                    ' Fifty lines of two values fill sqc_p columns 1 and 2 for acceptance numbers
                    ' 0 to 49.
                    For i = 0 To 49
                        currentRow = MyReader.ReadFields
                        For j As Integer = 1 To 2
                            sqc_p(i, j) = currentRow(j - 1)
                        Next
                    Next
                End Using
            End If
            inited = True
        End If

        If submodel = 7 Then ' Cpk
            ' The formulas use a(1,1) and a(2,1) as upper and lower limits, a(3,1) as the mean and
            ' a(4,1) as the standard deviation. With a mean of 0 the index is the spread over six
            ' deviations; otherwise each one-sided index is the distance to one limit over three
            ' deviations, and Cpk is the smaller. Limits 10 and 4, mean 8, deviation 0.5: upper
            ' (10-8)/1.5 = 1.333, lower (8-4)/1.5 = 2.667, Cpk 1.333.
            If a(3, 1) = 0 Then
                a(1, 3) = (a(1, 1) - a(2, 1)) / (6 * a(4, 1))
            Else
                a(2, 3) = (a(1, 1) - a(3, 1)) / (3 * a(4, 1))
                a(3, 3) = (a(3, 1) - a(2, 1)) / (3 * a(4, 1))
                a(1, 3) = a(2, 3)
                If a(3, 3) < a(2, 3) Then a(1, 3) = a(3, 3)
            End If
            ' Four rows hold the inputs; column 2 is a narrow spacer with back color 0 between the
            ' input half and the result half.
            ssCreate(Problem, 4, 5)
            ssSetGridSizes(Problem, 0, 0, 0)
            ssAllowInput(Problem, 0)
            Problem.Columns(0).Name = "Parameter"
            Problem.Columns(1).Name = "Value"
            Problem.Columns(2).Name = ""
            Problem.Columns(2).Width = Problem.Columns(1).Width * 0.1
            ssColumnBackColor(Problem, 2, 0)
            Problem.Columns(3).Width = Problem.Columns(0).Width
            Problem.Columns(3).Name = "Results"
            Problem.Columns(4).Name = "Value"
        ElseIf submodel < 4 Then
            ' a(1,1) and a(2,1) are the two quality levels passed to Prob_ACCEPT. a(3,1) and
            ' a(4,1) carry risk codes for submodel 1, risks for submodel 2, or n and c for
            ' submodel 3.
            xaql = a(1, 1)
            xltpd = a(2, 1)
            sqcA2 = a(3, 1)
            sqcD3 = a(4, 1)
            sigma = a(5, 1)
            ' For submodel 2 the two quality levels are process means; sqcZvalue and qq2 hold them
            ' as Single for the sample-size formula.
            sqcZvalue = CSng(xaql)
            qq2 = CSng(xltpd)
            Select Case submodel
                Case 3
                    ' Submodel 3 evaluates a plan given by the user: both plan slots get the same
                    ' n and c, so the risk loop and display below work unchanged.
                    sqc_n = a(3, 1)
                    sqc_c = a(4, 1)
                    sqc_n1_act = sqc_n
                    sqc_c1_act = CSng(sqc_c)
                    sqc_n2_act = sqc_n
                    sqc_c2_act = CSng(sqc_c)
                Case 1
                    'create choices for sampling plan
                    planColumn = CInt(3 * (a(3, 1) - 1) + a(4, 1))
                    nPbar = CInt(a(3, 1))
                    tempCriticalNumber = xltpd / xaql
                    ' deadControlLine stays -1 and sampleSize stays 0 here, so submodel 1 leaves
                    ' sqc_c at -1 and sqc_n at 0; its display reads the plan variables instead.
                    deadControlLine = -1
                    i = 1 'find first row at or below tempCriticalNumber.
                    ' Stops at the first row from 1 whose tabulated value is at or below the
                    ' LTPD/AQL ratio; the loop has no upper bound on i.
                    Do While sqc_array(i, planColumn) > tempCriticalNumber : i = i + 1 : Loop
                    nNP = 0
                    i = i - 1
                    ' iMin is the row where the loop stopped and iMax the row before it, so plan 1
                    ' uses acceptance number iMin and plan 2 one less. If the loop stops at 3, c1
                    ' = 3 and c2 = 2.
                    iMin = i + 1
                    iMax = i
                    i = i - 1
                    ' Each sample size is the sqc_p entry for that acceptance number divided by
                    ' the AQL, rounded up by -Int(-x). For example, 4.2 gives -Int(-4.2) = -(-5) =
                    ' 5.
                    sqc_n1_act = sqc_p(iMin, nPbar) / xaql
                    sqc_n1_act = -Int(-sqc_n1_act)
                    sqc_c1_act = iMin
                    sqc_n2_act = sqc_p(iMax, nPbar) / xaql
                    sqc_n2_act = -Int(-sqc_n2_act)
                    sqc_c2_act = iMax
                Case 2
                    ' The table is indexed by risk in hundredths, so a risk of 0.05 gives index 5
                    ' and z 1.64.
                    delta(0) = 3
                    delta(1) = 2.33
                    delta(2) = 2.05
                    delta(3) = 1.88
                    delta(4) = 1.75
                    delta(5) = 1.64
                    delta(6) = 1.56
                    delta(7) = 1.47
                    delta(8) = 1.41
                    delta(9) = 1.34
                    delta(10) = 1.28
                    delta(11) = 1.22
                    ' A risk of 0.025 gives index 2.5 and z = 0.5*2.05 + 0.5*1.88 = 1.965. Both
                    ' risks must be under 0.11 so that Int(index)+1 stays within 11.
                    alphaIndex = sqcA2 * 100
                    betaIndex = sqcD3 * 100
                    meanDiff = abs(sqcZvalue - qq2)
                    alphaFraction = alphaIndex - Int(alphaIndex)
                    betaFraction = betaIndex - Int(betaIndex)
                    zAlpha = (1 - alphaFraction) * delta(Int(alphaIndex)) + alphaFraction * delta(Int(alphaIndex) + 1)
                    zBeta = (1 - betaFraction) * delta(Int(betaIndex)) + betaFraction * delta(Int(betaIndex) + 1)
                    ' n = (zAlpha+zBeta)^2 sigma^2 / (mean difference)^2, rounded up and at least
                    ' 1. zAlpha 1.64, zBeta 1.28, sigma 2 and means 10 and 12 give 2.92^2*4/4 =
                    ' 8.53, so n = 9.
                    sampleSize = ((zAlpha + zBeta) ^ 2 * sigma ^ 2) / (sqcZvalue - qq2) ^ 2
                    sampleSize = -Int(-sampleSize)
                    If sampleSize < 1 Then sampleSize = 1
                    ' The critical mean sits zAlpha standard errors from the first mean toward the
                    ' second. In the example 1.64*2/3 = 1.093, so with the second mean higher the
                    ' critical value is 11.093.
                    sqcOffset = (zAlpha * sigma) / sqr(sampleSize)
                    If qq2 < sqcZvalue Then
                        sqc_c = sqcZvalue - sqcOffset
                    Else
                        sqc_c = sqcZvalue + sqcOffset
                    End If
                    deadControlLine = sqc_c
                    sqc_n1_act = sampleSize
                    sqc_n2_act = sampleSize
                    sqc_c1 = CInt(deadControlLine)
                    sqc_c2 = CInt(deadControlLine)
            End Select
            ' Copies the case results into the module-level plan variables read by the risk loop
            ' and the display; for submodel 2, sqc_n and sqc_c carry its sample size and critical
            ' value.
            sqc_n = sampleSize
            sqc_c = deadControlLine
            sqc_n1 = sqc_n1_act
            sqc_c1 = sqc_c1_act
            sqc_n2 = sqc_n2_act
            sqc_c2 = sqc_c2_act
            ' Computes the probability of acceptance for both plans at both quality levels.
            ' sqc_ans1 and sqc_ans2 hold plan 1 at a(1,1) and a(2,1); sqc_ans21 and sqc_ans22 hold
            ' the same for plan 2. recordvariable and penalty pass n and c to Prob_ACCEPT as whole
            ' numbers.
            For j As Integer = 1 To 2
                Select Case j
                    Case 1
                        recordvariable = sqc_n1
                        penalty = sqc_c1
                    Case 2
                        recordvariable = sqc_n2
                        penalty = sqc_c2
                End Select
                For k As Integer = 1 To 2
                    If k = 1 Then
                        sr = xaql
                    Else
                        sr = xltpd
                    End If
                    probAccept = Prob_ACCEPT(sr, recordvariable, penalty)
                    If j = 1 Then
                        If k = 1 Then sqc_ans1 = probAccept Else sqc_ans2 = probAccept
                    Else
                        If k = 1 Then sqc_ans21 = probAccept Else sqc_ans22 = probAccept
                    End If
                Next
            Next
            ' Turns the risk codes back into limits: producer 1 gives 0.05 and 2 gives 0.01;
            ' consumer 1 gives 0.1, 2 gives 0.05 and 3 gives 0.01.
            If submodel = 1 Then 'adapt sampling plan to desired pro. and cons risk
                If a(3, 1) = 2 Then sqcA2 = 0.01
                If a(3, 1) = 1 Then sqcA2 = 0.05
                If a(4, 1) = 3 Then sqcD3 = 0.01
                If a(4, 1) = 2 Then sqcD3 = 0.05
                If a(4, 1) = 1 Then sqcD3 = 0.1
                ' Plan 2 is kept only if its producer risk 1 - Pa(AQL) and its consumer risk
                ' Pa(LTPD) both meet the limits. Otherwise plan 1's n, c and probabilities
                ' overwrite it, because the display reads only the plan 2 variables.
                If (1 - sqc_ans21 <= sqcA2 And sqc_ans22 <= sqcD3) = False Then
                    sqc_n2 = sqc_n1
                    sqc_c2 = sqc_c1
                    sqc_ans21 = sqc_ans1
                    sqc_ans22 = sqc_ans2
                End If
            End If

            ' The row count matches what the final loop writes: four rows for submodels 1 and 3
            ' and five for submodel 2; the 8 is used only if no case matches.
            tempN = 8
            sqcPCXL = 5
            If submodel = 1 Then tempN = 4
            If submodel = 2 Then tempN = 5
            If submodel = 3 Then tempN = 4
            ssCreate(Problem, tempN, sqcPCXL)
            ssColumnBackColor(Problem, 2, 0)
            ssSetGridSizes(Problem, 0, 0, 0)
            ssAllowInput(Problem, 0)
            output1.lblTitle.Text = yptitle & " Solution"
            Problem.Columns(2).Width = Problem.Columns(1).Width / 2
            Problem.Columns(3).Width = Problem.Columns(0).Width
            Problem.Columns(0).Name = "Parameter"
            Problem.Columns(1).Name = "Value"
            Problem.Columns(3).Name = "Result"
            Problem.Columns(4).Name = "Value"
            ' Submodels 1 and 2 title the result column as the sampling plan and halve the
            ' parameter column.
            If submodel = 1 Or submodel = 2 Then
                Problem.Columns(4).Name = "Sampling Plan"
                Problem.Columns(0).Width = Problem.Columns(0).Width / 2
            End If
            ssColumnforeColor(Problem, 3, solClranswer)
            ssColumnforeColor(Problem, 4, solClranswer)
            Problem.Refresh()
        Else
            Select Case submodel
                Case 6 ' c charts
                    ' pbar is the mean count per sample; with one row it is that count spread over
                    ' value1 units. sigma is sqrt(pbar), or sqrt(value2) when a standard value2 is
                    ' given. Counts 3, 5 and 4 give pbar 4 and sigma 2. With 3 deviations the UCL
                    ' is 4+6 = 10 and the LCL is -2, floored to 0.
                    xtot = 0
                    For i = 1 To nrows
                        temp = a(i, 1)
                        xtot = xtot + temp
                    Next
                    If nrows = 1 Then den = value1 Else den = nrows
                    pbar = xtot / den
                    sigma = sqr(pbar)
                    If value2 > 0 Then
                        sigma = sqr(value2)
                    End If
                    methodArray = "c-bar"
                    ' Method codes 1 to 8 map to the same multipliers in every chart branch below.
                    Select Case method
                        Case 1
                            confidence = 0.999937
                            nos_deviations = 4
                        Case 2
                            confidence = 0.9973
                            nos_deviations = 3
                        Case 3
                            confidence = 0.951
                            nos_deviations = 2
                        Case 4
                            confidence = 0.68
                            nos_deviations = 1
                        Case 5
                            confidence = 0.99
                            nos_deviations = 2.58
                        Case 6
                            confidence = 0.98
                            nos_deviations = 2.33
                        Case 7
                            confidence = 0.95
                            nos_deviations = 1.96
                        Case 8
                            confidence = 0.9
                            nos_deviations = 1.65
                    End Select
                    If value2 > 0 Then
                        mbar = value2
                    Else
                        mbar = CSng(pbar)
                    End If
                    sqc_z = mbar + nos_deviations * sigma
                    ' A proportion cannot exceed 1, so this cap matters only in the p-chart
                    ' branch, which repeats it.
                    If submodel = 4 And sqc_z > 1 Then sqc_z = 1
                    sqc_aaa = mbar - nos_deviations * sigma
                    If sqc_aaa < 0 Then sqc_aaa = 0
                Case 4 ' p bar charts   Proportion defective (fraction defective) chart?
                    ' value1 is the number of units per sample and column 1 holds defect counts,
                    ' so pbar = total defects / (rows * units); with one row, column 1 is taken as
                    ' the proportion itself. Counts 5, 8 and 2 out of 100 give pbar 0.05 and sigma
                    ' sqrt(0.0475/100) = 0.0218. With 3 deviations the UCL is 0.115 and the LCL is
                    ' -0.015, floored to 0.
                    xtot = 0
                    sampleSize = value1
                    For i = 1 To nrows
                        temp = a(i, 1)
                        xtot = xtot + temp
                    Next
                    If nrows > 1 Then
                        pbar = xtot / (nrows * sampleSize)
                    Else
                        pbar = temp
                    End If
                    ' value2 > 0 replaces the observed proportion with a standard one when sizing
                    ' the limits; the center line uses it too.
                    sigma = sqr((pbar * (1 - pbar)) / sampleSize)
                    If value2 > 0 Then
                        sigma = sqr(value2 * (1 - value2) / sampleSize)
                    End If
                    methodArray = "p-bar"
                    'Calculate the proportion defective for each measured value
                    'yuck ... destructive
                    For i = 1 To nrows
                        ' The display compares column 2 with sqc_z and sqc_aaa to flag samples
                        ' outside the limits.
                        If nrows > 1 Then a(i, 2) = a(i, 1) / sampleSize
                    Next
                    Select Case method
                        Case 1
                            confidence = 0.999937
                            nos_deviations = 4
                        Case 2
                            confidence = 0.9973
                            nos_deviations = 3
                        Case 3
                            confidence = 0.951
                            nos_deviations = 2
                        Case 4
                            confidence = 0.68
                            nos_deviations = 1
                        Case 5
                            confidence = 0.99
                            nos_deviations = 2.58
                        Case 6
                            confidence = 0.98
                            nos_deviations = 2.33
                        Case 7
                            confidence = 0.95
                            nos_deviations = 1.96
                        Case 8
                            confidence = 0.9
                            nos_deviations = 1.65
                    End Select
                    If value2 > 0 Then
                        mbar = value2
                    Else
                        mbar = CSng(pbar)
                    End If
                    sqc_z = mbar + nos_deviations * sigma
                    If submodel = 4 And sqc_z > 1 Then sqc_z = 1
                    sqc_aaa = mbar - nos_deviations * sigma
                    If sqc_aaa < 0 Then sqc_aaa = 0
                Case 5 ' x-bar and range charts
                    ' value1 is the sample size; a value of 0, or raw data (minmaxtog 2), uses the
                    ' column count. sqc_n indexes the factor tables, so it must lie between 2 and
                    ' 25.
                    sampleSize = value1
                    If sampleSize = 0 Then sampleSize = ncols ' number of trails each trail for each sample
                    If minmaxtog = 2 Then sampleSize = ncols
                    sqc_n = sampleSize
                    sqcxBarBar = 0
                    sqcrBar = 0
                    ' minmaxtog 1 and 3 read per-row means from column 1 and ranges (standard
                    ' deviations for 3) from column 2. Raw data instead gets three working columns
                    ' after the data, holding each row's mean, range and sample standard
                    ' deviation.
                    If minmaxtog = 1 Then
                        jMean = 1
                        jRange = 2
                    ElseIf minmaxtog = 3 Then
                        jMean = 1
                        jRange = 2
                    Else
                        jMean = ncols + 1
                        jRange = ncols + 2
                        jStd = ncols + 3
                        For i = 1 To nrows
                            sqcAverage = 0
                            ' Starting values of plus and minus 10^30 let the first cell set both
                            ' max and min.
                            max = -(10 ^ 30)
                            min = (10 ^ 30)
                            For j As Integer = 1 To ncols
                                sqcAverage = sqcAverage + a(i, j)
                                If a(i, j) < min Then min = a(i, j)
                                If a(i, j) > max Then max = a(i, j)
                            Next
                            a(i, jMean) = sqcAverage / ncols
                            a(i, jRange) = max - min
                            xdiff = 0
                            For j As Integer = 1 To ncols
                                xdiff = xdiff + (a(i, j) - a(i, jMean)) ^ 2
                            Next
                            ' The sample standard deviation divides by ncols-1, so raw data needs
                            ' at least two columns.
                            a(i, jStd) = sqr(xdiff / (ncols - 1))
                        Next
                        ' For raw data, the mean of every cell and their overall sample standard
                        ' deviation (divided by n*k-1) go into sqcxBarBar and sqcrBar. They
                        ' survive only when resultsOptscale is 1, because the averaging block
                        ' below replaces them otherwise.
                        sqcAverage = 0
                        For i = 1 To nrows
                            For j As Integer = 1 To ncols
                                sqcAverage = sqcAverage + a(i, j)
                            Next
                        Next
                        'n*k length of data?
                        sqcxBarBar = sqcAverage / (nrows * ncols)
                        xdiff = 0
                        For i = 1 To nrows
                            For j As Integer = 1 To ncols
                                xdiff = xdiff + ((a(i, j) - sqcxBarBar) ^ 2)
                            Next
                        Next
                        sqcrBar = sqr(xdiff / ((nrows * ncols) - 1))
                    End If
                    ' With resultsOptscale 0 the multiplier is z divided by 3, so method 2 gives
                    ' exactly 1 on the tabulated factors. Otherwise it is the plain z, applied to
                    ' the given population standard deviation value2.
                    If resultsOptscale = 0 Then
                        Select Case method
                            Case 1
                                confidence = 0.999937
                                nos_deviations = 4 / 3
                            Case 2
                                confidence = 0.9973
                                nos_deviations = 3 / 3
                            Case 3
                                confidence = 0.951
                                nos_deviations = 2 / 3
                            Case 4
                                confidence = 0.68
                                nos_deviations = 1 / 3
                            Case 5
                                confidence = 0.99
                                nos_deviations = 2.58 / 3
                            Case 6
                                confidence = 0.98
                                nos_deviations = 2.33 / 3
                            Case 7
                                confidence = 0.95
                                nos_deviations = 1.96 / 3
                            Case 8
                                confidence = 0.9
                                nos_deviations = 1.65 / 3
                        End Select
                    Else
                        Select Case method
                            Case 1
                                nos_deviations = 4
                            Case 2
                                nos_deviations = 3
                            Case 3
                                nos_deviations = 2
                            Case 4
                                nos_deviations = 1
                            Case 5
                                nos_deviations = 2.58
                            Case 6
                                nos_deviations = 2.33
                            Case 7
                                nos_deviations = 1.96
                            Case 8
                                nos_deviations = 1.65
                        End Select
                    End If
                    If minmaxtog <= 2 Or nrows > 1 Then
                        ' Only raw data (minmaxtog 2) has overall figures for the standard
                        ' deviation option; rows of means always average here.
                        If resultsOptscale = 0 Or minmaxtog <> 2 Then
                            sqcxBarBar = 0
                            sqcrBar = 0
                            For i = 1 To nrows
                                sqcxBarBar = sqcxBarBar + a(i, jMean)
                                sqcrBar = sqcrBar + a(i, jRange)
                            Next
                            sqcxBarBar = sqcxBarBar / nrows
                            sqcrBar = sqcrBar / nrows
                        End If
                        ' Two passes share xtop, xmid and xbot. Pass 1 computes the x-bar limits
                        ' and copies them to sqc_z, pbar and sqc_aaa before pass 2 overwrites the
                        ' shared variables with range limits. The display reads the x-bar chart
                        ' from the copies and the range chart from xtop, xmid and xbot.
                        sqcplr = 0
                        For k As Integer = 1 To 2
                            Select Case k
                                Case 1 'for x-bar charts
                                    If submodel = 5 And minmaxtog = 3 And nrows > 1 Then
                                        ztitle = "xbar"
                                        xmid = sqcxBarBar
                                        ' The factor 3 undoes the division by 3 made when
                                        ' resultsOptscale is 0, giving xbar plus or minus z times
                                        ' value2/sqrt(n); otherwise nos_deviations is z itself.
                                        xtop = xmid + (value2 / sqr(sqc_n)) * nos_deviations * If(resultsOptscale = 0, 3, 1)
                                        xbot = xmid - (value2 / sqr(sqc_n)) * nos_deviations * If(resultsOptscale = 0, 3, 1)
                                        sqc_z = xtop
                                        pbar = xmid
                                        sqc_aaa = xbot
                                    ElseIf resultsOptscale = 0 Then
                                        ztitle = "Xbar"
                                        xmid = sqcxBarBar
                                        If value2 > 0 Then
                                            xmid = value2
                                        End If
                                        ' Limits are center ± SQCdata_n(sqc_n) * R-bar *
                                        ' multiplier; with method 2 the multiplier is 1, so a
                                        ' factor f and an R-bar of 2 give center ± 2f. A positive
                                        ' value2 replaces the center but not the spread, and lower
                                        ' limits below 0 are clipped.
                                        xtop = xmid + (SQCdata_n(sqc_n) * sqcrBar) * nos_deviations
                                        xbot = xmid - (SQCdata_n(sqc_n) * sqcrBar) * nos_deviations
                                        If xbot < 0 Then xbot = 0
                                        sigma = SQCdata_n(sqc_n)
                                        sqc_z = xtop
                                        pbar = xmid
                                        sqc_aaa = xbot
                                    Else
                                        ztitle = "Xbar"
                                        xmid = sqcxBarBar
                                        ' Uses the given population standard deviation: center ±
                                        ' z*value2/sqrt(n). For example, z 3, value2 2 and n 4
                                        ' give ± 3.
                                        xtop = xmid + (nos_deviations * value2) / sqr(sampleSize)
                                        xbot = xmid - (nos_deviations * value2) / sqr(sampleSize)
                                        If xbot < 0 Then xbot = 0
                                        sigma = nos_deviations
                                        sqc_z = xtop
                                        pbar = xmid
                                        sqc_aaa = xbot
                                    End If

                                Case 2 'For range chart.
                                    ' Rows of means and standard deviations have no range chart,
                                    ' so this pass does nothing for them.
                                    If submodel = 5 And minmaxtog = 3 And nrows > 1 Then
                                    Else
                                        ztitle = "Range"
                                        rangeShift = SQCdata2(sqc_n) * (1 - nos_deviations) * sqcrBar
                                        sqcD3x = SQCdata1(sqc_n) * sqcrBar * nos_deviations
                                        sqcD4x = SQCdata2(sqc_n) * sqcrBar * nos_deviations
                                        xtop = SQCdata2(sqc_n) * sqcrBar - rangeShift
                                        xbot = SQCdata1(sqc_n) * sqcrBar + rangeShift
                                        ' Each range limit moves from R-bar toward its tabulated
                                        ' limit by the multiplier m: R-bar + m(SQCdata2*R-bar -
                                        ' R-bar) and R-bar - m(R-bar - SQCdata1*R-bar). With m = 1
                                        ' these reduce to SQCdata2(n)*R-bar and SQCdata1(n)*R-bar.
                                        xtop = sqcrBar + nos_deviations * (SQCdata2(sqc_n) * sqcrBar - sqcrBar)
                                        xbot = sqcrBar - nos_deviations * (sqcrBar - SQCdata1(sqc_n) * sqcrBar)
                                        xmid = sqcrBar
                                        ' When the SQCdata2 factor times the multiplier is below
                                        ' 1, the run stops with solution_error set before the grid
                                        ' is built.
                                        If SQCdata2(sqc_n) * nos_deviations < 1 Then
                                            MsgBox("The method must be set to a higher confidence interval, larger number of standard deviations for this data set.")
                                            solution_error = True
                                            Exit Sub
                                        End If
                                    End If
                            End Select
                        Next
                    Else 'deals with fact that there is only one sample
                        ' Reached only for a single row of mean and standard deviation (minmaxtog
                        ' 3). The limits are mean ± z*sd/sqrt(n) with the undivided multiplier, so
                        ' z 3, sd 2 and n 4 give ± 3.
                        ztitle = "Xbar"
                        sqcxBarBar = a(1, 1)
                        sqcrBar = a(1, 2)
                        Select Case method 'pick number standard deviations for confidence interval
                            Case 1
                                confidence = 0.999937
                                nos_deviations = 4
                            Case 2
                                confidence = 0.9973
                                nos_deviations = 3
                            Case 3
                                confidence = 0.951
                                nos_deviations = 2
                            Case 4
                                confidence = 0.68
                                nos_deviations = 1
                            Case 5
                                confidence = 0.99
                                nos_deviations = 2.58
                            Case 6
                                confidence = 0.98
                                nos_deviations = 2.33
                            Case 7
                                confidence = 0.95
                                nos_deviations = 1.96
                            Case 8
                                confidence = 0.9
                                nos_deviations = 1.65
                        End Select
                        xmid = sqcxBarBar
                        If value2 > 0 Then xmid = value2
                        xtop = xmid + (nos_deviations * sqcrBar) / sqr(sampleSize)
                        xbot = xmid - (nos_deviations * sqcrBar) / sqr(sampleSize)
                        If xbot < 0 Then xbot = 0
                        sigma = nos_deviations
                        sqc_z = xtop
                        pbar = xmid
                        sqc_aaa = xbot
                    End If
            End Select
            'print the results of the evaluation

            If submodel = 4 Or submodel = 6 Then
                ' p and c grids show at least eight rows so the summary in columns 4 and 5, which
                ' uses rows 1 to 8, always fits.
                tempRows = nrows
                If nrows < 8 Then
                    tempRows = 8
                End If
                ssCreate(Problem, tempRows, 6)
                ' Fraction defective is hidden for c charts with several rows; a later check also
                ' hides it for a single row of either chart.
                If submodel = 6 And nrows > 1 Then
                    Problem.Columns(2).Visible = False
                Else
                    Problem.Columns(2).Visible = True
                End If
                ssSetGridSizes(Problem, 0, 0, 0)
                ssAllowInput(Problem, 0)
                Problem.Columns(0).Name = "Sample"
                sqc_n_defects = "Number of Defects"
                If submodel = 4 And nrows = 1 Then sqc_n_defects = "Center Line"
                Problem.Columns(1).Name = sqc_n_defects
                Problem.Columns(2).Name = "Fraction Defective"
                ssColumnforeColor(Problem, 2, solClranswer2)
                Problem.Columns(2).Width = Problem.Columns(1).Width
                Problem.Columns(3).Width = Problem.Columns(1).Width * 0.1
                ssColumnBackColor(Problem, 3, 0)
                Problem.Columns(4).Width = Problem.Columns(0).Width
                ' The summary heading names the chosen method through sqcmethod.
                Problem.Columns(5).Name = sqcmethod(method)
                ssColumnforeColor(Problem, 5, solClranswer)
                Problem.Refresh()
                If (submodel = 4 Or submodel = 6) And nrows = 1 Then Problem.Columns(2).Visible = False
            ElseIf submodel = 5 Then
                ' One extra row holds the averages, and at least three rows are needed for the
                ' UCL, CL and LCL labels. Raw data with resultsOptscale 1 adds two rows for the
                ' population and sampling-mean deviations and drops the range-chart column.
                tempRows = nrows + 1
                If nrows < 3 Then tempRows = 3
                tempRR = 7
                If minmaxtog = 2 And resultsOptscale = 1 Then tempRows = tempRows + 2
                If minmaxtog = 2 And resultsOptscale = 1 Then tempRR = 6
                ssCreate(Problem, tempRows, tempRR)
                ssSetGridSizes(Problem, 0, 0, 0)
                ssAllowInput(Problem, 0)
                Problem.Columns(0).Name = "Sample"
                Problem.Columns(1).Name = "Mean"
                Problem.Columns(2).Name = "Range"
                If minmaxtog = 3 Or (minmaxtog = 2 And resultsOptscale = 1) Then
                    ' Column 2 is headed Standard deviation for these layouts, unless the results
                    ' form's optScale1 is checked, which leaves the heading blank.
                    If submodel = 5 And My.Forms.results.optScale1.Checked = True Then
                        Problem.Columns(2).Name = ""
                    Else
                        Problem.Columns(2).Name = "Standard deviation"
                    End If
                End If
                Problem.Columns(2).Width = Problem.Columns(1).Width
                Problem.Columns(3).Width = Problem.Columns(1).Width * 0.1
                ssColumnBackColor(Problem, 3, 0)
                Problem.Columns(4).Width = Problem.Columns(0).Width
                Problem.Columns(4).Name = sqcmethod(method)
                Problem.Columns(5).Name = "X-bar Chart"
                ssColumnforeColor(Problem, 5, solClranswer)
                If resultsOptscale = 0 Then
                    Problem.Columns(6).Name = "Range Chart"
                    ssColumnforeColor(Problem, 6, solClranswer)
                End If
                ' Raw data with resultsOptscale 1 keeps the sample column at full width; other
                ' layouts narrow it to 70 percent.
                If minmaxtog = 2 And resultsOptscale = 1 Then Problem.Columns(0).Width = 1 * Problem.Columns(0).Width Else Problem.Columns(0).Width = 0.7 * Problem.Columns(0).Width
                If minmaxtog = 3 Then Problem.Columns(6).Visible = False
                Problem.Refresh()
            End If

            ' Rows of means and standard deviations hide column 2 after the grid is built, so the
            ' standard deviations read from the input are not shown.
            If submodel = 5 And minmaxtog = 3 Then
                Problem.Columns(2).Visible = False
            End If
        End If

        ' Fills every grid row, with i as the 1-based row used by a and yrname; rows beyond the
        ' data only get summary cells.
        For row As Integer = 0 To Problem.RowCount - 1
            i = row + 1
            Select Case submodel
                Case 7
                    Problem(0, row).Value = yrname(i)
                    Problem(1, row).Value = hFrmt(a(i, 1))
                    ' Row 1 shows Cpk; rows 2 and 3 show the one-sided indices only when a mean
                    ' was given.
                    Select Case i
                        Case 1
                            Problem(3, row).Value = "Process capability index, Cpk"
                            ssRowCellForeColor(Problem, row, 4, solClranswer)
                            Problem(4, row).Value = hFrmt(a(1, 3))
                        Case 2
                            If a(3, 1) > 0 Then
                                Problem(3, row).Value = "Upper one sided index"
                                ssRowCellForeColor(Problem, row, 4, solClranswer)
                                Problem(4, row).Value = hFrmt(a(2, 3))
                            End If
                        Case 3
                            If a(3, 1) > 0 Then
                                Problem(3, row).Value = "Lower one sided index"
                                ssRowCellForeColor(Problem, row, 4, solClranswer)
                                Problem(4, row).Value = hFrmt(a(3, 3))
                            End If
                    End Select
                Case 1
                    Problem(0, row).Value = yrname(i)
                    If i <= 2 Then
                        Problem(1, row).Value = hFrmt(a(i, 1))
                    ElseIf i = 3 Then
                        ' Rows 3 and 4 show the risk codes as words, as qualityword(3 - code) for
                        ' the producer code and qualityword(4 - code) for the consumer code.
                        Problem(1, row).Value = qualityword(3 - a(i, 1))
                    ElseIf i = 4 Then
                        Problem(1, row).Value = qualityword(4 - a(i, 1))
                    End If
                    ' Results come from the plan 2 variables, which the risk check above has
                    ' already replaced with plan 1 when plan 2 failed.
                    If i = 1 Then
                        Problem(3, row).Value = "Sample Size"
                        cellValue = sqc_n2
                        Problem(4, row).Value = hFrmt(cellValue)
                    ElseIf i = 2 Then
                        Problem(3, row).Value = "Critical Value"
                        cellValue = sqc_c2
                        Problem(4, row).Value = hFrmt(cellValue)
                    ElseIf i = 3 Then
                        ' Producer's risk is the chance of rejecting at the AQL, 1 - Pa;
                        ' consumer's risk is the chance of accepting at the LTPD.
                        Problem(3, row).Value = "Actual Producer's risk"
                        cellValue = 1 - sqc_ans21
                        Problem(4, row).Value = hFrmt(cellValue)
                    ElseIf i = 4 Then
                        Problem(3, row).Value = "Actual Consumer's risk"
                        cellValue = sqc_ans22
                        Problem(4, row).Value = hFrmt(cellValue)
                    End If
                Case 2
                    Problem(0, row).Value = yrname(i)
                    If i <= 5 Then
                        Problem(1, row).Value = hFrmt(a(i, 1))
                    End If
                    If i = 1 Then
                        Problem(3, row).Value = "Sample Size"
                        ' Submodel 2 shows the rounded-up sample size and the critical sample mean
                        ' from the z calculation.
                        cellValue = sqc_n
                        Problem(4, row).Value = hFrmt(cellValue)
                    ElseIf i = 2 Then
                        Problem(3, row).Value = "Critical Value"
                        cellValue = sqc_c
                        Problem(4, row).Value = hFrmt(cellValue)
                    End If
                Case 3
                    Problem(0, row).Value = yrname(i)
                    If i <= 4 Then
                        Problem(1, row).Value = hFrmt(a(i, 1))
                    End If
                    If i = 3 Then
                        Problem(3, row).Value = "Actual Producer's risk"
                        ' Submodel 3 reports plan 1, which holds the user's n and c.
                        cellValue = 1 - sqc_ans1
                        Problem(4, row).Value = hFrmt(cellValue)
                    ElseIf i = 4 Then
                        Problem(3, row).Value = "Actual Consumer's risk"
                        cellValue = sqc_ans2
                        Problem(4, row).Value = hFrmt(cellValue)
                    End If
                Case 4, 6
                    Problem(0, row).Value = yrname(i)
                    If i <= nrows Then
                        ' Samples whose column-2 value lies outside sqc_aaa to sqc_z get fore
                        ' color 255 in that cell.
                        solClranswerbad = 255
                        If a(i, 2) > sqc_z Or a(i, 2) < sqc_aaa Then
                            ssRowCellForeColor(Problem, row, 2, solClranswerbad)
                        End If
                        Problem(1, row).Value = hFrmt(a(i, 1))
                        Problem(2, row).Value = hFrmt(a(i, 2))
                    End If
                    ' The summary fills rows 1 to 4 and 6 to 8 of columns 4 and 5; row 5 is left
                    ' as a gap.
                    If i = 1 Then
                        Problem(4, row).Value = "Total Defects"
                        Problem(5, row).Value = hFrmt(xtot)
                    ElseIf i = 2 Then
                        Problem(4, row).Value = "Total units sampled"
                        ' Total units is the number of rows times value1, the units per sample.
                        Problem(5, row).Value = hFrmt(nrows * value1)
                    ElseIf i = 3 Then
                        If submodel = 4 Then
                            Problem(4, row).Value = "Defect rate (pbar)"
                        Else
                            Problem(4, row).Value = "Defect rate (lambda)"
                            If Eldavex Then
                                Problem(4, row).Value = "Defect rate"
                            End If
                        End If
                        Problem(5, row).Value = hFrmt(pbar)
                    ElseIf i = 4 Then
                        If submodel = 4 Then
                            Problem(4, row).Value = "Std dev of proportions"
                            If value2 > 0 Then
                                Problem(4, row).Value = "Std dev of prop (based on spec)"
                            End If
                        Else
                            Problem(4, row).Value = "Std dev"
                        End If
                        Problem(5, row).Value = hFrmt(sigma)
                    ElseIf i = 6 Then
                        Problem(4, row).Value = "UCL (Upper control limit)"
                        Problem(5, row).Value = hFrmt(sqc_z)
                    ElseIf i = 7 Then
                        Problem(4, row).Value = "CL (Center line)"
                        ' The center line is recomputed as in the chart branch: value2 when given,
                        ' otherwise pbar.
                        mbar = CSng(pbar)
                        If value2 > 0 Then
                            mbar = value2
                        End If
                        Problem(5, row).Value = hFrmt(mbar)
                    ElseIf i = 8 Then
                        Problem(4, row).Value = " LCL (Lower Control Limit)"
                        Problem(5, row).Value = hFrmt(sqc_aaa)
                    End If
                Case 5
                    Problem(0, row).Value = yrname(i)
                    ' Sample rows show each row's mean and range or standard deviation; raw data
                    ' with resultsOptscale 1 leaves column 2 blank.
                    If i <= nrows Then
                        Problem(1, row).Value = hFrmt(a(i, jMean))
                        If minmaxtog = 2 And resultsOptscale = 1 Then
                            Problem(2, row).Value = ""
                        Else
                            Problem(2, row).Value = hFrmt(a(i, jRange))
                        End If
                    ElseIf i = nrows + 1 And nrows > 1 Then
                        If minmaxtog = 2 And resultsOptscale = 1 Then
                            Problem(0, row).Value = "Overall mean"
                            Problem(1, row).Value = hFrmt(sqcxBarBar)
                        Else
                            Problem(0, row).Value = "Averages"
                            Problem(1, row).Value = hFrmt(sqcxBarBar)
                            Problem(2, row).Value = hFrmt(sqcrBar)
                        End If
                    ElseIf i = nrows + 2 Then
                        If minmaxtog = 2 And resultsOptscale = 1 Then
                            Problem(0, row).Value = "Population standard deviation"
                            Problem(2, row).Value = hFrmt(value2)
                        End If
                    ElseIf i = nrows + 3 AndAlso (minmaxtog = 2 And resultsOptscale = 1) Then
                        Problem(0, row).Value = "Standard dev of sampling means"
                        Problem(2, row).Value = hFrmt(value2 / sqr(sqc_n))
                    End If
                    ' Column 5 reads the x-bar limits saved in sqc_z, pbar and sqc_aaa. Column 6,
                    ' shown only with resultsOptscale 0, reads xtop, xmid and xbot as the range
                    ' pass last set them.
                    If i = 1 Then
                        Problem(4, row).Value = "UCL (Upper control limit)"
                        Problem(5, row).Value = hFrmt(sqc_z)
                        If resultsOptscale = 0 Then
                            Problem(6, row).Value = hFrmt(xtop)
                        End If
                    ElseIf i = 2 Then
                        Problem(4, row).Value = "CL (Center line)"
                        Problem(5, row).Value = hFrmt(pbar)
                        If resultsOptscale = 0 Then
                            Problem(6, row).Value = hFrmt(xmid)
                        End If
                    ElseIf i = 3 Then
                        Problem(4, row).Value = " LCL (Lower Control Limit)"
                        Problem(5, row).Value = hFrmt(sqc_aaa)
                        If resultsOptscale = 0 Then
                            Problem(6, row).Value = hFrmt(xbot)
                        End If
                    End If
            End Select
        Next

    End Sub
End Module
