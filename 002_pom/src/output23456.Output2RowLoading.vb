' Fills the output2.Problem grid one row at a time, choosing the layout from the model code held
' in yext. For each grid row index i, the matching Case branch turns i into a 1-based or 0-based
' index into the module-level result arrays, writes text through hFrmt and sets cell colours with
' ssRowCellForeColor and ssRowCellBackColor. Most models treat rows past nrows as summary rows and
' fill them with totals and statistics. The grid's RowCount and ColumnCount, and the arrays each
' branch reads, must already be set before the call. Grid sizes are refreshed once, after the
' loop.
Partial Module output23456

    ''' <summary>
    ''' Writes values into cells and leaves every other cell as it was, so any cell that no branch
    ''' writes keeps its earlier contents. The number of rows filled is decided by the grid's
    ''' RowCount, not by any count held here.
    ''' </summary>
    Public Sub loadRowOutput2()
        'output2 
        Dim i As Integer
        ' These locals are late-bound Object values shared by all branches. cell1 and k keep their
        ' values from one loop pass to the next, because they are declared once for the whole
        ' method.
        Dim j, k, jp, cell1, dd, Irow, k2, c As Object
        ' Holds the 0-based grid row index in the LAY and GAM branches, so those branches can
        ' decode it.
        Dim Irsave As Object
        Dim se As Single
        ' Formatted text for one game cell; an empty result is replaced with "0" before it is
        ' shown.
        Dim xval As String
        Dim jcol, b, cont, temp1 As Object
        ' Set only in the BAL row nrows+3 and read in rows nrows+5 to nrows+7. Those later rows
        ' depend on the loop running in ascending order, so the allocated time is already computed
        ' when they are reached.
        Dim timecycall As Object
        ' Volume multiplier for the BRE rows, parsed with Val from the results text box; text that
        ' Val cannot parse gives 0.
        Dim volmult As Object
        ' Light-gray background used for separator rows in the GAM and MAR layouts.
        Dim ssColor As Object = Color.LightGray

        ' Inside this block, .Item takes the column index first and the row index second, which
        ' matches how every branch loops j over columns for a fixed row i.
        With output2.Problem
            'add data 
            Irow = 0
            ' One pass per grid row. The branch for yext is chosen again on every pass, so the
            ' model code must not change while the method runs.
            For i = 0 To .RowCount - 1
                ' Select Case runs only the first Case whose label matches yext.
                Select Case yext
                        '################################################################
                    Case "LOT"

                        ' The lot arrays are 1-based, so grid row 0 reads index 1. Columns 1 to 4
                        ' hold the four cost figures.
                        Irow = i + 1
                        .Item(0, i).Value = lottog(Irow)
                        For j = 1 To 4
                            .Item(j, i).Value = hFrmt(xLotCosts(Irow, j))
                        Next

                        '################################################################	
                        '################################################################
                    Case "STA" 'forecast stats
                        ' Rows 1 to nrows list each alternative. The next five rows are summary
                        ' rows whose value goes only in column 4. Rows past nrows+5 get no new
                        ' value.
                        Irow = i + 1
                        If Irow <= nrows Then
                            .Item(0, i).Value = yrname(Irow)
                            For j = 1 To 4
                                .Item(j, i).Value = statAlternate(Irow, j)
                            Next
                        ElseIf Irow = nrows + 1 Then
                            .Item(0, i).Value = "Total, E[X^2]"
                            ' statAltSum is used as the second moment of the distribution, and the
                            ' rows below build on it.
                            .Item(4, i).Value = hFrmt(statAltSum)
                        ElseIf Irow = nrows + 2 Then
                            .Item(0, i).Value = "Distribution Mean"
                            .Item(4, i).Value = hFrmt(statev)
                        ElseIf Irow = nrows + 3 Then
                            .Item(0, i).Value = "Mean Squared"
                            ' Example: with statev = 3, this row shows 9.
                            .Item(4, i).Value = hFrmt(statev * statev)
                        ElseIf Irow = nrows + 4 Then
                            .Item(0, i).Value = "Variance"
                            ' Variance is E[X^2] minus the squared mean. Example: statAltSum = 10
                            ' and statev = 3 give 10 − 9 = 1.
                            .Item(4, i).Value = hFrmt(statAltSum - statev * statev)
                        ElseIf Irow = nrows + 5 Then
                            .Item(0, i).Value = "Standard Deviation"
                            ' Square root of the same variance, so the example above shows 1.
                            .Item(4, i).Value = hFrmt(sqr(statAltSum - statev * statev))
                        End If

                        '################################################################	
                        '################################################################
                    Case "AGG"
                        ' Row names come from aTRName, shifted by one because that array is
                        ' 1-based.
                        .Item(0, i).Value = aTRName(i + 1)
                        ' The aggregate-project layout applies when booknumber is 5 and a(6,7) is
                        ' positive. It shows nrows+2 value columns. Otherwise the transportation
                        ' layout shows nrows+1 columns.
                        If (booknumber = 5 And a(6, 7) > 0) Then
                            'aggregate project
                            For j = 1 To nrows + 2
                                .Item(j, i).Value = hFrmt(aggTrans(i + 1, j))
                            Next
                            ' On the last grid row, the extra column nrows+2 is blanked.
                            If i + 1 = .RowCount Then
                                .Item(nrows + 2, i).Value = ""
                            End If
                        Else
                            'transportation problem 
                            For j = 1 To nrows + 1
                                .Item(j, i).Value = hFrmt(aggTrans(i + 1, j))
                            Next
                        End If
                        ' The final grid row always has its last column cleared, whichever layout
                        ' filled it.
                        If i + 1 = .RowCount Then
                            .Item(.ColumnCount - 1, i).Value = ""
                            For j = 1 To nrows + 1
                            Next
                        End If

                        '################################################################	
                        '################################################################

                    Case "REL" 'reliability system
                        ' k is the number of identical components. When submodel is 4 the formula
                        ' is 1−(1−p)^k; otherwise it is p^k, where p is a(2,1). Example: p = 0.9
                        ' and k = 2 give 0.99 with the first formula and 0.81 with the second.
                        k = i + 1
                        .Item(0, i).Value = k
                        If submodel = 4 Then
                            cell1 = 1 - (1 - a(2, 1)) ^ k
                        Else
                            cell1 = a(2, 1) ^ k
                        End If
                        .Item(1, i).Value = hFrmt(cell1)

                        '################################################################
                    Case "PRD" 'price indices
                        ' Row labels are taken one index further along (yrname(k+1)). Grid column
                        ' j reads prodChanges column j+2, so the two leading data columns are
                        ' skipped.
                        k = i + 1
                        .Item(0, i).Value = yrname(k + 1)
                        For j = 1 To ncols - 2
                            ' diff is the ratio minus 1. Example: a ratio of 1.05 gives diff 0.05,
                            ' and 100 × 0.05 = 5 is passed to hFrmt for the "up …%" text. A ratio
                            ' of 0.97 gives the "down" text built from 3.
                            Dim diff = prodChanges(k, j + 2) - 1
                            If diff > 0 Then
                                .Item(j, i).Value = "up " + hFrmt(100 * diff) + "%"
                            ElseIf diff = 0 Then
                                .Item(j, i).Value = "same"
                            ElseIf diff < 0 Then
                                .Item(j, i).Value = "down " + hFrmt(100 * abs(diff)) + "%"
                            End If
                        Next j

                        '################################################################
                    Case "INV"
                        k = i + 1
                        ' The period label is built from a(5+k,1) and a(5+k,2), so the period rows
                        ' of a begin at row 6. Str puts a leading space before non-negative
                        ' numbers.
                        Dim sperioddown = Str(a(5 + k, 1)) & " to " & Str(a(5 + k, 2))
                        .Item(0, i).Value = sperioddown
                        ' When inv_quant is Nothing, only the period label is written and columns
                        ' 1 to 6 keep their old contents.
                        If Not inv_quant Is Nothing Then
                            For j = 1 To 6
                                ' A stored value of exactly -9876 is shown as "NA" instead of a
                                ' number.
                                If inv_quant(k, j) <> -9876 Then
                                    .Item(j, i).Value = hFrmt(inv_quant(k, j))
                                Else
                                    .Item(j, i).Value = "NA"
                                End If
                            Next
                        End If

                        '################################################################	
                        '################################################################
                    Case "BAL"     '###################################
                        'balance primary module
                        k = i + 1
                        ' Rows past the station data are summary rows, and their first two columns
                        ' take the answer colour.
                        If k > nrows Then
                            ssRowCellForeColor(output2.Problem, i, 0, solClranswer)
                            ssRowCellForeColor(output2.Problem, i, 1, solClranswer)
                        End If

                        Select Case k
                            Case Is <= nrows   'station dat
                                ' The station number is printed only when it differs from the
                                ' previous row's, so each station appears once at the top of its
                                ' group. For k = 1 this reads a(0,2), so row 0 of a must exist.
                                If a(k, 2) <> a(k - 1, 2) Then
                                    .Item(0, i).Value = a(k, 2)
                                End If
                                ' Column 3 of a holds an index into yrname, so the task name is
                                ' looked up rather than stored here.
                                .Item(1, i).Value = yrname(a(k, 3))
                                .Item(2, i).Value = hFrmt(a(k, 4))
                                ' A row is marked with colour value 255 in column 3 when the next
                                ' row belongs to a different station, which is the last task of
                                ' each station. For k = nrows this reads a(nrows+1,2).
                                If a(k, 2) <> a(k + 1, 2) Then
                                    ssRowCellForeColor(output2.Problem, i, 3, 255)
                                End If
                                ' Column 5 of a is reduced by alb_minslack, the same amount taken
                                ' off the cycle time in the rows below.
                                .Item(3, i).Value = a(k, 5) - alb_minslack
                                .Item(4, i).Value = yout(k)
                            Case nrows + 1
                                ssRowCellForeColor(output2.Problem, i, 0, solClranswer2)
                                .Item(0, i).Value = "Summary Statistics"
                            Case nrows + 2
                                .Item(0, i).Value = "Cycle time"
                                ' Cycle time is shown net of alb_minslack, matching the slack
                                ' column above.
                                .Item(1, i).Value = hFrmt(cyctime - alb_minslack)
                                .Item(2, i).Value = timewordx
                            Case nrows + 3
                                ' Example: numSta = 4 and a net cycle time of 10 give 40
                                ' allocated. With albsum = 34, idle time is 6, efficiency is 85%
                                ' and balance delay is 15%.
                                timecycall = numSta * (cyctime - alb_minslack)
                                .Item(0, i).Value = "Time allocated (cyc*sta)"
                                .Item(1, i).Value = hFrmt(timecycall)
                                .Item(2, i).Value = timewordx & "/cycle"
                            Case nrows + 4
                                .Item(0, i).Value = "Time needed (sum task)"
                                .Item(1, i).Value = hFrmt(albsum)
                                .Item(2, i).Value = timewordx & "/unit"
                            Case nrows + 5
                                .Item(0, i).Value = "Idle time (allocated-needed)"
                                .Item(1, i).Value = hFrmt(timecycall - albsum)
                                .Item(2, i).Value = timewordx & "/cycle"
                            Case nrows + 6
                                .Item(0, i).Value = "Efficiency (needed/allocated)"
                                ' Divides by the timecycall value set two rows earlier. If that
                                ' row was never reached, the value is still Nothing.
                                .Item(1, i).Value = hFrmt(100 * albsum / timecycall) & "%"
                            Case nrows + 7
                                .Item(0, i).Value = "Balance Delay (1-efficiency)"
                                .Item(1, i).Value = hFrmt(100 - 100 * albsum / timecycall) & "%"
                            Case nrows + 8
                                .Item(0, i).Value = "Min (theoretical) # of stations"
                                .Item(1, i).Value = hFrmt(minthsta)
                        End Select
                        '################################################################	
                        '################################################################
                    Case "LAY"
                        'column= facility, j=row--
                        Dim lastcolindex As Object
                        ' The layout grid lists every ordered pair of the lastcolindex facilities,
                        ' so rows 0 to lastcolindex² − 1 are pairs. Row lastcolindex² is the total
                        ' row.
                        lastcolindex = ncols - 1
                        Irsave = i
                        Dim icol, jrow As Object
                        ' Exit Sub leaves the method as soon as the total row is written. Any
                        ' later rows and the final ssSetGridSizes call are skipped on this path.
                        If Irsave = lastcolindex * (lastcolindex) Then
                            .Item(0, i).Value = "Total Movement"
                            If Krajewski Then
                                .Item(0, i).Value = "Total Weighted Score"
                            End If
                            ssRowCellForeColor(output2.Problem, i, 6, solClranswer)
                            .Item(6, i).Value = hFrmt(layout_total)
                            Exit Sub
                        Else
                            ' Integer division and Mod turn the row index into a 1-based pair.
                            ' Example: with lastcolindex = 3, row 4 gives icol 2 and jrow 2, and
                            ' row 5 gives icol 2 and jrow 3.
                            icol = Irsave \ lastcolindex + 1
                            jrow = (Irsave Mod lastcolindex) + 1
                            If jrow = 0 Then jrow = lastcolindex

                            ' room() converts each facility index into the index used for ycname
                            ' and for the columns of the distance block.
                            k2 = room(icol)
                            c = room(jrow)    'city
                            ' jp is the movement count between the two facilities, read from the
                            ' top rows of a.
                            jp = a(icol, jrow)
                            ' The distance block of a starts after lastcolindex+iaddon rows. Its
                            ' rows are chosen by the room of icol and its columns by the room of
                            ' jrow.
                            dd = a(lastcolindex + iaddon + k2, c)
                            ' cell1 adds up movement × distance over the pairs filled in this
                            ' call. Column 6 of each row shows that row's own product, se.
                            cell1 = cell1 + jp * dd
                            se = jp * dd


                            ' The facility name and its room are written only on the first row of
                            ' each facility's group, so repeated names are not shown.
                            If jrow = 1 Then
                                .Item(0, i).Value = yrname(icol)
                                .Item(1, i).Value = ycname(k2)
                            End If
                            .Item(2, i).Value = yrname(jrow)
                            .Item(3, i).Value = ycname(c)
                            .Item(4, i).Value = hFrmt(dd)
                            .Item(5, i).Value = hFrmt(jp)        'movement
                            .Item(6, i).Value = hFrmt(se)  'cost
                        End If
                        '################################################################

                        '################################################################	
                    Case "GAM"
                        'optimal game solution
                        Irsave = i
                        ' Row 0 holds the column player's optimal mix. Rows 1 to nrowsgame−1 hold
                        ' the row strategies. Row nrowsgame is a shaded separator, and row
                        ' nrowsgame+1 holds the game value. Any rows after that are left as they
                        ' are.
                        Select Case Irsave
                            Case 0
                                .Item(0, i).Value = "Column's Optimal Mix"
                                ' The mix is written into columns 1 to ncolsgame−1, one column
                                ' fewer than the strategy rows use.
                                For j = 1 To ncolsgame - 1
                                    ssRowCellForeColor(output2.Problem, i, j, solClranswer2)
                                    xval = hFrmt(xxxx(j))
                                    ' An empty formatted value is shown as "0", so a zero weight
                                    ' does not appear as a blank cell.
                                    If Len(xval) = 0 Then
                                        xval = "0"
                                    End If
                                    .Item(j, i).Value = xval
                                Next
                            Case Is < nrowsgame  'strategy for rows
                                .Item(0, i).Value = yrname(Irsave)
                                For j = 1 To ncolsgame
                                    ' RowgameMult is indexed by the 0-based grid row, which here
                                    ' equals the strategy number, because row 0 is used by the
                                    ' mix.
                                    .Item(j, i).Value = hFrmt(RowgameMult(Irsave, j))
                                Next
                            Case nrowsgame
                                For j = 1 To ncolsgame
                                    ssRowCellBackColor(output2.Problem, i, j, ssColor)
                                Next
                            Case nrowsgame + 1
                                ssRowCellForeColor(output2.Problem, i, 0, solClranswer)
                                .Item(0, i).Value = "Value of game (to row)"
                                ' The game value goes into the last strategy column, ncolsgame,
                                ' and is coloured like its label.
                                xval = hFrmt(gameValue)
                                ssRowCellForeColor(output2.Problem, i, ncolsgame, solClranswer)
                                .Item(ncolsgame, i).Value = xval
                        End Select


                        '################################################################	
                        '################################################################
                    Case "SIM"
                        'table of random number
                        k = i + 1
                        ' One row per random draw: the draw number, the random value, the category
                        ' name found through icats, and column 1 of a for that category.
                        .Item(0, i).Value = k
                        .Item(1, i).Value = hFrmt(rnds(k))
                        .Item(2, i).Value = yrname(icats(k))
                        .Item(3, i).Value = a(icats(k), 1)
                        '################################################################	
                        '################################################################
                    Case "JOB"
                        'with pert model
                        Irow = i + 1
                        ' Step rows are 1-based. showsteps column 1 is an index into yrname, and
                        ' column 2 is printed as it is.
                        .Item(0, i).Value = Str(Irow)
                        .Item(1, i).Value = yrname(showsteps(Irow, 1))
                        .Item(2, i).Value = showsteps(Irow, 2)
                        '################################################################	
                    Case "PRO"
                        'project crashing
                        Select Case submodel
                            'multiperiod model
                            Case 3
                                ' Both branches of this multiperiod model print one row per
                                ' crashing iteration.
                                If Not Krajewski Then
                                    Irow = i + 1
                                    ' The displayed project length counts down from pstart and
                                    ' stops at pend. Example: pstart = 20 and pend = 17 give 20,
                                    ' 19, 18, 17, 17, … for rows 1, 2, 3, 4, 5.
                                    jp = pstart - Irow + 1
                                    If jp < pend Then jp = pend
                                    .Item(0, i).Value = hFrmt(jp)
                                    ' The cost of a step is the change in column nrows+1 from the
                                    ' previous iteration. The first grid row compares against
                                    ' crashanswers row 0, so that row must exist.
                                    .Item(1, i).Value = hFrmt(crashanswers(Irow, nrows + 1) - crashanswers(Irow - 1, nrows + 1))
                                    .Item(2, i).Value = hFrmt(crashanswers(Irow, nrows + 1))
                                    Dim activities = ""
                                    ' Lists, comma-separated, each activity whose value changed
                                    ' since the previous iteration. The loop variable is offset by
                                    ' 2, so activity j−2 is checked.
                                    For j = 3 To nrows + 2
                                        If crashanswers(Irow, j - 2) <> crashanswers(Irow - 1, j - 2) Then
                                            If activities = "" Then
                                                activities = yrname(j - 2)
                                            Else
                                                activities = activities & ", " & yrname(j - 2)
                                            End If
                                        End If
                                    Next
                                    .Item(3, i).Value = activities

                                Else
                                    Irow = i + 1
                                    jp = pstart - Irow + 1
                                    If jp < pend Then jp = pend
                                    .Item(0, i).Value = hFrmt(jp)
                                    ' On the iteration equal to minTotalIter, the text "Minimal
                                    ' cost schedule" is added directly after the length, with no
                                    ' space.
                                    If Irow = minTotalIter Then
                                        .Item(0, i).Value = hFrmt(jp) & "Minimal cost schedule"
                                    End If
                                    .Item(1, i).Value = hFrmt(crashanswers(Irow, nrows + 1) - crashanswers(Irow - 1, nrows + 1))
                                    .Item(2, i).Value = hFrmt(crashanswers(Irow, nrows + 1))

                                    ' Columns 3 to 6 show KrajewskiCosts columns 1, 2, 3 and 5.
                                    ' Column 4 of that array is not shown.
                                    .Item(3, i).Value = hFrmt(KrajewskiCosts(Irow, 1))
                                    .Item(4, i).Value = hFrmt(KrajewskiCosts(Irow, 2))
                                    .Item(5, i).Value = hFrmt(KrajewskiCosts(Irow, 3))
                                    .Item(6, i).Value = hFrmt(KrajewskiCosts(Irow, 5))

                                    ' Activity values begin at grid column 7. A zero is left
                                    ' blank, and a value that differs from the previous iteration
                                    ' is marked with colour value 255.
                                    For j = 7 To nrows + 6
                                        If crashanswers(Irow, j - 6) <> 0 Then
                                            .Item(j, i).Value = hFrmt(crashanswers(Irow, j - 6))
                                        End If
                                        If crashanswers(Irow, j - 6) <> crashanswers(Irow - 1, j - 6) Then
                                            ssRowCellForeColor(output2.Problem, i, j, 255)
                                        End If
                                    Next
                                End If


                                '################################################################		
                                '################################################################	
                                '################################################################		
                                'single period model

                            Case 2
                                Irow = i + 1
                                If Irow <= nrows Then
                                    ' An activity whose icolsl column of a is zero has both its
                                    ' name and column 17 marked with colour value 255. This is
                                    ' tested twice, once for each cell.
                                    If a(Irow, icolsl) = 0 Then
                                        ssRowCellForeColor(output2.Problem, i, 0, 255)
                                    End If
                                    If a(Irow, icolsl) = 0 Then
                                        ssRowCellForeColor(output2.Problem, i, 17, 255)
                                    End If
                                    .Item(0, i).Value = yrname(Irow)
                                    For j = 1 To 16
                                        .Item(j, i).Value = hFrmt(a(Irow, j))
                                    Next
                                    ' Column 17 shows the square of the icolsd column, squaring
                                    ' each activity's value for the variance total below.
                                    .Item(17, i).Value = hFrmt(a(Irow, icolsd) * a(Irow, icolsd))
                                Else
                                    If Irow = nrows + 1 Then
                                        ssRowCellForeColor(output2.Problem, i, 0, solClranswer)
                                        .Item(0, i).Value = "Project results"
                                    ElseIf Irow = nrows + 2 Then
                                        ' projvar is the total shown in column 17. The next row
                                        ' puts its square root in the icolsd column, so it lines
                                        ' up with the per-activity values it came from.
                                        .Item(0, i).Value = "Sum of crit act var"
                                        .Item(17, i).Value = hFrmt(projvar)
                                    ElseIf Irow = nrows + 3 Then
                                        .Item(0, i).Value = "Square root of total"
                                        .Item(icolsd, i).Value = hFrmt(sqr(projvar))
                                    End If
                                End If

                            Case 4
                                Irow = i + 1
                                ' Rows nrows+1 and nrows+2 first get a yrname label, which is then
                                ' replaced by the total and cumulative captions.
                                .Item(0, i).Value = yrname(Irow)
                                If Irow = nrows + 1 Then
                                    .Item(0, i).Value = "Total in Period"
                                End If
                                If Irow = nrows + 2 Then
                                    .Item(0, i).Value = "Cumulative from start"
                                End If
                                For j = 1 To projtime_nxtinteger
                                    ' Only positive ecosts values are written, so periods with no
                                    ' cost stay blank.
                                    If ecosts(Irow, j) > 0 Then
                                        .Item(j, i).Value = hFrmt(ecosts(Irow, j))
                                    End If
                                Next
                        End Select
                        '################################################################		
                        '################################################################	
                    Case "LOC", "FAC" 'location	
                        Select Case submodel
                            ' Submodels 0 and 1 share this layout. Row nrows+1 is the total row
                            ' and row nrows+2 is the weighted total row, and both take the answer
                            ' colour.
                            Case 1, 0
                                'max movement rectangular
                                Irow = i + 1
                                .Item(0, i).Value = yrname(Irow)
                                If Irow = nrows + 2 Then
                                    .Item(0, i).Value = "Weighted total"
                                End If
                                If Irow = nrows + 1 Then
                                    .Item(0, i).Value = "Total"
                                End If

                                For j = 1 To ncols
                                    If Irow > nrows Then
                                        ssRowCellForeColor(output2.Problem, i, j, solClranswer)
                                    End If
                                    ' Cells holding -9876 in amult are skipped and keep their
                                    ' earlier contents.
                                    If amult(Irow, j) <> -9876 Then
                                        .Item(j, i).Value = hFrmt(amult(Irow, j))
                                    End If
                                Next j
                                If Irow > nrows Then
                                    ssRowCellForeColor(output2.Problem, i, 0, solClranswer)
                                End If
                            Case 3
                                ' In submodel 3, the distance columns start at grid column 3.
                                ' Columns 1 and 2 hold distance columns nrows+1 and nrows+2.
                                Irow = i + 1
                                If Irow > nrows Then
                                    ssRowCellForeColor(output2.Problem, i, 0, solClranswer)
                                End If
                                .Item(0, i).Value = yrname(Irow)
                                If Irow = nrows + 2 Then
                                    .Item(0, i).Value = "Weighted total"
                                End If
                                For j = 1 To nrows
                                    If Irow > nrows Then
                                        ssRowCellForeColor(output2.Problem, i, j + 2, solClranswer)
                                    End If
                                    .Item(2 + j, i).Value = hFrmt(distance(Irow, j))
                                Next
                                .Item(1, i).Value = hFrmt(distance(Irow, nrows + 1))
                                .Item(2, i).Value = hFrmt(distance(Irow, nrows + 2))
                        End Select
                        '################################################################	
                        '################################################################	
                    Case "INT", "MIX"

                        ' Row 0 is a status row. Every other row i shows node i of the solution
                        ' list using 0-based indexes, except constraintlist, which is read at
                        ' Irow−1.
                        Irow = i
                        Select Case Irow
                            Case 0
                                ssRowCellForeColor(output2.Problem, i, 0, solClranswer)
                                .Item(0, i).Value = ""
                                ssRowCellForeColor(output2.Problem, i, 1, solClranswer)
                                ' When the problem is infeasible, only the status text is written.
                                ' The objective and variable cells of row 0 are left as they are.
                                If sol_intnotfeasible Then
                                    .Item(3, i).Value = "Infeasible"
                                Else
                                    .Item(3, i).Value = "Optimal"
                                    ssRowCellForeColor(output2.Problem, i, 2, solClranswer)

                                    .Item(1, i).Value = ""
                                    ssRowCellForeColor(output2.Problem, i, 3, solClranswer)
                                    .Item(4, i).Value = hFrmt(abs(zvalues(Irow)))
                                    For j = 1 To ncols - 2
                                        ssRowCellForeColor(output2.Problem, i, j + 4, solClranswer)
                                        ' Negative variable values are not shown. Variable j goes
                                        ' into grid column j+4, after the four descriptive
                                        ' columns.
                                        If variables(Irow, j) >= 0 Then
                                            .Item(j + 4, i).Value = hFrmt(variables(Irow, j))
                                        End If
                                    Next
                                End If

                            Case Else
                                .Item(0, i).Value = Str(Irow)
                                .Item(1, i).Value = Str(sol_levels(Irow))
                                .Item(2, i).Value = constraintlist(Irow - 1)
                                .Item(3, i).Value = solutiontype(Irow)
                                ' A zvalues entry of -9876 leaves the objective cell unfilled.
                                If (abs(zvalues(Irow)) >= 0 And zvalues(Irow) <> -9876) Then
                                    .Item(4, i).Value = hFrmt(abs(zvalues(Irow)))
                                End If

                                For j = 1 To ncols - 2
                                    If variables(Irow, j) >= 0 Then
                                        .Item(j + 4, i).Value = hFrmt(variables(Irow, j))
                                    End If
                                Next
                        End Select
                        '################################################################	
                        '################################################################	
                    Case "FOR"
                        'forecasting regression
                        Irow = i + 1
                        If Irow > nrows Then
                            ssRowCellForeColor(output2.Problem, i, 0, solClranswer)
                        End If
                        .Item(0, i).Value = yrname(Irow)
                        jp = jMape
                        If submodel = 2 Then jp = jesq
                        jp = jMape
                        ' Under Krajewski the visible column count grows by one.
                        If Krajewski Then jp = jp + 1

                        ' Data rows before row_start_errorcomp have no error terms yet, so they
                        ' show fewer columns: 2 by default, and 3 or 4 for methods 3 or 4 when the
                        ' row equals row_start_errorcomp.
                        If Irow <= nrows Then
                            If Irow < row_start_errorcomp Then
                                jp = 2
                                If method < 3 Or method = 9 Then
                                    jp = 2 'a 0,1,2
                                ElseIf method = 3 And Irow = row_start_errorcomp Then
                                    jp = 3 'a almost always must be 3
                                ElseIf method = 4 And Irow = row_start_errorcomp Then
                                    jp = 4
                                End If
                            End If

                            ' The MAPE column is first written as a plain number and then replaced
                            ' by the value × 100 with a percent sign. Example: 0.042 becomes the
                            ' text for 4.2 followed by "%".
                            For j = 1 To jp
                                .Item(j, i).Value = hFrmt(a(Irow, j))
                                If j = jMape Then
                                    .Item(j, i).Value = hFrmt(100 * a(Irow, j)) & "%"
                                End If

                                ' For methods 7 and up, with minmaxtog = 1, the ratio column and
                                ' the column before it are blanked for the first lose rows and the
                                ' last lose rows, where no ratio is shown.
                                If ((method >= 7) And (j = jratio) And (minmaxtog = 1) And ((Irow <= lose) Or (Irow > nrows - lose))) Then
                                    .Item(j, i).Value = ""
                                    .Item(j - 1, i).Value = ""
                                End If
                            Next j
                        ElseIf Irow <= nrows + 2 And Irow >= row_start_errorcomp Then
                            If submodel = 1 Then
                                For j = 1 To jp
                                    If Irow > nrows Then
                                        ssRowCellForeColor(output2.Problem, i, j, solClranswer)
                                    End If
                                    ' And binds tighter than Or, so every column passes when
                                    ' method is 5; otherwise the forecast, time and unadjusted
                                    ' columns are excluded.
                                    If (j <> jfore) And (j <> jTime) And (j <> junadj) Or (method = 5) Then
                                        ' The empty branches leave the cell unwritten: columns 3
                                        ' and 4 of row nrows+2 for method 5, and the trend column
                                        ' of both summary rows for method 4.
                                        If (Irow = nrows + 2) And (method = 5) And ((j = 3) Or (j = 4)) Then
                                        ElseIf (Irow > nrows) And (method = 4) And (j = jtrnd) Then 'added 0228
                                        Else
                                            If j <> jfore Then
                                                .Item(j, i).Value = hFrmt(a(Irow, j))
                                            End If
                                        End If
                                    End If

                                    ' For method 6, every column except the forecast column is
                                    ' written, whatever the test above decided.
                                    If method = 6 And (j <> jfore) Then
                                        .Item(j, i).Value = hFrmt(a(Irow, j))
                                    End If
                                    If j = jMape Then
                                        .Item(j, i).Value = hFrmt(100 * a(Irow, j)) & "%"
                                    End If
                                    If Krajewski And j = jp And Irow = nrows + 2 Then
                                        .Item(j, i).Value = ""
                                    End If
                                Next j
                                ' For methods 7 and 8, four columns starting at jratio are blanked
                                ' on the summary rows after they were filled.
                                If method >= 7 And method < 9 Then
                                    'seems redundant
                                    For j = jratio To jratio + 3
                                        .Item(j, i).Value = ""
                                    Next j
                                End If
                            End If
                            ' When iforetype is 2, every column except the forecast column is
                            ' rewritten in the answer colour, replacing what the submodel 1 block
                            ' wrote.
                            If iforetype = 2 Then
                                For j = 1 To jp
                                    ssRowCellForeColor(output2.Problem, i, j, solClranswer)
                                    If j <> jfore Then .Item(j, i).Value = hFrmt(a(Irow, j))
                                Next j
                            End If
                        ElseIf Irow = nrows + 3 Then
                            If submodel = 1 Then
                                If method <> 10 Then
                                    If Not method = 6 And Not method = 10 Then
                                        .Item(0, i).Value = "Next period forecast"
                                        ' Methods up to 4 take the next forecast from a(nrows+1,
                                        ' jfore). Methods 5 and 7 and up recompute it as aa + bbf
                                        ' × (nrows+1); for example, aa = 10, bbf = 2 and nrows =
                                        ' 12 give 36. Methods 7 and 8 then replace it with
                                        ' xnextadj.
                                        cell1 = a(nrows + 1, jfore)
                                        ' For method 4 with Render set, the unadjusted and trend
                                        ' parts of the next forecast are also shown in their own
                                        ' columns.
                                        If method = 4 And Render = True Then 'added 0228
                                            .Item(junadj, i).Value = hFrmt(a(nrows + 1, junadj))
                                            .Item(jtrnd, i).Value = hFrmt(a(nrows + 1, jtrnd))
                                        End If
                                        If method <= 4 Then .Item(jfore, i).Value = hFrmt(cell1)
                                        If method = 5 Or method >= 7 Then cell1 = aa + bbf * (nrows + 1)
                                        If method >= 7 And method < 9 Then
                                            cell1 = xnextadj
                                        End If
                                        ssRowCellForeColor(output2.Problem, i, jfore, solClranswer2)
                                        .Item(jfore, i).Value = hFrmt(cell1)
                                    Else
                                        ' This branch is reached for method 6. The forecast uses
                                        ' the last time value plus fore_timedif and is written
                                        ' only when that gap is positive.
                                        If fore_timedif > 0 Then
                                            .Item(0, i).Value = "Next period forecast"
                                            cell1 = aa + bbf * (a(nrows, jTime) + fore_timedif)
                                            ssRowCellForeColor(output2.Problem, i, jfore, solClranswer2)
                                            .Item(jfore, i).Value = hFrmt(cell1)
                                        End If
                                    End If
                                End If
                                ' The row under the error totals labels each error column by its
                                ' measure. The MAPE caption goes in the column after jesq.
                                j = jerr
                                .Item(j, i).Value = "(Bias)"
                                j = jabs
                                .Item(j, i).Value = "(MAD)"
                                j = jesq
                                .Item(j, i).Value = "(MSE)"

                                j = jesq + 1
                                .Item(j, i).Value = "(MAPE)"

                            Else
                                j = jerr
                                .Item(j, i).Value = "(Bias)"
                                j = jabs
                                .Item(j, i).Value = "(MAD)"
                                j = jesq
                                .Item(j, i).Value = "(MSE)"

                                j = jesq + 1
                                .Item(j, i).Value = "(MAPE)"

                            End If
                        ElseIf Irow = nrows + 4 Then
                            If submodel = 1 Then
                                ' Methods 5 and 6 show aa as the intercept in column 1; other
                                ' single-series methods blank the row label.
                                If method = 5 Or method = 6 Then
                                    j = 1
                                    .Item(j, i).Value = hFrmt(aa)
                                Else
                                    .Item(0, i).Value = ""
                                End If


                            Else
                                ' The multiple-regression path lists ncols+1 coefficients, taking
                                ' bbb row j−1 for grid column j, so coefficient 0 lands in column
                                ' 1.
                                For j = 1 To ncols + 1
                                    .Item(0, i).Value = "Betas"
                                    ssRowCellForeColor(output2.Problem, i, j, solClranswer)
                                    cell1 = bbb(j - 1, 1)
                                    .Item(j, i).Value = hFrmt(cell1)
                                Next

                            End If
                            ' The "Std err" caption goes one column left of the value. Under
                            ' Krajewski a different caption position is used for the listed
                            ' methods.
                            If Not Krajewski Then
                                j = jesq - 1
                                .Item(j, i).Value = "Std err"
                            End If
                            If Krajewski And submodel = 1 And (method <= 4 Or method = 10) Then
                                j = jErrDif - 1
                                .Item(j, i).Value = "SD of errors"
                            End If
                            ssRowCellForeColor(output2.Problem, i, 1, solClranswer)
                            ' se_denom must be positive for a standard error to exist. Otherwise
                            ' the MSE column shows "NA".
                            If se_denom > 0 Then
                                j = jesq
                                If Krajewski = True Then
                                    j = jErrDif
                                End If
                                .Item(j, i).Value = hFrmt(stderr)
                            Else
                                j = jesq
                                .Item(j, i).Value = "NA"
                            End If

                        ElseIf Irow = nrows + 5 Then
                            ssRowCellForeColor(output2.Problem, i, 1, solClranswer)

                            j = 1
                            ' bbf is shown in column 1 of the row after the intercept.
                            .Item(j, i).Value = hFrmt(bbf)
                        End If
                        '################################################################	
                        '################################################################	
                        '###########################
                        '######### GOAL PROGRAMMING
                        '################################################################	
                        '################################################################	
                    Case "GOA"
                        ' Rows fall into three sections. Row 1 is a header, followed by ncols−6
                        ' decision variable rows. Then come a priority header and pmax priority
                        ' rows, and then a constraint header and one row per constraint. Example:
                        ' ncols = 9 gives variable rows 2–4, the priority header on row 5 and
                        ' priorities on rows 6 onward.
                        Irow = i + 1
                        Select Case Irow
                            Case Is <= 1 + ncols - 6
                                If Irow = 1 Then
                                    ssRowCellForeColor(output2.Problem, i, 0, solClranswer)
                                    .Item(0, i).Value = "Decision variable analysis"
                                    ssRowCellForeColor(output2.Problem, i, 1, solClranswer)
                                    .Item(1, i).Value = "Value"
                                Else
                                    .Item(0, i).Value = ycn(Irow - 1)
                                    .Item(1, i).Value = hFrmt(xxxx(Irow - 1))
                                End If
                            Case Is <= 1 + ncols - 6 + 1 + pmax
                                k = Irow - (1 + ncols - 6)
                                If k = 1 Then
                                    ssRowCellForeColor(output2.Problem, i, 0, solClranswer)
                                    .Item(0, i).Value = "Priority analysis"
                                    ssRowCellForeColor(output2.Problem, i, 1, solClranswer)
                                    .Item(1, i).Value = "Nonachievement"
                                Else
                                    ' Priorities are listed in reverse. The first priority row (k
                                    ' = 2, j = 0) reads yrname(nrows+pmax), and each later row
                                    ' steps back by one.
                                    j = k - 2
                                    .Item(0, i).Value = yrname(nrows + pmax - j)
                                    dd = dlp(nrows + pmax - j, var)
                                    .Item(1, i).Value = hFrmt(dd)
                                End If
                            Case Else
                                k = Irow - (1 + ncols - 6 + 1 + pmax)
                                If k = 1 Then
                                    'constraint analysis
                                    ssRowCellForeColor(output2.Problem, i, 0, solClranswer)
                                    .Item(0, i).Value = "Constraint Analysis"
                                    ssRowCellForeColor(output2.Problem, i, 1, solClranswer)
                                    .Item(1, i).Value = "RHS"
                                    ssRowCellForeColor(output2.Problem, i, 2, solClranswer)
                                    .Item(2, i).Value = "d+ (row i)"
                                    ssRowCellForeColor(output2.Problem, i, 3, solClranswer)
                                    .Item(3, i).Value = "d- (row i)"
                                Else
                                    .Item(0, i).Value = yrname(k - 1)             'name
                                    ' The right-hand side is the last column of a, and the
                                    ' decision variable coefficients start at column 5, matching
                                    ' the j+4 offset below.
                                    .Item(1, i).Value = hFrmt(a(k - 1, ncols))    'rhs
                                    c = ncols - 6
                                    cont = 0
                                    For j = 1 To c
                                        cont = cont + xxxx(j) * a(k - 1, j + 4)
                                    Next
                                    .Item(2, i).Value = "0"
                                    .Item(3, i).Value = "0"
                                    ' cell1 is the left-hand side minus the RHS. A positive excess
                                    ' goes in d+ and a shortfall in d−, and the other column stays
                                    ' "0". Example: RHS 10 and LHS 12 give d+ = 2.
                                    cell1 = -a(k - 1, ncols) + cont
                                    If cell1 > 0 Then j = 2 Else j = 3
                                    .Item(j, i).Value = hFrmt(abs(cell1))
                                End If

                        End Select
                        '################################################################	
                        '################################################################	
                    Case "BRE"
                        ' The volume multiplier is read before the rows are handled, so the
                        ' variable-cost and total rows below use it.
                        volmult = Val(results.scrollTexts1.Text)
                        Irow = i + 1
                        Select Case Irow
                            Case Is <= nrows
                                .Item(0, i).Value = yrname(Irow)
                                ' Column 1 of a holds a code that costtype turns into text.
                                ' Columns 2 to ncols are printed as numbers.
                                .Item(1, i).Value = costtype(a(Irow, 1))
                                For j = 2 To ncols
                                    .Item(j, i).Value = hFrmt(a(Irow, j))
                                Next
                            Case nrows + 1, nrows + 2
                                ' The two rows after the data are shown only in submodel 1 with
                                ' more than two data rows. Otherwise they keep their old contents.
                                If submodel = 1 And nrows > 2 Then
                                    ssRowCellForeColor(output2.Problem, i, 0, solClranswer)
                                    .Item(0, i).Value = yrname(Irow)
                                    For j = 2 To ncols
                                        ssRowCellForeColor(output2.Problem, i, j, solClranswer)
                                        .Item(j, i).Value = hFrmt(a(Irow, j))
                                    Next
                                End If
                            Case nrows + 3
                                .Item(0, i).Value = "Volume"
                                volmult = Val(results.scrollTexts1.Text)
                                .Item(1, i).Value = hFrmt(volmult)
                            Case nrows + 4
                                ssRowCellForeColor(output2.Problem, i, 0, solClranswer)
                                .Item(0, i).Value = "TOTAL FIXED COSTS"
                                For j = 2 To ncols
                                    ssRowCellForeColor(output2.Problem, i, j, solClranswer)
                                    .Item(j, i).Value = hFrmt(betot(j - 1, 1))
                                Next
                            Case nrows + 5
                                ssRowCellForeColor(output2.Problem, i, 0, solClranswer)
                                .Item(0, i).Value = "TOTAL VARIABLE COSTS"
                                For j = 2 To ncols
                                    ssRowCellForeColor(output2.Problem, i, j, solClranswer)
                                    ' Variable cost is the per-unit figure in betot column 2 times
                                    ' the volume, and the next row adds the fixed cost in column
                                    ' 1. Example: fixed 100, per-unit 2 and volume 50 give 100,
                                    ' 100 and 200.
                                    cell1 = betot(j - 1, 2) * volmult
                                    .Item(j, i).Value = hFrmt(cell1)
                                Next
                            Case nrows + 6
                                ssRowCellForeColor(output2.Problem, i, 0, solClranswer)
                                .Item(0, i).Value = "TOTAL COSTS"
                                For j = 2 To ncols
                                    ssRowCellForeColor(output2.Problem, i, j, solClranswer)
                                    cell1 = betot(j - 1, 2) * volmult + betot(j - 1, 1)
                                    .Item(j, i).Value = hFrmt(cell1)
                                Next
                        End Select
                        '################################################################	
                        '################################################################	
                    Case "DEC"
                        ' The grid row index is used directly, so row 0 reads decmult row 0 and
                        ' yrname(0).
                        k = i
                        .Item(0, i).Value = yrname(k)
                        For j = 1 To ncols + 1
                            ' Rows after the first take the answer colour and also show column
                            ' ncols+1. Row 0 stops at column ncols.
                            If k > 0 Then
                                ssRowCellForeColor(output2.Problem, i, j, solClranswer)
                                .Item(j, i).Value = hFrmt(decmult(k, j))
                            Else
                                If j <= ncols Then
                                    .Item(j, i).Value = hFrmt(decmult(k, j))
                                End If
                            End If
                        Next
                        ' Column ncols+1 is coloured on every row, including row 0, where it has
                        ' no value written.
                        ssRowCellForeColor(output2.Problem, i, ncols + 1, solClranswer)
                        '################################################################	
                        '################################################################	
                    Case "LOC" '######
                        Irow = i + 1
                        If Irow > nrows Then
                            ssRowCellForeColor(output2.Problem, i, 0, solClranswer)
                        End If
                        .Item(0, i).Value = yrname(Irow)
                        .Item(1, i).Value = hFrmt(a(Irow, 1))
                        For j = 2 To ncols
                            .Item(j, i).Value = hFrmt(amult(Irow, j))
                        Next j
                        If Irow = nrows + 1 Then
                            For j = 2 To ncols
                                ssRowCellForeColor(output2.Problem, i, j, solClranswer)
                                .Item(j, i).Value = hFrmt(a(Irow, j))
                            Next
                        End If
                        '################################################################	
                    Case "WAI" 'waiting time
                        Irow = i
                        ' Row i stands for i in the queue, from 0 upward. The last column is 1
                        ' minus the cumulative probability; for example, 0.7 gives 0.3.
                        .Item(0, i).Value = Irow
                        .Item(1, i).Value = hFrmt(probq(Irow))
                        .Item(2, i).Value = hFrmt(cumprobq(Irow))
                        .Item(3, i).Value = hFrmt(1 - cumprobq(Irow))

                        '################################################################	
                        '##### LINEAR MODELS WITH NONNEGATIVITY CONSTRAINTS
                    Case "LIN", "INT", "MIX"
                        ' linear programming
                        ' assignment
                        Irow = i
                        ' Row 0 is the variable header. Rows 1 to ncols−2 are variables. Row
                        ' ncols−1 is the constraint header, and later rows are constraints.
                        ' Example: ncols = 5 gives variables on rows 1–3, the header on row 4 and
                        ' constraint 1 on row 5.
                        Select Case Irow
                            Case 0
                                c = "spray"
                                .Item(0, i).Value = "Variable"
                                .Item(1, i).Value = "Value"
                                .Item(2, i).Value = "Reduced Cost"
                                .Item(3, i).Value = "Original Val"
                                .Item(4, i).Value = "Lower Bound"
                                .Item(5, i).Value = "Upper Bound"
                                For j = 0 To 5
                                    ssRowCellBackColor(output2.Problem, i, j, Color.LightGray)
                                Next j
                            Case Is <= ncols - 2
                                jcol = i
                                .Item(0, i).Value = ycn(jcol)
                                .Item(1, i).Value = hFrmt(xxxx(jcol))
                                dd = -dlp(0, jcol)

                                ' A variable with a positive value shows a reduced cost of 0.
                                ' Otherwise the negated dlp entry from row 0 is shown.
                                If xxxx(jcol) > 0 Then dd = 0
                                .Item(2, i).Value = hFrmt(dd)
                                dd = a(0, jcol)
                                .Item(3, i).Value = hFrmt(dd)
                                dd = a(0, jcol) - aalp(0, jcol)
                                ' The lower bound of the objective coefficient is the original
                                ' value minus the allowed decrease. Values below -9999998 are
                                ' shown as "-Infinity".
                                dd = a(0, jcol) - lp_var_DEcrease(jcol)
                                If dd < -9999998 Then
                                    .Item(4, i).Value = "-Infinity"
                                Else
                                    .Item(4, i).Value = hFrmt(dd)
                                End If
                                dd = a(0, jcol) + aalp(1, jcol)
                                ' The upper bound adds the allowed increase. Values above 99999998
                                ' are shown as "Infinity".
                                dd = a(0, jcol) + lp_var_INcrease(jcol)
                                If dd > 99999998 Then
                                    .Item(5, i).Value = "Infinity"
                                Else
                                    .Item(5, i).Value = hFrmt(dd)
                                End If

                            Case ncols - 1
                                'dual values
                                .Item(1, i).Value = "Dual Value"
                                ' The dual column heading changes to "Shadow Price" when
                                ' booknumber is 5, and also for the profname and universityName
                                ' values tested below.
                                If booknumber = 5 Then
                                    .Item(1, i).Value = "Shadow Price"
                                End If
                                If LCase(profname) = "profx" And LCase(universityName) = "nebraska" Then
                                    .Item(1, i).Value = "Shadow Price"
                                End If
                                .Item(2, i).Value = "Slack/Surplus"
                                .Item(3, i).Value = "Original Val"
                                .Item(4, i).Value = "Lower Bound"
                                .Item(5, i).Value = "Upper Bound"
                                For j = 0 To 5
                                    ssRowCellBackColor(output2.Problem, i, j, Color.LightGray)
                                Next j
                            Case Else

                                jcol = i - ncols + 1
                                ' Once the constraint index passes nrows, the method ends at once,
                                ' and ssSetGridSizes is not called on this path.
                                If jcol > nrows Then Exit Sub
                                output2.Problem.Item(0, i).Value = yrname(jcol)
                                output2.Problem.Item(1, i).Value = hFrmt(xdual(jcol))

                                ' A dual value above 0.0001 in magnitude means the constraint is
                                ' binding, so slack is shown as 0. Otherwise slack is the absolute
                                ' gap between the RHS and rhsusedlp.
                                If abs(xdual(jcol)) > 0.0001 Then
                                    dd = 0 'slack + surplus
                                Else
                                    dd = abs(a(jcol, ncols) - rhsusedlp(jcol))
                                End If
                                output2.Problem.Item(2, i).Value = hFrmt(dd)
                                dd = a(jcol, ncols)
                                output2.Problem.Item(3, i).Value = hFrmt(dd)
                                ' The RHS lower bound subtracts aalp(jcol,0) and the upper bound
                                ' adds bblp(jcol). Each bound switches to infinity text past its
                                ' own threshold.
                                b = aalp(jcol, 0)
                                dd = a(jcol, ncols) - b
                                If dd < -999998 Then
                                    output2.Problem.Item(4, i).Value = "-Infinity"
                                Else
                                    output2.Problem.Item(4, i).Value = hFrmt(dd)
                                End If

                                dd = a(jcol, ncols) + bblp(jcol)
                                If dd > 9999998 Then
                                    output2.Problem.Item(5, i).Value = " Infinity"
                                Else
                                    output2.Problem.Item(5, i).Value = hFrmt(dd)
                                End If
                        End Select
                        '&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&
                    Case "TRA", "ASS"
                        Irow = i + 1
                        .Item(0, i).Value = yrname(Irow)            'add  row names
                        ' When dummyrow is set, the last grid row is labelled "Dummy" instead of a
                        ' yrname entry.
                        If Irow = .RowCount And dummyrow Then
                            .Item(0, i).Value = "Dummy"
                        End If
                        ndcol = output2.Problem.ColumnCount - 1
                        For j = 1 To ndcol
                            ' Cells with a non-negative xtrans value are blanked. Other cells show
                            ' the marginal value from xmargtrans scaled by mult.
                            If xtrans(Irow, j) >= 0 Then
                                .Item(j, i).Value = ""
                            Else
                                cell1 = mult * xmargtrans(Irow, j)
                                .Item(j, i).Value = hFrmt(cell1)
                            End If
                        Next

                    Case "LEA" 'markov models--major %%%%%%%%%%%%%%
                        k = i + 1
                        ' Row k shows temp0(k) as given, followed by exptemp and cumtemp in
                        ' formatted form.
                        .Item(0, i).Value = temp0(k)
                        .Item(1, i).Value = hFrmt(exptemp(k))
                        .Item(2, i).Value = hFrmt(cumtemp(k))

                        '%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
                        '############## transportation, assignment or transshipment
                    Case "NET"       'network
                        Select Case submodel
                            Case 1
                                Irow = i + 1
                                ' order() gives, for each displayed position, the row of a to
                                ' show. Its second column is printed in grid column 4.
                                k = order(Irow, 1)  'pointer
                                .Item(0, i).Value = yrname(k)
                                .Item(1, i).Value = a(k, 1)
                                .Item(2, i).Value = a(k, 2)
                                .Item(3, i).Value = hFrmt(a(k, 3))
                                .Item(4, i).Value = hFrmt(order(Irow, 2))
                            Case 2
                                Irow = i + 1
                                .Item(0, i).Value = rn(Irow)
                                For j = 1 To numNodes
                                    ' Distances below 1.0E+30 are printed, and exactly 1.0E+30
                                    ' shows "No path". A larger value leaves the cell untouched.
                                    Select Case distance2(Irow, j)
                                        Case Is < 1.0E+30
                                            .Item(j, i).Value = hFrmt(distance2(Irow, j))
                                        Case 1.0E+30
                                            .Item(j, i).Value = "No path"
                                    End Select
                                Next
                            Case 3   'routes
                                Irow = i + 1
                                ' Route rows are 1-based. routelist is printed as text and
                                ' routevalue columns 1 and 2 as numbers.
                                .Item(0, i).Value = Str(Irow)
                                .Item(1, i).Value = routelist(Irow)
                                .Item(2, i).Value = hFrmt(routevalue(Irow, 1))
                                .Item(3, i).Value = hFrmt(routevalue(Irow, 2))
                        End Select
                    Case "MAR" 'Markov chains
                        Irow = i + 1  'markov chain major module
                        k = Irow
                        temp1 = k
                        ' Each period takes a block of nrows+4 rows. Position 1 is the "End of
                        ' Period" header, positions 2 to nrows+1 are states, position nrows+2 is a
                        ' shaded gap, position nrows+3 is the end row, and position 0 is a black
                        ' separator. Example: with nrows = 2, k = 1 heads period 1, k = 2 and 3
                        ' are states, k = 4 is shaded, k = 5 is the end row, k = 6 is black, and k
                        ' = 7 heads period 2.
                        If (k Mod (nrows + 4) = 0) Then
                            For j = 0 To nrows
                                ssRowCellBackColor(output2.Problem, i, j, Color.Black)
                            Next j
                        ElseIf (k Mod (nrows + 4) = 1) Then
                            ' The period number is k \ (nrows+4) + 1, so k = 7 with nrows = 2
                            ' gives period 2.
                            .Item(0, i).Value = "End of Period" & Str(k \ (nrows + 4) + 1)
                        Else
                            .Item(0, i).Value = yrname((k - 1) Mod (nrows + 4))
                            If (k Mod (nrows + 4) = nrows + 2) Then
                                .Item(0, i).Value = ""
                                For j = 1 To nrows
                                    ssRowCellBackColor(output2.Problem, i, j, ssColor)
                                Next
                            Else
                                If (k Mod (nrows + 4) = nrows + 3) Then
                                    ' If the initial values add up to within 0.01 of 1, they are
                                    ' treated as probabilities and the row is labelled that way;
                                    ' otherwise it is labelled as numbers.
                                    If abs(mark_sum_init - 1) < 0.01 Then
                                        .Item(0, i).Value = "End prob (given initial)"
                                    Else
                                        .Item(0, i).Value = "End Number (given initial)"
                                    End If
                                    ' The end row reads stor at k−1, which is the index of the
                                    ' shaded row just above it.
                                    temp1 = k - 1
                                End If
                                For j = 1 To nrows
                                    ' stor is indexed by the 1-based grid row, so it must hold one
                                    ' row for every grid row it is read for, across all period
                                    ' blocks.
                                    cell1 = stor(temp1, j)
                                    .Item(j, i).Value = hFrmt(cell1)
                                Next


                            End If
                        End If
                End Select
            Next 'main loop
            ' Grid sizes are reset once, after every row has been written.
            ssSetGridSizes(output2.Problem, 1.0!, 1.0!, 0)

        End With
    End Sub

End Module
