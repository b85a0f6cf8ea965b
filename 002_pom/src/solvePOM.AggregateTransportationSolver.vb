' Solves a transportation problem held in aggTrans and shows the shipment plan in the
' output1.Problem grid. In aggTrans, the last column holds each source's supply and the last row
' each destination's demand. Unequal totals are balanced with a zero-cost dummy row or column, and
' a starting plan is built by Vogel's penalty method. The potential (u-v) method then repeats: it
' computes row and column potentials over the basic cells, prices every other cell, and pivots the
' most negative one in around a closed cycle. A cell with xtrans at zero or above is basic and -1
' marks a cell out of the basis, while module arrays such as xtrans, xmargtrans, ss and dd carry
' state between phases. Once no reduced cost falls below the tolerance, the total cost and each
' row's shipments, excess capacity and capacity are written into a rebuilt grid.
Option Strict Off
Option Explicit On
Partial Module solvePOM

#Region "Transportation"

    Sub aggSlvTrans()

        Dim i, j, i1, j1, j2, i6, j6 As Object
        Dim b, c, d, e, g, k, l, o, p, q, w, y As Object
        Dim aa, ac, ad, fmt, mflag, rowend, wd, bt, unit2, delta, reduction, jlast, s As Object
        ' Keep the row and column of the chosen entering cell between calls, so a call with istep
        ' 2 can go straight to the pivot using the cell priced on the previous call.
        Static m, n As Integer
        Dim tt, vb, cl, ire, zd, m2, n2, m3, m4, n4, zk, jk, yrial As Integer
        Dim irow, icol, jcol, ii, i2, i8 As Integer
        Dim unde As String
        Dim gridsheet As Windows.Forms.DataGridView
        Dim tol As Single


        gridsheet = output1.Problem
        ' Reduced costs within this distance of zero count as zero, both when marginals are
        ' snapped and in the optimality test.
        tol = 0.00001
        'TRANSPORTATION ALGORITHM

        'MINIMUM COST/UNIT = 1 * OR -1 IF MAXIMUM PROFIT/UNIT

        If istep = 2 Then
            ' istep 2 resumes a step-by-step run at the finish check and pivot, skipping setup and
            ' the starting plan; istep -1 leaves without doing anything.
            istep = 1
            GoTo 5
        ElseIf istep = -1 Then
            Exit Sub
        End If

        dummyrow = 0
        dummycol = 0


        cl = 7

        mult = 1
        ' The caller's minmaxtog is saved here and restored at the end; because it is set to 2
        ' just before the test, mult stays 1 and the solve minimizes cost.
        tt = minmaxtog
        minmaxtog = 2
        If minmaxtog = 1 Then
            mult = -1
        End If

        'FIND SOLUTION   
        vb = 0
        ire = 2
        zd = 2          'FOR  BB TABLE SIZE
        ' nrow1 and ncol1 keep the original sizes for writing the margins back, while nrow, ncol,
        ' ndrow and ndcol grow by one if a dummy is added.
        nrow = aggTRnRowsOut
        ncol = aggTRnColsOut
        ndcol = ncol
        ndrow = nrow
        ncol1 = ncol
        nrow1 = nrow

        ' Every array gets one spare row and column so a dummy line fits; tr_list holds up to
        ' m2+n2-1 rows, one per basic cell, and iR, jr and msin hold the cells of a pivot cycle.
        m2 = nrow + 1
        n2 = ncol + 1
        m3 = m2
        If n2 > m2 Then m3 = n2
        m4 = m2 + ire
        n4 = n2 + zd

        ReDim xtrans(m2, n2)
        ReDim ss(m2), dd(n2)

        ReDim xick(m3), xjck(m3), msin(m2 + n2)

        ReDim xmargtrans(m2, n2)
        ReDim supply(m2), demand(n2)

        ReDim iR(m2 + n2), jr(m2 + n2)
        ReDim r1(m2), c1(n2), r2(m2), c2(m2)

        maxiter = 0
        ReDim tr_list(m2 + n2 - 1, 5)

        'SAVE SUPPLY AND DEMAND

        For i = 1 To nrow
            ' Supply sits in the column just past the last cost column and demand in the row just
            ' past the last cost row.
            supply(i) = aggTrans(i, ncol + 1)
        Next i
        For j = 1 To ncol
            demand(j) = aggTrans(nrow + 1, j)
        Next j
        'CHECK IF  UNBALANCED
        c = 0 : d = 0

        For i = 1 To nrow
            d = d + supply(i)
        Next i
        For j = 1 To ncol
            c = c + demand(j)
        Next j
        'DUMMY IF  UNBALANCED
        If c < d Then 'unbalanced
            unde = "NOTE:Dummy column has been added"
            dummycol = -1
            ndcol = ndcol + 1
            ncol = ncol + 1
            For i = 1 To nrow
                aggTrans(i, ncol) = 0
            Next i

            ' The name held in the dummy column's slot is kept in coltemp before being replaced.
            coltemp = ycname(ncol)
            ycname(ncol) = "Dummy"

            demand(ncol) = d - c
        ElseIf c > d Then
            unde = "NOTE:Dummy row has been added"
            dummyrow = -1
            nrow = nrow + 1
            ndrow = ndrow + 1
            For j = 1 To ncol
                aggTrans(nrow, j) = 0
            Next j
            supply(nrow) = c - d
        End If


        istep = 0
        p = 0
        ' y stays 0, so the optimality test depends only on the best reduced cost.
        y = 0
        GoTo 60

GET0:
        ' Reached once the starting plan has nrow+ncol-1 basic cells; k counts passes through the
        ' potential step.
        k = 0

        ssCreate(gridsheet, ndrow - 1, ndcol + 1)
        zoom1 = 1
        ssSetGridSizes(gridsheet, zoom1, 0, 0)

        ' The grid is shrunk to fit the form only when it is between one and two times too wide.
        ' Example: 800 wide on a 600 form gives zoom 0.75; 1500 wide gives 0.4, so zoom stays 1.
        unit2 = gridsheet.Columns(0).Width + ncols * gridsheet.Columns(1).Width
        wd = output1.Width / unit2

        If wd < 1 And wd > 0.5 Then zoom1 = wd

        ssSetGridSizes(gridsheet, zoom1, 0, 0)

        ssAllowInput(gridsheet, 0)
        output1.lblTitle.Text = yptitle + " Shipments " + unde

        For j = 1 To ncol
            With gridsheet.Columns.Item(j)
                .name = ycname(j)
            End With
            ssColumnforeColor(gridsheet, j, solClranswer)
        Next j

        gridsheet.Visible = True


10:

        ' Lets the form handle a Cancel click between iterations; cancelling leaves the current
        ' plan in xtrans.
        Application.DoEvents()


        If cancel_was_pushed = True Then
            Exit Sub
        End If
        ' The count is shown before it is increased, so the first pass reports iteration 0.
        set_instruction("Iteration " & Str(k), -1)

        k = k + 1
        tr_numiter = k
        GoTo 7

8:

        'SEARCH FOR THE ARC WITH THE LARGEST COST REDUCTION
        c = 0
        ' g starts at a huge sentinel and ends as the most negative reduced cost among nonbasic
        ' cells, with m and n its cell; on ties the first cell in row-then-column order wins.
        g = 1.0E+30
        tr_listcount = 0
        For i = 1 To nrow
            For j = 1 To ncol

                ' Basic cells, including zero-quantity ones left by degenerate steps, add to the
                ' objective c and are listed in tr_list with row, column, quantity, unit cost and
                ' cell cost.
                If xtrans(i, j) >= 0 Then
                    c = c + xtrans(i, j) * aggTrans(i, j) * mult
                    If k < maxiter Then
                        triter_ship(k, i, j) = xtrans(i, j)
                    End If
                    tr_listcount = tr_listcount + 1
                    tr_list(tr_listcount, 1) = i
                    tr_list(tr_listcount, 2) = j
                    tr_list(tr_listcount, 3) = xtrans(i, j)
                    tr_list(tr_listcount, 4) = aggTrans(i, j)
                    tr_list(tr_listcount, 5) = xtrans(i, j) * aggTrans(i, j)

                Else
                    If k < maxiter Then
                        triter_marg(k, i, j) = xmargtrans(i, j)
                    End If
                    If xmargtrans(i, j) < g Then
                        m = i : n = j
                        g = xmargtrans(i, j)
                    End If
                End If
            Next j
        Next i

        multiple_solutions = False
        ' A minimum reduced cost of exactly zero means a nonbasic cell could enter without
        ' changing the total, so the optimum is not unique.
        If istep = 0 And g = 0 And yext = "TRA" Then _
        multiple_solutions = True

        'YES  .. ALREADY OPTIMUM
        If y = 0 And g >= -tol Then
            GoTo 45
        End If

5:

        ' When finish is set, the flag is cleared and control returns to a fresh potential pass
        ' instead of pivoting.
        If finish = True Then
            istep = 0
            finish = False
            GoTo 10
        End If
        GoTo 40

7:
        ' ss and dd are reused as flags: -1 means the row or column potential is still unknown, 0
        ' means it is fixed.
        For i = 1 To nrow
            ss(i) = -1
        Next i
        For j = 1 To ncol
            dd(j) = -1
        Next j


        ' Potentials are fixed only up to a constant, so row 1 is anchored at u = 0 and d counts
        ' how many of the nrow+ncol potentials are known. On a basic cell u(i)+v(j) equals its
        ' cost: with u(1)=0 and basic cell (1,2) costing 5, v(2)=5; a basic cell (3,2) costing 7
        ' then gives u(3)=2.
        d = 1
        xick(1) = 0
        ss(1) = 0
        ' Row and column sweeps alternate until every potential is known; the loop leaves only
        ' when the count is reached, so the basic cells must link every row and column, which the
        ' starting plan and each pivot keep.
        Do ' CHECK ROWS AND COLUMS

            For i = 1 To nrow

                If ss(i) >= 0 Then

                    For j = 1 To ncol
                        If dd(j) = 0 Then GoTo 2 'this column removed from list
                        If xtrans(i, j) < 0 Then GoTo 2
                        xjck(j) = aggTrans(i, j) * mult - xick(i)
                        dd(j) = 0
                        d = d + 1
                        If d = nrow + ncol Then GoTo 55 'assignment complete
2:                  Next j


                End If

            Next i

            For j = 1 To ncol
                If dd(j) >= 0 Then
                    For i = 1 To nrow

                        If ss(i) = 0 Then GoTo 3 'removed from list

                        If xtrans(i, j) < 0 Then GoTo 3 'there must be an arc

                        xick(i) = aggTrans(i, j) * mult - xjck(j)
                        ss(i) = 0
                        d = d + 1
                        If d = nrow + ncol Then GoTo 55
3:                  Next i
                End If


            Next j

        Loop

55:     'Find the marginals of arcs not in basis

        For i = 1 To nrow
            For j = 1 To ncol
                ' Reduced cost is zero on basic cells by construction; a negative value is the
                ' cost change per unit routed through that cell.
                xmargtrans(i, j) = aggTrans(i, j) * mult - xick(i) - xjck(j)

                ' Rounding noise is snapped to zero so the optimality and tie tests treat it as
                ' exact.
                If abs(xmargtrans(i, j)) < tol Then
                    xmargtrans(i, j) = 0
                End If


            Next j

        Next i

        ' FIND ARC TO MOVE IN
        GoTo 8

60:     'INITIALIZE  SUPPLIES and xtrans
        ' Every cell starts out of the basis; ss and dd hold the supply and demand still to be
        ' placed.
        set_instruction("Initializing shipments", -1)
        For i = 1 To nrow
            For j = 1 To ncol
                xtrans(i, j) = -1
            Next j
            ss(i) = supply(i)
        Next i

        For j = 1 To ncol
            dd(j) = demand(j)
        Next j

        ReDim r1(nrow), r2(nrow)
        ReDim c1(ncol), c2(ncol)

        ' xick and xjck now mark closed rows and columns (0 open, 1 closed), and zk and jk count
        ' the open ones.
        For i = 1 To nrow
            xick(i) = 0
            zk = nrow
        Next i

        For j = 1 To ncol
            xjck(j) = 0
            jk = ncol
        Next j

        ' For each open row, r1 and r2 become the smallest and second smallest costs over open
        ' columns (largest for profits), and the penalty is their gap. Example: open costs 4, 9, 6
        ' give r1 = 4, r2 = 6, penalty 2. A row with one open column keeps r2 at the sentinel, so
        ' its penalty is huge.
        Select Case mult
            Case 1 ' min costs
                For i = 1 To nrow
                    r1(i) = 1.0E+30
                    r2(i) = 1.0E+30
                    If xick(i) = 0 Then
                        For j = 1 To ncol
                            If xjck(j) = 0 Then
                                If aggTrans(i, j) < r1(i) Then
                                    r2(i) = r1(i)
                                    r1(i) = aggTrans(i, j)
                                ElseIf aggTrans(i, j) < r2(i) Then
                                    r2(i) = aggTrans(i, j)
                                End If
                            End If
                        Next j

                    End If
                Next i
            Case -1 'max profits
                For i = 1 To nrow
                    r1(i) = -1.0E+30
                    r2(i) = -1.0E+30
                    If xick(i) = 0 Then
                        For j = 1 To ncol
                            If xjck(j) = 0 Then
                                If aggTrans(i, j) > r1(i) Then
                                    r2(i) = r1(i)
                                    r1(i) = aggTrans(i, j)
                                ElseIf aggTrans(i, j) > r2(i) Then
                                    r2(i) = aggTrans(i, j)
                                End If
                            End If
                        Next j
                    End If
                Next i
        End Select
        ' The same smallest and second smallest costs for each open column, taken over open rows.
        Select Case mult
            Case 1 ' min costs
                For j = 1 To ncol
                    c1(j) = 1.0E+30
                    c2(j) = 1.0E+30
                    If xjck(j) = 0 Then
                        For i = 1 To nrow
                            If xick(i) = 0 Then
                                If aggTrans(i, j) < c1(j) Then
                                    c2(j) = c1(j)
                                    c1(j) = aggTrans(i, j)
                                ElseIf aggTrans(i, j) < c2(j) Then
                                    c2(j) = aggTrans(i, j)
                                End If
                            End If
                        Next i
                    End If
                Next j
            Case -1 'max profits
                For j = 1 To ncol
                    c1(j) = -1.0E+30
                    c2(j) = -1.0E+30
                    If xjck(j) = 0 Then
                        For i = 1 To nrow
                            If xick(i) = 0 Then
                                If aggTrans(i, j) > c1(j) Then
                                    c2(j) = c1(j)
                                    c1(j) = aggTrans(i, j)
                                ElseIf aggTrans(i, j) > c2(j) Then
                                    c2(j) = aggTrans(i, j)
                                End If
                            End If
                        Next i
                    End If
                Next j
        End Select

11:     Application.DoEvents()
        If cancel_was_pushed = True Then
            Exit Sub
        End If
        ' aa holds the largest penalty so far, ad the chosen row and ac the chosen column.
        aa = 0
        ad = 0
        ac = 0
        ' The search is seeded with the first open row, or with the first open column if no row is
        ' open.
        For i = 1 To nrow
            If xick(i) = 0 Then
                ad = i
                aa = abs(r2(i) - r1(i))
                GoTo 22
            End If
        Next i

        For j = 1 To ncol
            If xjck(j) = 0 Then
                ac = j
                aa = abs(c2(j) - c1(j))
                GoTo 24
            End If
        Next j
        End

22:     'FIND DELTA
        ' Strict comparisons keep the earliest row on ties, and a column wins only with a strictly
        ' larger penalty, which clears ad to mark that a column was picked.
        For i = ad To nrow

            If xick(i) = 0 Then
                If abs(r2(i) - r1(i)) > aa Then
                    aa = abs(r2(i) - r1(i))
                    ad = i
                End If
            End If
        Next i
24:     For j = 1 To ncol
            If xjck(j) = 0 Then
                If abs(c2(j) - c1(j)) > aa Then
                    aa = abs(c2(j) - c1(j))
                    ac = j
                    ad = 0
                End If
            End If
        Next j


        ' The cell used is the cheapest open cell on the chosen line: the first open column whose
        ' cost equals r1 of the chosen row, or the first open row matching c1 of the chosen
        ' column.
        If ad > 0 Then
            For j = 1 To ncol
                If xjck(j) = 0 And aggTrans(ad, j) = r1(ad) Then
                    i = ad
                    j1 = j
                    GoTo 25
                End If
            Next j
            End
        ElseIf ac > 0 Then
            For i1 = 1 To nrow
                If xick(i1) = 0 And aggTrans(i1, ac) = c1(ac) Then
                    i = i1
                    j1 = ac
                    Exit For
                End If
            Next i1
        Else
            GoTo GET0
        End If

25:     'ASSIGN LEFT OVER SUPPLY

        ' Ships the smaller of the remaining supply and demand and closes only that line. Example:
        ' ss 30, dd 50 ships 30, closes the row and leaves dd 20. On a tie the row closes if more
        ' rows than columns are open, else the column; the other line stays open with zero left
        ' and later gets a zero-quantity basic cell, so nrow+ncol-1 cells are placed when one line
        ' remains.
        If ss(i) < dd(j1) Or (ss(i) = dd(j1) And zk > jk) Then
            xtrans(i, j1) = ss(i)
            dd(j1) = dd(j1) - ss(i)
            ss(i) = 0
            xick(i) = 1
            zk = zk - 1
            If zk + jk = 1 Then GoTo GET0
            ' Closing a row changes only the column penalties, so only those are recomputed; row
            ' penalties still range over the same open columns.
            Select Case mult
                Case 1 ' min costs
                    For j = 1 To ncol
                        c1(j) = 1.0E+30
                        c2(j) = 1.0E+30
                        If xjck(j) = 0 Then
                            For i = 1 To nrow
                                If xick(i) = 0 Then
                                    If aggTrans(i, j) < c1(j) Then
                                        c2(j) = c1(j)
                                        c1(j) = aggTrans(i, j)
                                    ElseIf aggTrans(i, j) < c2(j) Then
                                        c2(j) = aggTrans(i, j)
                                    End If
                                End If
                            Next i
                        End If
                    Next j
                Case -1 'max profits
                    For j = 1 To ncol
                        c1(j) = -1.0E+30
                        c2(j) = -1.0E+30
                        If xjck(j) = 0 Then
                            For i = 1 To nrow
                                If xick(i) = 0 Then
                                    If aggTrans(i, j) > c1(j) Then
                                        c2(j) = c1(j)
                                        c1(j) = aggTrans(i, j)
                                    ElseIf aggTrans(i, j) > c2(j) Then
                                        c2(j) = aggTrans(i, j)
                                    End If
                                End If
                            Next i

                        End If
                    Next j
            End Select
        Else
            ' Demand is met: the column closes, and only row penalties need recomputing.
            xtrans(i, j1) = dd(j1)
            ss(i) = ss(i) - dd(j1)
            dd(j1) = 0
            xjck(j1) = 1
            jk = jk - 1
            If jk + zk = 1 Then GoTo GET0
            Select Case mult
                Case 1 ' min costs
                    For i = 1 To nrow
                        r1(i) = 1.0E+30
                        r2(i) = 1.0E+30
                        If xick(i) = 0 Then
                            For j = 1 To ncol
                                If xjck(j) = 0 Then
                                    If aggTrans(i, j) < r1(i) Then
                                        r2(i) = r1(i)
                                        r1(i) = aggTrans(i, j)
                                    ElseIf aggTrans(i, j) < r2(i) Then
                                        r2(i) = aggTrans(i, j)
                                    End If
                                End If
                            Next j
                        End If
                    Next i
                Case -1 'max profits
                    For i = 1 To nrow
                        r1(i) = -1.0E+30
                        r2(i) = -1.0E+30
                        If xick(i) = 0 Then
                            For j = 1 To ncol
                                If xjck(j) = 0 Then
                                    If aggTrans(i, j) > r1(i) Then
                                        r2(i) = r1(i)
                                        r1(i) = aggTrans(i, j)
                                    ElseIf aggTrans(i, j) > r2(i) Then
                                        r2(i) = aggTrans(i, j)
                                    End If
                                End If
                            Next j
                        End If
                    Next i
            End Select
        End If
        GoTo 11

40:     'NOW KNOW ARC TO ENTER THE BASIS
        ' xick and xjck now mark rows and columns found to be dead ends while searching for the
        ' pivot cycle.
        For i = 1 To nrow
            xick(i) = 0
        Next i
        For j = 1 To ncol
            xjck(j) = 0
        Next j
        d = 1
        ' iR, jr and msin form a stack of cycle cells; the entering cell is first with sign +1,
        ' and signs alternate as the walk turns between columns and rows.
        iR(d) = m : jr(d) = n : msin(d) = 1
        ' l = -1 means the next step looks down the current column for a basic cell in another
        ' row; l = 1 means along the current row for one in another column.
        l = -1
        'LOOP BASIS ELEMENTS 
50:     i = iR(d)
        j1 = jr(d)

        If l = -1 Then
            For i1 = 1 To nrow
                If xick(i1) = 1 Then Continue For
                If i1 = i Then Continue For
                If xtrans(i1, j1) < 0 Then Continue For

                d = d + 1
                iR(d) = i1
                jr(d) = j1
                msin(d) = -1
                ' Reaching the entering row or column again closes the cycle.
                If i1 = m Then GoTo 51
                'end search
                l = 1
                GoTo 50
            Next i1
            ' No usable cell in this column: it is marked dead, the last cell is popped and the
            ' search tries other columns along the previous cell's row.
            xjck(j1) = 1
            d = d - 1
            l = 1
        Else
            For j2 = 1 To ncol
                If xjck(j2) = 1 Then Continue For
                If j2 = j1 Then Continue For
                If xtrans(i, j2) < 0 Then Continue For

                d = d + 1
                iR(d) = i
                jr(d) = j2
                msin(d) = 1
                If j2 = n Then GoTo 51
                l = -1
                GoTo 50
            Next j2
            ' Likewise a dead row is marked, the cell popped, and the previous cell's column
            ' searched again.
            xick(i) = 1
            d = d - 1
            l = -1
        End If
        GoTo 50

51:     'UPDATE TRANSPORTATION QUANTITIES 
        'FIND A NEGATIVE ARC
        delta = 1.0E+30

        ' delta is the smallest quantity on a minus cell, and that cell leaves the basis. Example:
        ' minus cells holding 30 and 20 give delta 20; the 20 cell leaves, the other minus cell
        ' drops to 10 and each plus cell gains 20.
        For j = 1 To d
            If msin(j) <= 0 Then

                i = iR(j) : j1 = jr(j)

                If xtrans(i, j1) < delta Then

                    i6 = i
                    j6 = j1
                    delta = xtrans(i, j1)
                End If
            End If
        Next j
        reduction = 0

        For j = 1 To d
            b = aggTrans(iR(j), jr(j))
            If msin(j) < 0 Then reduction = reduction + b _
            Else reduction = reduction - b
        Next j
        'UPDATE


        For j = 1 To d
            ' Shifting delta around the cycle keeps every row and column total unchanged.
            If msin(j) < 0 Then xtrans(iR(j), jr(j)) = xtrans(iR(j), jr(j)) - delta _
            Else xtrans(iR(j), jr(j)) = xtrans(iR(j), jr(j)) + delta
        Next j

        ' The entering cell started at -1, so the loop left it at delta-1 and it is set to delta
        ' directly; both writes follow the loop so the leaving cell ends at -1 rather than zero.
        xtrans(i6, j6) = -1  ' REMOVE THIS ARC FROM BASE
        xtrans(m, n) = delta       'bring new arc into basis
        ' Back to recompute potentials for the new basis.
        GoTo 10

45:     'SOLUTION TABLE
        o = 0
        q = 0

        ' Supply and demand are written back to the margins at the original positions; with a
        ' dummy row its index equals the original demand row, which the dummy setup zeroed.
        For i = 1 To nrow
            aggTrans(i, ncol1 + 1) = supply(i)
        Next i

        For j = 1 To ncol
            aggTrans(nrow1 + 1, j) = demand(j)
        Next j

        mflag = 0
        w = 0
        yrial = 0
        e = 0
        rowend = nrows
        If istep = 1 Then rowend = nrow
        nend = ncols
        If istep = 1 Then nend = ncol

        nend = nrows
        ' Scans the plan: e becomes the largest unit cost on a used cell, and mflag is set when a
        ' nonbasic cell has zero reduced cost.
        For irow = 1 To rowend

            For j = 1 To nend - 1
                With gridsheet.Columns.Item(j)
                    .Name = ycname(j)
                End With
                If xtrans(irow, j) > 0 And aggTrans(irow, j) > e Then e = aggTrans(irow, j)
                If xtrans(irow, j) < 0 And xmargtrans(irow, j) = 0 Then
                    mflag = 1
                End If
            Next j
        Next irow

        unde = "cost"
        If minmaxtog = 1 Then unde = "profit"
        ' Total cost is c times mult; whole amounts drop the cents, so 1250 shows as $1,250 and
        ' 1250.5 as $1,250.50.
        unit2 = c * mult
        fmt = "$#,##0.00"
        If unit2 = Int(unit2) Then fmt = "$#,##0"
        gridsheet.Columns.Item(0).Name = "Optimal " & unde & " = " & vbCr & CStr(Format(unit2, fmt))
        trans_cost = unit2

        If Taylor Then unde = "solution value"
        gridsheet.Columns.Item(0).Name = "Optimal " & unde + " = " & vbCr & CStr(Format(unit2, fmt))

        bt = 0

        readytoload = True
        ssAllowInput(gridsheet, 0)

        ssSetGridSizes(gridsheet, zoom1, 0, 0)

        unit2 = gridsheet.Columns(0).Width + ncols * gridsheet.Columns(1).Width
        wd = output1.Width / unit2

        If wd < 1 And wd > 0.5 Then zoom1 = wd

        ssSetGridSizes(gridsheet, zoom1, 0, 0)



        ' The result grid has a row per original source plus the demand row, and a column per
        ' destination plus excess capacity and capacity columns; it has one column fewer when
        ' booknumber is 5 and a(6,7) is positive.
        If booknumber = 5 And a(6, 7) > 0 Then


            ssCreate(gridsheet, aggTRnRowsOut + 1, aggTRnColsOut + 2)
        Else


            ssCreate(gridsheet, aggTRnRowsOut + 1, aggTRnColsOut + 2 + 1)
        End If
        output1.lblTitle.Text = yptitle

        bt = 1
        ssSetGridSizes(gridsheet, bt, 0, 0)

        ssAllowInput(gridsheet, 0)

        For icol = 1 To nrows
            gridsheet.Columns.Item(icol).Name = yrname(icol)
        Next icol

        If booknumber = 5 And a(6, 7) > 0 Then
            gridsheet.Columns.Item(nrows + 1).Name = "Excess Capacity"
            gridsheet.Columns.Item(nrows + 2).Name = "Capacity"
        Else
            gridsheet.Columns.Item(nrows + 1).Name = "Excess Capacity"
            gridsheet.Columns.Item(nrows + 2).Name = "Capacity"
        End If
        fmt = "$#,##0.00"
        If trans_cost = Int(trans_cost) Then fmt = "$#,##0"
        gridsheet.Columns.Item(0).Name = "Optimal cost = " & vbCr & CStr(Format(trans_cost, fmt))
        For i8 = 0 To gridsheet.RowCount - 1


            ii = i8
            If booknumber = 5 And a(6, 7) > 0 Then
                ' Stops filling if the grid lacks the column count it was created with.
                If gridsheet.ColumnCount < aggTRnColsOut + 2 Then Exit Sub
            Else
                If gridsheet.ColumnCount < aggTRnColsOut + 2 + 1 Then Exit Sub
            End If

            ' Grid row i8 shows data row i8+1; the last grid row is labelled Dummy when a dummy
            ' source was added.
            i2 = ii + 1
            gridsheet(0, i8).Value = aTRName(i2)
            If ii = gridsheet.RowCount - 1 And dummyrow Then
                gridsheet(0, i8).Value = "Dummy"
            End If
            s = 0
            jlast = gridsheet.ColumnCount - 2

            If booknumber = 5 And a(6, 7) > 0 Then
                jlast = gridsheet.ColumnCount - 1
            End If
            For jcol = 1 To jlast

                ' Basic cells show their quantity, zeros included, and nonbasic cells stay blank;
                ' s sums shipments to the real destination columns.
                If xtrans(i2, jcol) >= 0 Then
                    gridsheet(jcol, i8).Value = hFrmt(xtrans(i2, jcol))
                    If jcol < gridsheet.ColumnCount - 1 And ii <> gridsheet.RowCount - 1 Then
                        ssRowCellForeColor(gridsheet, i8, jcol, solClranswer)
                    End If
                    If (jcol < gridsheet.ColumnCount - 2) Then
                        s = s + xtrans(i2, jcol)
                    End If
                Else
                    gridsheet(jcol, i8).Value = ""
                End If

            Next jcol

            ' The last grid row shows the demand margin under each destination column.
            If ii = gridsheet.RowCount - 1 Then
                For jcol = 1 To gridsheet.ColumnCount - 2

                    gridsheet(jcol, i8).Value = hFrmt(aggTrans(i2, jcol))

                Next jcol
                gridsheet(gridsheet.ColumnCount - 1, i8).Value = ""

            Else
                ' After the loop jcol is jlast+1, so jcol-1 is jlast, the supply column. Example:
                ' three destinations give 6 columns and jlast 4; s sums columns 1 to 3, capacity
                ' is aggTrans(i2,4), and excess = capacity - s fills column 4 only if positive,
                ' with capacity in column 5.
                unit2 = aggTrans(i2, jcol - 1) - s
                If unit2 > 0 Then
                    gridsheet(gridsheet.ColumnCount - 2, i8).Value = unit2
                Else
                    gridsheet(gridsheet.ColumnCount - 2, i8).Value = ""

                End If
                gridsheet(gridsheet.ColumnCount - 1, i8).Value = aggTrans(i2, jcol - 1)
            End If

        Next i8

        gridsheet.Visible = True
        readytoload = True

        ' Restores the caller's min/max setting saved at the start.
        minmaxtog = tt
    End Sub
#End Region


End Module
