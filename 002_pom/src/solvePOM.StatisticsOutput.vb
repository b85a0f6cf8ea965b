' Builds the result grid output1.Problem for the statistics submodels, with a layout chosen by
' submodel and minmaxtog. Submodels 3, 4 and 5 compute binomial, Poisson and exponential results
' straight into the grid and return early. Submodels 0 and 1 derive helper columns and descriptive
' statistics from a(), put column totals in row nrows+1 and keep the results in module-level stat*
' fields. Submodel 2 finds normal-distribution cutoffs and tail probabilities through the
' NormalCumtab2 lookup. A final loop over the grid rows then writes labels and values, so the row
' count given to ssCreate decides which statistic rows appear at all.
Option Strict Off
Option Explicit On
Partial Module solvePOM
	
    ''' <summary>
    ''' Takes no arguments and returns nothing; it works only through module state, reading
    ''' submodel, minmaxtog, nrows, a, ycname and yrname and leaving its results in the grid and in
    ''' the stat* and statNorm* fields.
    ''' </summary>
    Public Sub slvStatOut()
        
        'This file just arranges the output returned from the static functions of solvePOM5
        
        Dim objSheet As DataGridView = output1.Problem
        Dim i As Integer
        dim j as integer
        Dim k As Integer
        Dim columnCounter As Integer
        Dim cellAlignment As Integer
        Dim sumrow As Object
        Dim tempvar_sq As Object
        Dim x As Object
        Dim Z_counter As Integer
        Dim Z_value As Object
        ' Single accumulator shared by the Poisson and binomial branches for their running
        ' cumulative column.
        Dim cumProb As Single
        Dim x1, fact2 As Object
        Dim lastrow As Object
        ' Each distribution branch re-dimensions this to (n, 2): column 1 holds the point
        ' probability, column 2 the running cumulative total, and column 0 is not used.
        Dim prob_table(1, 1) As Single
        Dim D0, P0 As Object
        Dim D1 As Double
        Dim R0 As Integer
        Dim sumr As Object
        Dim step10 As Object
        Dim countstep2 As Object
        Dim prec As Double
        Dim whole As Boolean
        Dim countsum As Object
        ' Stays True, so the median step's "whole = Finished" test reduces to checking that whole
        ' is True.
        Dim Finished As Boolean = True
        ' Sized nrows+1 so that the sorted copy can use indexes 1 to nrows, the same ones the
        ' a(i,1) loops use; slot 0 stays empty.
        statSort = New Object(nrows) {}

        Select Case submodel
            Case 5
                Dim Timeval, lamval As Single
                Dim t_lambdatime As Double
                ' Exponential case: the rate comes from a(1,1) and the time from a(2,1), and the
                ' answer is 1-exp(-rate*time); for example rate 0.5 and time 2 give 1-e^-1, about
                ' 0.632.
                lamval = a(1, 1)
                Timeval = a(2, 1)
                t_lambdatime = 1 - Math.Exp(-lamval * Timeval)
                ssCreate(objSheet, 1, 2)
                ssSetGridSizes(objSheet, 1, 0, 0)
                ssAllowInput(objSheet, 0)
                objSheet.Columns(0).Name = "t"
                objSheet.Columns(1).Name = "P(X<=t)"
                ' i has not been assigned yet, so it is 0 and both values land in the grid's only
                ' row.
                objSheet(0, i).Value = a(2, 1)
                objSheet(1, i).Value = hFrmt(CSng(t_lambdatime))
                ' Leaving here skips the shared row-filling loop at the end, which has no layout
                ' for this case.
                Exit Sub

            Case 4
                Dim lambdap As Single, ptemp As Integer
                Dim timesmean As Integer
                ' Poisson case: the mean comes from a(1,1) and the count to highlight from a(2,1).
                lambdap = a(1, 1)
                timesmean = a(2, 1)
                ptemp = timesmean
                cumProb = 0
                ' The table covers counts 0 to 20, or up to the highlighted count when that is
                ' larger, so its row always exists; a count of 25 gives 26 rows.
                nend = 20
                If ptemp > 20 Then
                    nend = ptemp
                End If
                ReDim prob_table(nend,2)
                For x = 0 To nend
                    Try
                        ' The inner loop rewrites the same cell on every pass, so only the last
                        ' pass (j = x) counts and yields P(x) = P(x-1)*mean/x starting from P(0) =
                        ' e^-mean. For x = 0 the loop does not run. With mean 2: P(0) is about
                        ' 0.1353, P(1) about 0.2707 and P(2) about 0.2707.
                        prob_table(x, 1) = Math.Exp(-lambdap)
                        For j = 1 To x
                            prob_table(x, 1) = prob_table(x - 1, 1) * lambdap / j
                        Next
                        cumProb = cumProb + prob_table(x, 1)
                        prob_table(x, 2) = cumProb
                    Catch
                        ' On any exception the failing x is shown in a message box and the method
                        ' returns before the grid is built.
                        MsgBox(x)
                        Return
                    End Try
                Next
                ssCreate(objSheet, nend + 1, 3)
                ssSetGridSizes(objSheet, 1, 0, 0)
                ssAllowInput(objSheet, 0)
                objSheet.Columns(0).Name = "X"
                objSheet.Columns(1).Name = "P(X)"
                objSheet.Columns(2).Name = "Cumulative Probability"
                For i = 0 To nend
                    objSheet(0, i).Value = i
                    objSheet(1, i).Value = hFrmt(prob_table(i, 1))
                    objSheet(2, i).Value = hFrmt(prob_table(i, 2))
                    ' Only the row whose count equals the value read from a(2,1) gets the answer
                    ' colour, on all three cells.
                    If i = ptemp Then
                        ssRowCellForeColor(objSheet, i, 0,solClranswer)
                        ssRowCellForeColor(objSheet, i, 1,solClranswer)
                        ssRowCellForeColor(objSheet, i, 2,solClranswer)
                    End If
                Next
                Exit Sub
                    
            Case 3 'binomial distribution
                Dim npbinom, kpbinom As Single
                Dim qbinom As Single
                Dim prob_binom As Double
                Dim k3 As Single
                ' Binomial case: n comes from a(1,1), the highlighted r from a(2,1) and the
                ' success probability p from a(3,1).
                npbinom = a(1, 1)
                kpbinom = a(2, 1)
                qbinom = a(3, 1)
                prob_binom = CDbl(NChooseK(npbinom, kpbinom)) * (qbinom ^ kpbinom) * ((1 - qbinom) ^ (npbinom - kpbinom))
                ReDim prob_table(npbinom,2)
                cumProb = 0
                ' Each row r holds C(n,r)*p^r*(1-p)^(n-r) plus the running sum. With n = 2 and p =
                ' 0.5 the rows are 0.25, 0.5 and 0.25, with cumulative values 0.25, 0.75 and 1.
                For k3 = 0 To npbinom
                    prob_table(k3, 1) = CDbl(NChooseK(npbinom, k3)) * (qbinom ^ k3) * ((1 - qbinom) ^ (npbinom - k3))
                    cumProb = cumProb + prob_table(k3, 1)
                    prob_table(k3, 2) = cumProb
                Next

                ' The grid has n+1 rows for r = 0..n, and row r = k is coloured as the answer.
                ssCreate(objSheet, npbinom + 1, 3)
                ssSetGridSizes(objSheet, 1, 0, 0)
                ssAllowInput(objSheet, 0)

                objSheet.Columns(0).Name = "r"
                objSheet.Columns(1).Name = "P(r)"
                objSheet.Columns(2).Name = "Cumulative Probability"

                For j = 0 To npbinom
                    objSheet(0, j).Value = j
                    objSheet(1, j).Value = hFrmt(prob_table(j, 1))
                    objSheet(2, j).Value = hFrmt(prob_table(j, 2))
                    If j = kpbinom Then
                        ssRowCellForeColor(objSheet, j, 0,solClranswer)
                        ssRowCellForeColor(objSheet, j, 1,solClranswer)
                        ssRowCellForeColor(objSheet, j, 2,solClranswer)
                    End If
                Next
                Exit Sub


            ' Descriptive statistics. minmaxtog 1 treats column 1 as a raw list. Modes 2 and 3
            ' treat column 1 as values and column 2 as their weights.
            Case 0, 1
                ' Cleared here so that only the all-zero check further down can set it; the final
                ' loop blanks column 1 when it is set.
                tableAllZeroes = False
                Select Case minmaxtog
                    Case 1 ' no tables
                        ' The column 1 sum goes into a(nrows+1,1) for the Totals row, and the mean
                        ' is sum/nrows.
                        x1 = 0
                        For i = 1 To nrows
                            x1 = x1 + a(i, 1)

                        Next
                        statev = x1 / nrows

                        a(nrows + 1, 1) = x1
                        ' statSort is sorted ascending by exchange. After pass i, position i holds
                        ' the smallest remaining value. a(i,1) keeps the order in which the values
                        ' were entered.
                        For i = 1 To nrows
                            statSort(i) = a(i, 1)
                        Next
                        For i = 1 To nrows - 1
                            For j = i + 1 To nrows
                                If statSort(j) < statSort(i) Then
                                    sumrow = statSort(j)
                                    statSort(j) = statSort(i)
                                    statSort(i) = sumrow
                                End If
                            Next
                        Next
                        ' After sorting, the minimum and maximum are simply the two ends of
                        ' statSort.
                        statmin = statSort(1)
                        statMax = statSort(nrows)
                        statRange = statMax - statmin

                        ' With an odd count the median is the middle element, e.g. nrows 5 uses
                        ' statSort(3). With an even count the two middle elements are averaged,
                        ' e.g. nrows 4 uses (statSort(2)+statSort(3))/2.
                        If nrows Mod 2 = 1 Then
                            statMedian = statSort((nrows) \ 2 + 1)
                        Else
                            statMedian = (statSort(nrows \ 2) + statSort((nrows) \ 2 + 1)) / 2
                        End If


                        ' The loop scans runs of equal sorted values. For 1,2,2,3,3 the run of 2s
                        ' reaches count 2, which beats the maximum of 1, so the mode becomes 2.
                        ' The run of 3s then ties at 2 and resets the mode to -9876, which the
                        ' final loop reports as more than one mode. If all values are distinct,
                        ' the mode also stays -9876.
                        statMode = -9876 'in case there is no mode
                        statModeCount = 1
                        statModeMaxCount = 1
                        For i = 2 To nrows
                            If statSort(i) = statSort(i - 1) Then
                                statModeCount = statModeCount + 1
                                If statModeCount = statModeMaxCount Then
                                    statMode = -9876
                                ElseIf statModeCount > statModeMaxCount Then
                                    statModeMaxCount = statModeCount
                                    statMode = statSort(i)
                                End If
                            Else
                                statModeCount = 1
                            End If

                        Next

                        ' Column 2 receives the deviations from the mean. Their running sum is
                        ' overwritten below, and the total cell is set to -9876 so the Totals row
                        ' leaves it blank.
                        j = 2
                        ycname(j) = "(xi-xbar)"
                        tempvar_sq = 0
                        For i = 1 To nrows
                            a(i, j) = a(i, 1) - statev
                            tempvar_sq = tempvar_sq + a(i, j)
                        Next
                        a(nrows + 1, j) = -9876


                        ' Column 3 receives the squared deviations, and their sum of squares
                        ' becomes the column total shown in the Totals row.
                        j = 3
                        ycname(j) = "(xi-xbar)^2"
                        tempvar_sq = 0
                        For i = 1 To nrows
                            a(i, j) = a(i, j - 1) ^ 2
                            tempvar_sq = tempvar_sq + a(i, j)
                        Next
                        a(nrows + 1, j) = tempvar_sq

                        ' The population variance divides the sum of squares by nrows and the
                        ' sample variance divides it by nrows-1. For 1, 2, 3 the mean is 2, the
                        ' sum of squares is 2, the population variance is about 0.667 and the
                        ' sample variance is 1.
                        statPopVar = tempvar_sq / nrows
                        statPopStdDev = sqr(statPopVar)

                        statSampVar = tempvar_sq / (nrows - 1)
                        statSampStdDev = sqr(statSampVar)

                        ' nrows+13 rows hold the data rows, Totals, a blank row, the Statistics
                        ' heading and ten statistic rows ending at Range. Column 5 holds the
                        ' sorted copy.
                        ssCreate(objSheet, nrows + 13, 6)
                        ycname(4) = ""
                        ycname(5) = "Sorted data"

                        For j = 1 To 5
                            objSheet.Columns(j).Name = ycname(j)
                        Next

                        ssSetGridSizes(objSheet, 1, 0, 0)
                        ssAllowInput(objSheet, 0)

                        ' Each statAlternate row holds the value, the column 2 entry (the
                        ' deviation in this mode), the value squared, and the product of the
                        ' column 2 entry and the square. statAltSum totals the last of these.
                        ReDim statAlternate(nrows + 2, 4)
                        statAltSum = 0
                        For i = 1 To nrows
                            statAlternate(i, 1) = a(i, 1)
                            statAlternate(i, 2) = a(i, 2)
                            statAlternate(i, 3) = statAlternate(i, 1) * statAlternate(i, 1)
                            statAlternate(i, 4) = statAlternate(i, 2) * statAlternate(i, 3)
                            statAltSum = statAltSum + statAlternate(i, 4)
                        Next

                      
                    ' Weighted table modes: column 1 holds the values, column 2 their weights or
                    ' frequencies, and column 3 is rebuilt below.
                    Case 2, 3 ' tables needed
                        ycname(3) = "Probability"
                        ' The value column's total is blanked, and the column 2 total becomes
                        ' totfreq.
                        a(nrows + 1, 1) = -9876
                        totfreq = 0
                        For i = 1 To nrows
                            totfreq = totfreq + a(i, 2)
                        Next

                        a(nrows + 1, 2) = totfreq
                        sumr = 0
                        ' Column 3 is each weight divided by totfreq, so its total in a(nrows+1,3)
                        ' comes to 1 apart from rounding. Weights 1, 1, 2 give 0.25, 0.25 and 0.5.
                        For i = 1 To nrows
                            a(i, 3) = a(i, 2) / totfreq
                            sumr = sumr + a(i, 3)
                        Next

                        a(nrows + 1, 3) = sumr

                        ' The weight total is kept in module state as statTotfreq alongside the
                        ' other stat* results.
                        statTotfreq = totfreq
                        'we won't need lbound at all unless it is a sample mode, so that is when the extra code
                        'for median and so forth is needed
                        'to compute for other values, right now all we do is x*f


                        If minmaxtog = 3 Then 'sample mode
                            ' Same statAlternate layout as the raw-list branch, but here column 2
                            ' is the weight, so column 4 is weight times value squared.
                            ReDim statAlternate(nrows + 2, 4)
                            statAltSum = 0
                            For i = 1 To nrows
                                statAlternate(i, 1) = a(i, 1)
                                statAlternate(i, 2) = a(i, 2)
                                statAlternate(i, 3) = statAlternate(i, 1) * statAlternate(i, 1)
                                statAlternate(i, 4) = statAlternate(i, 2) * statAlternate(i, 3)
                                statAltSum = statAltSum + statAlternate(i, 4)
                            Next
                            ' Column 4 is the running sum of column 3, which is the cumulative
                            ' probability up to each row in the order entered.
                            j = 4
                            ycname(j) = "Cum Prob, Pr(X <= k)"
                            fact2 = 0
                            For i = 1 To nrows
                                fact2 = fact2 + a(i, j - 1)
                                a(i, j) = fact2
                            Next
                            a(nrows + 1, j) = -9876


                            ' Column 5 is value times probability. Its sum is the mean mu, which
                            ' is stored in statev and used by column 6.
                            j = 5
                            ycname(j) = "Value*Prob, k*Pr(X = k)"
                            statev = 0
                            For i = 1 To nrows
                                a(i, j) = a(i, 3) * a(i, 1)
                                statev = statev + a(i, j)

                            Next
                            a(nrows + 1, j) = statev


                            ' Columns 6 and 7 hold the deviation from mu and its square. Their
                            ' totals are set to -9876, so the Totals row shows them blank.
                            j = 6
                            ycname(j) = "k-mu"
                            tempvar_sq = 0
                            For i = 1 To nrows
                                a(i, j) = a(i, 1) - statev
                                tempvar_sq = tempvar_sq + a(i, j)
                            Next
                            a(nrows + 1, j) = -9876


                            j = 7
                            ycname(j) = "(k-mu)^2"
                            tempvar_sq = 0
                            For i = 1 To nrows
                                a(i, j) = a(i, j - 1) ^ 2
                                tempvar_sq = tempvar_sq + a(i, j)
                            Next
                            a(nrows + 1, j) = -9876

                            ' Column 8 weights each squared deviation by its probability, and its
                            ' total is the variance; a(nrows+2,8) keeps the square root. For
                            ' values 0 and 1 at 0.5 each: mu is 0.5, each column 8 cell is 0.125,
                            ' the variance is 0.25 and the standard deviation 0.5.
                            j = 8
                            ycname(j) = "(k-mu)^2 * Pr(X = k)"
                            tempvar_sq = 0
                            For i = 1 To nrows
                                a(i, j) = a(i, j - 1) * a(i, 3)
                                tempvar_sq = tempvar_sq + a(i, j)
                            Next
                            a(nrows + 1, j) = tempvar_sq
                            a(nrows + 2, 8) = sqr(a(nrows + 1, 8))
                            statPopVar = tempvar_sq
                            statPopStdDev = sqr(statPopVar)

                            ' Sample statistics are marked -9876. The nrows+6 row grid built next
                            ' ends at the standard deviation row, so the sample rows are never
                            ' drawn.
                            statSampStdDev = -9876
                            statSampVar = -9876

                            ssCreate(objSheet, nrows + 6, 9)

                        Else

                            ' Row nrows+2 is filled with -9876 in columns 1 to 8.
                            For i = 1 To 8
                                a(nrows + 2, i) = -9876
                            Next


                            ' Only the header of column 3 changes here; its values are the ratios
                            ' computed above.
                            j = 3
                            ycname(j) = "Percent"

                            ' Column 4 accumulates column 3 row by row in the order entered.
                            j = 4
                            ycname(j) = "Cumulative Percent"
                            fact2 = 0
                            For i = 1 To nrows
                                fact2 = fact2 + a(i, j - 1)
                                a(i, j) = fact2
                            Next

                            ' Column 5 is value times weight, and its total feeds the weighted
                            ' mean statev = total/totfreq. Values 1, 2, 3 with weights 1, 1, 2
                            ' give 1+2+6 = 9 and a mean of 2.25.
                            j = 5
                            ycname(j) = "Val * Freq, xi * fi"
                            statev = 0
                            For i = 1 To nrows
                                a(i, j) = a(i, 2) * a(i, 1)
                                statev = statev + a(i, j)
                            Next

                            a(nrows + 1, j) = statev
                            statev = statev / totfreq

                            ' Columns 6 and 7 hold deviations from the weighted mean and their
                            ' squares, and their totals are blanked with -9876.
                            j = 6
                            ycname(j) = "xi-xbar"
                            tempvar_sq = 0
                            For i = 1 To nrows
                                a(i, j) = a(i, 1) - statev
                                tempvar_sq = tempvar_sq + a(i, j)
                            Next
                            a(nrows + 1, j) = -9876


                            j = 7
                            ycname(j) = "(xi-xbar)^2"
                            tempvar_sq = 0
                            For i = 1 To nrows
                                a(i, j) = a(i, j - 1) ^ 2
                                tempvar_sq = tempvar_sq + a(i, j)
                            Next
                            a(nrows + 1, j) = -9876

                            ' Column 8 multiplies each squared deviation by its weight. In the 1,
                            ' 2, 3 example with weights 1, 1, 2 this gives 1.5625+0.0625+1.125 =
                            ' 2.75, a population variance of 2.75/4 = 0.6875 and a sample variance
                            ' of 2.75/3, about 0.917.
                            j = 8
                            ycname(j) = "(xi-xbar)^2*fi"
                            tempvar_sq = 0
                            For i = 1 To nrows
                                a(i, j) = a(i, j - 1) * a(i, 2)
                                tempvar_sq = tempvar_sq + a(i, j)
                            Next
                            a(nrows + 1, j) = tempvar_sq

                            statPopVar = tempvar_sq / totfreq
                            statPopStdDev = sqr(statPopVar)

                            statSampVar = tempvar_sq / (totfreq - 1)
                            statSampStdDev = sqr(statSampVar)


                            ' nPrec flags rows already used by the median scan below; every flag
                            ' starts at 0.
                            ReDim nPrec(nrows)


                            ' countsum totals the weights. whole is set False by any weight that
                            ' Fix would change, that is, any weight with a fractional part.
                            countsum = 0
                            For i = 1 To nrows
                                prec =a(i, 2) 
                                if fix(prec)<>prec then
                                    whole = false
                                end if
                                
                                countsum = countsum + a(i, 2)
                                nPrec(i) = 0
                            Next

                            'compute the median
                            If Not whole Then
                                ' loc_median is the count the median must reach. Without whole
                                ' weights it is countsum/2 and may be fractional. With whole
                                ' weights it is the integer half, rounded up for odd totals: 7
                                ' gives 4 and 8 gives 4.
                                loc_median = countsum / 2
                            ElseIf whole = Finished Then
                                If countsum Mod 2 = 0 Then
                                    loc_median = countsum \ 2
                                Else
                                    loc_median = countsum \ 2 + 1
                                End If
                            End If
                            ' tempvar_sq is reused as the running weight. countstep2 stays Nothing
                            ' until an even total lands exactly on loc_median.
                            tempvar_sq = 0
                            countstep2 = Nothing
                            ' Each pass picks the smallest value among rows not yet flagged that
                            ' have positive weight, flags it and adds its weight. The loop depends
                            ' on the running weight reaching loc_median before those rows run out.
                            Do
                                statmin = 1.0E+30
                                For i = 1 To nrows
                                    If nPrec(i) = 0 And a(i, 1) < statmin And a(i, 2) > 0 Then

                                        statmin = a(i, 1)
                                        loc_minr = i
                                    End If
                                Next
                                nPrec(loc_minr) = 1

                                tempvar_sq = tempvar_sq + a(loc_minr, 2)
                                ' Trace for values 1, 2, 3 with weights 1, 1, 2 and loc_median 2:
                                ' after 1 the total is 1, below target. After 2 the total hits 2
                                ' exactly with an even countsum, so countstep2 becomes 2. After 3
                                ' the total is 4, and the final branch gives (3+2)/2 = 2.5.
                                If tempvar_sq < loc_median Then

                                ElseIf (tempvar_sq >= loc_median And countsum Mod 2 > 0) Or (tempvar_sq > loc_median And countstep2 Is Nothing) Then
                                    ' An odd total stops at the first value whose running weight
                                    ' reaches the target. An even total stops here only when it
                                    ' overshoots without an earlier exact hit.
                                    statMedian = a(loc_minr, 1)
                                    Exit Do
                                ElseIf tempvar_sq = loc_median And countsum Mod 2 = 0 Then
                                    countstep2 = a(loc_minr, 1)

                                Else
                                    If tempvar_sq > loc_median And countsum Mod 2 = 0 Then
                                        statMedian = (a(loc_minr, 1) + countstep2) / 2
                                    End If
                                    Exit Do
                                End If
    
                            Loop
    
                            ' Minimum and maximum scan column 1 over every row, including rows
                            ' whose weight is zero.
                            statMax = -1.0E+30
                            statmin = 1.0E+30
                            For i = 1 To nrows
                                If a(i, 1) > statMax Then
                                    statMax = a(i, 1)
                                End If
                                If a(i, 1) < statmin Then
                                    statmin = a(i, 1)
                                End If
                            Next
                            statRange = statMax - statmin


                            ' The nrows+10 rows end at sample standard deviation, so Minimum,
                            ' Maximum and Range have no rows in this mode. The hidden column 4 is
                            ' the cumulative column.
                            ssCreate(objSheet, nrows + 10, 9)
                            objSheet.Columns(4).Visible = False

                            a(nrows + 1, 1) = -9876
                            'see if everything is zero here
                            For i = 1 To nrows
                                ' The loop exits at the first nonzero value. If column 1 is all
                                ' zero, i ends at nrows+1.
                                If a(i, 1) <> 0 Then Exit For
                            Next
                            If i > nrows Then
                                ' In the all-zero case the grid is rebuilt with nrows+4 rows
                                ' ending at the Mean row, columns 4 to 8 are hidden, and the mean
                                ' becomes the average weight per row: 3 rows totalling 12 give 4.
                                ssCreate(objSheet, nrows + 4, 9)
                                For i = 4 To 8
                                    objSheet.Columns(i).Visible = False
                                Next
                                tableAllZeroes = True
                                ycname(1) = ""

                                statev = totfreq / nrows
                            End If

                        End If
                        
                        ' The grid settings and column headers from here on apply to both weighted
                        ' modes.
                        ssSetGridSizes(objSheet, 0.85, 0, 0)
                        ssAllowInput(objSheet, 0)
                        ' With a weight total of 1, column 3 would repeat column 2, so it is
                        ' hidden.
                        If totfreq = 1 Then
                            objSheet.Columns(3).Visible = False
                        End If
                        ' Headers 0 to 8 come from ycname, and the columns after 2 get the
                        ' secondary answer colour.
                        For j = 0 To 8
                            objSheet.Columns(j).Name = ycname(j)
                            If j > 2 Then
                                ssColumnforeColor(objSheet,j, solClranswer2)
                            End If
                        Next
                End Select
                    
                          
            ' The normal distribution (submodel 2) builds nothing in this Select; it is handled in
            ' the next one.
            case else
                'the normal distribution we handle differently because
                'there may be two different results
            End Select

        ' Only submodel 2 does anything in this Select. Submodels 0 and 1 arrive at the final loop
        ' with their grid already built.
        Select Case submodel
            Case 2 'normal distribution
                computeNormaldist()
                Dim Zvalue_left, Z_value_right, mu, sigma, valeft, valright, leftside, rightside, normprob, ProbLeft, ProbRight As Object
                ' The values ±2.0E+30 mark an open end. A side whose cutoff is never computed
                ' keeps them in valueL/valueR and in the statNorm* fields.
                Zvalue_left = -2.0E+30
                valueL = Zvalue_left
                Z_value_right = 2.0E+30
                valueR = Z_value_right
                mu = a(1, 1)
                sigma = a(2, 1)
                prob_center = ""
                lastrow = 8
                ' With minmaxtog 2 the cutoffs are given and probabilities are found. optscale0
                ' means one cutoff, in a(3,1); otherwise two cutoffs, in a(3,1) and a(4,1).
                If minmaxtog = 2 Then 'confidence interval
                    If results.optscale0.Checked Then
                        D1 = a(3, 1)
                        ' A single cutoff above the mean is treated as a right cutoff, and its z
                        ' is (D1-mu)/sigma.
                        If D1 > mu Then
                            valright = D1
                            valueR = valright
                            rightside = (valright - mu) / sigma
                            Z_value_right = rightside
                            ' The table index is 1000*z+4000, rounded when stored in the Integer.
                            ' Below 0 the probability is taken as 0 and above 8000 as 1, so the
                            ' lookup spans z from -4 to 4 in steps of 0.001. For example, mean
                            ' 100, sigma 15 and cutoff 115 give z 1 and R0 5000.
                            R0 = 1000 * rightside + 4000
                            If R0 < 0 Then
                                normprob = 0
                            ElseIf R0 > 8000 Then
                                normprob = 1
                            Else
                                normprob = (NormalCumtab2(R0))
                            End If
                            ' The right tail is the complement of the lookup, and the centre shows
                            ' the same area as the left.
                            prob_right = probform(1 - normprob)
                            prob_left = probform(normprob)
                            prob_center = probform(normprob)
                        Else
                            ' A cutoff at or below the mean becomes the left cutoff. prob_right is
                            ' left empty, which makes the final loop show the centre value in its
                            ' place.
                            valeft = D1
                            valueL = valeft
                            leftside = (valeft - mu) / sigma
                            Zvalue_left = leftside
                            R0 = 1000 * leftside + 4000
                            If R0 < 0 Then
                                normprob = 0
                            ElseIf R0 > 8000 Then
                                normprob = 1
                            Else
                                normprob = (NormalCumtab2(R0))
                            End If
                            prob_right = ""
                            prob_left = probform(normprob)
                            prob_center = probform(1 - normprob)
                        End If
                    Else
                        ' Two cutoffs need one more output row, so lastrow becomes 9.
                        lastrow = 9
                        valeft = a(3, 1)
                        valright = a(4, 1)
                        ' If the cutoffs arrive out of order they are swapped after a message, so
                        ' the left one is never greater than the right.
                        If valeft > valright Then
                            MsgBox("Left cutoff is greater than right cutoff. They will be switched.")
                            valeft = a(4, 1)
                            valright = a(3, 1)
                        End If

                        valueL = valeft
                        leftside = (valeft - mu) / sigma
                        Zvalue_left = leftside
                        R0 = 1000 * leftside + 4000
                        If R0 < 0 Then
                            normprob = 0
                        ElseIf R0 > 8000 Then
                            normprob = 1
                        Else
                            normprob = (NormalCumtab2(R0))
                        End If
                        ProbLeft = normprob
                        prob_left = probform(normprob)

                        valueR = valright
                        rightside = (valright - mu) / sigma
                        Z_value_right = rightside
                        R0 = 1000 * rightside + 4000
                        If R0 < 0 Then
                            normprob = 0
                        ElseIf R0 > 8000 Then
                            normprob = 1
                        Else
                            normprob = (NormalCumtab2(R0))
                        End If
                        ' The right tail lies above the right cutoff, and the centre is what
                        ' remains after both tails: tails of 0.1 and 0.2 leave 0.7.
                        ProbRight = 1 - normprob
                        prob_right = probform(ProbRight)
                        prob_center = probform(1 - ProbRight - ProbLeft)

                    End If
                    
                Else ' left side, right side, etc.
                    ' When minmaxtog is not 2, a(3,1) is an area, and the cutoffs are found from
                    ' it by inverse lookup.
                    D0 = a(3, 1)
                    If results.optscale0.Checked Then
                        'will automatically compute the upper limit
                        lastrow = 7

                        ' One tail: the target cumulative value is P0 = 1-D0. The scan starts at
                        ' table index 1 and steps up until the entry reaches P0.
                        P0 = 1 - D0
                        Z_counter = -3999
                        Do While NormalCumtab2(Z_counter + 4000) < P0
                            Z_counter = Z_counter + 1
                        Loop

                        Z_value = Z_counter / 1000
                        ' step10 is the fraction of the gap between entries Z_counter-1 and
                        ' Z_counter that P0 covers. The z is then interpolated, so a stop at 1645
                        ' with P0 halfway gives 1.6445.
                        step10 = (P0 - NormalCumtab2(Z_counter + 3999)) / (NormalCumtab2(Z_counter + 4000) - NormalCumtab2(Z_counter + 3999))
                        Z_value = (Z_counter - 1) / 1000 + step10 * 0.001

                        ' The value that remains in valueR is mu+sigma*z, and valueL holds the
                        ' same number.
                        valueL = mu + sigma * Z_value
                        valueR = mu - sigma * Z_value
                        valueR = mu + sigma * Z_value
                        Z_value_right = Z_value

                        prob_left = probform(1 - D0)
                        prob_right = probform(D0)

                        ' A negative z moves the cutoff to the left side, and the right side goes
                        ' back to the open-end mark.
                        If Z_value_right < 0 Then
                            Zvalue_left = Z_value
                            Z_value_right = 2.0E+30
                            valueL = valueR
                            valueR = 2.0E+30
                        End If
                        ' The centre shows the larger of D0 and 1-D0.
                        If P0 > 1 / 2 Then
                            prob_center = probform(1 - D0)
                        Else
                            prob_center = probform(D0)
                        End If
                    Else 'compute upper and lower values based on total area
                        ' Two tails: D0 is the central area and each tail gets (1-D0)/2, so 0.95
                        ' gives 0.025. z is taken as Z_counter/1000 without interpolation and is
                        ' negative below the midpoint. valueL lies below the mean, and valueR
                        ' mirrors it above.
                        P0 = (1 - D0) / 2
                        Z_counter = -3999

                        Do While NormalCumtab2(Z_counter + 4000) < P0
                            Z_counter = Z_counter + 1
                        Loop
                        Z_value = (Z_counter + 4000) / 1000
                        Z_value = Z_counter / 1000

                        valueL = mu + sigma * Z_value
                        valueR = mu - sigma * Z_value
                        Zvalue_left = Z_value
                        Z_value_right = -Z_value
                        prob_left = probform((1 - D0) / 2)
                        prob_right = prob_left
                        prob_center = probform(D0)

                    End If
                End If
                ' These copies keep the normal results in module state after the method ends.
                statNormMean = mu
                statNormSD = sigma
                statNormZL = Zvalue_left
                statNormZR = Z_value_right
                statNormValueL = valueL
                statNormValueR = valueR
                ' lastrow is 7 for a one-tail inverse, 8 by default and 9 for two given cutoffs.
                ' The final loop visits only these rows.
                ssCreate(objSheet,lastrow,2)
                objSheet.Columns(0).Name = ycname(0)
                objSheet.Columns(1).Name = ycname(1)
                ssSetGridSizes(objSheet, 1, 0, 0)
                ' Copying the width from dataform's first column lines this grid's label column up
                ' with the data grid.
                objSheet.Columns(0).Width = dataform.Problem.Columns(0).Width   'this lays it over the data
                ssAllowInput(objSheet, 0)

        End Select


        ' j is the one-based row number, so grid row i pairs with data row j = i+1.
        For i = 0 To objSheet.RowCount - 1
            j = i + 1
            Select Case submodel

                ' Fixed normal layout: rows 1 to 3 echo mean, standard deviation and a(3,1); row 4
                ' echoes a(4,1) only for two given cutoffs; row 5 is blank; row 6 is the heading;
                ' rows 7 to 9 hold the answers.
                Case 2 'normal dest
                    Select j
                        Case 1
                            objSheet(0, i).Value = "Mean"
                            objSheet(1, i).Value = a(1, 1)

                        Case 2
                            objSheet(0, i).Value = "Standard deviation"
                            objSheet(1, i).Value = a(2, 1)

                        Case 3
                            objSheet(0, i).Value = yrname(3)
                            objSheet(1, i).Value = a(3, 1)

                        Case 4
                            If minmaxtog = 2 And results.optscale1.Checked Then
                                objSheet(0, i).Value = yrname(4)
                                objSheet(1, i).Value = a(4, 1)
                            End If

                        Case 5 ' answer

                        Case 6
                            objSheet(0, i).Value = "Results"
                            ssRowCellForeColor(objSheet,i,0, solClranswer)

                        ' With minmaxtog 1 row 7 shows the computed cutoff valueL; in any other
                        ' mode it shows the left probability.
                        Case 7
                            If minmaxtog = 1 Then
                                If results.optscale0.Checked Then
                                    objSheet(0, i).Value = "Cutoff"
                                    ssRowCellForeColor(objSheet, i, 1,solClranswer)
                                    objSheet(1, i).Value = hFrmt(valueL)
                                Else
                                    objSheet(0, i).Value = "Left cutoff"
                                    ssRowCellForeColor(objSheet, i, 1,solClranswer)
                                    objSheet(1, i).Value = hFrmt(valueL)
                                End If
                            Else
                                If results.optscale0.Checked Then
                                    objSheet(0, i).Value = "Probability to the left of the tail"
                                    ssRowCellForeColor(objSheet,i,1,solClranswer)
                                    objSheet(1, i).Value = prob_left
                                Else
                                    objSheet(0, i).Value = "Probability to the left of the tail"
                                    ssRowCellForeColor(objSheet,i,1,solClranswer)
                                    objSheet(1, i).Value = prob_left
                                End If
                            End If


                        ' With one computed cutoff, row 8 falls outside the 7-row grid, so that
                        ' branch writes nothing.
                        Case 8
                            If minmaxtog = 1 Then
                                If results.optscale0.Checked Then

                                Else
                                    objSheet(0, i).Value = "Right cutoff"
                                    ssRowCellForeColor(objSheet,i,1,solClranswer)
                                    objSheet(1, i).Value = hFrmt(valueR)
                                End If
                            Else
                                If results.optscale0.Checked Then
                                    objSheet(0, i).Value = "Probability to the right of the cutoff"
                                    ssRowCellForeColor(objSheet,i,1,solClranswer)
                                    ' An empty prob_right means a left cutoff was given. The
                                    ' centre then holds 1 minus the left area, which is the area
                                    ' to the right of that cutoff.
                                    objSheet(1, i).Value = If(prob_right <> "", prob_right, prob_center)

                                Else
                                    objSheet(0, i).Value = "Probability in the center"
                                    ssRowCellForeColor(objSheet,i,1,solClranswer)
                                    objSheet(1, i).Value = prob_center
                                    
                                End If
                            End If

                        ' Row 9 exists only in the 9-row grid for two given cutoffs.
                        Case 9
                            If minmaxtog = 2 And results.optScale1.Checked Then
                                objSheet(0, i).Value = "Probability to the right of the tail"
                                ssRowCellForeColor(objSheet,i,1, solClranswer)
                                objSheet(1, i).Value = prob_right
                            End If
                    End Select
                        
                ' Descriptive statistics: raw lists fill columns 1 to 3 and colour from column 2;
                ' tables fill columns 1 to 8 and colour from column 3.
                Case Else
                    If minmaxtog = 1 Then
                        columnCounter = 3
                    Else
                        columnCounter = 8
                    End If

                    If minmaxtog = 1 Then
                        cellAlignment = 2
                    Else
                        cellAlignment = 3
                    End If

                    ' In a raw list, column 5 shows the sorted value at the same position, while
                    ' column 1 keeps the order entered.
                    If j <= nrows Then
                        objSheet(0, i).Value = yrname(j)
                        For k = 1 To columnCounter
                            objSheet(k, i).Value = hFrmt(a(j, k))
                            If k >= cellAlignment Then
                                ssRowCellForeColor(objSheet, i, k,solClranswer2)
                            End If
                        Next

                        ' In the all-zero case the zero values are replaced by empty cells.
                        If tableAllZeroes Then
                            objSheet(1, i).Value = ""
                        End If
                        If minmaxtog = 1 Then
                            objSheet(5, i).Value = statSort(j)
                        End If
                    ElseIf j = nrows + 1 Then
                        ' Totals row: cells marked -9876 are left empty. Column 2 is recoloured
                        ' with the secondary colour after the answer colour.
                        objSheet(0, i).Value = "Totals"
                        For k = 1 To columnCounter
                            If a(j, k) <> -9876 Then
                                objSheet(k, i).Value = hFrmt(a(j, k))
                            End If
                            ssRowCellForeColor(objSheet, i, k,solClranswer)
                            If k = 2 Then
                                ssRowCellForeColor(objSheet, i, k, solClranswer2)
                            End If
                        Next
                        'since this should always be the total frequency, it is in the right color
                        If objSheet.ColumnCount >= 8 Then
                            ' Only the weighted grids have an eighth column to colour.
                            ssRowCellForeColor(objSheet,i,7,solClranswer)
                        End If
                    ElseIf j = nrows + 3 Then
                        ' Row nrows+2 gets nothing and so stays blank; row nrows+3 is the heading.
                        objSheet(0, i).Value = "Statistics"
                        ssRowCellForeColor(objSheet,i,0,solClranswer)
                    ElseIf j = nrows + 4 Then
                        ' In the all-zero weighted case the mean is the average weight, so it gets
                        ' its own label.
                        objSheet(0, i).Value = "Mean"
                        If minmaxtog = 2 And tableAllZeroes Then
                            objSheet(0, i).Value = "Mean Frequency"
                        End If
                        tempvar_sq = statev
                        objSheet(1, i).Value = hFrmt(tempvar_sq)
                    ElseIf j = nrows + 5 Then
                        ' Raw lists show the median here and distributions (mode 3) the variance;
                        ' weighted tables leave this row empty.
                        If minmaxtog = 1 Then
                            objSheet(0, i).Value = "Median"
                            tempvar_sq = statMedian
                            objSheet(1, i).Value = hFrmt(tempvar_sq)
                        ElseIf minmaxtog = 3 Then
                            objSheet(0, i).Value = "Variance"
                            tempvar_sq = statPopVar
                            objSheet(1, i).Value = hFrmt(tempvar_sq)
                        End If
                    ElseIf j = nrows + 6 Then
                        ' Raw lists show the mode, or text when it is -9876. Distributions show
                        ' the standard deviation as the square root of the variance.
                        If minmaxtog = 1 Then
                            objSheet(0, i).Value = "Mode"
                          
                            If statMode <> -9876 Then
                                tempvar_sq = statMode
                                objSheet(1, i).Value = hFrmt(tempvar_sq)
                            Else
                                objSheet(1, i).Value = "More than 1 mode"
                            End If
                        ElseIf minmaxtog = 3 Then
                            objSheet(0, i).Value = "Standard deviation"
                            tempvar_sq = sqr(statPopVar)
                            objSheet(1, i).Value = hFrmt(tempvar_sq)
                        End If
                    ElseIf j = nrows + 7 Then
                        ' Modes other than 3 show population and then sample variance and standard
                        ' deviation on these rows; the mode 3 grid ends before them.
                        If minmaxtog <> 3 Then
                            objSheet(0, i).Value = "Population variance"
                            tempvar_sq = statPopVar
                            objSheet(1, i).Value = hFrmt(tempvar_sq)
                        End If
                    ElseIf j = nrows + 8 Then
                        If minmaxtog <> 3 Then
                            objSheet(0, i).Value = "Population standard deviation"
                            tempvar_sq = statPopStdDev
                            objSheet(1, i).Value = hFrmt(tempvar_sq)
                        End If
                    ElseIf j = nrows + 9 Then
                        If minmaxtog <> 3 Then
                            objSheet(0, i).Value = "Sample variance"
                            tempvar_sq = statSampVar
                            objSheet(1, i).Value = hFrmt(tempvar_sq)
                        End If
                    ElseIf j = nrows + 10 Then
                        If minmaxtog <> 3 Then
                            objSheet(0, i).Value = "Sample standard deviation"
                            tempvar_sq = statSampStdDev
                            objSheet(1, i).Value = hFrmt(tempvar_sq)
                        End If
                    ElseIf j = nrows + 11 Then
                        ' Only the nrows+13 row raw-list grid reaches the Minimum, Maximum and
                        ' Range rows.
                        objSheet(0, i).Value = "Minimum"
                        tempvar_sq = statmin
                        objSheet(1, i).Value = hFrmt(tempvar_sq)
                    ElseIf j = nrows + 12 Then
                        objSheet(0, i).Value = "Maximum"
                        tempvar_sq = statMax
                        objSheet(1, i).Value = hFrmt(tempvar_sq)
                    ElseIf j = nrows + 13 Then
                        objSheet(0, i).Value = "Range"
                        tempvar_sq = statRange
                        objSheet(1, i).Value = hFrmt(tempvar_sq)
                    End If
                    ' Every row below the Statistics heading gets its value cell in the answer
                    ' colour.
                    If j > nrows + 3 Then
                        ssRowCellForeColor(objSheet,i,1,solClranswer)
                    End If
            End Select
        Next

    end sub

End Module
