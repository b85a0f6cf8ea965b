' Fills the output3.Problem grid with the third results table of whichever model is active,
' reading results that earlier solving left in module-level arrays and totals. loadRowOutput3
' visits every grid row once and branches on the three-letter yext code to decide what that row
' index stands for: a period, a probability step, a cost line, a job, a constraint or a matrix
' row. Cells are written as text through hFrmt or hFrmtD and coloured through ssRowCellForeColor,
' and any cell a branch does not write keeps whatever it already held. The grid must already have
' its row and column counts before the call, and readytoload3 must be True. ssSetGridSizes runs
' only after every row has been filled.
Partial Module output23456
    Sub loadRowOutput3()
        ' When the flag is off the routine returns before touching the grid, so neither the cells
        ' nor the sizing step at the end change.
        If readytoload3 = False Then Exit Sub

        Dim row, i, j, idx As Integer
        Dim txt As String
        Dim kk, Prob As Double
        Dim p, k, lastrow As Object

        ' Every cell write below goes to this one grid, and its RowCount, not any model count,
        ' sets how many rows are visited; each branch must therefore cope with rows beyond its own
        ' data.
        With output3.Problem
            For row = 0 To .RowCount - 1
                ' yext does not change inside the loop, so every row of one call takes the same
                ' branch and only the meaning of the row index differs between models.
                Select Case yext
                    'UNIQUE SS LOADS
                    Case "LOT"               'LOT SIZING
                        ' Row 0 gets no label here, and columns 1 to nrows below are one column
                        ' per period.
                        Select Case row
                            Case 1
                                .Item(0, row).Value = "Gross requirements"
                            Case 2
                                ' Str puts a leading space before a non-negative number, so the
                                ' initial on-hand value follows the bar with a gap.
                                .Item(0, row).Value = "On hand beg period |" & Str(xinit)
                            Case 3
                                .Item(0, row).Value = "On hand end period"
                            Case 4
                                .Item(0, row).Value = "Net requirements"
                            Case 5
                                .Item(0, row).Value = "Order receipt"
                            Case 6
                                .Item(0, row).Value = "Order release"
                        End Select
                        'Load spreadsheet
                        For j = 1 To nrows
                            Select Case row
                                Case 1
                                    .Item(j, row).Value = hFrmt(a(j, 1))
                                Case 2
                                    ' Beginning on-hand for period j is cumtab(j - 1) and ending
                                    ' on-hand is cumtab(j), so each period's end figure reappears
                                    ' as the next period's beginning figure, and cumtab(0) is the
                                    ' starting stock.
                                    .Item(j, row).Value = hFrmt(cumtab(j - 1))
                                Case 3
                                    .Item(j, row).Value = hFrmt(cumtab(j))
                                Case 4
                                    ' Net requirement is gross demand minus beginning stock and is
                                    ' written only when positive; gross 50 with 20 on hand shows
                                    ' 30, while gross 10 with 20 on hand leaves the cell as it
                                    ' was.
                                    p = a(j, 1) - cumtab(j - 1)
                                    If p > 0 Then .Item(j, row).Value = hFrmt(p)
                                Case 5
                                    .Item(j, row).Value = hFrmt(orderReceipt(j))
                                Case 6
                                    ' The release row skips the final period, so column nrows of
                                    ' this row is never written.
                                    If (j < nrows) Then .Item(j, row).Value = hFrmt(orderRelease(j))
                            End Select
                        Next j

                    Case "QUA"               'QUALITY CONTROL
                        ' Each grid row is one step of one hundredth in the probability, so row 5
                        ' gives 0.05 and the table runs from 0 up to (RowCount - 1) / 100.
                        Prob = row / 100
                        idx = sqc_c2
                        ' sqc_c2 is handed to Prob_ACCEPT through the local copy idx, together
                        ' with the probability and sqc_n2.
                        kk = Prob_ACCEPT(Prob, sqc_n2, idx)
                        ' The third column is the product of the returned value and the row's
                        ' probability; a returned 0.9 on row 5 gives 0.9 * 0.05 = 0.045.
                        Dim AOQ = kk * Prob
                        ' Column 0 holds the raw Double, not text from hFrmt, unlike the two
                        ' result columns.
                        .Item(0, row).Value = Prob
                        .Item(1, row).Value = hFrmt(kk)
                        .Item(2, row).Value = hFrmt(AOQ)

                    Case "AGG"               'AGGREGATE PLANNING
                        Select Case row 'regtime, overtime, subcontract
                            Case 0
                                .Item(0, row).Value = "Production costs"
                                ' The section header rows 0, 9 and 13 are the ones coloured with
                                ' solClranswer in column 0.
                                ssRowCellForeColor(output3.Problem, row, 0, solClranswer)
                            Case 1
                                .Item(0, row).Value = "Initial Inventory"
                                ' Column 1 of the cost section carries units and column 2 carries
                                ' cost; the unit rates come from column 7 of a, rows 1 to 6, in
                                ' the order regular time, overtime, subcontract, holding, shortage
                                ' and idle time.
                                .Item(1, row).Value = totalInventory
                                .Item(2, row).Value = 0 ' no cost included 
                            Case 2
                                .Item(0, row).Value = "Regular time"
                                .Item(1, row).Value = totalRegTime
                                .Item(2, row).Value = totalRegTime * a(1, 7)
                            Case 3
                                .Item(0, row).Value = "Overtime"
                                .Item(1, row).Value = totalOvertime
                                .Item(2, row).Value = totalOvertime * a(2, 7)
                            Case 4
                                .Item(0, row).Value = "Subcontract"
                                .Item(1, row).Value = totalSub
                                .Item(2, row).Value = totalSub * a(3, 7)
                            Case 5
                                .Item(0, row).Value = "Prod Cost Subtotals"
                                ' The unit subtotal counts the initial inventory, but the cost
                                ' subtotal below does not, since inventory carries no cost in row
                                ' 1.
                                .Item(1, row).Value = totalInventory + totalRegTime + totalOvertime + totalSub
                                .Item(2, row).Value = (totalRegTime * a(1, 7)) + (totalOvertime * a(2, 7)) + (totalSub * a(3, 7))
                            Case 7
                                ' The idle-capacity line appears only for booknumber 5 and a
                                ' positive idle rate; otherwise row 7 stays blank like rows 6 and
                                ' 8.
                                If (booknumber = 5) And (a(6, 7) > 0) Then
                                    .Item(0, row).Value = "Idle Reg Time Capacity"
                                    ssRowCellForeColor(output3.Problem, row, 0, solClranswer)
                                    .Item(1, row).Value = totalRTIdle
                                    .Item(2, row).Value = (totalRTIdle) * a(6, 7)
                                End If
                            Case 9
                                .Item(0, row).Value = "Holding and Shortage Costs"
                                ssRowCellForeColor(output3.Problem, row, 0, solClranswer)
                            Case 10
                                .Item(0, row).Value = "Unit-Pds Held"
                                .Item(1, row).Value = totalHeld
                                .Item(2, row).Value = totalHeld * a(4, 7)
                            Case 11
                                .Item(0, row).Value = "Unit-Pds Short"
                                ' With minmaxtog 1 shortage is shown as not applicable, and the
                                ' total in row 13 leaves the shortage cost out to match.
                                If minmaxtog = 1 Then
                                    .Item(1, row).Value = "n/a"
                                    .Item(2, row).Value = "n/a"
                                Else
                                    .Item(1, row).Value = totalShort
                                    .Item(2, row).Value = (totalShort) * (a(5, 7))
                                End If
                            Case 13
                                .Item(0, row).Value = "Total cost"
                                ssRowCellForeColor(output3.Problem, row, 0, solClranswer)
                                .Item(1, row).Value = ""
                                ' Row 13 rebuilds the total from the raw totals and rates rather
                                ' than reading rows 2 to 11. For example, 100 regular-time units
                                ' at 10 plus 20 overtime units at 15 give 1300 before holding,
                                ' shortage and idle terms are added.
                                If minmaxtog = 1 Then
                                    If booknumber = 5 Then
                                        .Item(2, row).Value = (totalRegTime * a(1, 7)) + (totalOvertime * a(2, 7)) + (totalSub * a(3, 7)) + (totalHeld * a(4, 7)) + (totalRTIdle * a(6, 7))
                                    Else
                                        .Item(2, row).Value = (totalRegTime * a(1, 7)) + (totalOvertime * a(2, 7)) + (totalSub * a(3, 7)) + (totalHeld * a(4, 7))
                                    End If
                                Else ' minmax 2
                                    If booknumber = 5 Then
                                        .Item(2, row).Value = (totalRegTime * a(1, 7)) + (totalOvertime * a(2, 7)) + (totalSub * a(3, 7)) + (totalHeld * a(4, 7)) + (totalShort * a(5, 7)) + (totalRTIdle * a(6, 7))
                                    Else
                                        .Item(2, row).Value = (totalRegTime * a(1, 7)) + (totalOvertime * a(2, 7)) + (totalSub * a(3, 7)) + (totalHeld * a(4, 7)) + (totalShort * a(5, 7))
                                    End If

                                End If
                            ' Row 12 and any row past 13 also fall here and are left untouched.
                            Case Else     ' 6 and 8  'blank rows
                        End Select

                    Case "JOB"               'JOB SCHEDULING 
                        If Eldavex = False Then
                            ' Grid rows 0 to 2 show entries 1 to 3, and later rows show entry row
                            ' + 2, so entry 4 is passed over; grid row 3 shows entry 5.
                            If row + 1 <= 3 Then
                                .Item(0, row).Value = jobtog(row + 1)
                                .Item(1, row).Value = jobSequence(row + 1)
                                ' Columns 2 to 6 take summary fields 1 to 5 of the same entry, the
                                ' field index being the column minus one.
                                For j = 2 To 6 ' Tardiness - Subsequent jobs
                                    .Item(j, row).Value = hFrmt(jobSummary(row + 1, j - 1))
                                Next j
                            Else
                                .Item(0, row).Value = jobtog(row + 2)
                                .Item(1, row).Value = jobSequence(row + 2)
                                For j = 2 To 6 ' Tardiness - Subsequent jobs
                                    .Item(j, row).Value = hFrmt(jobSummary(row + 2, j - 1))
                                Next j
                            End If

                        Else ' *** ELDAVEX
                            ' In this layout each grid row is a measure and each column 1 to 5 is
                            ' a job position, the reverse of the layout above.
                            Select Case row
                                Case 0
                                    .Item(0, row).Value = "Sequence"
                                Case 1
                                    .Item(0, row).Value = "Average Flow Times"
                                Case 2
                                    .Item(0, row).Value = "Average Early Times"
                                Case 3
                                    .Item(0, row).Value = "Average Past Due"
                                Case 4
                                    .Item(0, row).Value = "Average WIP Inv."
                                Case 5
                                    .Item(0, row).Value = "Total Inv."
                            End Select
                            If row = 0 Then
                                For j = 1 To 3 ' first three jobs
                                    .Item(j, row).Value = jobSequence(j)
                                Next j
                                j = 4
                                ' Positions 4 and 5 are filled only when the matching entry of row
                                ' nrows + 1 in a is positive; otherwise they are set to empty
                                ' text, so a grid left from a larger run shows no stale values
                                ' there.
                                If (a(nrows + 1, j) > 0) Then .Item(j, row).Value = jobSequence(j) Else .Item(j, row).Value = ""
                                j = 5 ' in case you solve for fewer stages
                                If (a(nrows + 1, j) > 0) Then .Item(j, row).Value = jobSequence(j) Else .Item(j, row).Value = ""
                            ElseIf row > 0 Then
                                For j = 1 To 3
                                    .Item(j, row).Value = hFrmt(jobSummary(j, row))
                                Next j
                                For j = 4 To 5
                                    ' The measure index passed to jobSummary is the grid row
                                    ' itself, so rows 1 to 5 read measures 1 to 5 of each job.
                                    If (a(nrows + 1, j) > 0) Then .Item(j, row).Value = hFrmt(jobSummary(j, row)) Else .Item(j, row).Value = ""
                                Next j
                            End If

                        End If

                    Case "BAL"            'LINE BALANCING
                        ' Changing the loop counter here carries over into the enclosing For, so
                        ' once past row 1 with Eldavex set, each pass moves one grid row further
                        ' and the skipped rows are never written.
                        If row > 1 And Eldavex = True Then row = row + 1
                        ' Only the label source depends on Eldavex; the station count in column 1
                        ' is always read at index row + 1.
                        If Eldavex = False Then
                            .Item(0, row).Value = albtog1(row + 1)
                        Else
                            .Item(0, row).Value = albtogKRM(row + 1)
                        End If
                        .Item(1, row).Value = albNumStations(row + 1)

                    Case "WAI"                'WAITING LINE'S
                        ' A positive second cost marks a usable row; row r is reported as count r
                        ' + 1 in column 0.
                        If qcost2(row + 1) > 0 Then
                            .Item(0, row).Value = row + 1
                            .Item(1, row).Value = hFrmt(qcost1(row + 1))
                            .Item(2, row).Value = hFrmt(qcost2(row + 1))
                        Else
                            ' Trim removes the space Str adds in front of the number, so row 0
                            ' reads "1 (insufficient capacity)".
                            .Item(0, row).Value = Trim(Str(row + 1)) & " (insufficient capacity)"
                            .Item(1, row).Value = "n.a."
                            .Item(2, row).Value = "n.a."
                        End If

                    Case "FOR"            'FORECASTING / REGRESSION
                        ' Submodel 1 lays out error measures by row, and any other submodel shows
                        ' an ANOVA table.
                        If submodel = 1 Then
                            'load spreadsheet
                            If (method = 3) Then
                                ' For method 3 the label is a step in hundredths formatted without
                                ' a leading zero, so row 25 reads ".25".
                                .Item(0, row).Value = Format(row * 0.01, ".00")
                            Else
                                ' For other methods row 0 is skipped entirely: Continue For moves
                                ' to the next grid row, leaving every cell of row 0 as it was.
                                If (row = 0) Then Continue For
                                .Item(0, row).Value = row
                            End If
                            ' The error arrays are indexed by the grid row itself, so their entry
                            ' 0 is shown only under method 3.
                            .Item(1, row).Value = hFrmt(fore_error(row))
                            .Item(2, row).Value = hFrmt(fore_mad(row))
                            .Item(3, row).Value = hFrmt(fore_square(row))
                            ' A standard error equal to -9876 is shown as an empty cell rather
                            ' than as a number.
                            If (fore_stderr(row) <> -9876) Then
                                .Item(4, row).Value = hFrmt(fore_stderr(row))
                            Else
                                .Item(4, row).Value = ""
                            End If
                            .Item(5, row).Value = hFrmt(fore_MAPE(row))

                        Else ' Regression
                            ' Grid rows 0, 1 and 2 hold SSR, SSE and SST, row 3 is left blank, and
                            ' rows 4 and 5 hold the F statistic and its probability.
                            i = row + 1
                            If (i = 1) Then 'SSR
                                .Item(0, row).Value = "SSR (Sum of squares due to regression)"
                                .Item(1, row).Value = hFrmtD(anovaSSR)
                                .Item(2, row).Value = ncols ' returns as a whole number "degrees of freedom"
                                ' The SSR mean square divides by ncols, the degrees of freedom
                                ' shown just before it.
                                .Item(3, row).Value = hFrmt(anovaSSR / ncols)
                            ElseIf (i = 2) Then 'SSE
                                .Item(0, row).Value = "SSE (Sum of the squared error)"
                                .Item(1, row).Value = hFrmtD(anovaSSE)
                                ' Error degrees of freedom are nrows - ncols - 1; 10 observations
                                ' with 2 predictors give 7, and the mean square divides by that
                                ' same figure.
                                .Item(2, row).Value = nrows - ncols - 1
                                .Item(3, row).Value = hFrmt((anovaSSE / (nrows - ncols - 1)))
                            ElseIf (i = 3) Then 'SST
                                .Item(0, row).Value = "SST (Sum of the squares total)"
                                .Item(1, row).Value = hFrmtD(anovaSST)
                                .Item(2, row).Value = nrows - 1
                            ElseIf (i = 5) Then 'F statistic
                                ' The F and probability rows fill only the label and value
                                ' columns; columns 2 and 3 stay as they were.
                                .Item(0, row).Value = "F statistic"
                                .Item(1, row).Value = hFrmt(anovaF)
                            ElseIf (i = 6) Then 'Probability
                                .Item(0, row).Value = "Probability"
                                .Item(1, row).Value = hFrmt(anovaFpercent)
                            End If
                        End If '****

                    Case "LOC"               'LOCATION SET COVERING
                        ' Rows 1 to nrows are locations, and the two rows after them carry the
                        ' totals; every row fills columns 1 to nrows, so the table is square.
                        i = row + 1
                        If i > nrows Then ssRowCellForeColor(output3.Problem, row, 0, solClranswer)
                        .Item(0, row).Value = yrname(i)
                        ' These two tests override the name read from yrname; with nrows 4, grid
                        ' row 4 becomes "Total" and grid row 5 "Weighted total", and both are
                        ' coloured with solClranswer.
                        If i = nrows + 2 Then .Item(0, row).Value = "Weighted total"
                        If i = nrows + 1 Then .Item(0, row).Value = "Total"
                        For j = 1 To nrows
                            If i > nrows Then ssRowCellForeColor(output3.Problem, row, j, solClranswer)
                            .Item(j, row).Value = hFrmt(cityblock(i, j))
                        Next j

                    Case "GAM"              'GAME THEORY
                        i = row + 1
                        ' Rows up to nrowsgame hold the weighted payoffs, row nrowsgame + 1 is a
                        ' blank spacer, and row nrowsgame + 2 holds the game value.
                        If i <= nrowsgame Then
                            .Item(0, row).Value = "Row" & Str(i) & " mix * cell payoff"
                            ' The last payoff row is relabelled as the column-sum row and coloured
                            ' from column 2 on.
                            If (i = nrowsgame) Then .Item(0, row).Value = "Expected Value (Col sum)"
                            .Item(1, row).Value = hFrmt(xdual(i))
                            For j = 2 To ncolsgame
                                If (i = nrowsgame) Then ssRowCellForeColor(output3.Problem, row, j, solClranswer)
                                .Item(j, row).Value = hFrmt(ColgameMult(i, j - 1))

                            Next j
                            ' The mix value written to column 1 before the loop is cleared again
                            ' for the column-sum row, so that cell ends up empty.
                            If (i = nrowsgame) Then .Item(1, row).Value = ""
                        ElseIf i = (nrowsgame + 1) Then
                        ElseIf i = (nrowsgame + 2) Then
                            ' The game value row colours both its cells and fills only columns 0
                            ' and 1.
                            ssRowCellForeColor(output3.Problem, row, 0, solClranswer)
                            .Item(0, row).Value = "Value of game (to row)"
                            txt = hFrmt(gameValue)
                            ssRowCellForeColor(output3.Problem, row, 1, solClranswer)
                            .Item(1, row).Value = txt
                        End If

                    Case "MAR"       'MARKOV
                        i = row + 1
                        .Item(0, row).Value = yrname(i)
                        ' The state type is a code that statetypename turns into the displayed
                        ' text.
                        .Item(1, row).Value = statetypename(statetype(i))
                        ' A class of 999 or more is not written, so the cell keeps its earlier
                        ' content.
                        If ([class](i) < 999) Then .Item(2, row).Value = [class](i)

                    Case "PRO"               'PROJECT MANAGEMENT
                        Select Case submodel
                            Case 4
                                'LOAD COSTS TABLE
                                i = row + 1
                                ' Rows 1 to nrows are activities, and rows nrows + 1 and nrows + 2
                                ' hold the period total and the running cumulative cost,
                                ' relabelled below.
                                .Item(0, row).Value = yrname(i)
                                If i = nrows + 1 Then .Item(0, row).Value = "Total in Period"
                                If i = nrows + 2 Then .Item(0, row).Value = "Cumulative from start"
                                For j = 1 To projtime_nxtinteger
                                    ' Only positive costs are written, so zero-cost periods keep
                                    ' whatever the cell held; columns run to projtime_nxtinteger.
                                    If lcosts(i, j) > 0 Then .Item(j, row).Value = hFrmt(lcosts(i, j))
                                Next j

                            Case 3

                                ' KRJ CRASH
                                If Eldavex = True Then
                                    .Item(0, row).Value = row
                                    .Item(1, row).Value = kActCrash(row)
                                    ' Columns 2 to 8 take fields 1 to 7 of the crash step for this
                                    ' row.
                                    For j = 2 To 8
                                        .Item(j, row).Value = krmCrash(row, j - 1)
                                        ' Columns 5 and 4 are rewritten on every pass of the loop,
                                        ' so the final values are these derived ones. Column 5
                                        ' becomes the change in field 4 from the previous step,
                                        ' and column 4 becomes the sum of fields 3 and 4 of the
                                        ' previous step. Row 0 keeps the raw fields, and row 1
                                        ' keeps its raw column 4.
                                        If row > 0 Then .Item(5, row).Value = krmCrash(row, 4) - krmCrash(row - 1, 4)
                                        If row > 1 Then .Item(4, row).Value = krmCrash(row - 1, 3) + (krmCrash(row - 1, 4))
                                    Next j
                                ElseIf Eldavex = False Then

                                    ' ORIGINAL CRASH
                                    i = row + 1
                                    ' The displayed project length counts down one per crash step
                                    ' from pstart and is held at pend; with pstart 20 and pend 15,
                                    ' grid row 0 shows 20 and grid row 6 shows 15 instead of 14.
                                    Dim oddone = pstart - i + 1
                                    If oddone < pend Then oddone = pend
                                    .Item(0, row).Value = hFrmt(oddone)
                                    ' Column nrows + 1 of crashanswers holds the running cost, so
                                    ' column 1 shows this step's added cost and column 2 the
                                    ' running total; this reads step i - 1, with step 0 as the
                                    ' starting point for grid row 0.
                                    Dim tcost = crashanswers(i, nrows + 1) - crashanswers(i - 1, nrows + 1)
                                    .Item(1, row).Value = hFrmt(tcost)
                                    .Item(2, row).Value = hFrmt(crashanswers(i, nrows + 1))
                                    ' Grid columns 3 to nrows + 2 map to activities 1 to nrows
                                    ' through j - 2, and only nonzero amounts are written.
                                    For j = 3 To nrows + 2
                                        If crashanswers(i, j - 2) <> 0 Then .Item(j, row).Value = hFrmt(crashanswers(i, j - 2))
                                        ' Highlights changes in the crash listing
                                        If crashanswers(i, j - 2) <> crashanswers(i - 1, j - 2) Then
                                            ' Each activity cell whose amount differs from the
                                            ' previous step is coloured 255.
                                            ssRowCellForeColor(output3.Problem, row, j, 255) 'vbRed
                                        End If
                                    Next j

                                End If ' Eldavex or not

                        End Select

                    Case "DEC"               'small matrices
                        ' Unlike most branches the grid row is used directly as the data row, so
                        ' row 0 shows the criteria from row 0 of a and rows 1 onward show the
                        ' matrix.
                        i = row
                        ' Rows past nrows are the summary rows and are coloured across every
                        ' column.
                        If i > nrows Then ssRowCellForeColor(output3.Problem, row, 0, solClranswer)
                        .Item(0, row).Value = yrname(i)
                        If i > 0 Then
                            For j = 1 To ncols + 1
                                If i > nrows Then ssRowCellForeColor(output3.Problem, row, j, solClranswer)
                                ' The matrix from perfect fills columns 1 to ncols for rows up to
                                ' nrows + 2; column ncols + 1 is reserved for the three summary
                                ' values.
                                If (i <= nrows + 2) And (j <= ncols) Then output3.Problem.Item(j, row).Value = hFrmt(perfect(i, j))
                                'FOR CERTAINTY MODELS... have to use i and j and nrows and ncols to get the decision matrix
                                If ((i >= nrows + 2) And (j = ncols + 1)) Then
                                    ' With nrows 3 and ncols 2, column 3 gets the certainty figure
                                    ' on row 5, the expected value on row 6 and their absolute
                                    ' difference on row 7.
                                    If (i = (nrows + 2)) Then output3.Problem.Item(j, row).Value = hFrmt(expectedcert)
                                    If (i = (nrows + 3)) Then output3.Problem.Item(j, row).Value = hFrmt(expectedvalue)
                                    If (i = (nrows + 4)) Then output3.Problem.Item(j, row).Value = hFrmt(abs(expectedcert - expectedvalue))
                                End If
                            Next j
                        Else 'CRITERIA
                            For j = 1 To ncols
                                output3.Problem.Item(j, row).Value = hFrmt(a(i, j))
                            Next j
                        End If

                    Case "LIN", "INT", "MIX"    'LINEAR PROGRAMMING
                        'SIMPLEX
                        If (yext = "LIN") And (taylorxx = False) Then
                            ' Rows 1 to ncols - 2 of the index are decision variables, and later
                            ' rows are constraints followed by one objective row.
                            i = row + 1

                            If i <= ncols - 2 Then
                                .Item(0, row).Value = ycn(i)
                                ' An ivlist entry of 1 marks the variable as basic.
                                If ivlist(i) = 1 Then .Item(1, row).Value = "Basic" Else .Item(1, row).Value = "NONBasic"
                                .Item(2, row).Value = hFrmt(xxxx(i))
                                ' When testversion is not True the loop moves straight to the next
                                ' grid row, so columns 3 and 4 are filled only for a test version.
                                If testversion <> True Then Continue For
                                .Item(3, row).Value = display1(i)
                                .Item(4, row).Value = rdisplay1(i)
                            Else
                                ' j is reused here as the constraint index, not a column; with
                                ' ncols 5 there are 3 variables, so grid row 3 gives i = 4 and
                                ' constraint 1.
                                j = i - ncols + 2
                                If j <= nrows Then
                                    .Item(0, row).Value = yrn(j)
                                    .Item(2, row).Value = hFrmt(slacksurp(j))
                                    If testversion = True Then
                                        .Item(3, row).Value = display2(j)
                                        .Item(4, row).Value = rdisplay2(j)
                                    End If
                                    ' An irlist entry of 1 marks the constraint's slack or surplus
                                    ' as basic.
                                    If irlist(j) = 1 Then .Item(1, row).Value = "Basic" Else .Item(1, row).Value = "NONBasic"
                                Else
                                    .Item(0, row).Value = "Optimal Value (Z)"
                                    ' The objective is read from dlp at row 0 and column var with
                                    ' its sign flipped; when minmaxtog is 2 it is flipped back, so
                                    ' the stored value is shown as it stands.
                                    k = -dlp(0, var)
                                    If minmaxtog = 2 Then k = -k
                                    .Item(2, row).Value = hFrmt(k)
                                End If
                            End If
                        Else 'MIXED AND INTEGER
                            '--------------------------------------------------------------------------------------------------
                            If row < 0 Then Exit Sub
                            lastrow = nload
                            If (yext = "MIX") Or (yext = "LIN") Then lastrow = nload - 1
                            ' addtoprow shifts grid rows against the rows of a and yrname, so the
                            ' first addtoprow index values read entries below index 1.
                            i = row + 1 'variable counter
                            .Item(0, row).Value = yrname(i - addtoprow)
                            For j = 1 To ncols 'load all criteria constraints
                                .Item(j, row).Value = hFrmt(a(i - addtoprow, j))
                                ' Column ncols - 1 holds the constraint's relation, turned into a
                                ' symbol by signs, and is blank on the objective row i = 1.
                                If (j = ncols - 1) Then
                                    If (i > 1) Then 'loads the "<" ... to the right of each constraint
                                        .Item(j, row).Value = signs(a(i - addtoprow, j))
                                    Else
                                        .Item(j, row).Value = ""
                                    End If
                                End If
                                ' On the objective row the right-hand side column ncols is cleared
                                ' as well.
                                If ((yext = "LIN") Or (yext = "INT") Or (yext = "MIX")) And ((j = ncols) And (i = 1)) Then .Item(j, row).Value = "" ' unbolded 
                            Next j
                            ' Row nrows + 2 replaces the copied values with the solution: variable
                            ' values in columns 1 to ncols - 2 and the objective in column ncols.
                            If (i = (nrows + 2)) Then
                                .Item(0, row).Value = "Solution->"
                                ssRowCellForeColor(output3.Problem, row, 0, solClranswer)
                                For j = 1 To ncols - 2
                                    ssRowCellForeColor(output3.Problem, row, j, solClranswer)
                                    txt = hFrmt(xxxx(j))
                                    ' Integer and mixed models take their values from row 0 of
                                    ' variables instead of xxxx.
                                    If (yext = "INT") Or (yext = "MIX") Then txt = hFrmt(variables(0, j))
                                    ' An empty formatted value is shown as "0", so no solution
                                    ' cell is left blank.
                                    If (Len(txt) = 0) Then txt = "0"
                                    .Item(j, row).Value = txt
                                Next j
                                ' The objective is shown as an absolute value, from bestinteger
                                ' for integer and mixed models and from bestsofar otherwise.
                                txt = hFrmt(abs(bestsofar))
                                If (yext = "INT") Or (yext = "MIX") Then txt = hFrmt(abs(bestinteger))
                                .Item(ncols - 1, row).Value = "Optimal Z->"
                                ssRowCellForeColor(output3.Problem, row, ncols, solClranswer)
                                .Item(ncols, row).Value = txt
                                If (yext = "LIN") Then .Item(ncols + 1, row).Value = "" 'for when it is a dual 'LIN'
                            ElseIf ((i = 1) And (yext = "LIN")) Then
                                .Item(ncols + 1, row).Value = "" 'for when it is is the purposely damaged dual in the early learning of the first 3 chapters of QM
                            ElseIf (yext = "LIN") Then
                                ' Constraint rows read the dual at i - 1, so the first constraint,
                                ' at i = 2, reads entry 1 of xdual.
                                txt = hFrmt(xdual(i - 1)) 'dual row
                                If (Len(txt) = 0) Then txt = "0"
                                .Item(ncols + 1, row).Value = txt ' unprotected Dual value
                            End If
                            ' For mixed models row nrows + 1 is cleared and its variable columns
                            ' show the type of each variable, taken from row nrows of a.
                            If (i = (nrows + 1)) And (yext = "MIX") Then
                                For j = 1 To ncols
                                    .Item(j, row).Value = ""
                                    If (j <= ncols - 2) Then .Item(j, row).Value = mixedtype(a(nrows, j))
                                Next
                            End If
                        End If

                        '******************
                    Case "TRA", "ASS"         'TRANSPORTATION
                        ' Rows and columns map directly onto xtrans from index 1; a grid with C
                        ' columns shows C - 1 destinations.
                        i = row + 1
                        .Item(0, row).Value = yrname(i)
                        ' Only the last grid row can be the dummy, and only when dummyrow is set.
                        If ((i = .RowCount) And (dummyrow)) Then
                            .Item(0, row).Value = "Dummy"
                        End If
                        For j = 1 To .ColumnCount - 1

                            ' In a transportation result a non-negative entry marks a used cell,
                            ' so its shipment is shown; a negative entry marks an unused cell.
                            If ((UCase(yext) = "TRA") And (xtrans(i, j) >= 0)) Then  'IT NEEDS TO RECOGNIZE BASICS
                                ssRowCellForeColor(output3.Problem, row, j, solClranswer)
                                .Item(j, row).Value = hFrmt(xtrans(i, j))

                            ElseIf ((UCase(yext) = "TRA") And (xtrans(i, j) < 0)) Then
                                ssRowCellForeColor(output3.Problem, row, j, solClranswer2)
                                ' An unused cell shows its marginal value scaled by mult inside
                                ' brackets, in the second answer colour.
                                p = mult * xmargtrans(i, j)
                                .Item(j, row).Value = "[" & hFrmt(p) & "]"  'NONBasic shown in brackets

                            ElseIf ((UCase(yext) = "ASS") And (xtrans(i, j) > 0)) Then
                                ' For assignment both kinds of cell show the cost from a; a
                                ' positive xtrans only decides whether the colour is reset to 0
                                ' first.
                                .Item(j, row).Value = hFrmt(a(i, j))

                            ElseIf yext = "ASS" Then
                                ssRowCellForeColor(output3.Problem, row, j, 0) 'vbBlack
                                .Item(j, row).Value = hFrmt(a(i, j))
                            Else
                                .Item(j, row).Value = ""

                                If (istep = 1) Then
                                    ssRowCellForeColor(output3.Problem, row, j, solClranswer2)
                                    .Item(j, row).Value = "( " & hFrmt(xmargtrans(i, j)) & " )" ' Blue Text in ( ) shows the entering variable
                                End If

                            End If
                        Next j
                        '------------------------------------------------------------------
                        i = row + 1
                        .Item(0, row).Value = yrname(i)
                        For j = 1 To .ColumnCount - 1
                        Next j
                        '------------------------------------------------------------------
                End Select
            Next row
        End With

        ' The grid is resized once, after every row has been written.
        ssSetGridSizes(output3.Problem, 1, 1, 0)
    End Sub

End Module
