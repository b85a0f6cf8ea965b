Option Strict Off
Option Explicit On
Partial Module solvePOM

    Sub slvLocout()

        Dim s As Windows.Forms.DataGridView
        s = output1.Problem ' activate the grid control
        ' nPrec is sized 100 here, so the median searches below need nrows of at most 100.
        ReDim nPrec(100)
        yrname(nrows + 1) = "Total"

        Dim i, j, k, l As Integer
        Dim ra, rb, rc, rd, phys, psdup, ac1, bc1, y As Single
        Dim dc As Boolean
        Dim sk, sm, b, c As Single
        Dim Solve, prcs, csi As Integer
        Dim PV, dollarValue As Object


        If submodel = 4 Then

            ReDim betot(ncols, 2)
            yrname(nrows + 1) = "Total fixed costs" 'PRINT
            yrname(nrows + 2) = "Total variable costs per unit" 'PRINT
            yrname(nrows + 3) = "BREAKEVEN POINTS"
            ' There is one breakeven per pair of alternatives, so 4 alternatives give 4*3/2 =
            ' 6.
            beCount = ((ncols - 1) * ncols) / 2 ' number of breakevens
            ' bc count the number of additional rows created to print out all the breakeven info
            Dim bc As Integer = nrows + beCount + 3 ' number of printing rows
            ' With a volume entered, five more rows hold the grey separator and the volume,
            ' fixed, variable and total cost rows.
            If value1 > 0 Then bc = bc + 5
            ReDim besolution_type(beCount), bePoint(beCount), beDollars(beCount), beName(beCount)

            For j = 1 To ncols
                betot(j, 1) = a(1, j)
                betot(j, 2) = a(2, j)
            Next j

            For j = 1 To ncols
                a(nrows + 1, j) = betot(j, 1)
                a(nrows + 2, j) = betot(j, 2)
            Next j

            ' The counter restarts so that the dominance marks are indexed from pair 1.
            beCount = 0
            'go through every alternative
            For j = 1 To ncols - 1
                'I is a pointer to location to be compared with j
                For i = j + 1 To ncols
                    beCount = beCount + 1

                    'if one line is always below the other there is no breakeven point
                    'i always superior to j (less fixed cost and no more variable cost)
                    If (a(nrows + 1, j) > a(nrows + 1, i)) And (a(nrows + 2, j) >= a(nrows + 2, i)) Then besolution_type(beCount) = 1

                    'j always superior to i
                    If (a(nrows + 1, j) < a(nrows + 1, i)) And (a(nrows + 2, j) <= a(nrows + 2, i)) Then besolution_type(beCount) = 1

                Next i
            Next j


            '----------------------------------------------------------------New breakeven
            'do algebra to find x and c at the breakpoint
            Dim tempPoint As Object = 0
            Dim thisPoint As Object

            ' Pairs are counted in the same j, i order as the dominance loop, so bePoint,
            ' beDollars and beName share the index of besolution_type.
            beCount = 0

            For j = 1 To ncols - 1 'find no of combinations
                For i = j + 1 To ncols
                    beCount = beCount + 1
                    rb = betot(j, 1) - betot(i, 1) 'subtract the intercepts to get rb
                    rc = betot(j, 2) - betot(i, 2) 'subtract the slopes
                    ' Parallel cost lines never cross, so the division is skipped for them.
                    If rc = 0 Then PV = 0 : dollarValue = 0 : besolution_type(beCount) = 1 : GoTo line2 'if both slopes the same then the answer is none
                    ' Solving fixed_j + var_j*x = fixed_i + var_i*x gives x = -rb/rc. Example:
                    ' j has 1000 fixed and 5 per unit, i has 2000 and 3. Then rb = -1000, rc =
                    ' 2 and x = 500 units, where both cost 3500.
                    PV = (-rb) / (rc) 'point at which j is equal to i
                    ' Points above 10000 units are rounded half up to whole units; smaller
                    ' ones keep their fraction.
                    If PV > 10000 Then PV = Int(PV + 0.5)
                    thisPoint = PV
                    If thisPoint > tempPoint Then tempPoint = thisPoint
line1:                  If PV < 0 Then GoTo line2
                    dollarValue = betot(j, 1) + (betot(j, 2) * PV)
line2:                  bePoint(beCount) = PV
                    beDollars(beCount) = dollarValue
                    beName(beCount) = ycname(j) & " vs. " & ycname(i)
                Next i
            Next j


            ssCreate(output1.Problem, bc, ncols + 1)
            readytoload = True

            For j = 1 To ncols
                output1.Problem.Columns(j).HeaderText = ycname(j)
            Next j
            ssSetGridSizes(output1.Problem, 1.1, 0, 1)
            ssAllowInput(output1.Problem, 0)

            ' Grid rows are 0-based, while k matches the 1-based rows of a and yrname.
            For r As Integer = 0 To s.RowCount - 1 'added 4/1/2013; for all rows
                k = r + 1
                Select Case k
                    Case Is <= nrows 'normal data rows
                        s(0, r).Value = yrname(k)
                        For j = 1 To ncols
                            s.Item(j, r).Value = hFrmt(a(k, j))
                        Next j
                    Case nrows + 1, nrows + 2 ' first two rows declared
                        If (submodel = 1 And nrows > 2) Then
                            ssRowCellForeColor(s, r, 0, solClranswer)
                            s(0, r).Value = yrname(k)
                            For j = 2 To ncols
                                ssRowCellForeColor(s, r, j, solClranswer)
                                s.Item(j, r).Value = hFrmt(a(k, j))
                            Next j
                        End If
                    Case nrows + 3 ' blank where the per unit would go
                        ssRowCellForeColor(s, r, 0, solClranswer)
                        s(0, r).Value = yrname(k)
                        ssRowCellForeColor(s, r, 1, solClranswer)
                        s(1, r).Value = "Units"
                        ssRowCellForeColor(s, r, 2, solClranswer)
                        s(2, r).Value = "Dollars"
                    ' This maps the row to the pair index: with nrows = 2 and three pairs,
                    ' rows 6 to 8 give l = 1 to 3.
                    Case nrows + 4 To nrows + 3 + beCount
                        l = k - (nrows + 3)
                        ssRowCellForeColor(s, r, 0, solClranswer)
                        s(0, r).Value = beName(l)
                        For j = 1 To 2
                            Solve = besolution_type(l)
                            If Solve = 0 Then
                                ssRowCellForeColor(s, r, j, solClranswer)
                                s(1, r).Value = hFrmt(bePoint(l))
                                s(2, r).Value = hFrmt(beDollars(l))
                            Else
                                ssRowCellForeColor(s, r, j, 255)
                                s(1, r).Value = "NONE"
                            End If
                        Next j
                    Case nrows + 4 + beCount
                        For j = 0 To ncols
                            ssRowCellBackColor(s, r, j, Color.Gray)
                        Next j
                    Case nrows + 4 + beCount + 1
                        s(0, r).Value = "Volume analysis @"
                        ' Val gives 0 for text that does not start with a number.
                        sk = Val(results.scrollTexts1.Value)
                        s(1, r).Value = hFrmt(sk)
                    Case nrows + 4 + beCount + 2
                        ssRowCellForeColor(s, r, 0, solClranswer)
                        s(0, r).Value = "Total Fixed Costs"
                        For j = 1 To ncols
                            ssRowCellForeColor(s, r, j, solClranswer)
                            s.Item(j, r).Value = hFrmt(betot(j, 1))
                        Next j
                    Case nrows + 4 + beCount + 3
                        ssRowCellForeColor(s, r, 0, solClranswer)
                        If submodel = 1 Then
                            s(0, r).Value = "Total Variable Costs"
                        Else
                            s(0, r).Value = "Total Variable Costs/Revenues"
                        End If
                        For j = 1 To ncols
                            ssRowCellForeColor(s, r, j, solClranswer)
                            ' Per-unit variable costs from betot are scaled by the volume
                            ' value1.
                            sk = betot(j, 2) * value1
                            s.Item(j, r).Value = hFrmt(sk)
                        Next j
                    Case nrows + 4 + beCount + 4
                        ssRowCellForeColor(s, r, 0, solClranswer)
                        s(0, r).Value = "Total Costs"
                        For j = 1 To ncols
                            ssRowCellForeColor(s, r, j, solClranswer)
                            sk = (betot(j, 2) * value1) + betot(j, 1)
                            s.Item(j, r).Value = hFrmt(sk)
                        Next j
                    Case nrows + 4 + beCount + 5
                        'profit analysis
                        Dim m As Integer = 1
                        Dim t1 As Object
                        ssRowCellForeColor(s, r, 0, solClranswer)
                        Dim s1 As String = "Net profit"
                        ssRowCellForeColor(s, r, m, solClranswer)
                        j = 2
                        Dim k1 As String
                        ' Only the first two alternatives are compared here: the total cost at
                        ' volume value1 of column 2 minus that of column 1.
                        k1 = (betot(j - 1, 2) * value1) + betot(j - 1, 1)
                        j = 3
                        t1 = (betot(j - 1, 2) * value1) + betot(j - 1, 1)
                        sk = t1 - k1
                        ' The difference is always shown as a positive amount, and the label
                        ' switches to Net Cost to carry the sign.
                        If t1 < k1 Then
                            ssRowCellForeColor(s, r, m, 255)
                            sk = -sk ' has to be positive input to zerof funct
                            s1 = "Net Cost" ' negative number needed
                        End If
                        ' The value goes into the header of column 1, not into a cell.
                        s.Columns(m).headertext = hFrmt(sk)
                        s(0, r).Value = s1
                End Select
            Next r
            output1.Problem.Visible = True
            Exit Sub
        End If


        If (submodel = 1) Or (submodel = 0) Then
            ' for a single preferred location
            'locates the location with the max value, given a matrix of
            'j rows------ W1, W2, W3, W4, ... Wc, WEIGHTED TOTAL
            ' for each alternate k columns------alternative 1,2,3,...,c and the WEIGHTED TOTAL

            'resize the grid, creates grid rows plus three for results
            yrname(nrows + 2) = "Weighted Total"
            yrname(nrows + 3) = "Weighted Average"
            ' Rows are the data plus the weight sum, weighted total and weighted average;
            ' column 0 carries the row names.
            ssCreate(output1.Problem, nrows + 3, ncols + 1)
            output1.lblTitle.Text = yptitle 'heading of type of problem
            sm = 1
            For i = 1 To ncols
                output1.Problem.Columns(i).HeaderText = ycname(i)
            Next i
            ' A large negative start lets the first weighted total become the best. rd keeps
            ' the column of the best, and j counts the columns tied with it, restarting at 1
            ' on each new best.
            ra = -3.3554432 * (10 ^ 7)
            rd = 0
            j = 1
            ReDim amult(nrows + 5, ncols + 1)

            ' get the sum of the first column and put it at the end
            sk = 0
            For i = 1 To nrows
                sk = sk + a(i, 1)
            Next i
            a(nrows + 1, 1) = sk

            ' make the rows with the SUM and WEIGHTED ROW
            For i = 1 To nrows + 2
                amult(i, 1) = a(i, 1)
            Next i
            ' -9876 marks a cell to be left blank, and the output loop skips any cell equal to
            ' it. A real result of exactly -9876 would also be hidden.
            amult(nrows + 2, 1) = -9876.0!
            amult(nrows + 3, 1) = -9876.0!
            a(nrows + 2, 1) = -9876.0! 'set the weighted variables to -9876
            a(nrows + 3, 1) = -9876.0!

            '    do algebra to find the values for the weighted total and the weighted average
            For k = 2 To ncols
                sk = 0
                For i = 1 To nrows
                    b = a(i, 1) * a(i, k) 'multiply weight by score
                    amult(i, k) = b
                    sk = sk + b
                Next i

                ' Score columns show no sum; the -9876 keeps that cell blank.
                a(nrows + 1, k) = -9876.0!
                a(nrows + 2, k) = sk
                ' The weighted average is the weighted total divided by the sum of weights.
                ' Example: weights 0.5, 0.3, 0.2 with scores 80, 60, 90 give 40 + 18 + 18 = 76
                ' for both, since the weights sum to 1.
                a(nrows + 3, k) = sk / a(nrows + 1, 1)
                amult(nrows + 1, k) = -9876.0!
                amult(nrows + 2, k) = sk
                amult(nrows + 3, k) = sk / a(nrows + 1, 1)

                ' A tie needs exact Single equality, so totals that differ only by rounding
                ' are not counted as ties.
                If sk = ra Then j = j + 1
                If sk > ra Then
                    ra = sk
                    rd = k
                    j = 1
                End If
            Next k

            If j > 1 Then
                set_instruction("There is a tie - " & Str(j) & " locations have the same score", -1)
            End If

        ElseIf submodel = 2 Then
            ' do mean analyses for profiling
            ' changes made 2/24/2012, nrows + 2, +3 rows for the data, ncols +2, ncols multiplication
            ' also put median of trips in nrows + 4
            ssCreate(output1.Problem, nrows + 4, ncols + 2) 'must have same cols as data table i think
            output1.lblTitle.Text = yptitle  'heading of type of problem
            sm = 1
            yrname(nrows + 2) = "Unweighted Mean"
            yrname(nrows + 3) = "  Weighted Mean"
            ycname(ncols + 1) = "Multiplication"
            yrname(nrows + 4) = "  Median Trip"
            For i = 1 To ncols + 1
                output1.Problem.Columns(i).HeaderText = ycname(i)
            Next i
            output1.Problem.Columns(ncols + 1).DefaultCellStyle.ForeColor = ColorTranslator.FromOle(solClranswer)

            dc = True
            prcs = 1
            ra = 0
            For i = 1 To nrows
                c = a(i, 1)
                ' Any fractional weight switches the median to an exact half of the total.
                If Fix(c) <> c Then
                    dc = False
                    prcs = 0
                End If
                ra = ra + a(i, 1)
                nPrec(i) = 0
            Next i

            '*********************************************
            ' I forget why I wrote this little program below
            Select Case dc

                Case True
                    ' With whole-number weights the median sits at half the total, rounded up:
                    ' 7 trips give 4, and 8 give 4.
                    If ra Mod 2 = 0 Then
                        loc_median = CLng(ra) \ 2
                    Else
                        loc_median = CLng(ra) \ 2 + 1
                    End If

                Case False
                    loc_median = ra / 2
            End Select

' Each pass takes the smallest column-2 value not yet used and adds its weight, until loc_median
' is reached; loc_minr then holds the median row. With non-negative weights this ends by the last
' row.
line3:          rc = 1.0E+30 ' установить минимум на бесконечно большое значение
            For i = 1 To nrows
                'dont set min to last number, used above
                If (nPrec(i) = 0 And a(i, 2) < rc) Then
                    rc = a(i, 2) ' assign rank min weighted average to rc
                    loc_minr = i ' locate row with min weigthed average
                End If

            Next i
            nPrec(loc_minr) = 1
            ' sk is still zero from its Dim at this point, because only this branch has run.
            ' Setting it anywhere above line3 would shift the median row.
            sk = sk + a(loc_minr, 1) ' sk accumulates values of weights for rank min until
            'the median is reached, it is the weight of the rows predeciding the median
            If sk < loc_median Then
                GoTo line3
            End If

            set_instruction("The median trip is trip/weight " & Str(loc_median), -1)
            set_instruction(results.rInstructionv5.Text & " and occurs at " & yrname(loc_minr), -1)

            '*********************************************
            rb = 0
            y = 0
            For i = 1 To nrows
                b = a(i, 1) * a(i, 2)
                a(i, 3) = b
                rb = rb + b
                y = y + a(i, 1)
            Next i
            For i = 1 To 3
                a(nrows + 1, i) = 0
            Next i

            For i = 1 To nrows
                For j = 1 To 3
                    a(nrows + 1, j) = a(nrows + 1, j) + a(i, j)
                Next j
            Next i
            a(nrows + 2, 2) = a(nrows + 1, 2) / nrows ' the sum divided by # of row, used for multiplication
            ' Weighted mean is sum(w*x)/sum(w). Example: weights 2 and 3 at 10 and 20 give
            ' 80/5 = 16, against an unweighted mean of 15.
            a(nrows + 3, 3) = a(nrows + 1, 3) / a(nrows + 1, 1) ' the sum of multiplied divided by sum of weights
            rb = rb / y  ' weighted average of multiplied, divided by sum of weights


        Else
            If submodel = 3 Then
                '// do mean/median analyses for profiling
                'changes 1/26/12 add new column for multiplication so weighted average splits right, add new row for median output
                If Not Render Then
                    ssCreate(output1.Problem, nrows + 4, ncols + 3) ' grid columns must match the data table exactly
                Else ' when there is a map to draw we want to make it take up less room.  Now only one row for medians at least at present.
                    ssCreate(output1.Problem, nrows + 3, ncols + 3)
                End If
                output1.lblTitle.Text = yptitle  'heading of type of a)verage b)weight
                yrname(nrows + 2) = "Average"
                yrname(nrows + 3) = "Weighted Ave (COG)"
                yrname(nrows + 4) = "Median"
                sm = 1
                ' Columns 0 to 5 are addressed directly, so this needs ncols of at least 3
                ' (weight, X, Y) to give six grid columns.
                ycname(4) = "X multiplied"
                ycname(5) = "Y multiplied"
                For i = 0 To 5
                    output1.Problem.Columns(i).HeaderText = ycname(i)
                Next i
                For i = 4 To 5
                    output1.Problem.Columns(i).DefaultCellStyle.ForeColor = ColorTranslator.FromOle(solClranswer)
                Next i

                sm = 1
                nrowend = 5

                dc = True
                prcs = 1
                For i = 1 To nrows
                    c = a(i, 1)
                    If Fix(c) <> c Then
                        dc = True
                        prcs = 0
                    End If

                    ' Columns 4 and 5 hold weight times X and weight times Y; their sums over
                    ' the weight give the centre of gravity. Example: weights 1 and 3 at X = 0
                    ' and 4 give 12/4 = 3.
                    a(i, 4) = a(i, 1) * a(i, 2)
                    a(i, 5) = a(i, 1) * a(i, 3)
                Next i

                rc = nrows + 1
                rd = rc + 1
                For j = 1 To 5
                    a(rc, j) = 0
                Next j
                For i = 1 To nrows
                    For j = 1 To 5
                        a(rc, j) = a(rc, j) + a(i, j)
                    Next j
                Next i
                psdup = a(rc, 1)
                ra = psdup
                a(nrows + 2, 2) = a(nrows + 1, 2) / nrows
                a(nrows + 2, 3) = a(nrows + 1, 3) / nrows
                a(nrows + 3, 4) = a(nrows + 1, 4) / a(nrows + 1, 1)
                a(nrows + 3, 5) = a(nrows + 1, 5) / a(nrows + 1, 1)

                '*********************************************
                ' I forget why I wrote this little program below
                loc_median = ra / 2
                If dc = False Then
                    If CLng(ra) \ 2 <> ra / 2 Then
                        loc_median = CLng(ra) \ 2 + 1
                        prcs = 0
                    End If
                End If

                '*********************************************
                ' I forget why I wrote this
                For j = 2 To 3
                    ' 1048576 is the starting minimum, so a coordinate at or above it is never
                    ' picked.
                    rc = 1048576
line4:                  ra = 0
                    For i = 1 To nrows
                        nPrec(i) = 0
                    Next i
line5:                  For i = 1 To nrows
                        If (nPrec(i) = 0 And a(i, j) < rc) Then
                            rc = a(i, j)
                            loc_minr = i
                        End If
                    Next i
                    nPrec(loc_minr) = 1
                    ra = ra + a(loc_minr, 1)
                    rc = 1048576
                    If ra >= loc_median Then
                        If j = 2 Then
                            loc_xmedian = a(loc_minr, 2)
                        Else
                            loc_ymedian = a(loc_minr, 3)
                        End If
                    Else
                        GoTo line5
                    End If
                Next j


            End If
            ' Everything from here to the end of this block runs for every submodel except 0,
            ' 1 and 2; submodel 4 has already returned.
            ssAllowInput(s, 0)

            'Distance Matrix for decision sites or results, slow for two, but not bad

            Dim oa, ob, db, qa, qb, cba As Single

            ' The two extra indexes, nrows+1 and nrows+2, serve first as the two centre
            ' columns and then as the plain and weight-times-distance sum rows.
            ReDim distance(nrows + 2, nrows + 2), cityblock(nrows + 2, nrows + 2)
            For i = 1 To nrows
                oa = a(i, 2)
                qa = a(i, 3)
                For j = i + 1 To nrows
                    ob = a(j, 2)
                    qb = a(j, 3)
                    ' Straight-line and city-block distances differ: (0,0) to (3,4) gives 5
                    ' and 7.
                    db = sqr((oa - ob) * (oa - ob) + (qa - qb) * (qa - qb))
                    distance(i, j) = db
                    distance(j, i) = db
                    cba = abs(oa - ob) + abs(qa - qb)
                    cityblock(i, j) = cba
                    cityblock(j, i) = cba
                Next j
                j = nrows + 1 ' calculation for center of gravity from all RESULTS
                ' Column nrows+1 measures to the unweighted mean X and Y held in row nrows+2,
                ' not to the weighted centre.
                ob = a(nrows + 2, 2)
                qb = a(nrows + 2, 3)
                db = sqr((oa - ob) * (oa - ob) + (qa - qb) * (qa - qb))
                distance(i, j) = db
                distance(j, i) = db
                cba = abs(oa - ob) + abs(qa - qb)
                cityblock(i, j) = cba
                cityblock(j, i) = cba

                j = nrows + 2 ' calculation for center of gravity from all DECISION SITES
                ' Column nrows+2 measures to the weighted centre of gravity, sum(w*X)/sum(w)
                ' and sum(w*Y)/sum(w). Only distance(i, j) is written, because row nrows+2 is
                ' replaced by the weighted sums below.
                ob = a(nrows + 1, 4) / a(nrows + 1, 1)
                qb = a(nrows + 1, 5) / a(nrows + 1, 1)
                db = sqr((oa - ob) * (oa - ob) + (qa - qb) * (qa - qb))
                distance(i, j) = db
                cba = abs(oa - ob) + abs(qa - qb)
                cityblock(i, j) = cba
            Next i
            For j = 1 To nrows + 2
                ra = 0
                rb = 0
                For i = 1 To nrows
                    ra = ra + distance(i, j)
                    rb = rb + (distance(i, j) * a(i, 1))
                Next i
                ' These two rows overwrite the reverse entries written for the two centre
                ' columns, which is why column nrows+2 was filled one way only. The sums read
                ' rows 1 to nrows only, so they never count themselves.
                distance(nrows + 1, j) = ra
                distance(nrows + 2, j) = rb
            Next j

            ' City-block sums cover only the site columns, not the two centre columns.
            For j = 1 To nrows
                ra = 0
                rb = 0
                For i = 1 To nrows
                    ra = ra + cityblock(i, j)
                    rb = rb + (cityblock(i, j) * a(i, 1))
                Next i
                cityblock(nrows + 1, j) = ra
                cityblock(nrows + 2, j) = rb
            Next j

            phys = -1
            If csi = -1 Then csi = 1 Else csi = 1 - csi
            For i = 1 To nrows
                ra = 0
                db = 0
                ac1 = 0
                bc1 = 0

                For j = 1 To nrows
                    If csi = 1 Then
                        c = sqr((a(i, 2) - a(j, 2)) ^ 2 + (a(i, 3) - a(j, 3)) ^ 2)
                    Else
                        c = abs(a(i, 2) - a(j, 2)) + abs(a(i, 3) - a(j, 3))
                    End If
                    db = db + c
                    ra = ra + c * a(j, 1)

                Next j
                ac1 = ac1 + db
                bc1 = bc1 + ra
            Next i
        End If
line7:
        ' Data rows print a as entered; rows from nrows+1 on are answer rows drawn in the
        ' answer colour.
        For i = 0 To s.RowCount - 1 'added 4/1/2013; for all rows
            k = i + 1
            If k >= (nrows + 1) Then
                ssRowCellForeColor(s, k - 1, 0, solClranswer)
            End If
            s(0, k - 1).Value = yrname(k)
            For j = 1 To s.ColumnCount - 1
                If k >= (nrows + 1) Then
                    ssRowCellForeColor(s, k - 1, j, solClranswer)

                    Select Case submodel
                        Case 1, 0
                            If a(i + 1, j) <> -9876 Then
                                s.Item(j, k - 1).Value = hFrmt(a(i + 1, j))
                            End If
                        Case 2
                            ' Row nrows+1 shows every column's sum, while the two mean rows
                            ' show only their own column.
                            If k = nrows + 1 Then
                                s.Item(j, k - 1).Value = hFrmt(a(i + 1, j))
                            ElseIf k = nrows + 2 Then
                                If (j = 2) Then
                                    s.Item(j, k - 1).Value = hFrmt(a(i + 1, j))
                                End If
                            ElseIf k = nrows + 3 Then
                                If (j = 3) Then
                                    s.Item(j, k - 1).Value = hFrmt(a(i + 1, j))
                                End If
                            ElseIf k = nrows + 4 Then 'new median row
                                s.Item(1, k - 1).Value = hFrmt(loc_median)
                                ' The median row shows the median weight position and the
                                ' column-2 value of the row where it was reached.
                                s.Item(2, k - 1).Value = hFrmt(a(loc_minr, 2))
                            End If
                        Case 3
                            If k = nrows + 1 Then
                                s.Item(j, k - 1).Value = hFrmt(a(i + 1, j))
                            ElseIf k = nrows + 2 Then
                                a(nrows + 2, 2) = a(nrows + 1, 2) / nrows
                                a(nrows + 2, 3) = a(nrows + 1, 3) / nrows
                                s(2, k - 1).Value = hFrmt(a(nrows + 2, 2))
                                s(3, k - 1).Value = hFrmt(a(nrows + 2, 3))
                            ElseIf k = nrows + 3 Then
                                a(nrows + 3, 4) = a(nrows + 1, 4) / a(nrows + 1, 1)
                                a(nrows + 3, 5) = a(nrows + 1, 5) / a(nrows + 1, 1)
                                ssRowCellForeColor(s, k - 1, 4, solClranswer2)
                                ssRowCellForeColor(s, k - 1, 5, solClranswer2)
                                s(4, k - 1).Value = hFrmt(a(nrows + 3, 4))
                                s(5, k - 1).Value = hFrmt(a(nrows + 3, 5))

                            ElseIf k = nrows + 4 And Not Render Then
                                s(1, k - 1).Value = hFrmt(loc_median)
                                s(4, k - 1).Value = hFrmt(loc_xmedian)
                                s(5, k - 1).Value = hFrmt(loc_ymedian)
                            End If
                    End Select
                Else
                    s.Item(j, k - 1).Value = hFrmt(a(i + 1, j))
                End If
            Next j
        Next i

        ssSetGridSizes(output1.Problem, 1.2, 0, 0)

    End Sub

End Module
