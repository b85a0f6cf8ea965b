' Computes a critical-path schedule for the activity table a and shows it in the output grid,
' optionally adding PERT variance, time-cost crashing by linear programming and a cost breakdown
' under Krajewski. When minmaxtog is not 1, activities are arcs between numbered nodes (columns 1
' and 2) and event times are kept per node in bcpm. Otherwise activities are nodes, precedence
' comes from matrix d, and both passes run through the ready queue with nPrec counts. For submodel
' 3, the schedule is first recomputed with crash durations to get the shortest length, then an LP
' in aalp/lleg/bblp is solved once per target time from the normal length down to that minimum.
' The per-model results go to crashanswers and KrajewskiCosts. Afterwards slack, critical variance
' and, for submodel 4, per-period cost spreads are derived, and the grid Problem is sized, its
' columns hidden or shown and its rows filled from a.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module solvePOM

    ''' <summary>
    ''' Returns nothing; every result goes into module-level arrays (a columns 10 to 17,
    ''' crashanswers, KrajewskiCosts, krmCrash, ecosts, lcosts) and into the Problem grid. Grid
    ''' column j of activity row k shows a(k, j), so the result column indices below double as grid
    ''' column indices.
    ''' </summary>
    Private Sub CPMsolveKRM()
        Dim netFlag As Boolean
        Dim i, j, k, pc, ncon, irow, a_leg, ChangeTime
        Dim neweq, nodeL, nodeJ, first, nconLast, modelNumber, tStart, dur, colTime, colDur
        Dim mini As Single
        Dim bsize As Integer
        Dim answer, ycon, yconst, kk, readyAct, redimCount, jj, fromNode, toNode, branches, branchTotal, xvar, nAct, yleg
        Dim Problem As DataGridView = output1.Problem
        Dim maxEF
        Dim incis As Integer
        Dim variable, temp, pje, keep, tog
        Dim dirtyd(,) As Integer
        Dim XYZ As Single
        Dim totals
        Dim msg As String
        Dim circle(), circleK() As Object
        Dim oldDays As Single

        '.Go ahead and solve the rest of the network.

        '.Dimensionality, columns are modified Excel columns, rows are activities.
        bsize = maxnode
        If maxnode < nrows Then bsize = nrows
        ReDim leg(nrows)
        ReDim bcpm(bsize)
        nAct = nrows
        first = 0
        ' Result columns of a, fixed at 11 to 17; their header texts go into ycname so the grid
        ' loop near the end can label the same column numbers.
        icoles = 11
        icolef = 12
        icolls = 13
        icollf = 14
        icolsl = 15
        icolsd = 16
        iColVar = 17
        ycname(icoles) = "Early Start"
        ycname(icolef) = "Early Finish"
        ycname(icolls) = "Late Start"
        ycname(icollf) = "Late Finish"
        ycname(icolsl) = " Slack"
        ycname(icolsd) = "Standard Deviation"
        ycname(iColVar) = "Variance"
        ' Column 6 holds the normal duration; the crash passes later switch to column 7 for crash
        ' durations.
        colTime = 6
        jTime = 6

        ReDim leg(nrows)

        ' leg starts as the identity order and is later permuted into a legal (predecessor-first)
        ' order.
        For irow = 1 To nrows
            leg(irow) = irow
            bcpm(irow) = 0
            If submodel = 2 Then
                ' PERT expected time and standard deviation from columns 3, 4 and 5; for example
                ' 2, 4 and 12 give (2 + 16 + 12) / 6 = 5 and (12 - 2) / 6 = 1.67.
                a(irow, 6) = (a(irow, 3) + 4 * a(irow, 4) + a(irow, 5)) / 6
                a(irow, icolsd) = (a(irow, 5) - a(irow, 3)) / 6
            End If

            ' For submodel 5 the standard deviation is taken directly from column 7 rather than
            ' derived.
            If submodel = 5 Then
                a(irow, icolsd) = a(irow, 7)
            End If
        Next

        ' Arc (node-numbered) network when minmaxtog is not 1; the Else branch handles the
        ' precedence-matrix form.
        If minmaxtog <> 1 Then

            projtime = 0
            colDur = colTime

            ' Put the activities in legal order.
            For i = 1 To nrows - 1
' Label inside the outer loop: after a move the inner scan restarts for the same i. Whenever a
' later activity ends at the node where leg(i) starts, that activity is moved to position i and
' positions i to j-1 shift right by one. For example, with B (2 to 3) listed before A (1 to 2), A
' is moved ahead of B.
orderLegal:
                For j = i + 1 To nrows
                    If a(leg(i), 1) = a(leg(j), 2) Then
                        keep = leg(j)
                        For a_leg = j To i + 1 Step -1
                            leg(a_leg) = leg(a_leg - 1)
                        Next
                        leg(i) = keep
                        GoTo orderLegal
                    End If
                Next
            Next

            ' Forward pass in legal order. For A (1 to 2, 3 days), B (2 to 3, 4 days) and C (1 to
            ' 3, 5 days): A gets ES 0 and EF 3, so bcpm(2) becomes 3. B gets ES 3 and EF 7, so
            ' bcpm(3) becomes 7. C gets ES 0 and EF 5, and projtime ends at 7.
            For i = 1 To nrows
                a_leg = leg(i)
                nodeL = a(a_leg, 1)
                nodeJ = a(a_leg, 2)
                '       Keep coles as early start, bcpm(l) is early start of preceding activity.
                a(a_leg, icoles) = bcpm(nodeL)
                a(a_leg, icolef) = bcpm(nodeL) + a(a_leg, colDur)
                '       The project time is the longest one through the network.
                If a(a_leg, icolef) > bcpm(nodeJ) Then bcpm(nodeJ) = a(a_leg, icolef)
                If a(a_leg, icolef) > projtime Then projtime = a(a_leg, icolef)
            Next
            '       Make all LF equal to project, forward pass is complete.
            For i = 1 To maxnode
                bcpm(i) = projtime
            Next

            ' Backward pass walks leg in reverse, so each activity is seen after all its
            ' successors. In the example, C gets LF 7 and LS 2, and bcpm(1) becomes 2. B gets LS
            ' 3, so bcpm(2) becomes 3. A gets LF 3 and LS 0, so bcpm(1) becomes 0.
            For j = 1 To nrows
                i = nrows - j + 1
                a_leg = leg(i)
                nodeL = a(a_leg, 1)
                nodeJ = a(a_leg, 2)
                a(a_leg, icollf) = bcpm(nodeJ)
                a(a_leg, icolls) = bcpm(nodeJ) - a(a_leg, colDur)
                ' Late starts are not allowed below zero.
                If a(a_leg, icolls) < 0 Then a(a_leg, icolls) = 0
                If a(a_leg, icolls) < bcpm(nodeL) Then bcpm(nodeL) = a(a_leg, icolls)
            Next
            '       BACKWARD PASS IS COMPLETE.

            pnormal = projtime

            '       ROUTINE to find activities with more than 0 slack.
            For k = 1 To nrows
                ' Slack = LS - ES; negative values and values within 0.00001 of zero are forced to
                ' exactly 0, so zero-slack tests elsewhere see clean zeros. In the example A and B
                ' get 0 and C gets 2.
                a(k, icolsl) = a(k, icolls) - a(k, icoles)
                If a(k, icolsl) < 0 Or abs(a(k, icolsl)) < 0.00001 Then a(k, icolsl) = 0
            Next

            ' Project variance is the sum of squared activity standard deviations over activities
            ' whose slack is at most 0.01, that is, the critical ones.
            If submodel = 2 Then
                projvar = 0
                For i = 1 To nrows
                    variable = (a(i, 5) - a(i, 3)) / 6
                    a(i, icolsd) = variable
                    If abs(a(i, icolsl)) <= 0.01 Then
                        projvar = projvar + variable * variable
                    End If
                Next
            End If

            '       End of critical path routine.
            pstart = projtime

            '**************************************************************************
            'Crashing routine.  Model follows:
            '       Min z = SUM(Di*XIJ)
            '       Xj - Xl >= Di for all I, J.  (Di = Tij, duration of I. XEND = TIME LIMIT)
            '       Xjeot = T.
            '**************************************************************************
            If submodel = 3 Then

                ' Crash pass: the same forward and backward passes, rerun with crash durations
                ' (column 7), give the shortest possible project length.
                For i = 1 To nrows
                    bcpm(i) = 0
                Next
                projtime = 0
                colDur = 7

                ' leg is already in legal order from the first pass, and a completed ordering
                ' stays legal, so this scan normally moves nothing.
                For i = 1 To nrows - 1
orderLegal2:
                    For j = i + 1 To nrows
                        If a(leg(i), 1) = a(leg(j), 2) Then
                            keep = leg(j)
                            For a_leg = j To i + 1 Step -1
                                leg(a_leg) = leg(a_leg - 1)
                            Next
                            leg(i) = keep
                            GoTo orderLegal2
                        End If
                    Next
                Next

                For i = 1 To nrows
                    a_leg = leg(i)
                    nodeL = a(a_leg, 1)
                    nodeJ = a(a_leg, 2)
                    a(a_leg, icoles) = bcpm(nodeL)
                    a(a_leg, icolef) = bcpm(nodeL) + a(a_leg, colDur)
                    If a(a_leg, icolef) > bcpm(nodeJ) Then bcpm(nodeJ) = a(a_leg, icolef)
                    If a(a_leg, icolef) > projtime Then projtime = a(a_leg, icolef)
                Next

                For i = 1 To maxnode
                    bcpm(i) = projtime
                Next

                For j = 1 To nrows
                    i = nrows - j + 1
                    a_leg = leg(i)
                    nodeL = a(a_leg, 1)
                    nodeJ = a(a_leg, 2)
                    a(a_leg, icollf) = bcpm(nodeJ)
                    a(a_leg, icolls) = bcpm(nodeJ) - a(a_leg, colDur)
                    If a(a_leg, icolls) < 0 Then a(a_leg, icolls) = 0
                    If a(a_leg, icolls) < bcpm(nodeL) Then bcpm(nodeL) = a(a_leg, icolls)
                Next

                ' pend is the all-crashed length; pstart still holds the normal length, and the LP
                ' loop steps between them.
                pcrash = projtime
                pend = projtime

                '*******************************************************************************************************
                'Mark and avoid circular references in network.
                jj = UBound(d, 1)
                ' Each row of d with no -2 entry is flagged in circle and counted in answer; every
                ' flagged node later gets one deadline row, X(node) <= target time.
                answer = 0
                ReDim circle(jj)
                For i = 1 To jj
                    For j = 1 To jj
                        If d(i, j) = -2 Then GoTo postEnd
                    Next
                    circle(i) = 1
                    answer = answer + 1
postEnd:
                Next

                'number of columns in crash LP, xvar, is number of nodes in network plus number of activities
                yconst = jj + nrows
                ' aalp rows are constraints and its columns are variables: columns 1 to jj are
                ' node times and jj+1 to jj+nrows are crash amounts. Rows are nrows crash limits,
                ' nrows precedence rows and answer deadline rows. For example, 4 nodes, 3
                ' activities and 1 flagged node give 7 columns and 7 rows.
                xvar = nrows + nrows + answer
                ' Working sizes for the solver arrays; yleg is never below 10.
                ycon = 2 * xvar + yconst + 2
                yleg = yconst + 2
                If yleg < 10 Then yleg = 10

                ' ReDim zeroes the LP arrays, and the solution arrays are dropped so nothing from
                ' an earlier solve is read back.
                ReDim dlp(xvar * 2, ycon * 2)
                ReDim ycn(ycon)
                ReDim ijktype(ycon * 2)
                ReDim aalp(xvar, yleg)
                ReDim lleg(xvar)
                ReDim bblp(xvar)
                varBasic = Nothing
                varDual = Nothing
                xxxx = Nothing
                xdual = Nothing

                For i = 1 To nrows
                    If a(i, 6) <> a(i, 7) Then
                        '               aalp(0,k): is the crashing cost per period (slope)
                        aalp(0, i + jj) = (a(i, 9) - a(i, 8)) / (a(i, 6) - a(i, 7))
                        a(i, 10) = aalp(0, i + jj)
                    End If
                Next

                '       Now set coefficients of the lhs of constraints.
                For i = 1 To nrows
                    ' Crash-limit rows, type 1: an activity's crash amount is bounded by normal
                    ' minus crash duration.
                    aalp(i, i + jj) = 1
                    lleg(i) = 1
                    bblp(i) = a(i, 6) - a(i, 7)
                Next

                ' Precedence rows of type 3, matching the header model: X(to) - X(from) + crash
                ' amount >= normal duration.
                irow = nrows
                For i = 1 To nrows
                    fromNode = a(i, 1)
                    toNode = a(i, 2)
                    irow = irow + 1
                    aalp(irow, toNode) = 1
                    aalp(irow, fromNode) = -1
                    lleg(irow) = 3
                    bblp(irow) = a(i, 6)
                    aalp(irow, jj + i) = 1
                    ncon = ncon + 1
                Next

                ' Deadline rows go after this index, so each model overwrites the same rows
                ' instead of appending.
                nconLast = irow
                ' One row per integer target from pstart down to pend; column nrows+1 holds each
                ' model's objective.
                ReDim crashanswers(pstart - pend + 1, nrows + 1)
                ReDim KrajewskiCosts(pstart - pend + 1, 6)
                modelNumber = 0

                For ChangeTime = pstart To pend Step -1
                    modelNumber = modelNumber + 1

                    ' Only the right-hand side changes between models: each flagged node's time is
                    ' capped at the current target.
                    irow = nconLast
                    For i = 1 To jj
                        If circle(i) = 1 Then
                            irow = irow + 1
                            aalp(irow, i) = 1
                            lleg(irow) = 1
                            bblp(irow) = ChangeTime
                        End If
                    Next

                    ' minmaxtog is forced to 2 for the solve and restored right after, so the
                    ' tests of minmaxtog in the grid code below still see the caller's value.
                    tog = minmaxtog
                    minmaxtog = 2

                    lpsolver(pc, xvar, yconst)

                    msg = "Crashing project time to = " & Str(ChangeTime) & " Minimum time =" & Str(pend)
                    projinst = msg
                    set_instruction(msg, -1)

                    minmaxtog = tog

                    ' Rebuilt for each model so values from the previous target cannot carry over.
                    ReDim ivlist(var + 1)
                    ReDim xxxx(yconst)
                    ReDim xdual(xvar)

                    ' varBasic(i) names the column that is basic in row i, and its value is read
                    ' from column var of dlp. Only structural columns up to yconst are kept in
                    ' xxxx.
                    For i = 1 To xvar
                        j = varBasic(i)
                        ivlist(j) = 1
                        If j <= yconst Then
                            xxxx(j) = dlp(i, var)
                        End If
                        ' Dual value of constraint row i, read from the objective row at the
                        ' column named by varDual; its sign is flipped for rows whose ijktype is
                        ' 2.
                        j = varDual(i)
                        xdual(i) = -dlp(0, j)
                        If ijktype(j) = 2 Then xdual(i) = -xdual(i)
                    Next

                    ' Row nrows+1 of a serves as the totals row; column 8 accumulates the normal
                    ' (direct) cost again for every model.
                    a(nrows + 1, 8) = 0

                    ' Each activity's crash amount for this target; column 12 = crash amount *
                    ' cost per period. For example, 2 periods at 20 gives 40.
                    For j = 1 To nrows
                        crashanswers(modelNumber, j) = xxxx(j + jj)
                        a(j, 11) = xxxx(j + jj)
                        a(j, 12) = a(j, 11) * a(j, 10)
                        a(nrows + 1, 8) = a(nrows + 1, 8) + a(j, 8)
                    Next

                    ' Objective value of this model, the total crashing cost at the current
                    ' target.
                    crashanswers(modelNumber, nrows + 1) = dlp(0, var)

                    ' Cost columns: 1 = direct, 2 = indirect (albtime per period), 3 = penalty for
                    ' each period beyond albcyctimeunit at albunits each, 4 = crashing, 5 = sum.
                    ' For example, albtime 100, target 20, albcyctimeunit 18 and albunits 50 give
                    ' 2000 and 100.
                    If Krajewski Then
                        'Sum up the costs: direct, indirect, penalty and crashing.
                        XYZ = 0
                        KrajewskiCosts(modelNumber, 1) = a(nrows + 1, 8)
                        KrajewskiCosts(modelNumber, 2) = albtime * ChangeTime
                        KrajewskiCosts(modelNumber, 3) = (ChangeTime - albcyctimeunit) * albunits
                        ' Finishing on or before albcyctimeunit carries no penalty rather than a
                        ' credit.
                        If KrajewskiCosts(modelNumber, 3) < 0 Then KrajewskiCosts(modelNumber, 3) = 0
                        KrajewskiCosts(modelNumber, 4) = crashanswers(modelNumber, nrows + 1)

                        For j = 1 To 4
                            XYZ = XYZ + KrajewskiCosts(modelNumber, j)
                        Next

                        KrajewskiCosts(modelNumber, 5) = XYZ
                    End If
                Next

                'Set crashing cost back to crashanswers output.
                a(nrows + 1, 12) = dlp(0, var)

                'Need to set project time to crash time.
                pcrash = projtime

                ' Relabels grid columns 10 to 12 for the crash results.
                ycname(10) = "Crash cost/pd"
                ycname(11) = "Crash by"
                ycname(12) = "Crashing cost"
            End If

            '.End of crash routine
        Else

            ' Precedence-matrix form: activities are rows of a, and d(i, k) >= 1 means k precedes
            ' i, while d(i, k) <= -1 means i precedes k.
            ReDim leg(nrows)
            ReDim bcpm(nrows)

            'Using queues here to obtain forward and backward pass.
            colDur = colTime

            kk = UBound(d, 1)
            ' The passes clear entries of d as arcs are consumed, so a copy is kept and restored
            ' after the backward pass.
            ReDim dirtyd(kk, kk)

            For i = 1 To kk
                For j = 1 To kk
                    dirtyd(i, j) = d(i, j)
                Next
            Next

            ' Every activity starts at 0; the forward pass only ever raises ES.
            For i = 1 To nAct
                a(i, icoles) = 0
                a(i, icolef) = a(i, colTime)
            Next

            'Forward pass.
            Do
                ' Pops the front of the ready queue. It expects ready, nReady and nPrec to already
                ' hold the activities with no unprocessed predecessors and the predecessor counts,
                ' with at least one entry queued.
                readyAct = ready(1)
                neweq = a(readyAct, icolef)
                nReady = nReady - 1
                ' Shifts the queue left by one from index first (0), which removes ready(1).
                For i = first To nReady
                    ready(i) = ready(i + 1)
                Next
                For i = 1 To nAct
                    ' Each successor of the popped activity loses one pending predecessor and
                    ' joins the queue once none remain, so activities are processed in topological
                    ' order.
                    If d(i, readyAct) >= 1 Then
                        d(i, readyAct) = 0
                        nPrec(i) = nPrec(i) - 1
                        If nPrec(i) = 0 Then
                            nReady = nReady + 1
                            ready(nReady) = i
                        End If
                        ' ES is the largest EF among predecessors; for example, predecessors
                        ' ending at 3 and 5 give ES 5.
                        If i <> readyAct And a(i, icoles) < neweq Then
                            a(i, icoles) = neweq
                            a(i, icolef) = a(i, icoles) + a(i, colTime)
                        End If
                    End If
                Next
            Loop While nReady > 0

            ' projtime = largest EF. nPrec is reused to count each activity's successors, so the
            ' backward pass can start from the activities that have none.
            maxEF = 0
            For j = 1 To nAct
                nPrec(j) = 0
            Next
            For i = 1 To nAct
                If a(i, icolef) > maxEF Then
                    projtime = a(i, icolef)
                    maxEF = projtime
                End If
                For j = 1 To nAct
                    If d(j, i) <= -1 And i <> j Then
                        nPrec(j) = nPrec(j) + 1
                    End If
                Next
            Next

            'Backward pass.
            nReady = 0
            ' Every activity starts with LF = project length and is queued if it has no
            ' successors.
            For i = 1 To nAct
                a(i, icollf) = projtime
                a(i, icolls) = a(i, icollf) - a(i, colTime)
                If nPrec(i) = 0 Then
                    nReady = nReady + 1
                    ready(nReady) = i
                End If
            Next

            Do
                ' Pops the next activity whose successors have all been processed; temp is its
                ' late start.
                readyAct = ready(1)
                temp = a(readyAct, icolls)
                nReady = nReady - 1
                For i = first To nReady
                    ready(i) = ready(i + 1)
                Next
                For i = 1 To nAct
                    If d(i, readyAct) <= -1 Then
                        d(i, readyAct) = 0
                        nPrec(i) = nPrec(i) - 1
                        If nPrec(i) = 0 Then
                            nReady = nReady + 1
                            ready(nReady) = i
                        End If
                        ' A predecessor's LF is the smallest LS among its successors; for example,
                        ' successors starting late at 6 and 4 give LF 4.
                        If i <> readyAct And a(i, icollf) > temp Then
                            a(i, icollf) = temp
                            a(i, icolls) = a(i, icollf) - a(i, colTime)
                        End If
                    End If
                Next
            Loop While nReady > 0

            ' Restores the precedence matrix cleared by both passes.
            For i = 1 To kk
                For j = 1 To kk
                    d(i, j) = dirtyd(i, j)
                Next
            Next

            pnormal = projtime

            If submodel = 3 Then

                ' The crash passes below start from the ready queue and nPrec counts as they stand
                ' after this call.
                networkRoutines(0, -1, nrows, netFlag)

                For i = 1 To nrows
                    bcpm(i) = 0
                Next
                pstart = projtime
                projtime = 0
                ' colTime stays 7 from here on, so these passes use crash durations.
                colTime = 7

                ' The same forward and backward passes as above, now giving the all-crashed
                ' length.
                For i = 1 To nAct
                    a(i, icoles) = 0
                    a(i, icolef) = a(i, colTime)
                Next

                Do
                    readyAct = ready(1)
                    neweq = a(readyAct, icolef)
                    nReady = nReady - 1
                    For i = first To nReady
                        ready(i) = ready(i + 1)
                    Next
                    For i = 1 To nAct
                        If d(i, readyAct) >= 1 Then
                            d(i, readyAct) = 0
                            nPrec(i) = nPrec(i) - 1
                            If nPrec(i) = 0 Then
                                nReady = nReady + 1
                                ready(nReady) = i
                            End If
                            If i <> readyAct And a(i, icoles) < neweq Then
                                a(i, icoles) = neweq
                                a(i, icolef) = a(i, icoles) + a(i, colTime)
                            End If
                        End If
                    Next
                Loop While nReady > 0

                maxEF = 0
                For j = 1 To nAct
                    nPrec(j) = 0
                Next
                For i = 1 To nAct
                    If a(i, icolef) > maxEF Then
                        projtime = a(i, icolef)
                        maxEF = projtime
                    End If
                    For j = 1 To nAct
                        If d(j, i) <= -1 And i <> j Then
                            nPrec(j) = nPrec(j) + 1
                        End If
                    Next
                Next

                nReady = 0
                For i = 1 To nAct
                    a(i, icollf) = projtime
                    a(i, icolls) = a(i, icollf) - a(i, colTime)
                    If nPrec(i) = 0 Then
                        nReady = nReady + 1
                        ready(nReady) = i
                    End If
                Next

                Do
                    readyAct = ready(1)
                    temp = a(readyAct, icolls)
                    nReady = nReady - 1
                    For i = first To nReady
                        ready(i) = ready(i + 1)
                    Next
                    For i = 1 To nAct
                        If d(i, readyAct) <= -1 Then
                            d(i, readyAct) = 0
                            nPrec(i) = nPrec(i) - 1
                            If nPrec(i) = 0 Then
                                nReady = nReady + 1
                                ready(nReady) = i
                            End If
                            If i <> readyAct And a(i, icollf) > temp Then
                                a(i, icollf) = temp
                                a(i, icolls) = a(i, icollf) - a(i, colTime)
                            End If
                        End If
                    Next
                Loop While nReady > 0

                ' pend = all-crashed length, while pstart holds the normal length saved above.
                pcrash = projtime
                pend = projtime

                ' The d entries read by the model setup below are taken as they stand after this
                ' call.
                networkRoutines(0, -1, nrows, netFlag)

                'Set up circle matrix
                answer = 0
                ' Activities whose row in d has no -2 entry are flagged and counted; each gets a
                ' deadline row X(i) <= target in every model.
                ReDim circleK(nrows)
                For i = 1 To nrows
                    For j = 1 To nrows
                        If d(i, j) = -2 Then GoTo postEndCrash
                    Next
                    circleK(i) = 1
                    answer = answer + 1
postEndCrash:
                Next

                ' Columns 1 to nrows are activity finish times and nrows+1 to 2*nrows are crash
                ' amounts.
                yconst = 2 * nrows
                ' Precedence rows needed: one per d(i, j) = 2 entry, or one if the activity has
                ' none. For example, A with none, B with one and C with two give 1 + 1 + 2 = 4.
                branchTotal = 0
                For i = 1 To nrows
                    branches = 0
                    For j = 1 To nrows
                        If d(i, j) = 2 Then branches = branches + 1
                    Next
                    If branches = 0 Then branches = 1
                    branchTotal = branchTotal + branches
                Next

                ' Rows = crash limits + precedence rows + deadline rows.
                xvar = nrows + branchTotal + answer
                ycon = 2 * xvar + yconst + 2
                yleg = yconst + 2
                If yleg < 10 Then yleg = 10

                ReDim dlp(xvar * 2, ycon * 2)
                ReDim ycn(ycon)
                ReDim ijktype(ycon * 2)
                ReDim aalp(xvar, yleg)
                ReDim lleg(xvar)
                ReDim bblp(xvar)
                varBasic = Nothing
                varDual = Nothing
                xxxx = Nothing
                xdual = Nothing

                For i = 1 To nrows
                    If a(i, 6) <> a(i, 7) Then
                        ' Same crashing cost per period as in the arc form, stored here by
                        ' activity-based column index.
                        aalp(0, i + nrows) = (a(i, 9) - a(i, 8)) / (a(i, 6) - a(i, 7))
                        a(i, 10) = aalp(0, i + nrows)
                    End If
                Next

                'Rows for activities.
                For i = 1 To nrows
                    ' Crash-limit rows: each activity's crash amount is bounded by normal minus
                    ' crash duration.
                    aalp(i, i + nrows) = 1
                    lleg(i) = 1
                    bblp(i) = a(i, 6) - a(i, 7)
                Next

                ' For each d(i, j) = 2: X(i) - X(j) + crash(i) >= normal duration(i), so activity
                ' i finishes at least its crashed duration after j finishes.
                irow = nrows
                For i = 1 To nrows
                    ncon = 0
                    For j = 1 To nrows
                        If d(i, j) = 2 Then
                            irow = irow + 1
                            aalp(irow, i) = 1
                            aalp(irow, i + nrows) = 1
                            lleg(irow) = 3
                            bblp(irow) = a(i, 6)
                            aalp(irow, j) = -1
                            ncon = ncon + 1
                        End If
                    Next
                    ' An activity with no such entry still gets X(i) + crash(i) >= normal
                    ' duration(i), so it cannot finish before its crashed duration from time 0.
                    If ncon = 0 Then
                        irow = irow + 1
                        aalp(irow, i) = 1
                        aalp(irow, i + nrows) = 1
                        lleg(irow) = 3
                        bblp(irow) = a(i, 6)
                    End If
                Next

                nconLast = irow
                ' One row per target; the extra row gives room for the modelNumber + 1 reads in
                ' the staging loop below.
                ReDim crashanswers(pstart - pend + 2, nrows + 1)
                ReDim KrajewskiCosts(pstart - pend + 1, 6)
                modelNumber = 0
                ' mini tracks the lowest total cost; minTotalIter and krmCrashProjTime record the
                ' model and target where it occurs.
                mini = 2.0E+30F
                ChangeTime = pstart

                ' Targets step down by 1 from pstart and the last step is clamped to pend, so the
                ' minimum is always solved. For example, pstart 20 and pend 17.5 give 20, 19, 18
                ' and 17.5.
                Do
                    modelNumber = modelNumber + 1

                    ' Deadline rows are rewritten in place for each target.
                    irow = nconLast
                    For i = 1 To nrows
                        If circleK(i) = 1 Then
                            irow = irow + 1
                            aalp(irow, i) = 1
                            lleg(irow) = 1
                            bblp(irow) = ChangeTime
                        End If
                    Next

                    ' The caller's minmaxtog is saved and restored around the solve.
                    tog = minmaxtog
                    minmaxtog = 2

                    lpsolver(pc, xvar, yconst)

                    minmaxtog = tog

                    msg = "Crashing project time to = " & Str(ChangeTime) & " Minimum time =" & Str(pend)
                    projinst = msg
                    set_instruction(msg, -1)

                    ReDim ivlist(var + 1)
                    ReDim xxxx(yconst)
                    ReDim xdual(xvar)

                    ' Reads basic values and duals exactly as in the arc form.
                    For i = 1 To xvar
                        j = varBasic(i)
                        ivlist(j) = 1
                        If j <= yconst Then
                            xxxx(j) = dlp(i, var)
                        End If
                        'Dual analysis
                        j = varDual(i)
                        xdual(i) = -dlp(0, j)
                        If ijktype(j) = 2 Then xdual(i) = -xdual(i)
                    Next

                    a(nrows + 1, 8) = 0

                    ' Crash amounts sit in columns nrows+1 to 2*nrows of the solution.
                    For j = 1 To nrows
                        crashanswers(modelNumber, j) = xxxx(j + nrows)
                        a(j, 11) = xxxx(j + nrows)
                        a(j, 12) = a(j, 11) * a(j, 10)
                        a(nrows + 1, 8) = a(nrows + 1, 8) + a(j, 8)
                    Next

                    crashanswers(modelNumber, nrows + 1) = dlp(0, var)

                    ' Same four cost components and total as in the arc form.
                    If Krajewski Then
                        'Sum up the costs: direct, indirect, penalty and crashing.
                        XYZ = 0
                        KrajewskiCosts(modelNumber, 1) = a(nrows + 1, 8)
                        KrajewskiCosts(modelNumber, 2) = albtime * ChangeTime
                        KrajewskiCosts(modelNumber, 3) = (ChangeTime - albcyctimeunit) * albunits
                        If KrajewskiCosts(modelNumber, 3) < 0 Then KrajewskiCosts(modelNumber, 3) = 0
                        KrajewskiCosts(modelNumber, 4) = crashanswers(modelNumber, nrows + 1)

                        For j = 1 To 4
                            XYZ = XYZ + KrajewskiCosts(modelNumber, j)
                        Next

                        KrajewskiCosts(modelNumber, 5) = XYZ

                        ' Strict less-than keeps the earliest (longest-duration) model on ties.
                        If XYZ < mini Then
                            minTotalIter = modelNumber
                            mini = XYZ
                            krmCrashProjTime = ChangeTime
                        End If
                    End If

                    ' Once the target equals pend, the loop stops after that model.
                    If ChangeTime <> pend Then
                        ChangeTime = ChangeTime - 1
                        If ChangeTime < pend Then ChangeTime = pend
                    Else
                        Exit Do
                    End If
                Loop

                'Set crashing cost back to crashanswers output.
                a(nrows + 1, 12) = dlp(0, var)

                'Need to set project time to crash time.
                pcrash = projtime

                ycname(10) = "Crash cost/pd"
                ycname(11) = "Crash by"
                ycname(12) = "Crashing cost"
                ' Staging table, one row per crash stage, with stage 0 the normal schedule;
                ' kActCrash lists the activities crashed at each stage.
                ReDim krmCrash(pstart - pend + 1, 7)
                ReDim kActCrash(pstart - pend + 1)

                ' Column indices into krmCrash.
                kReduct = 1
                kDuration = 2
                kDirect = 3
                kCrashCost = 4
                kIndirect = 5
                kPenalty = 6
                kTotal = 7
                kStage = 0

                ' Stage 0 takes its costs from model 1, the uncrashed target, with no crashing
                ' cost.
                krmCrash(kStage, kReduct) = 0
                krmCrash(kStage, kDuration) = pnormal
                krmCrash(kStage, kDirect) = KrajewskiCosts(1, 1)
                krmCrash(kStage, kCrashCost) = 0
                krmCrash(kStage, kIndirect) = KrajewskiCosts(1, 2)
                krmCrash(kStage, kPenalty) = KrajewskiCosts(1, 3)
                krmCrash(kStage, kTotal) = KrajewskiCosts(1, 5)
                kActCrash(kStage) = ""
                oldDays = 0
                modelNumber = 2
                Do
                    kStage = kStage + 1
                    For j = 1 To nrows
                        ' Lists every activity whose crash amount rises between this model and the
                        ' next.
                        If crashanswers(modelNumber + 1, j) > crashanswers(modelNumber, j) Then
                            If kActCrash(kStage) = "" Then
                                kActCrash(kStage) = yrname(j)
                            Else
                                kActCrash(kStage) = kActCrash(kStage) & ", " & yrname(j)
                            End If
                        End If
                    Next

                    ' Find the next crash point.
                    Do
                        ' Advances until some activity goes from no crashing to some crashing, or
                        ' until the model's target passes krmCrashProjTime.
                        modelNumber = modelNumber + 1
                        If krmCrashProjTime > pstart - modelNumber Then Exit Do
                        For j = 1 To nrows
                            If crashanswers(modelNumber + 1, j) > 0 And crashanswers(modelNumber, j) = 0 Then GoTo stageFound
                        Next
                    Loop
stageFound:
                    ' Steps back to the last model before that change, so the stage ends there.
                    modelNumber = modelNumber - 1

                    ' Stage reduction = models advanced since the previous stage ended.
                    krmCrash(kStage, kReduct) = modelNumber - oldDays
                    oldDays = modelNumber

                    ' Indirect and penalty costs come from the following model, while direct and
                    ' total come from this one.
                    krmCrash(kStage, kDuration) = pnormal - modelNumber
                    krmCrash(kStage, kDirect) = KrajewskiCosts(modelNumber, 1)
                    krmCrash(kStage, kCrashCost) = crashanswers(modelNumber + 1, nrows + 1)
                    krmCrash(kStage, kIndirect) = KrajewskiCosts(modelNumber + 1, 2)
                    krmCrash(kStage, kPenalty) = KrajewskiCosts(modelNumber + 1, 3)
                    krmCrash(kStage, kTotal) = KrajewskiCosts(modelNumber, 5)
                    pje = 0

                    ' The stage total is recomputed as direct + crashing + indirect + penalty,
                    ' replacing the value taken from KrajewskiCosts.
                    For j = kDirect To kPenalty
                        pje = pje + krmCrash(kStage, j)
                    Next

                    krmCrash(kStage, kTotal) = pje
                    modelNumber = modelNumber + 1
                Loop Until krmCrashProjTime > pstart - modelNumber
            End If
        End If

        ' Final slack uses whichever pass ran last, so under submodel 3 it reflects crash
        ' durations.
        totals = 0
        For k = 1 To nrows
            a(k, icolsl) = a(k, icolls) - a(k, icoles)
            If a(k, icolsl) < 0 Then a(k, icolsl) = 0
            If a(k, icolsl) < 0.00001 Then a(k, icolsl) = 0  'eliminate small rounding error.
            ' totals sums the normal durations of zero-slack activities, for the multiple-solution
            ' test below.
            If a(k, icolsl) = 0 Then
                totals = totals + a(k, 6)
            End If
        Next

        ' Recomputed here so the arc form and the matrix form both end with the same variance.
        If submodel = 2 Then
            projvar = 0
            For i = 1 To nrows
                variable = (a(i, 5) - a(i, 3)) / 6
                a(i, icolsd) = variable
                If abs(a(i, icolsl)) <= 0.01 Then
                    projvar = projvar + variable * variable
                End If
            Next
        End If

        If submodel = 5 Then
            projvar = 0
            For i = 1 To nrows
                variable = a(i, 7)
                a(i, icolsd) = variable
                If abs(a(i, icolsl)) <= 0.01 Then
                    projvar = projvar + variable * variable
                End If
            Next
        End If

        ' icollast is the last grid column filled per activity; answer columns from iwillstart on
        ' are recolored.
        icollast = icolsl
        iwillstart = icoles

        If submodel = 2 Then
            icollast = icolsd
            iwillstart = 6
        End If

        If submodel = 5 Then
            icollast = icolsd
        End If

        'Set up the grid.
        redimCount = nrows
        ' One extra row for the totals row under crashing, or five cost-summary rows with
        ' Krajewski instead.
        If submodel = 3 Then redimCount = nrows + 1
        If submodel = 3 And Krajewski Then redimCount = nrows + 5

        ' Row 0 is the project row, so rows are one more than redimCount.
        ssCreate(Problem, redimCount + 1, iColVar + 1)
        ' Standard deviation is shown only for submodels 2 and 5; column 10 (crashing cost per
        ' period) is always hidden.
        If submodel <> 2 And submodel <> 5 Then Problem.Columns.Item(icolsd).Visible = False
        Problem.Columns(10).Visible = False
        If minmaxtog = 1 Then
            For j = 1 To 2
                Problem.Columns.Item(j).Visible = False
            Next
        End If

        If submodel <> 2 Then
            For j = 3 To 5
                Problem.Columns.Item(j).Visible = False
            Next
        End If

        If submodel = 2 Then
            For j = 3 To 5
                Problem.Columns.Item(j).Visible = True
            Next
        End If

        If submodel <> 3 Then
            For j = 7 To 9
                Problem.Columns.Item(j).Visible = False
            Next
        End If

        If submodel = 4 Then
            For j = 8 To 8
                Problem.Columns.Item(j).Visible = True
            Next
        End If

        If submodel = 3 Then
            For j = 6 To 12
                Problem.Columns.Item(j).Visible = True
            Next
            For j = 13 To 16
                Problem.Columns.Item(j).Visible = False
            Next
        End If

        ' Variance follows whatever visibility the standard-deviation column ended with.
        Problem.Columns.Item(iColVar).visible = Problem.Columns.Item(icolsd).visible

        ssSetGridSizes(Problem, 0.72, 0, 0)

        ' Node (or first) columns are narrowed to 70% of column 3's width.
        Problem.Columns.Item(1).Width = Problem.Columns.Item(3).Width * 0.7
        Problem.Columns.Item(2).Width = Problem.Columns.Item(1).Width
        ssAllowInput(Problem, 0)

        ' Column header texts come from ycname; Krajewski with submodel 2 relabels time and
        ' variance.
        For j = 0 To icollast
            Problem.Columns.Item(j).headertext = ycname(j)
            If j = jTime And Krajewski And submodel = 2 Then
                Problem.Columns.Item(j).headertext = "Expected Time"
            End If
            If j = icolsd And Krajewski And submodel = 2 Then
                Problem.Columns.Item(j).headertext = "Variance"
            End If
            If j >= iwillstart Then ssColumnforeColor(Problem, j, solClranswer)
        Next

        ' If the critical activities' durations add up to more than the project length, more than
        ' one critical path exists. For example, two parallel critical chains of 7 give 14 > 7.
        If totals > projtime And submodel <> 3 Then multiple_solutions = True
        Problem.Visible = True

        Problem.Refresh()

        ' Spreads each activity's normal cost evenly over the periods it runs, first by early
        ' start (ecosts), then by late start (lcosts).
        If submodel = 4 Then
            projtime_nxtinteger = projtime
            ' Rounds the number of periods up; 7.2 gives 8.
            If projtime <> Int(projtime) Then projtime_nxtinteger = projtime_nxtinteger + 1
            ReDim ecosts(nrows + 4, projtime_nxtinteger)
            For i = 1 To nrows
                tStart = a(i, icoles)
                dur = a(i, 6)
                ' For example, ES 2, duration 3 and cost 30 put 10 in each of periods 3, 4 and 5.
                For j = tStart + 1 To tStart + dur
                    ecosts(i, j) = a(i, 8) / a(i, 6)
                Next
            Next

            For j = 1 To projtime_nxtinteger
                pje = 0
                For i = 1 To nrows
                    pje = pje + ecosts(i, j)
                Next
                ecosts(nrows + 1, j) = pje
                ' Row nrows+1 holds the period total and nrows+2 the running total; index 0 is
                ' never written, so period 1 starts from 0.
                ecosts(nrows + 2, j) = ecosts(nrows + 2, j - 1) + pje
            Next

            For i = 1 To nrows
                For j = 1 To projtime_nxtinteger
                    ' Empty cells are marked only after the sums so the marker never enters a
                    ' total.
                    If ecosts(i, j) = 0 Then
                        ecosts(i, j) = -9876
                    End If
                Next
            Next

            ' Same spread as above, but from late starts.
            ReDim lcosts(nrows + 4, projtime_nxtinteger)
            For i = 1 To nrows
                tStart = a(i, icolls)
                dur = a(i, 6)
                For j = tStart + 1 To tStart + dur
                    lcosts(i, j) = a(i, 8) / a(i, 6)
                Next
            Next

            For j = 1 To projtime_nxtinteger
                pje = 0
                For i = 1 To nrows
                    pje = pje + lcosts(i, j)
                Next
                lcosts(nrows + 1, j) = pje
                lcosts(nrows + 2, j) = lcosts(nrows + 2, j - 1) + pje
            Next

            For i = 1 To nrows
                For j = 1 To projtime_nxtinteger
                    If lcosts(i, j) = 0 Then
                        lcosts(i, j) = -9876
                    End If
                Next
            Next
        End If

        ' Fills one grid row per pass: row 0 is the project, 1 to nrows are activities, and any
        ' rows beyond are summaries.
        For incis = 0 To Problem.RowCount - 1

            ' Stops filling as soon as either flag is cleared.
            If Not startSolving Then Return
            If Not readytoload Then Return

            k = incis

            ' Project row: normal length in column 6, and the project standard deviation as the
            ' square root of the critical variance.
            If k = 0 Then
                ssRowCellForeColor(Problem, incis, 0, solClranswer)
                Problem(0, incis).Value = "Project"
                ssRowCellForeColor(Problem, incis, 6, solClranswer)
                Problem(6, incis).Value = hFrmt(pnormal)

                ssRowCellForeColor(Problem, incis, icolsd, solClranswer)

                Problem(icolsd, incis).value = hFrmt(sqr(projvar))

                ' Krajewski with submodel 2 shows the variance itself rather than its square root.
                If Krajewski And submodel = 2 Then
                    Problem(icolsd, incis).value = hFrmt(projvar)
                End If

                ' Under crashing, column 7 shows the final project length, or with Krajewski the
                ' lowest-cost target.
                If submodel = 3 Then
                    If Not Krajewski Then
                        ssRowCellForeColor(Problem, incis, 7, solClranswer)
                        Problem(7, incis).Value = hFrmt(projtime)
                    Else
                        ssRowCellForeColor(Problem, incis, 11, solClranswer)
                        Problem(7, incis).Value = hFrmt(krmCrashProjTime)
                    End If
                End If

            ElseIf k <= nrows Then
                Problem(0, incis).Value = yrname(k)

                For j = 1 To icollast
                    ' Zero-slack cells get color value 255 to mark critical activities.
                    If j = icolsl And a(k, j) = 0 Then ssRowCellForeColor(Problem, incis, j, 255)

                    Problem(j, incis).value = hFrmt(a(k, j))

                    ' The standard-deviation cell is replaced by its square for Krajewski with
                    ' submodel 2, matching the Variance header.
                    If j = icolsd And Krajewski And submodel = 2 Then
                        Problem(j, incis).value = hFrmt(a(k, j) * a(k, j))
                    End If
                Next

            ElseIf Krajewski Then
                ' Cost summary: column 8 takes the uncrashed model and column 12 the
                ' lowest-total-cost model; errors from these cells are skipped.
                On Error Resume Next
                Select Case k - nrows
                    Case 1
                        Problem(0, incis).Value = "Direct costs"
                        Problem(8, incis).Value = KrajewskiCosts(1, 1)
                        Problem(12, incis).Value = KrajewskiCosts(CInt(minTotalIter), 1)
                    Case 2
                        Problem(0, incis).Value = "Indirect costs"
                        Problem(8, incis).Value = KrajewskiCosts(1, 2)
                        Problem(12, incis).Value = KrajewskiCosts(CInt(minTotalIter), 2)
                    Case 3
                        Problem(0, incis).Value = "Penalty costs"
                        Problem(8, incis).Value = KrajewskiCosts(1, 3)
                        Problem(12, incis).Value = KrajewskiCosts(CInt(minTotalIter), 3)
                    Case 4
                        Problem(0, incis).Value = "Crashing costs"
                        Problem(8, incis).Value = KrajewskiCosts(1, 4)
                        Problem(12, incis).Value = KrajewskiCosts(CInt(minTotalIter), 4)
                    Case 5
                        Problem(0, incis).Value = "Total costs"
                        Problem(8, incis).Value = KrajewskiCosts(1, 5)
                        Problem(12, incis).Value = KrajewskiCosts(CInt(minTotalIter), 5)
                        Problem(11, incis).Value = "Min cost"
                End Select

            Else
                ' Totals row: after the loop below, column 8 keeps the direct-cost sum and column
                ' 12 the last model's crashing cost.
                Problem(0, incis).Value = "TOTALS"
                For j = 8 To 12
                    Problem(j, incis).value = hFrmt(a(k, j))
                Next

                ' Columns 9 to 11 are blanked because they hold no meaningful total.
                For j = 9 To 11
                    Problem(j, incis).value = ""
                Next
            End If
        Next

    End Sub

End Module
