' Builds the solution table for the decision-table module and writes it to the output form's
' Problem grid, its summary label and shared arrays on ABPOMQM5. Submodel 5 scores alternatives
' with a weighted scoring model. Every other submodel value is treated as a single-period
' inventory problem: a square order-versus-demand payoff matrix is built from unit profit and
' excess cost, then each order quantity gets its expected monetary value, row minimum, row maximum
' and optional Hurwicz value. The inventory path also fills the regret, perfect-information and
' Hurwicz-sweep arrays for other views. One shared loop then renders rows according to the
' submodel.
Partial Module solvePOM

    Public Sub KRMslvDecOutSinglePeriodInventory()
        'decision theory

        Dim rowct As Integer
        Dim i, j, H, k, ibest, jstart, nn, idx, i_2 As Integer
        Dim tempval, tempprob As Object
        Dim maxvalue As Object
        Dim alpha, balpha, Max, j_2 As Object
        Dim eprow, difval, decDivMin, decMax, decSum As Single
        Dim HurwiczAlpha As Single
        ' Tie flags for the summary columns. The first index is the column's offset past the
        ' states: 1 EMV, 2 row minimum, 3 row maximum, 4 Hurwicz. The second index is 1 for a tie
        ' at the column maximum and 2 for a tie at the column minimum, matching the values of
        ' minmaxtog.
        Dim HurwiczArray(4, 2) As Integer
        ' For each grid column, the row index of its best value, used to colour the winning cell;
        ' only summary columns are ever assigned.
        Dim midx(DrawDeclIOV5.ncols + 5) As Integer
        ' Row index of the first minimum and the first maximum in each summary column, using the
        ' same 1 to 4 offsets as HurwiczArray.
        Dim Min_j(), Max_j() As Integer
        Dim optname As String
        Dim grdHeight As Integer
        Dim grdin As DataGridView
        With ABPOMQM5.output1
            grdin = .Problem
        End With

        ' Submodel 5 reads column 1 as factor weights and each later column as one alternative's
        ' scores per factor. Rows nrows+1 to nrows+3 receive the weight total, the weighted total
        ' and the weighted average.
        If DrawDeclIOV5.submodel = 5 Then
            'weighted scoring model
            DrawDeclIOV5.yrname(DrawDeclIOV5.nrows + 2) = "Weighted Total"
            DrawDeclIOV5.yrname(DrawDeclIOV5.nrows + 3) = "Weighted Average"
            ABPOMQM5.ssCreate(grdin, DrawDeclIOV5.nrows + 3, DrawDeclIOV5.ncols + 1)
            ABPOMQM5.output1.lblTitle.Text = DrawDeclIOV5.yptitle
            Dim sizefactor As Object = 1
            For j = 1 To DrawDeclIOV5.ncols
                grdin.Columns(j).Name = DrawDeclIOV5.ycname(j)
            Next
            ' Starts low so the first alternative's total becomes the maximum; nn counts
            ' alternatives sharing the current highest total and resets to 1 whenever a strictly
            ' higher total appears.
            maxvalue = -33554432.0
            Dim bestcol As Object = 0
            nn = 1
            ReDim ABPOMQM5.amult(DrawDeclIOV5.nrows + 5, DrawDeclIOV5.ncols + 1)
            tempval = 0
            For i = 1 To DrawDeclIOV5.nrows
                tempval = tempval + DrawDeclIOV5.a(i, 1)
            Next
            ' The weight sum is the divisor for every weighted average below, e.g. weights 2 and 3
            ' store 5 here.
            DrawDeclIOV5.a(DrawDeclIOV5.nrows + 1, 1) = tempval
            For i = 1 To DrawDeclIOV5.nrows + 2
                ABPOMQM5.amult(i, 1) = DrawDeclIOV5.a(i, 1)
            Next
            ' -9876 marks a cell to leave blank, because the render loop skips it in summary rows.
            ' The weight column therefore shows only its total, and each alternative column shows
            ' only its weighted total and average.
            ABPOMQM5.amult(DrawDeclIOV5.nrows + 2, 1) = -9876
            ABPOMQM5.amult(DrawDeclIOV5.nrows + 3, 1) = -9876
            DrawDeclIOV5.a(DrawDeclIOV5.nrows + 2, 1) = -9876
            DrawDeclIOV5.a(DrawDeclIOV5.nrows + 3, 1) = -9876
            For j = 2 To DrawDeclIOV5.ncols
                tempval = 0
                For i = 1 To DrawDeclIOV5.nrows
                    ' Example: weights 2 and 3 with scores 4 and 5 give a weighted total of
                    ' 8+15=23, and dividing by the weight sum 5 gives an average of 4.6.
                    difval = DrawDeclIOV5.a(i, 1) * DrawDeclIOV5.a(i, j)
                    ABPOMQM5.amult(i, j) = difval
                    tempval = tempval + difval
                Next
                DrawDeclIOV5.a(DrawDeclIOV5.nrows + 1, j) = -9876
                DrawDeclIOV5.a(DrawDeclIOV5.nrows + 2, j) = tempval
                DrawDeclIOV5.a(DrawDeclIOV5.nrows + 3, j) = tempval / DrawDeclIOV5.a(DrawDeclIOV5.nrows + 1, 1)
                ABPOMQM5.amult(DrawDeclIOV5.nrows + 1, j) = -9876
                ABPOMQM5.amult(DrawDeclIOV5.nrows + 2, j) = tempval
                ABPOMQM5.amult(DrawDeclIOV5.nrows + 3, j) = tempval / DrawDeclIOV5.a(DrawDeclIOV5.nrows + 1, 1)
                If tempval = maxvalue Then
                    nn = nn + 1
                End If
                If tempval > maxvalue Then
                    maxvalue = tempval
                    bestcol = j
                    nn = 1
                End If
            Next
            If nn > 1 Then
                ABPOMQM5.set_instruction("There is a tie - " & Str(nn) & " locations have the same score", -1)
            End If
            ABPOMQM5.ssSetGridSizes(grdin, sizefactor)
            ABPOMQM5.ssAllowInput(grdin, 0)
        Else
            ' Rows 1 and 2 hold profit and excess cost in column 1, and each row after the first
            ' five holds a candidate quantity (column 1) and its probability (column 2).
            ' Subtracting 5 leaves the number of quantities, and the same list serves as both
            ' order quantities (rows) and demand levels (columns), so the matrix is square.
            DrawDeclIOV5.nrows = DrawDeclIOV5.nrows - 5
            DrawDeclIOV5.ncols = DrawDeclIOV5.nrows

            ReDim ABPOMQM5.decValue(DrawDeclIOV5.nrows)
            ReDim ABPOMQM5.decProb(DrawDeclIOV5.nrows)
            For i = 1 To DrawDeclIOV5.nrows
                'columns are states of nature while rows are the self versions
                'a(0,x) has the probability of each state of nature

                DrawDeclIOV5.yrname(i) = "Order" & Str(DrawDeclIOV5.a(5 + i, 1))
                DrawDeclIOV5.ycname(i) = "Demand=" & Trim(Str(DrawDeclIOV5.a(5 + i, 1)))
                ABPOMQM5.decProb(i) = DrawDeclIOV5.a(5 + i, 2)
                ABPOMQM5.decValue(i) = DrawDeclIOV5.a(5 + i, 1)
                ' Row 0 of a holds the state probabilities that every expected-value sum below
                ' multiplies by.
                DrawDeclIOV5.a(0, i) = ABPOMQM5.decProb(i)
            Next
            'fill array with value of money so it can be changed later
            ABPOMQM5.decProfit = DrawDeclIOV5.a(1, 1)
            ABPOMQM5.decExcess = DrawDeclIOV5.a(2, 1)
            ABPOMQM5.decShort = DrawDeclIOV5.a(2, 1)
            'make inventory into matrix outcomes are profit
            For i = 1 To DrawDeclIOV5.nrows
                ' A payoff sells the smaller of order and demand at unit profit and charges excess
                ' cost on unsold units. Example: profit 5, excess 2, order 30, demand 20 gives
                ' 20*5 - 10*2 = 80; order 20 against demand 30 gives 20*5 = 100 with no charge.
                For j = 1 To DrawDeclIOV5.nrows
                    tempval = ABPOMQM5.decValue(i)
                    If ABPOMQM5.decValue(j) < ABPOMQM5.decValue(i) Then tempval = ABPOMQM5.decValue(j)
                    DrawDeclIOV5.a(i, j) = tempval * ABPOMQM5.decProfit
                    If ABPOMQM5.decValue(i) > ABPOMQM5.decValue(j) Then
                        DrawDeclIOV5.a(i, j) = DrawDeclIOV5.a(i, j) - ((ABPOMQM5.decValue(i) - ABPOMQM5.decValue(j)) * ABPOMQM5.decExcess)
                    End If
                Next
            Next

            ABPOMQM5.modelNum = 4
            ReDim midx(DrawDeclIOV5.ncols + 4)

            ReDim ABPOMQM5.decmult(DrawDeclIOV5.nrows, DrawDeclIOV5.ncols + 1)
            ' Alpha weights a row's best outcome; when minimizing it becomes 1 - alpha. Zero
            ' leaves the Hurwicz column out of the summary and the grid.
            HurwiczAlpha = DrawDeclIOV5.value1
            If DrawDeclIOV5.minmaxtog = 2 And HurwiczAlpha > 0 Then
                HurwiczAlpha = 1 - DrawDeclIOV5.value1
            End If

            ' HurwiczTable(H, i) holds row i's Hurwicz value at alpha H/100, so H sweeps alpha
            ' from 0 to 1 in steps of 0.01.
            ReDim ABPOMQM5.HurwiczTable(100 + 1, DrawDeclIOV5.nrows)

            'copy probabailities into first row of decmult array
            For j = 1 To DrawDeclIOV5.ncols
                ABPOMQM5.decmult(0, j) = DrawDeclIOV5.a(0, j)
            Next
            ABPOMQM5.decmult(0, DrawDeclIOV5.ncols + 1) = -9876

            ' Fills columns ncols+1 to ncols+4 of each row with EMV, minimum, maximum and the
            ' Hurwicz blend. Example: payoffs 80 and 100 with probabilities 0.4 and 0.6 give EMV
            ' 32+60=92, and alpha 0.7 gives 0.7*100+0.3*80=94.
            For i = 1 To DrawDeclIOV5.nrows
                eprow = 0
                ' Extreme starting values so the first cell always replaces them.
                decDivMin = 10 ^ 30
                decMax = -decDivMin
                decSum = 0
                For j = 1 To DrawDeclIOV5.ncols

                    difval = DrawDeclIOV5.a(0, j) * DrawDeclIOV5.a(i, j)
                    ABPOMQM5.decmult(i, j) = difval
                    eprow = eprow + difval
                    decSum = decSum + DrawDeclIOV5.a(0, j)
                    If DrawDeclIOV5.a(i, j) < decDivMin Then
                        decDivMin = DrawDeclIOV5.a(i, j)
                    End If
                    If DrawDeclIOV5.a(i, j) > decMax Then
                        decMax = DrawDeclIOV5.a(i, j)
                    End If
                Next
                ABPOMQM5.decmult(i, DrawDeclIOV5.ncols + 1) = eprow
                DrawDeclIOV5.a(i, DrawDeclIOV5.ncols + 1) = eprow
                DrawDeclIOV5.a(i, DrawDeclIOV5.ncols + 2) = decDivMin
                DrawDeclIOV5.a(i, DrawDeclIOV5.ncols + 3) = decMax
                DrawDeclIOV5.a(i, DrawDeclIOV5.ncols + 4) = HurwiczAlpha * decMax + (1 - HurwiczAlpha) * decDivMin
                For H = 0 To 100
                    alpha = H / 100
                    balpha = 1 - alpha
                    ABPOMQM5.HurwiczTable(H, i) = alpha * decMax + balpha * decDivMin
                Next

            Next
            ' From here on the summary works in maximizing terms: optname stays "maximum", bests
            ' are column maxima and the minimizing branches below do not run in this routine.
            DrawDeclIOV5.minmaxtog = 1
            optname = "maximum"
            If DrawDeclIOV5.minmaxtog = 2 Then optname = "minimum"
            ' nend is the last summary column, which includes Hurwicz only when alpha is positive.
            DrawDeclIOV5.nend = DrawDeclIOV5.ncols + 3
            If HurwiczAlpha > 0 Then
                DrawDeclIOV5.nend = DrawDeclIOV5.ncols + 4
            End If
            ReDim Min_j(4)
            ReDim Max_j(4)

            ' When probabilities sum to zero the EMV column is not scanned, its best-row entries
            ' stay zero and its label line is left blank.
            jstart = DrawDeclIOV5.ncols + 1
            If ABPOMQM5.probssumtozero Then
                jstart = DrawDeclIOV5.ncols + 2
            End If
            ' Scans each summary column down the rows. Example: values 80, 100, 100 set the
            ' maximum at row 2, then flag a tie when row 3 equals it. Max_j keeps row 2, the first
            ' row to reach the best, and a later strictly better value would clear the flag.
            For j = jstart To DrawDeclIOV5.nend
                decDivMin = 10 ^ 30
                decMax = -decDivMin
                HurwiczArray(j - DrawDeclIOV5.ncols, 1) = 0
                HurwiczArray(j - DrawDeclIOV5.ncols, 2) = 0
                For i = 1 To DrawDeclIOV5.nrows

                    If DrawDeclIOV5.a(i, j) = decDivMin Then
                        HurwiczArray(j - DrawDeclIOV5.ncols, 2) = 1
                    End If
                    If DrawDeclIOV5.a(i, j) < decDivMin Then
                        If DrawDeclIOV5.minmaxtog = 2 Then midx(j) = i
                        decDivMin = DrawDeclIOV5.a(i, j)
                        Min_j(j - DrawDeclIOV5.ncols) = i
                        HurwiczArray(j - DrawDeclIOV5.ncols, 2) = 0
                    End If

                    If DrawDeclIOV5.a(i, j) = decMax Then
                        HurwiczArray(j - DrawDeclIOV5.ncols, 1) = 1
                    End If

                    If DrawDeclIOV5.a(i, j) > decMax Then
                        If DrawDeclIOV5.minmaxtog = 1 Then midx(j) = i
                        decMax = DrawDeclIOV5.a(i, j)
                        Max_j(j - DrawDeclIOV5.ncols) = i
                        HurwiczArray(j - DrawDeclIOV5.ncols, 1) = 0

                    End If

                Next
                Max = 0

                tempval = decMax
                If DrawDeclIOV5.minmaxtog = 2 Then
                    tempval = decDivMin
                    Max = 3
                End If
                ' Row nrows+1 collects each summary column's best value, which both the label and
                ' the grid's best row read.
                DrawDeclIOV5.a(DrawDeclIOV5.nrows + 1, j) = tempval

            Next
            tempval = DrawDeclIOV5.a(DrawDeclIOV5.nrows + 1, DrawDeclIOV5.ncols + 1)

            Dim lbl As Label = ABPOMQM5.output1.Label1

            If Not ABPOMQM5.probssumtozero Then
                ibest = Max_j(1)
                If DrawDeclIOV5.minmaxtog = 2 Then
                    ibest = Min_j(1)
                End If

                lbl.Text = "The " & optname & " expected monetary value is "
                lbl.Text = lbl.Text & ABPOMQM5.hFrmt(tempval)
                lbl.Text = lbl.Text & " given by " & DrawDeclIOV5.yrname(ibest)
                ' The asterisk marks a tie at the reported best, and the footnote is added further
                ' down.
                If HurwiczArray(1, DrawDeclIOV5.minmaxtog) = 1 Then lbl.Text = lbl.Text & "*"
            Else
                lbl.Text = ""
            End If
            ' Offsets 2 and 3 are the row-minimum and row-maximum columns, so their bests are the
            ' maximin and maximax decisions.
            ibest = Max_j(2)
            If DrawDeclIOV5.minmaxtog = 2 Then
                ibest = Min_j(2)
            End If
            Dim s1, s2 As String
            s1 = "maximin"
            s2 = "maximax"
            k = 0
            If DrawDeclIOV5.minmaxtog = 2 Then
                s1 = "minimin"
                s2 = "minimax"
                k = 1
            End If
            lbl.Text = lbl.Text & Chr(13)
            tempval = DrawDeclIOV5.a(DrawDeclIOV5.nrows + 1, DrawDeclIOV5.ncols + 2)
            lbl.Text = lbl.Text & "The " & s1 & " is "
            lbl.Text = lbl.Text & ABPOMQM5.hFrmt(tempval)
            lbl.Text = lbl.Text & " given by " & DrawDeclIOV5.yrname(ibest)
            If HurwiczArray(2, DrawDeclIOV5.minmaxtog) = 1 Then lbl.Text = lbl.Text & "*"

            ibest = Max_j(3)
            If DrawDeclIOV5.minmaxtog = 2 Then
                ibest = Min_j(3)
            End If
            lbl.Text = lbl.Text & Chr(13)
            tempval = DrawDeclIOV5.a(DrawDeclIOV5.nrows + 1, DrawDeclIOV5.ncols + 3)
            lbl.Text = lbl.Text & "The " & s2 & " is "
            lbl.Text = lbl.Text & ABPOMQM5.hFrmt(tempval)
            lbl.Text = lbl.Text & " given by " & DrawDeclIOV5.yrname(ibest)
            If HurwiczArray(3, DrawDeclIOV5.minmaxtog) = 1 Then lbl.Text = lbl.Text & "*"
            ' Only the EMV, maximin and maximax ties feed the footnote and multiple_solutions;
            ' Hurwicz ties are not checked.
            If HurwiczArray(3, DrawDeclIOV5.minmaxtog) + HurwiczArray(2, DrawDeclIOV5.minmaxtog) + HurwiczArray(1, DrawDeclIOV5.minmaxtog) > 0 Then
                lbl.Text = lbl.Text & Chr(13) & "* There is a tie"
                ABPOMQM5.multiple_solutions = True
            End If

            lbl.Visible = True

            ABPOMQM5.expectedvalue = DrawDeclIOV5.a(DrawDeclIOV5.nrows + 1, DrawDeclIOV5.ncols + 1)

            ' tempval now serves as the size factor, smaller when the extra Hurwicz column
            ' appears. hurcol counts the label column, ncols states, EMV, minimum, maximum and
            ' optionally Hurwicz.
            tempval = 0.9
            If HurwiczAlpha > 0 Then tempval = 0.8
            Dim hurcol = DrawDeclIOV5.ncols + 4
            If HurwiczAlpha > 0 Then hurcol = DrawDeclIOV5.ncols + 5
            ' Grid rows: the probability row 0, one row per order quantity, the best-value row and
            ' the caption row.
            ABPOMQM5.ssCreate(grdin, DrawDeclIOV5.nrows + 3, hurcol)
            For j = 1 To DrawDeclIOV5.ncols
                grdin.Columns(j).Name = DrawDeclIOV5.ycname(j)
            Next
            j = DrawDeclIOV5.ncols + 1
            grdin.Columns(j).Name = "EMV"
            ABPOMQM5.ssColumnforeColor(grdin, j, ABPOMQM5.solClranswer2)
            If DrawDeclIOV5.Eldavex Then grdin.Columns(j).Name = "Expected Value"

            j = DrawDeclIOV5.ncols + 2
            grdin.Columns(j).Name = " Row Min"
            ABPOMQM5.ssColumnforeColor(grdin, j, ABPOMQM5.solClranswer2)
            j = DrawDeclIOV5.ncols + 3
            grdin.Columns(j).Name = " Row Max"
            ABPOMQM5.ssColumnforeColor(grdin, j, ABPOMQM5.solClranswer2)
            If HurwiczAlpha > 0 Then
                j = DrawDeclIOV5.ncols + 4
                grdin.Columns(j).Name = " Hurwicz"
                ABPOMQM5.ssColumnforeColor(grdin, j, ABPOMQM5.solClranswer2)
            End If
            ABPOMQM5.readytoload = True
            ABPOMQM5.ssSetGridSizes(grdin, tempval)

            ABPOMQM5.ssAllowInput(grdin, 0)
            ' The EMV column stays in the grid but is hidden when probabilities sum to zero,
            ' keeping later column indices unchanged.
            If ABPOMQM5.probssumtozero Then
                grdin.Columns(DrawDeclIOV5.ncols + 1).Visible = False
            End If
            grdin.Visible = True
            ABPOMQM5.ssAllowInput(grdin, 0)

            '----- add regret and perfect and get best EV  with pi

            ABPOMQM5.output1.Height = ABPOMQM5.output1.Height + lbl.Height
            ' Submodels 1, 4 and 10 overwrite this height at the end from the actual row heights.
            grdin.Height = 60 * (DrawDeclIOV5.nrows + 2)
            Dim columnExpectedValue = 1

            ' For each demand column, the best payoff over all order quantities goes into perfect
            ' row nrows+1, and each cell's regret is its distance from it, e.g. best 100 and
            ' payoff 80 give regret 20.
            ReDim ABPOMQM5.perfect(DrawDeclIOV5.nrows + 4, DrawDeclIOV5.ncols + 2)
            ReDim ABPOMQM5.regret(DrawDeclIOV5.nrows + 1, DrawDeclIOV5.ncols + 2)
            For j = 1 To DrawDeclIOV5.ncols
                decMax = -10 ^ 30
                decDivMin = 10 ^ 30


                For i = 1 To DrawDeclIOV5.nrows

                    ABPOMQM5.perfect(i, j) = DrawDeclIOV5.a(i, j)
                    'min and max values
                    If ABPOMQM5.perfect(i, j) > decMax Then
                        decMax = ABPOMQM5.perfect(i, j)
                    End If
                    If ABPOMQM5.perfect(i, j) < decDivMin Then
                        decDivMin = ABPOMQM5.perfect(i, j)
                    End If
                Next
                If DrawDeclIOV5.minmaxtog = 2 Then
                    tempval = decDivMin

                Else
                    tempval = decMax
                End If

                ABPOMQM5.perfect(DrawDeclIOV5.nrows + 1, j) = tempval
                For i = 1 To DrawDeclIOV5.nrows
                    'regret
                    ABPOMQM5.regret(i, j) = ABPOMQM5.abs(tempval - DrawDeclIOV5.a(i, j))
                Next

            Next
            ' Maximum regret per row goes into column ncols+1; starting at 0 is enough because
            ' regrets come from abs and cannot be negative.
            For i = 1 To DrawDeclIOV5.nrows
                tempval = 0
                For j = 1 To DrawDeclIOV5.ncols
                    If ABPOMQM5.regret(i, j) > tempval Then tempval = ABPOMQM5.regret(i, j)
                Next
                ABPOMQM5.regret(i, DrawDeclIOV5.ncols + 1) = tempval
            Next

            ' Expected regret per row weights each regret by its state probability and goes into
            ' column ncols+2.
            For i = 1 To DrawDeclIOV5.nrows
                tempval = 0
                For j = 1 To DrawDeclIOV5.ncols
                    tempval = tempval + ABPOMQM5.regret(i, j) * DrawDeclIOV5.a(0, j)
                Next
                ABPOMQM5.regret(i, DrawDeclIOV5.ncols + 2) = tempval
            Next
            'minmax regret
            tempval = CDbl(10 ^ 30)
            ' The smallest of the row maximum regrets is the minimax regret, stored in row nrows+1
            ' with the state cells blanked by -9876.
            For i = 1 To DrawDeclIOV5.nrows
                If ABPOMQM5.regret(i, DrawDeclIOV5.ncols + 1) < tempval Then tempval = ABPOMQM5.regret(i, DrawDeclIOV5.ncols + 1)
            Next
            ABPOMQM5.regret(DrawDeclIOV5.nrows + 1, DrawDeclIOV5.ncols + 1) = tempval
            For j = 1 To DrawDeclIOV5.ncols
                ABPOMQM5.regret(DrawDeclIOV5.nrows + 1, j) = -9876
            Next

            'add regret row

            DrawDeclIOV5.yrname(DrawDeclIOV5.nrows + 1) = "Perfect Information"
            ' Row labels nrows+1 to nrows+4 name the lines of the perfect-information table.
            DrawDeclIOV5.yrname(DrawDeclIOV5.nrows + 2) = "Perfect*probability"

            If DrawDeclIOV5.Render Then DrawDeclIOV5.yrname(DrawDeclIOV5.nrows + 2) = "EVwPI (Perfect*probability)"

            DrawDeclIOV5.yrname(DrawDeclIOV5.nrows + 3) = "Best Expected Value"
            DrawDeclIOV5.yrname(DrawDeclIOV5.nrows + 4) = "Exp Value of Perfect Info"

            ' Stores each row's largest payoff in perfect column ncols+1.
            For i = 1 To DrawDeclIOV5.nrows
                eprow = 0
                decDivMin = 10 ^ 30
                decMax = -decDivMin
                decSum = 0
                idx = i_2 + (i * j_2)
                For j = 1 To DrawDeclIOV5.ncols
                    If ABPOMQM5.perfect(i, j) < decDivMin Then
                        decDivMin = ABPOMQM5.perfect(i, j)
                    End If
                    If ABPOMQM5.perfect(i, j) > decMax Then
                        decMax = ABPOMQM5.perfect(i, j)
                    End If
                Next
                ABPOMQM5.perfect(i, DrawDeclIOV5.ncols + 1) = decMax
            Next

            ' Expected value with perfect information weights each demand's best payoff by its
            ' probability. Example: bests 100 and 150 with probabilities 0.4 and 0.6 give
            ' 40+90=130 in expectedcert, and row nrows+2 keeps the per-state terms.
            tempval = 0
            For j = 1 To DrawDeclIOV5.ncols
                tempprob = ABPOMQM5.perfect(DrawDeclIOV5.nrows + 1, j) * DrawDeclIOV5.a(0, j)
                ABPOMQM5.perfect(DrawDeclIOV5.nrows + 2, j) = tempprob
                tempval = tempval + tempprob
            Next
            ABPOMQM5.expectedcert = tempval
        End If

        ' For submodel 5, grid row r shows data row r+1. For inventory submodels, grid row r is
        ' data row r, starting with the probability row 0.
        For rowct = 0 To grdin.RowCount - 1
            Select Case DrawDeclIOV5.submodel
                Case 5
                    i = rowct + 1
                    ' Rows from nrows+1 on are totals, so they are coloured as answers and -9876
                    ' cells stay empty.
                    If i >= DrawDeclIOV5.nrows + 1 Then
                        ABPOMQM5.ssRowCellForeColor(grdin, rowct, 0, ABPOMQM5.solClranswer)
                    End If
                    grdin(0, rowct).Value = DrawDeclIOV5.yrname(i)
                    For j = 1 To grdin.ColumnCount - 1
                        If i >= DrawDeclIOV5.nrows + 1 Then
                            ABPOMQM5.ssRowCellForeColor(grdin, rowct, j, ABPOMQM5.solClranswer)
                            If DrawDeclIOV5.a(i, j) <> -9876 Then
                                grdin(j, rowct).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(i, j))
                            End If
                        Else
                            grdin(j, rowct).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(i, j))
                        End If
                    Next
                ' Other submodel values pass through the inventory calculation above but fill no
                ' cells here.
                Case 1, 4, 10
                    i = rowct
                    If i <= DrawDeclIOV5.nrows Then
                        grdin(0, i).Value = DrawDeclIOV5.yrname(i)
                        For j = 1 To DrawDeclIOV5.ncols
                            grdin(j, i).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(i, j))
                        Next
                        ' Row 0 shows only probabilities, so its summary columns stay empty.
                        If i <> 0 Then
                            j = DrawDeclIOV5.ncols + 1
                            ' Highlights the cell whose row was recorded as that column's best.
                            If midx(j) = i Then
                                ABPOMQM5.ssRowCellForeColor(grdin, i, j, ABPOMQM5.solClranswer)
                            End If
                            grdin(j, i).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(i, DrawDeclIOV5.ncols + 1))
                            j = DrawDeclIOV5.ncols + 2
                            If midx(j) = i Then
                                ABPOMQM5.ssRowCellForeColor(grdin, i, j, ABPOMQM5.solClranswer)
                            End If
                            grdin(j, i).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(i, DrawDeclIOV5.ncols + 2))
                            j = DrawDeclIOV5.ncols + 3
                            If midx(j) = i Then
                                ABPOMQM5.ssRowCellForeColor(grdin, i, j, ABPOMQM5.solClranswer)
                            End If
                            grdin(j, i).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(i, DrawDeclIOV5.ncols + 3))
                            If HurwiczAlpha > 0 Then
                                j = DrawDeclIOV5.ncols + 4
                                If midx(j) = i Then
                                    ABPOMQM5.ssRowCellForeColor(grdin, i, j, ABPOMQM5.solClranswer)
                                End If
                                grdin(j, i).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(i, DrawDeclIOV5.ncols + 4))
                            End If
                        End If
                    ElseIf i = DrawDeclIOV5.nrows + 1 Then
                        ' The best-value row puts optname in the last state column as a caption
                        ' and the column bests beside it.
                        grdin(DrawDeclIOV5.ncols, i).Value = optname
                        For j = DrawDeclIOV5.ncols + 1 To DrawDeclIOV5.nend
                            ABPOMQM5.ssRowCellForeColor(grdin, i, j, ABPOMQM5.solClranswer)
                            grdin(j, i).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(i, j))
                        Next
                    Else
                        For j = 0 To DrawDeclIOV5.ncols
                            grdin(j, i).Value = " "
                        Next
                        ABPOMQM5.ssRowCellForeColor(grdin, i, DrawDeclIOV5.ncols + 1, ABPOMQM5.solClranswer)
                        grdin(DrawDeclIOV5.ncols + 1, i).Value = "Best EV"
                        ABPOMQM5.ssRowCellForeColor(grdin, i, DrawDeclIOV5.ncols + 2, ABPOMQM5.solClranswer)
                        ABPOMQM5.ssRowCellForeColor(grdin, i, DrawDeclIOV5.ncols + 3, ABPOMQM5.solClranswer)
                        ' Left("maximum", 4) gives "maxi", producing the captions "maximin" and
                        ' "maximax".
                        grdin(DrawDeclIOV5.ncols + 2, i).Value = Left(optname, 4) & "min"
                        grdin(DrawDeclIOV5.ncols + 3, i).Value = Left(optname, 4) & "max"
                        If HurwiczAlpha > 0 Then
                            ABPOMQM5.ssRowCellForeColor(grdin, i, DrawDeclIOV5.ncols + 4, ABPOMQM5.solClranswer)
                            grdin(DrawDeclIOV5.ncols + 4, i).Value = "Best Hurwicz"
                        End If
                    End If
            End Select
        Next

        ' Sizes the grid to the total height of its rows plus a quarter, replacing the fixed
        ' height set earlier.
        If DrawDeclIOV5.submodel = 1 Or DrawDeclIOV5.submodel = 4 Or DrawDeclIOV5.submodel = 10 Then
            For i = 0 To ABPOMQM5.output1.Problem.RowCount - 1
                grdHeight = grdHeight + ABPOMQM5.output1.Problem.Rows(i).Height
            Next
            grdHeight = CInt(grdHeight * 1.25)
            ABPOMQM5.output1.Problem.Height = grdHeight
        End If
    End Sub
End Module
