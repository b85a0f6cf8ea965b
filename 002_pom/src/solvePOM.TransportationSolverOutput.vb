' Solves a transportation problem, or an assignment problem treated as one, by the stepping-stone
' method with row and column duals, and writes the tableau into the output grid. Supply and demand
' are first balanced with a dummy row or column, and a starting basis is built by one of three
' rules. Each iteration then computes duals, computes reduced costs for empty cells, takes the
' most negative as the entering cell, traces its closed loop and shifts shipment around it.
' Control moves between labels by GoTo, and state is shared through ABPOMQM5 (xtrans, xmargtrans,
' istep, finish, stepwaspushed) and the cost matrix a, whose last row and column hold demand and
' supply. In step mode the routine exits after drawing each tableau, and a later call resumes at
' ent.
Partial Module solvePOM

    Public Sub slvTransOut()
        Dim i, y, irow, jcol, enterrow, entercol, resent, resent1, cc, redo, loopcount
        Dim rdum, cdum, rowcount, colcount, rowleft, colleft
        Dim dummystr As String
        Dim s2, totcost, cellcost, smin, s1, cellformat, j, m2, m3, n, p, cmode, c, ed, co, cp, cv, rowstop, colstop
        Dim v As Integer
        Dim ssvals As DataGridView = ABPOMQM5.output1.Problem 'formname.ssvals
        Dim first_loop As Object = 0
        Dim cloop As Integer
        Dim zoomtry
        Dim rownum As Integer
        Dim reclog, total1, total2, solsum, k
        Dim cell As String
        Dim temp, maxprofit, totprofit, transtarts
        Dim dum As Single
        ' Tolerance: reduced costs smaller than this in size are set to zero, and a minimum
        ' reduced cost of -dr or more counts as optimal.
        Dim dr As Single = 0.00001

        ' istep 2 resumes a step-mode run from the tableau already held in xtrans. It becomes
        ' istep 1 and jumps to ent, so no setup is redone. finish also skips setup, and istep -1
        ' does nothing.
        If ABPOMQM5.istep = 2 Then
            ABPOMQM5.istep = 1
            GoTo ent
        End If
        If ABPOMQM5.finish Then
            GoTo ent
        End If
        If ABPOMQM5.istep = -1 Then
            Exit Sub
        End If

        'intial coding

        transDec = 0
        ABPOMQM5.dummyrow = 0
        ABPOMQM5.dummycol = 0
        cmode = 7
        ABPOMQM5.ndcol = DrawDeclIOV5.ncols
        ABPOMQM5.ndrow = DrawDeclIOV5.nrows
        ABPOMQM5.mult = 1
        ' Costs are always multiplied by mult, so maximising profit becomes minimising negated
        ' profit with the same pivot logic; the total is multiplied back before display.
        If DrawDeclIOV5.minmaxtog = 1 Then ABPOMQM5.mult = -1

        ' bx and br count data rows and columns without the demand row and supply column held at
        ' the end of a. cf and bv keep these counts unchanged after a dummy is added, so supply
        ' and demand can be written back to their original places.
        bx = DrawDeclIOV5.nrows - 1
        br = DrawDeclIOV5.ncols - 1
        cf = br
        bv = bx
        ' Arrays get one index beyond nrows and ncols so that a dummy row at index nrows or a
        ' dummy column at index ncols fits.
        c = DrawDeclIOV5.nrows + 1 'pass
        ed = DrawDeclIOV5.ncols + 1 'pass
        co = c 'pass
        If ed > c Then co = ed
        cp = c + rdum
        cv = ed + cdum

        ReDim ABPOMQM5.xtrans(c, ed)
        ReDim ss(c)
        ReDim dd(ed)
        ReDim xick(co)
        ReDim xjck(co)
        ReDim msin(c + ed)
        ReDim ABPOMQM5.xmargtrans(c, ed)
        ReDim supply(c)
        ReDim demand(ed)
        ReDim iR(c + ed)
        ReDim jr(c + ed)
        ReDim r1(c)
        ReDim c1(ed)
        ReDim r2(c)
        ReDim c2(c)

        ' Per-iteration snapshots are kept only when c and ed are both under 20, for up to 30
        ' iterations; maxiter 0 turns recording off because first_loop < 0 never holds.
        If c < 20 And ed < 20 Then
            ABPOMQM5.maxiter = 30
            ReDim ABPOMQM5.triter_ship(ABPOMQM5.maxiter, c, ed)
            ReDim ABPOMQM5.triter_marg(ABPOMQM5.maxiter, c, ed)
        Else
            ABPOMQM5.maxiter = 0
        End If
        ' One entry per basic cell, filled from index 1: row, column, shipment, unit cost,
        ' shipment times cost.
        ReDim ABPOMQM5.tr_list(c + ed - 1, 5)

        For i = 1 To bx
            If supply(i) > 0 Then
                DrawDeclIOV5.a(i, br + 1) = supply(i)
            End If
        Next

        For y = 1 To br
            If demand(y) > 0 Then
                DrawDeclIOV5.a(bx + 1, y) = demand(y)
            End If
        Next

        ' TRA reads supply and demand from a; any other problem type gives every row and every
        ' column one unit.
        If DrawDeclIOV5.yext = "TRA" Then
            For i = 1 To bx
                supply(i) = DrawDeclIOV5.a(i, br + 1)
            Next

            For y = 1 To br
                demand(y) = DrawDeclIOV5.a(bx + 1, y)
            Next
        Else
            For i = 1 To bx
                supply(i) = 1
            Next

            For y = 1 To br
                demand(y) = 1
            Next
        End If

        total1 = 0
        total2 = 0

        For i = 1 To bx
            total2 = total2 + supply(i)
        Next

        For y = 1 To br
            total1 = total1 + demand(y)
        Next

        ' Example: supplies 100 and 50 total 150 against demand 120, so a zero-cost dummy column
        ' with demand 30 is added. A shortfall of supply adds a dummy row instead, and equal
        ' totals add nothing. coltemp keeps the column name the dummy overwrites.
        If total1 < total2 Then

            dummystr = "NOTE:Dummy column has been added"
            ABPOMQM5.dummycol = 1
            ABPOMQM5.ndcol = ABPOMQM5.ndcol + 1
            br = br + 1
            For i = 1 To bx
                DrawDeclIOV5.a(i, br) = 0
            Next

            ABPOMQM5.coltemp = DrawDeclIOV5.ycname(br)
            DrawDeclIOV5.ycname(br) = "Dummy"
            demand(br) = total2 - total1
        ElseIf total1 > total2 Then
            dummystr = "NOTE:Dummy row has been added"
            ABPOMQM5.dummyrow = 1
            bx = bx + 1
            ABPOMQM5.ndrow = ABPOMQM5.ndrow + 1

            For y = 1 To br
                DrawDeclIOV5.a(bx, y) = 0
            Next
            supply(bx) = total1 - total2
        End If

        ' istep 0 runs to the optimum unattended; with the step button it is 1 and every iteration
        ' stops for display.
        ABPOMQM5.istep = 0
        loopcount = 0
        redo = 0
        If ABPOMQM5.stepwaspushed = True Then ABPOMQM5.istep = 1
        GoTo limitteq

' Reached once a starting basis exists: builds the grid and labels before the first iteration.
M_100:
        first_loop = 0

        ABPOMQM5.ssCreate((ssvals), ABPOMQM5.ndrow - 1, ABPOMQM5.ndcol)
        ABPOMQM5.zoom1 = 1
        ABPOMQM5.ssSetGridSizes((ssvals), ABPOMQM5.zoom1)
        ' Example: a form 800 wide against 1000 needed gives zoom 0.8; a ratio of 0.5 or less, or
        ' 1 or more, keeps zoom 1.
        If ABPOMQM5.stepwaspushed Then
            temp = ssvals.Columns(0).Width + DrawDeclIOV5.ncols * ssvals.Columns(1).Width
            zoomtry = ABPOMQM5.output1.Width / temp
            If zoomtry < 1 And zoomtry > 0.5 Then
                ABPOMQM5.zoom1 = zoomtry
            End If
            ABPOMQM5.ssSetGridSizes(ssvals, ABPOMQM5.zoom1)
        End If

        ABPOMQM5.ssAllowInput(ssvals)


        ABPOMQM5.output1.lblTitle.Text = DrawDeclIOV5.yptitle + " Shipments " + dummystr


        For v = 1 To br
            ssvals.Columns(v).HeaderText = DrawDeclIOV5.ycname(v)
            ABPOMQM5.ssColumnforeColor(ssvals, v, ABPOMQM5.solClranswer)
        Next
        ssvals.Visible = True
' Head of every iteration: lets the UI run, honours cancel and counts the iteration before the
' duals are recomputed.
iter_count1:
        Application.DoEvents()
        If ABPOMQM5.cancel_was_pushed Then Exit Sub

        ABPOMQM5.set_instruction("Iteration " + Str(first_loop), -1)
        first_loop = first_loop + 1
        ABPOMQM5.tr_numiter = first_loop
        GoTo iter_duals
iter_count:
        ' Each cell is visited once. Basic cells add to the cost (the dummy row and column are
        ' excluded) and to tr_list. Empty cells compete for the most negative reduced cost, which
        ' fixes the entering cell; strict < keeps the first of equal minima in row-major order.
        totcost = 0
        ABPOMQM5.transDualMin = 1.0E+30
        ABPOMQM5.tr_listcount = 0
        For i = 1 To bx
            For y = 1 To br
                If ABPOMQM5.xtrans(i, y) >= 0 Then
                    If (ABPOMQM5.dummycol = 0 Or y < br) And (ABPOMQM5.dummyrow = 0 Or i < bx) Then
                        totcost = totcost + ABPOMQM5.xtrans(i, y) * DrawDeclIOV5.a(i, y) * ABPOMQM5.mult
                    End If
                    If first_loop < ABPOMQM5.maxiter Then ABPOMQM5.triter_ship(first_loop, i, y) = ABPOMQM5.xtrans(i, y)
                    ABPOMQM5.tr_listcount = ABPOMQM5.tr_listcount + 1
                    ABPOMQM5.tr_list(ABPOMQM5.tr_listcount, 1) = i
                    ABPOMQM5.tr_list(ABPOMQM5.tr_listcount, 2) = y
                    ABPOMQM5.tr_list(ABPOMQM5.tr_listcount, 3) = ABPOMQM5.xtrans(i, y)
                    ABPOMQM5.tr_list(ABPOMQM5.tr_listcount, 4) = DrawDeclIOV5.a(i, y)
                    ABPOMQM5.tr_list(ABPOMQM5.tr_listcount, 5) = ABPOMQM5.xtrans(i, y) * DrawDeclIOV5.a(i, y)
                Else
                    If first_loop < ABPOMQM5.maxiter Then ABPOMQM5.triter_marg(first_loop, i, y) = ABPOMQM5.xmargtrans(i, y)
                    If ABPOMQM5.xmargtrans(i, y) < ABPOMQM5.transDualMin Then
                        enterrow = i
                        entercol = y
                        ABPOMQM5.transDualMin = ABPOMQM5.xmargtrans(i, y)
                    End If
                End If
            Next
        Next
        ' Example: transDec 2 turns 12345 into 123.45.
        If transDec > 0 Then totcost = totcost / (10 ^ transDec)
        ' In step mode every iteration goes straight to display and the sub exits; the next call
        ' re-enters at ent.
        If ABPOMQM5.stepwaspushed Then GoTo getloop1

        ABPOMQM5.multiple_solutions = False
        ' In an unattended transportation run that reaches optimum, a zero reduced cost on an
        ' empty cell means another basis gives the same cost.
        If ABPOMQM5.istep = 0 And ABPOMQM5.transDualMin = 0 And DrawDeclIOV5.yext = "TRA" Then ABPOMQM5.multiple_solutions = True

        ' Reduced costs within dr of zero were already set to 0, so this test agrees with the >= 0
        ' test used for the heading. A non-optimal tableau falls through to ent and pivots.
        If redo = 0 And ABPOMQM5.transDualMin >= -dr Then
            If UCase(DrawDeclIOV5.yext) <> "TRA" Then
                GoTo getloop1
            Else
                GoTo getloop1
            End If
        End If
ent:
        ' Finish switches to unattended mode and restarts iterations from the current basis,
        ' running on to the optimum without stopping.
        If ABPOMQM5.finish Then
            ABPOMQM5.istep = 0
            ABPOMQM5.finish = False
            GoTo iter_count1
        End If
        ' In transportation step mode the entering cell comes from the user's grid selection;
        ' otherwise the one found by the reduced-cost scan is used.
        If DrawDeclIOV5.yext = "TRA" And ABPOMQM5.istep = 1 Then
            GoTo input_tra_start
        Else
            GoTo getloc
        End If

input_tra_start:
        If ssvals.SelectedCells.Count() < 1 Then
            MsgBox("It appears as though you have not selected the entering cell")
            Exit Sub
        End If

        ' Grid row 0 shows tableau row 1, so RowIndex is shifted by one; grid column 0 holds
        ' labels, so ColumnIndex already equals the tableau column.
        enterrow = ssvals.SelectedCells(0).RowIndex + 1
        entercol = ssvals.SelectedCells(0).ColumnIndex

        If enterrow < 0 Or entercol < 0 Or enterrow > ssvals.RowCount Or entercol > ssvals.ColumnCount Then
            MsgBox("It seems as though you did not select a cell. Please select a cell.")
            Exit Sub
        End If

        If enterrow = 0 Or entercol = 0 Then
            MsgBox("You have selected a label. Please select a cell without a shipment.")
            Exit Sub

        End If
        ' Only an empty cell (-1) may enter; a basic cell is refused even when it ships 0.
        If ABPOMQM5.xtrans(enterrow, entercol) >= 0 Then
            MsgBox("This cell has a shipment. Select a different cell")
            Exit Sub
        End If


        If enterrow < 0 Or enterrow > ssvals.RowCount Or entercol < 1 Or entercol > ssvals.ColumnCount Then
            MsgBox("Something is wrong. Please select a different cell")
            Exit Sub
        End If
        GoTo getloc

iter_duals:

        ' ss and dd are reused as flags: -1 means the dual is not yet known and 0 means known.
        ' Remaining supply is no longer needed once a basis exists. Row 1's dual is fixed at 0 as
        ' the reference.
        For i = 1 To bx
            ss(i) = -1
        Next

        For y = 1 To br
            dd(y) = -1
        Next



        k = 1
        xick(1) = 0
        ss(1) = 0

        ' Rows and columns are swept in turn, and each basic cell with one known dual fixes the
        ' other from u + v = cost*mult. Example: u1 = 0 and cost 8 at basic (1,2) give v2 = 8;
        ' then cost 5 at basic (3,2) gives u3 = -3. k counts known duals, and the loop ends only
        ' when all bx+br are known, which needs the basic cells to link every row and column.
        Do
            For i = 1 To bx
                If ss(i) >= 0 Then
                    For y = 1 To br
                        If dd(y) <> 0 Then
                            If ABPOMQM5.xtrans(i, y) >= 0 Then
                                xjck(y) = DrawDeclIOV5.a(i, y) * ABPOMQM5.mult - xick(i)
                                dd(y) = 0
                                k = k + 1
                                If k = bx + br Then
                                    GoTo loopt
                                End If
                            End If
                        End If
                    Next
                End If
            Next

            For y = 1 To br
                If dd(y) >= 0 Then
                    For i = 1 To bx
                        If ss(i) <> 0 Then
                            If ABPOMQM5.xtrans(i, y) >= 0 Then
                                xick(i) = DrawDeclIOV5.a(i, y) * ABPOMQM5.mult - xjck(y)
                                ss(i) = 0
                                k = k + 1
                                If k = bx + br Then
                                    GoTo loopt
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        Loop

loopt:

        For i = 1 To bx
            For y = 1 To br
                ' Example: cost 6 with u 2 and v 3 gives 1, so each unit moved into that cell
                ' would raise the cost by 1. Basic cells come out 0.
                ABPOMQM5.xmargtrans(i, y) = DrawDeclIOV5.a(i, y) * ABPOMQM5.mult - xick(i) - xjck(y)
                If ABPOMQM5.abs(ABPOMQM5.xmargtrans(i, y)) < dr Then
                    ABPOMQM5.xmargtrans(i, y) = 0
                End If
            Next
        Next

        GoTo iter_count

limitteq:
        ABPOMQM5.set_instruction("Initializing shipments", -1)

        ' Every cell starts empty (-1); ss and dd become working copies of supply and demand that
        ' the starting rule uses up.
        For i = 1 To bx
            For y = 1 To br
                ABPOMQM5.xtrans(i, y) = -1
            Next
            ss(i) = supply(i)
        Next

        For y = 1 To br
            dd(y) = demand(y)
        Next

        'get an initial solution using the selected method
        Select Case DrawDeclIOV5.method
            Case 1, 4
                GoTo loopinitial
            Case 2
                GoTo initial2
            Case 3
                GoTo limittq
        End Select

initial2:
        ' The walk starts top left and ships the smaller remainder. Example: ss 10 and dd 10 at
        ' (1,1) ship 10 and move down, while dd becomes 0. At (2,1) a positive ss takes the else
        ' branch and ships 0, a degenerate basic cell that keeps the count right.
        irow = 1
        jcol = 1
        k = 0
        Do
            Application.DoEvents()
            If ABPOMQM5.cancel_was_pushed Then Exit Sub

            If ss(irow) <= dd(jcol) Then
                ABPOMQM5.xtrans(irow, jcol) = ss(irow)
                k = k + 1
                dd(jcol) = dd(jcol) - ss(irow)
                ss(irow) = 0
                ' Each allocation adds one basic cell; a basis of bx rows and br columns needs
                ' bx+br-1 of them.
                If k = bx + br - 1 Then
                    GoTo M_100
                ElseIf irow = bx Then
                    jcol = jcol + 1
                Else
                    irow = irow + 1
                End If
            Else
                ABPOMQM5.xtrans(irow, jcol) = dd(jcol)
                ss(irow) = ss(irow) - dd(jcol)
                k = k + 1
                dd(jcol) = 0
                If k = bx + br - 1 Then

                    GoTo M_100
                ElseIf jcol = br Then
                    irow = irow + 1
                Else
                    jcol = jcol + 1
                End If
            End If
        Loop

loopinitial:

        ' r1, r2, c1 and c2 are resized to the balanced size; transVrow and transVcol fill them
        ' for the open rows and columns.
        ReDim r1(bx)
        ReDim r2(bx)
        ReDim c1(br)
        ReDim c2(br)


        ' 0 marks an open row or column; rowcount and colcount count the open ones.
        For i = 1 To bx
            xick(i) = 0 'set all rows selected
            rowcount = bx
        Next

        For y = 1 To br
            xjck(y) = 0 'set all cost to solve
            colcount = br
        Next

        transVrow(bx, br)
        transVcol(bx, br)

loopt11:
        Application.DoEvents()
        If ABPOMQM5.cancel_was_pushed Then Exit Sub
        smin = 0
        m2 = 0
        m3 = 0

        ' The first open row's abs(r2 - r1) seeds the maximum before fd1 scans the rest. With no
        ' open row, the first open column seeds it at fd2.
        For i = 1 To bx
            If xick(i) = 0 Then
                m2 = i
                smin = ABPOMQM5.abs(r2(i) - r1(i))
                GoTo fd1
            End If
        Next

        For y = 1 To br
            If xjck(y) = 0 Then
                m3 = y
                smin = ABPOMQM5.abs(c2(y) - c1(y))
                GoTo fd2
            End If
        Next

        End

fd1:
        For i = m2 To bx
            If xick(i) = 0 Then
                If ABPOMQM5.abs(r2(i) - r1(i)) > smin Then
                    smin = ABPOMQM5.abs(r2(i) - r1(i))
                    m2 = i
                End If
            End If
        Next

fd2:
        ' A column wins only with a strictly larger difference, so ties go to the row; clearing m2
        ' records that a column was chosen.
        For y = 1 To br
            If xjck(y) = 0 Then
                If ABPOMQM5.abs(c2(y) - c1(y)) > smin Then
                    smin = ABPOMQM5.abs(c2(y) - c1(y))
                    m3 = y
                    m2 = 0
                End If

            End If
        Next

        ' In the chosen row the first open cell whose cost equals r1 of that row is used; a chosen
        ' column uses c1 the same way.
        If m2 > 0 Then
            For y = 1 To br
                If xjck(y) = 0 And DrawDeclIOV5.a(m2, y) = r1(m2) Then

                    irow = m2
                    jcol = y
                    GoTo fd
                End If
            Next
            End
        Else

            If m3 > 0 Then
                For i = 1 To bx
                    If xick(i) = 0 And DrawDeclIOV5.a(i, m3) = c1(m3) Then

                        irow = i
                        jcol = m3
                        Exit For
                    End If
                Next
            Else
                GoTo M_100
            End If
        End If

fd:
        ' Ships the smaller of remaining supply and demand. On a tie the row closes only if more
        ' rows than columns are open, so exactly one line closes per allocation. The values of the
        ' other direction are then recomputed, and the rule stops with one open line left, after
        ' bx+br-1 allocations.
        If ss(irow) < dd(jcol) Or (ss(irow) = dd(jcol) And rowcount > colcount) Then
            ABPOMQM5.xtrans(irow, jcol) = ss(irow)
            dd(jcol) = dd(jcol) - ss(irow)
            ss(irow) = 0
            xick(irow) = 1
            rowcount = rowcount - 1
            If rowcount + colcount = 1 Then
                GoTo M_100
            Else

                transVcol(bx, br)
                GoTo loopt11
            End If
        Else

            ABPOMQM5.xtrans(irow, jcol) = dd(jcol)
            ss(irow) = ss(irow) - dd(jcol)
            dd(jcol) = 0
            xjck(jcol) = 1
            colcount = colcount - 1

            If colcount + rowcount = 1 Then
                GoTo M_100
            Else

                transVrow(bx, br)
                GoTo loopt11
            End If
        End If


limittq:

        For i = 1 To bx
            xick(i) = 0
        Next

        ' rowleft and colleft count open rows and columns for the tie rule below.
        rowleft = bx

        For y = 1 To br
            xjck(y) = 0
        Next

        colleft = br
EnterLoop:
        ' Minimising takes the smallest open cost and maximising the largest, starting from -1;
        ' the first found wins ties. irow stays 0 once no open row and column pair remains, which
        ' ends the rule.
        Select Case ABPOMQM5.mult
            Case 1
                totprofit = 1.0E+30
                irow = 0
                jcol = 0
                For i = 1 To bx
                    If xick(i) = 0 Then
                        For y = 1 To br
                            If xjck(y) = 0 Then
                                If DrawDeclIOV5.a(i, y) < totprofit Then
                                    totprofit = DrawDeclIOV5.a(i, y)
                                    irow = i
                                    jcol = y
                                End If
                            End If
                        Next
                    End If
                Next
            Case -1
                maxprofit = -1
                irow = 0
                jcol = 0
                For i = 1 To bx
                    If xick(i) = 0 Then
                        For y = 1 To br
                            If xjck(y) = 0 Then
                                If DrawDeclIOV5.a(i, y) > maxprofit Then
                                    maxprofit = DrawDeclIOV5.a(i, y)
                                    irow = i
                                    jcol = y
                                End If
                            End If
                        Next
                    End If
                Next
        End Select
        If irow = 0 Then
            GoTo M_100
        End If
        Application.DoEvents()
        If ABPOMQM5.cancel_was_pushed Then Exit Sub
        ' Same one-line-per-allocation tie rule as the difference method.
        If ss(irow) < dd(jcol) OrElse (ss(irow) = dd(jcol) AndAlso rowleft > colleft) Then
            ABPOMQM5.xtrans(irow, jcol) = ss(irow)
            xick(irow) = 1
            rowleft = rowleft - 1
            dd(jcol) = dd(jcol) - ss(irow)
            ss(irow) = 0
        Else
            ABPOMQM5.xtrans(irow, jcol) = dd(jcol)
            ss(irow) = ss(irow) - dd(jcol)
            xjck(jcol) = 1
            colleft = colleft - 1
            dd(jcol) = 0
        End If
        GoTo EnterLoop

' Traces a closed path through basic cells starting at the entering cell. xick and xjck now mark
' dead-end rows and columns. Cell k of the path is (iR(k), jr(k)), with msin +1 for cells that
' gain and -1 for cells that lose. s1 -1 means the next step searches the current column, and 1
' means it searches the current row.
getloc:
        For i = 1 To bx
            xick(i) = 0
        Next

        For y = 1 To br
            xjck(y) = 0
        Next

        k = 1
        iR(k) = enterrow
        jr(k) = entercol
        msin(k) = 1
        s1 = -1
enter1:
        irow = iR(k)
        jcol = jr(k)

        ' Takes the first basic cell in this column that lies in another row not marked dead, with
        ' a minus sign; reaching the entering row ends the search. With none, the column is marked
        ' dead, the last cell is dropped and a row search resumes from the cell before, a
        ' depth-first backtrack.
        If s1 = -1 Then
            For i = 1 To bx
                If xick(i) = 1 Then GoTo addrownext
                If i = irow Then GoTo addrownext
                If ABPOMQM5.xtrans(i, jcol) < 0 Then GoTo addrownext
                k = k + 1
                iR(k) = i
                jr(k) = jcol
                msin(k) = -1
                If i = enterrow Then GoTo getloke
                s1 = 1
                GoTo enter1
addrownext:
            Next
            xjck(jcol) = 1
            k = k - 1
            s1 = 1
        Else

            ' Mirror of the column search: the cell gets a plus sign, reaching the entering column
            ' ends the search, and a dead end marks the row dead.
            For y = 1 To br
                If xjck(y) = 1 Then GoTo addcolumnnext
                If y = jcol Then GoTo addcolumnnext
                If ABPOMQM5.xtrans(irow, y) < 0 Then GoTo addcolumnnext
                k = k + 1
                iR(k) = irow
                jr(k) = y
                msin(k) = 1 '<=0 means subtract
                If y = entercol Then GoTo getloke
                s1 = -1
                GoTo enter1

addcolumnnext:
            Next
            xick(irow) = 1 'all columns and rows for this resource are full
            k = k - 1
            s1 = -1
        End If

        GoTo enter1

getloke:
        ' The smallest shipment on a minus cell is the amount moved, and that cell leaves; equal
        ' minima keep the first. Example: minus cells with 20 and 15 give 15.
        transtarts = 1.0E+30
        For cc = 1 To k
            If msin(cc) <= 0 Then
                irow = iR(cc)
                jcol = jr(cc)
                If ABPOMQM5.xtrans(irow, jcol) < transtarts Then
                    resent = irow
                    resent1 = jcol
                    transtarts = ABPOMQM5.xtrans(irow, jcol)
                End If
            End If
        Next


        solsum = 0
        For cc = 1 To k
            cellcost = DrawDeclIOV5.a(iR(cc), jr(cc))
            If msin(cc) < 0 Then
                solsum = solsum + cellcost
            Else
                solsum = solsum - cellcost
            End If
        Next

        ' Moving the amount around the loop leaves every row and column total unchanged.
        For cc = 1 To k
            If msin(cc) < 0 Then 'subtract
                ABPOMQM5.xtrans(iR(cc), jr(cc)) = ABPOMQM5.xtrans(iR(cc), jr(cc)) - transtarts
            Else
                ABPOMQM5.xtrans(iR(cc), jr(cc)) = ABPOMQM5.xtrans(iR(cc), jr(cc)) + transtarts
            End If
        Next
        ' The leaving cell reaches 0 and becomes empty, while other minus cells that hit 0 stay
        ' basic. The entering cell started at -1, so the loop left it one short, and it is set to
        ' the amount directly.
        ABPOMQM5.xtrans(resent, resent1) = -1
        ABPOMQM5.xtrans(enterrow, entercol) = transtarts
        GoTo iter_count1

getloop1:
        ' The grid is rebuilt in step mode or when the results form's button reads Finish.
        If ABPOMQM5.stepwaspushed Or My.Forms.results.SOLVETSM.Text = "Finish" Then
            ABPOMQM5.ssCreate((ssvals), ABPOMQM5.ndrow - 1, ABPOMQM5.ndcol)

        End If

        n = 0
        p = 0

        transUnScale()

        ' Supply and demand go back at the original positions cf+1 and bv+1, so a dummy never
        ' shifts them.
        For i = 1 To bx
            DrawDeclIOV5.a(i, cf + 1) = supply(i)
        Next

        For y = 1 To br
            DrawDeclIOV5.a(bv + 1, y) = demand(y)
        Next

        j = 0
        s2 = 0
        cloop = 0
        rowstop = DrawDeclIOV5.nrows

        If ABPOMQM5.istep = 1 Then
            rowstop = bx
        End If

        colstop = DrawDeclIOV5.ncols
        ' br already counts any dummy column, which the loop below adds again; ncols counts the
        ' supply column, which it leaves out.
        If ABPOMQM5.istep = 1 Then colstop = br + 1 - ABPOMQM5.dummycol
        For rownum = 1 To rowstop
            For v = 1 To colstop - 1 + ABPOMQM5.dummycol
                ssvals.Columns(v).HeaderText = DrawDeclIOV5.ycname(v)
                If ABPOMQM5.xtrans(rownum, v) < 0 And ABPOMQM5.xmargtrans(rownum, v) = 0 Then j = 1
            Next
        Next

        ' The heading says Optimal only when no reduced cost is negative. Assignment totals carry
        ' no dollar sign, and a maximised total shows as a positive profit because of the mult.
        cell = "cost"
        If DrawDeclIOV5.minmaxtog = 1 Then
            cell = "profit"
        End If

        temp = totcost * ABPOMQM5.mult
        cellformat = "$#,##0.00"
        If temp = Int(temp) Then cellformat = "$#,##0"
        If ABPOMQM5.transDualMin >= 0 Then
            ssvals.Columns(0).HeaderText = "Optimal " + cell + " = " + Chr(13) + "$" + ABPOMQM5.hFrmt(temp)
            If DrawDeclIOV5.yext = "ASS" Then
                ssvals.Columns(0).HeaderText = "Optimal " + cell + " = " + Chr(13) + ABPOMQM5.hFrmt(temp)
            End If
        Else
            ssvals.Columns(0).HeaderText = cell + " = " + Chr(13) + "$" + ABPOMQM5.hFrmt(temp)
            If DrawDeclIOV5.yext = "ASS" Then
                ssvals.Columns(0).HeaderText = cell + " = " + Chr(13) + ABPOMQM5.hFrmt(temp)
            End If


        End If
        ABPOMQM5.trans_cost = temp
        ' With the Taylor flag the wording becomes solution value.
        If DrawDeclIOV5.Taylor Then
            cell = "solution value"
            If ABPOMQM5.transDualMin >= 0 Then
                ssvals.Columns(0).HeaderText = cell + " = " + Chr(13) + "$" + ABPOMQM5.hFrmt(temp)
                If DrawDeclIOV5.yext = "ASS" Then
                    ssvals.Columns(0).HeaderText = "Optimal " + cell + " = " + Chr(13) + ABPOMQM5.hFrmt(temp)
                End If
            Else
                ssvals.Columns(0).HeaderText = cell + " = " + Chr(13) + "$" + ABPOMQM5.hFrmt(temp)
                If DrawDeclIOV5.yext = "ASS" Then
                    ssvals.Columns(0).HeaderText = "Optimal " + cell + " = " + Chr(13) + ABPOMQM5.hFrmt(temp)
                End If


            End If
        End If
        reclog = 0
        ABPOMQM5.readytoload = True

        ABPOMQM5.ssAllowInput((ssvals))
        ABPOMQM5.ssSetGridSizes(ssvals, ABPOMQM5.zoom1)
        temp = ssvals.Columns(0).Width + DrawDeclIOV5.ncols * ssvals.Columns(1).Width
        zoomtry = ABPOMQM5.output1.Width / temp
        If zoomtry < 1 And zoomtry > 0.5 Then
            ABPOMQM5.zoom1 = zoomtry
        End If
        ABPOMQM5.ssSetGridSizes(ssvals, ABPOMQM5.zoom1)
        ssvals.Visible = True
        If ABPOMQM5.stepwaspushed Then ABPOMQM5.output1.WindowState = FormWindowState.Maximized

        ABPOMQM5.readytoload = True
        ' Grid row i shows tableau row i+1, and the last row is labelled Dummy when a dummy row
        ' was added.
        For i = 0 To ssvals.RowCount - 1
            rownum = i + 1
            ssvals(0, i).Value = DrawDeclIOV5.yrname(rownum)
            If i = ssvals.RowCount - 1 And ABPOMQM5.dummyrow Then ssvals(0, i).Value = "Dummy"
            For v = 1 To ssvals.ColumnCount - 1

                ' Transportation shows each basic cell's shipment, zeros included. Assignment
                ' shows every cost, prefixed Assign where a positive shipment sits, with dummy-row
                ' costs shown as 0. Empty transportation cells stay blank except in step mode,
                ' which shows their reduced cost in parentheses.
                If ABPOMQM5.xtrans(rownum, v) >= 0 And UCase(DrawDeclIOV5.yext) = "TRA" Then

                    ssvals(v, i).Value = ABPOMQM5.hFrmt(ABPOMQM5.xtrans(rownum, v))
                ElseIf UCase(DrawDeclIOV5.yext) = "ASS" Then

                    dum = DrawDeclIOV5.a(rownum, v)
                    If ABPOMQM5.dummyrow And rownum = ssvals.RowCount Then dum = 0

                    If ABPOMQM5.xtrans(rownum, v) > 0 Then


                        ssvals(v, i).Value = "Assign " + ABPOMQM5.hFrmt(dum)

                    Else
                        ABPOMQM5.ssRowCellForeColor(ssvals, i, v, RGB(0, 0, 0))
                        ssvals(v, i).Value = ABPOMQM5.hFrmt(dum)
                    End If
                Else
                    ssvals(v, i).Value = ""
                    If ABPOMQM5.istep = 1 Then
                        ABPOMQM5.ssRowCellForeColor(ssvals, i, v, ABPOMQM5.solClranswer2)
                        ssvals(v, i).Value = "( " + ABPOMQM5.hFrmt(ABPOMQM5.xmargtrans(rownum, v)) + " )"
                    End If
                End If
            Next
        Next

        ' enterrow and entercol hold the last entering cell, either from the reduced-cost scan or
        ' from the user's selection.
        ABPOMQM5.transRowSelect = enterrow
        ABPOMQM5.transColSelect = entercol

    End Sub

End Module
