' Computes a critical-path schedule for the activities in array a and shows it in the grid
' output1.Problem. When minmaxtog is 1, the schedule comes from the predecessor matrix d using
' ready lists (labels 666, 9000, 9300); otherwise it comes from each activity's tail and head node
' numbers (labels 200 onward). In both cases, submodel 3 makes a second pass with crash durations,
' then solves a linear program through lpsolver once per target time to crash the project step by
' step. The integers n and L act as return addresses, so each shared pass jumps back to the right
' label. Label 300 computes slack and variance, sets up and fills the grid, and for submodel 4
' builds per-period cost tables.
Partial Module solvePOM
    ''' <summary>
    ''' Reads inputs from a, d, nrows, maxnode, submodel and minmaxtog, and writes results into
    ''' columns 10 to 17 of a and into a totals row at nrows + 1.
    ''' </summary>
    Public Sub slvProjout()

100:    If Eldavex Then
            ' With Eldavex set, all work goes to CPMsolveKRM and this routine returns before any
            ' array is resized or written.
            Call CPMsolveKRM()

            Exit Sub
110:    End If

        Dim hasFailed As Boolean
        Dim r As Integer
        Dim f As Object, h As Object, hd As Object, n_net As Object
116:    Dim v As Object
120:    Dim i As Integer, j As Integer
125:    Dim k As Object
135:    Dim L As Integer
140:    Dim m As Integer, n As Integer, o As Integer
150:    Dim p As Object, q As Object
155:    Dim u As Object, bb As Object, s As Object, w As Object, t As Object, z As Object, bd As Object
        Dim nNodes As Object, nFree As Object, thismaxnode As Object, ct As Object
        Dim cnt As Object, kSum As Object, nT As Object, mmm As Object, critSum As Object, costSum As Object
        Dim d1 As Object, d2 As Object
        Dim startFlag() As Object, startFlag2() As Object
        ' icmat keeps a copy of d, because the ready-list passes zero the entries of d as they use
        ' them; label 7000 copies it back.
        Dim icmat(,) As Integer
        Dim passFlag As Integer, cur As Integer, nact As Integer, rowIdx As Integer
        Dim readyEF As Single, readyLS As Single, maxEF As Single, dummy_d As Single
        Dim grd As DataGridView
161:    Dim cd As Integer = maxnode
162:    If maxnode < nrows Then cd = nrows
165:    ReDim leg(nrows)
170:    ReDim bcpm(cd)


        'variables in a.(nrows,)
        'i is the column
        '.icoles variable which is the Early start
        '.icolef variable which is the Early Finish
        '.icolls variable which is the Late Start
        '.icollf variable which is the Late Finish
        '.icolsl variable which is the Slack
        '.icolsd variable which is the Standard deviation
        '.iColVar variable which is the Variance
175:    m = 1
180:    nact = nrows
        ' Resetting these project-level values keeps results from an earlier run out of this one.
        pnormal = 0
        projtime = 0
        projvar = 0
        icoles = 11
        icolef = 12
        icolls = 13
        icollf = 14
        icolsl = 15
        icolsd = 16
        iColVar = 17
1815:   ycname(icoles) = "Early Start"
1816:   ycname(icolef) = "Early Finish"
1818:   ycname(icolls) = "Late Start"
1819:   ycname(icollf) = "Late Finish"
1821:   ycname(icolsl) = " Slack"
1822:   ycname(icolsd) = "Standard Deviation"
1823:   ycname(iColVar) = "Variance"

182:    i = 6

1831:   jTime = 6
1833:   ReDim leg(nrows)

184:    For o = 1 To nrows
            ' leg starts as the identity order and is later sorted so that predecessors come
            ' first; bcpm holds one time per node and starts at zero.
            leg(o) = o
            bcpm(o) = 0

            If (submodel = 2) Then
                ' Three-estimate expected time and deviation from columns 3 to 5; for example 2, 5
                ' and 14 give (2 + 20 + 14) / 6 = 6 with deviation (14 - 2) / 6 = 2.
                a(o, 6) = (a(o, 3) + 4 * a(o, 4) + a(o, 5)) / 6
                a(o, icolsd) = (a(o, 5) - a(o, 3)) / 6
            End If


186:        If (submodel = 5) Then a(o, icolsd) = a(o, 7)
187:        If (submodel = 6) Then
                ' Submodel 6 treats column 7 as a variance, so 9 gives a deviation of 3, and the
                ' variance column gets 3 * 3 = 9 back.
                a(o, icolsd) = sqr(a(o, 7))
                a(o, iColVar) = sqr(a(o, 7)) * sqr(a(o, 7))
            End If
188:    Next o
        ' minmaxtog = 1 uses the predecessor-matrix route at 666 instead of node-numbered arcs.
        If minmaxtog = 1 Then GoTo 666

        ' Column 6, the normal duration, drives the first pass, and n = 1 makes the shared pass at
        ' 200 return to 4000.
        projtime = 0
        j = i
        n = 1
        GoTo 200

4000:   pnormal = projtime

        ' Slack is late start minus early start; negative values and values within 0.00001 of zero
        ' are set to exactly zero so that rounding cannot hide a critical activity.
        For f = 1 To nrows
            a(f, icolsl) = a(f, icolls) - a(f, icoles)
            If (a(f, icolsl) < 0 Or Abs(a(f, icolsl)) < 0.00001) Then a(f, icolsl) = 0
        Next f


        ' Project variance sums only the variances of activities whose slack is within 0.01 of
        ' zero; for example, critical deviations of 2 and 1 give 4 + 1 = 5.
        If (submodel = 2) Then
            projvar = 0

            For r = 1 To nrows
                dummy_d = (a(r, 5) - a(r, 3)) / 6
                a(r, icolsd) = dummy_d

                If (Abs(a(r, icolsl)) <= 0.01) Then projvar = projvar + dummy_d * dummy_d

            Next r
        End If
        ' pstart keeps the normal project time, which is the first target of the crashing loop.
        pstart = projtime


        ' Crashing first needs the all-crash schedule: node times are cleared, column 7 becomes
        ' the duration, and n = 2 brings the pass back to 4501.
        If (submodel = 3) Then
            For r = 1 To cd : bcpm(r) = 0 : Next r
            projtime = 0
            j = 7
            n = 2
            GoTo 200
        End If
        GoTo 300


4501:   pcrash = projtime
        ' pend is the project time with every activity at its crash duration, the lowest target
        ' the loop will ask for.
        pend = projtime
        ' A node counts as free when its row of d has no entry equal to -2; each free node gets
        ' its own start constraint row in the program.
        nNodes = UBound(d, 1)
        nFree = 0
        ReDim startFlag(nNodes)
        For r = 1 To nNodes
            For t = 1 To nNodes
                If ((d(r, t) = -2)) Then GoTo 4518
            Next t
            startFlag(r) = 1
            nFree = nFree + 1
4518:   Next r
        ' The program has z variables, one per node time plus one per activity crash amount, and
        ' bb rows: nrows crash limits, nrows arc rows and one per free node. s is never below 10.
        z = nNodes + nrows
        bb = nrows + nrows + nFree
        bd = 2 * bb + z + 2
        s = z + 2
        If (s < 10) Then s = 10
        ReDim dlp(bb * 2, bd * 2)
        ReDim ycn(bd), ijktype(bd * 2) 'used for prtrankx
        ReDim aalp(bb, s)
        ReDim lleg(bb), bblp(bb)
        varBasic = Nothing : varDual = Nothing : xxxx = Nothing : xdual = Nothing

        ' The objective cost of crashing activity r by one period is (column 9 - column 8) /
        ' (column 6 - column 7); for example, cost 100 to 160 over durations 6 to 3 gives 20. It
        ' is stored in column 10, and an activity whose two durations are equal gets no
        ' coefficient.
        For r = 1 To nrows
            If (a(r, 6) <> a(r, 7)) Then
                aalp(0, r + nNodes) = (a(r, 9) - a(r, 8)) / (a(r, 6) - a(r, 7))
                a(r, 10) = aalp(0, r + nNodes)
            End If
        Next r


        ' Row r limits activity r's crash amount to normal minus crash duration, using row type
        ' code 1.
        For r = 1 To nrows
            aalp(r, r + nNodes) = 1
            lleg(r) = 1
            bblp(r) = (a(r, 6) - a(r, 7))
        Next r

        o = nrows


        ' For activity u to v, the row holds +1 on node v, -1 on node u and +1 on the crash
        ' amount, with the normal duration as right side and row type code 3.
        For r = 1 To nrows
            u = a(r, 1) : v = a(r, 2)
            o = o + 1
            aalp(o, v) = 1
            aalp(o, u) = -1
            lleg(o) = 3
            bblp(o) = (a(r, 6))
            aalp(o, nNodes + r) = 1 ' add the normal finish time
            h = h + 1
        Next r
        ' p marks the last fixed row, so each pass rewrites the free-node rows after it instead of
        ' adding more.
        p = o
        ' One row for each whole period between pstart and pend, plus one for a fractional last
        ' step. For example, 20 down to 16 gives 5 rows.
        ReDim crashanswers(pstart - pend + 2, nrows + 1 + 1)
        ' w is the current target project time, starting at the normal time.
        q = 0
        w = pstart
4530:       q = q + 1
            o = p
            ' Each free node's row gets coefficient 1 and right side w, so only the target changes
            ' between passes.
            For r = 1 To nNodes
                If startFlag(r) = 1 Then
                    o = o + 1
                    aalp(o, r) = 1
                    lleg(o) = 1
                    bblp(o) = w
                End If

            Next r

            ' minmaxtog is set to 2 only around lpsolver and then restored, so the caller's value
            ' still decides the column hiding at 563.
            mmm = minmaxtog : minmaxtog = 2
            Call lpsolver(k, bb, z)
            projinst = "Crashing project time to = " & Str(w) & " Minimum time =" & Str(pend)
            set_instruction(projinst, -1)
            minmaxtog = mmm

            ' The variable that is basic in row r takes its value from column var of dlp; only
            ' structural variables, those up to z, go into xxxx.
            ReDim ivlist(var + 1)
            ReDim xxxx(z), xdual(bb)
            For r = 1 To bb
                t = varBasic(r)
                ivlist(t) = 1
                If t <= z Then xxxx(t) = dlp(r, var)

                ' Dual values are read from the objective row of dlp, and their sign flips for any
                ' variable whose ijktype is 2.
                t = varDual(r)
                xdual(r) = -dlp(0, t)
                If ijktype(t) = 2 Then xdual(r) = -xdual(r)
            Next r
            ' Per activity, column 11 receives the crash amount and column 12 that amount times
            ' the cost per period in column 10, while the totals row collects the sum of column 8.
            a(nrows + 1, 8) = 0
            For t = 1 To nrows
                crashanswers(q, t) = xxxx(t + nNodes)
                a(t, 11) = xxxx(t + nNodes)
                a(t, 12) = a(t, 11) * a(t, 10)
                a(nrows + 1, 8) = a(nrows + 1, 8) + a(t, 8)
            Next t
            ' The last column of each answer row holds the objective value, the total crash cost
            ' at target w.
            crashanswers(q, nrows + 1) = dlp(0, var)
            ' The target drops one period per pass and is clamped to pend, so a fraction ends on
            ' pend exactly; for example, 20.5 down to 18 gives 20.5, 19.5, 18.5 and 18.
            If (w <> pend) Then
                w = w - 1
                If w < pend Then w = pend
                GoTo 4530
            End If
        ' After the loop, the totals row carries the objective from the last pass, the cost at
        ' pend.
        a(nrows + 1, 12) = dlp(0, var)
        pcrash = projtime

        ' Columns 10 to 12 are relabelled because the crash results were written over them.
        ycname(10) = "Crash cost/pd"
        ycname(11) = "Crash by"
        ycname(12) = "Crashing cost"
        GoTo 300

200:    For r = 1 To nrows - 1
220:        For t = r + 1 To nrows
                ' When the activity at position r starts at the node where the one at t ends, the
                ' one at t is moved to r, everything between shifts down, and the scan of t starts
                ' again.
                If (a(leg(r), 1) = a(leg(t), 2)) Then
                    nT = leg(t)
                    For hd = t To r + 1 Step -1
                        leg(hd) = leg(hd - 1)
                    Next hd 'Down
                    leg(r) = nT
                    GoTo 220
                End If
            Next t
        Next r
        ' Forward pass in sorted order: early start is the tail node's time, early finish adds the
        ' duration from column j, the head node keeps the largest finish, and projtime keeps the
        ' overall largest.
        For r = 1 To nrows
            n_net = leg(r)
            u = a(n_net, 1)
            v = a(n_net, 2)
            a(n_net, icoles) = bcpm(u)
            a(n_net, icolef) = bcpm(u) + (a(n_net, j))
            If (a(n_net, icolef) > bcpm(v)) Then bcpm(v) = a(n_net, icolef)
            If (a(n_net, icolef) > projtime) Then projtime = (a(n_net, icolef))
        Next r
        ' Every node is set to the project time before the backward pass lowers them.
        For r = 1 To maxnode
            bcpm(r) = projtime
        Next r
        ' Backward pass in reverse order: late finish is the head node's time, late start
        ' subtracts the duration (never below 0), and the tail node keeps the smallest late start.
        For t = 1 To nrows
            r = nrows - t + 1
            n_net = leg(r)
            u = a(n_net, 1)
            v = a(n_net, 2)
            a(n_net, icollf) = bcpm(v)
            a(n_net, icolls) = bcpm(v) - (a(n_net, j))
            If (a(n_net, icolls) < 0) Then a(n_net, icolls) = 0
            If (a(n_net, icolls) < bcpm(u)) Then bcpm(u) = (a(n_net, icolls))
        Next t

        ' n is the return address for the shared pass: 1 goes to 4000 and 2 goes to 4501.
        Select Case n
            Case 1
                GoTo 4000
            Case 2
                GoTo 4501
        End Select

666:    ReDim leg(nrows)
        ReDim bcpm(nrows)
        j = i

        ' The whole of d is copied, and L = 1 makes the ready-list pass return to 7000.
        thismaxnode = UBound(d, 1)
        ReDim icmat(thismaxnode, thismaxnode)
        For r = 1 To thismaxnode
            For t = 1 To thismaxnode
                icmat(r, t) = d(r, t)
            Next t
        Next r
        L = 1
        GoTo 9000

7000:   For r = 1 To thismaxnode
            ' d is put back from icmat because the forward and backward passes zeroed the entries
            ' they consumed.
            For t = 1 To thismaxnode
                d(r, t) = icmat(r, t)
            Next t
        Next r
        pnormal = projtime

        ' For crashing, the pass runs again with column 7 as the duration, and L = 2 sends it on
        ' to 8000.
        If submodel = 3 Then
            networkRoutines(0, -1, nrows, hasFailed)
            For r = 1 To nrows
                bcpm(r) = 0
            Next r
            pstart = projtime
            projtime = 0
            i = 7
            L = 2
            GoTo 9000
        End If
        GoTo 300

8000:   pcrash = projtime
        pend = projtime
        networkRoutines(0, -1, nrows, hasFailed)

        ' In this form, every activity is a variable and counts as free when its row of d has no
        ' -2 entry.
        nFree = 0
        ReDim startFlag2(nrows)
        For r = 1 To nrows
            For t = 1 To nrows
                If (d(r, t) = -2) Then GoTo 80501
            Next t
            startFlag2(r) = 1
            nFree = nFree + 1
80501:  Next r
        'setup the lpp
        z = 2 * nrows

        ' kSum gives each activity one arc row per entry of 2 in its row of d, or one row when it
        ' has none; for example, two such entries give two rows.
        kSum = 0
        For r = 1 To nrows
            cnt = 0
            For t = 1 To nrows
                If d(r, t) = 2 Then
                    cnt = cnt + 1
                End If
            Next t
            If cnt = 0 Then cnt = 1
            kSum = kSum + cnt
        Next r

        ' z = 2 * nrows variables, a start time and a crash amount per activity; the rows are the
        ' crash limits, the kSum arc rows and one per free activity.
        bb = nrows + kSum + nFree
        bd = (2 * bb + z + 2)
        s = z + 2
        If (s < 10) Then s = 10
        ReDim dlp(bb * 2, bd * 2)
        ReDim ycn(bd), ijktype(bd * 2)
        ReDim aalp(bb, s)
        ReDim lleg(bb), bblp(bb)
        varBasic = Nothing : varDual = Nothing : xxxx = Nothing : xdual = Nothing

        For r = 1 To nrows
            If (a(r, 6) <> a(r, 7)) Then
                aalp(0, r + nrows) = (a(r, 9) - a(r, 8)) / (a(r, 6) - a(r, 7))
                a(r, 10) = aalp(0, r + nrows)
            End If
        Next r

        For r = 1 To nrows
            aalp(r, r + nrows) = 1
            lleg(r) = 1
            bblp(r) = (a(r, 6) - a(r, 7))
        Next r

        o = nrows
        ' For each entry of 2 at (r, t), the row holds the start of r plus its crash amount minus
        ' the start of t, with right side r's normal duration; an activity with no entry gets the
        ' same row without the t term.
        For r = 1 To nrows
            h = 0
            For t = 1 To nrows
                If d(r, t) = 2 Then
                    o = o + 1
                    aalp(o, r) = 1
                    aalp(o, r + nrows) = 1
                    lleg(o) = 3
                    bblp(o) = a(r, 6)
                    aalp(o, t) = -1
                    h = h + 1
                End If
            Next t
            If h = 0 Then
                o = o + 1
                aalp(o, r) = 1
                aalp(o, r + nrows) = 1
                lleg(o) = 3
                bblp(o) = a(r, 6)
            End If
        Next r
        p = o
        ReDim crashanswers(pstart - pend + 2, nrows + 1 + 1)
        q = 0
        w = pstart
80540:  q = q + 1
        ' This stepping, solving and reading of answers mirrors the node-based loop, with nrows
        ' taking the place of nNodes as the offset of the crash variables.
        o = p
        For r = 1 To nrows
            If startFlag2(r) = 1 Then
                o = o + 1
                aalp(o, r) = 1
                lleg(o) = 1
                bblp(o) = w
            End If
        Next r
        mmm = minmaxtog : minmaxtog = 2
        Call lpsolver(k, bb, z)
        minmaxtog = mmm
        projinst = "Crashing project time to = " & Str(w) & " Minimum time =" & Str(pend)
        set_instruction(projinst, -1)
        ReDim ivlist(var + 1)
        ReDim xxxx(z), xdual(bb)
        For r = 1 To bb
            t = varBasic(r)
            ivlist(t) = 1
            If (t <= z) Then xxxx(t) = dlp(r, var)

            t = varDual(r)
            xdual(r) = -dlp(0, t)
            If ijktype(t) = 2 Then xdual(r) = -xdual(r)
        Next r

        a(nrows + 1, 8) = 0
        For t = 1 To nrows
            crashanswers(q, t) = xxxx(t + nrows)
            a(t, 11) = xxxx(t + nrows)
            a(t, 12) = a(t, 11) * a(t, 10)
            a(nrows + 1, 8) = a(nrows + 1, 8) + a(t, 8)
        Next t
        crashanswers(q, nrows + 1) = dlp(0, var)
        If (w <> pend) Then
            w = w - 1
            If w < pend Then w = pend
            GoTo 80540
        End If

        a(nrows + 1, 12) = dlp(0, var)
        pcrash = projtime
        ycname(10) = "Crash cost/pd"
        ycname(11) = "Crash by"
        ycname(12) = "Crashing cost"
        GoTo 300

9000:   For r = 1 To nact
            ' Forward pass over the matrix: every early start begins at 0 and every early finish
            ' at the duration in column i.
            a(r, icoles) = 0
            a(r, icolef) = a(r, i)
        Next r
9100:   cur = ready(1)
        ' passFlag = 1 makes the code at 9300 jump back to 9200, so that block works as a
        ' subroutine that handles one ready activity.
        readyEF = a(cur, icolef)
        passFlag = 1
        GoTo 9300
9200:   If nReady > 0 Then GoTo 9100
        ' Once the ready list is empty, projtime becomes the largest early finish, and nPrec(t)
        ' counts the entries of d at or below -1 in row t, excluding the diagonal.
        maxEF = 0
        For t = 1 To nact
            nPrec(t) = 0
        Next t
        For r = 1 To nact
            If a(r, icolef) > maxEF Then
                projtime = a(r, icolef)
                maxEF = projtime
            End If
            For t = 1 To nact
                If d(t, r) <= -1 And r <> t Then nPrec(t) = nPrec(t) + 1
            Next t
        Next r
        ' Backward pass: every late finish starts at projtime, and the activities with a zero
        ' count seed the ready list.
        nReady = 0
        For r = 1 To nact
            a(r, icollf) = projtime
            a(r, icolls) = a(r, icollf) - a(r, i)
            If nPrec(r) = 0 Then
                nReady = nReady + 1
                ready(nReady) = r
            End If
        Next r
        Do
            cur = ready(1)
            readyLS = a(cur, icolls)
            nReady = nReady - 1
            For r = m To nReady
                ready(r) = ready(r + 1)
            Next r
            For r = 1 To nact
                ' Each activity r with an entry at or below -1 in column cur has that entry
                ' cleared, its count lowered and its late finish pulled down to cur's late start.
                If d(r, cur) <= -1 Then
                    d(r, cur) = 0
                    nPrec(r) = nPrec(r) - 1
                    If nPrec(r) = 0 Then
                        nReady = nReady + 1
                        ready(nReady) = r
                    End If
                    If Not (r = cur) And a(r, icollf) > readyLS Then
                        a(r, icollf) = readyLS
                        a(r, icolls) = a(r, icollf) - a(r, i)
                    End If
                End If
            Next r
        Loop While nReady > 0
        ' L is the return address: 1 goes back to 7000 and 2 on to 8000.
        Select Case L
            Case 1
                GoTo 7000
            Case 2
                GoTo 8000
        End Select
        MsgBox("We should not get here")
9300:   nReady = nReady - 1
        ' The head of the ready list is removed by shifting the rest left from position m, which
        ' is 1.
        For r = m To nReady
            ready(r) = ready(r + 1)
        Next r
        For r = 1 To nact
            ' A positive entry at (r, cur) links r to cur: it is cleared, r becomes ready when its
            ' count reaches zero, and r's early start is raised to cur's early finish.
            If d(r, cur) >= 1 Then
                d(r, cur) = 0
                nPrec(r) = nPrec(r) - 1
                If nPrec(r) = 0 Then
                    nReady = nReady + 1
                    ready(nReady) = r
                End If
                If Not (r = cur) And a(r, icoles) < readyEF Then
                    a(r, icoles) = readyEF
                    a(r, icolef) = Val(a(r, icoles)) + Val(a(r, i))
                End If
            End If
        Next r
        If passFlag = 1 Then GoTo 9200

300:    critSum = 0
        For f = 1 To nrows
            a(f, icolsl) = a(f, icolls) - a(f, icoles)
            If (a(f, icolsl) < 0) Then a(f, icolsl) = 0
            If (a(f, icolsl) < 0.00001) Then a(f, icolsl) = 0
            ' critSum adds the normal durations of zero-slack activities; here only an exact zero
            ' counts, while the variance sums below accept slack up to 0.01.
            If a(f, icolsl) = 0 Then critSum = critSum + a(f, 6)
        Next f

        If (submodel = 2) Then
            projvar = 0
            For r = 1 To nrows
                dummy_d = (a(r, 5) - a(r, 3)) / 6
                a(r, icolsd) = dummy_d
                If (Abs(a(r, icolsl)) <= 0.01) Then projvar = projvar + dummy_d * dummy_d
            Next r
        End If


        ' Submodel 5 reads column 7 as a deviation and squares it for the variance.
        If (submodel = 5) Then
            projvar = 0
            For r = 1 To nrows
                dummy_d = a(r, 7)
                a(r, icolsd) = dummy_d
                a(r, iColVar) = dummy_d * dummy_d
                If (Abs(a(r, icolsl)) <= 0.01) Then projvar = projvar + dummy_d * dummy_d
            Next r
        End If

        ' Submodel 6 takes the square root of column 7; its variance column was already filled in
        ' the first loop.
        If (submodel = 6) Then
            projvar = 0
            For r = 1 To nrows
                dummy_d = sqr(a(r, 7))
                a(r, icolsd) = dummy_d
                If (Abs(a(r, icolsl)) <= 0.01) Then projvar = projvar + dummy_d * dummy_d
            Next r
        End If
        ' icollast is the last column that gets a header and values, and iwillstart is the first
        ' column coloured as an answer; submodels 2, 5 and 6 reach the variance column, which is
        ' icolsd + 1.
        icollast = icolsl : iwillstart = icoles

        If (submodel = 2) Then
            icollast = icolsd + 1 'Add one to account for imaginary variate
            iwillstart = 6
        End If
        If (submodel = 5) Then icollast = icolsd + 1
        If (submodel = 6) Then icollast = icolsd + 1
        ' The grid has a project summary row 0, one row per activity and, for submodel 3, a totals
        ' row; its columns run from 0 to iColVar.
        ct = nrows 'this switch requires large column display
        If (submodel = 3) Then ct = nrows + 1
        grd = output1.Problem
        ssCreate(grd, ct + 1, icolsd + 1 + 1)
        With grd

            ' Later visibility settings override earlier ones, so for submodel 3 columns 6 to 12,
            ' including 10, end up shown and 13 to 16 hidden.
            If submodel <> 2 And submodel <> 5 And submodel <> 6 Then .Columns(icolsd).Visible = False
            .Columns(10).Visible = False
            If (minmaxtog = 1) Then
                For t = 1 To 2
                    .Columns(t).Visible = False
                Next t
            End If
            If submodel <> 2 Then
                For t = 3 To 5
                    .Columns(t).Visible = False
                Next t
            End If
            If (submodel = 2) Then
                For t = 3 To 5
                    .Columns(t).Visible = True
                Next t
            End If
            If (submodel <> 3) Then
                For t = 7 To 9
                    .Columns(t).Visible = False
                Next t
            End If
            If (submodel = 4) Then
                For t = 8 To 8
                    .Columns(t).Visible = True
                Next t
            End If
            If submodel = 3 Then
                For t = 6 To 12
                    .Columns(t).Visible = True
                Next t
                For t = 13 To 16
                    .Columns(t).Visible = False
                Next t
            End If

            ' The variance column is shown or hidden together with the deviation column.
            .Columns(iColVar).visible = .Columns(icolsd).visible

            ssSetGridSizes(grd, 0.72, 0, 0)
            ' The two node columns are set to 70% of the width of column 3.
            .Columns(1).Width = .Columns(3).Width * 0.7
            .Columns(2).Width = .Columns(1).Width

            ssAllowInput(grd, 0)
            For t = 0 To icollast
                .Columns(t).headertext = ycname(t)
                If (t >= iwillstart) Then Call ssColumnforeColor(output1.Problem, t, solClranswer)
            Next t

            ' More zero-slack work than the project length means the critical activities do not
            ' form a single chain; for example, two parallel critical chains of 10 give 20 > 10.
            If (critSum > projtime And (submodel <> 3)) Then
                multiple_solutions = True
            End If
            .Visible = True
            .Refresh()
            ' Submodel 4 spreads each activity's cost in column 8 evenly over the periods it runs,
            ' with the project length rounded up to a whole period.
            If (submodel = 4) Then
                projtime_nxtinteger = projtime
                If projtime <> Int(projtime) Then
                    projtime_nxtinteger = projtime_nxtinteger + 1
                End If
                ReDim ecosts(nrows + 4, projtime_nxtinteger)

                ' In the early schedule, an activity with early start 2, duration 3 and cost 90
                ' adds 30 to each of periods 3, 4 and 5.
                For r = 1 To nrows
                    d1 = a(r, icoles) : d2 = a(r, 6)
                    For t = d1 + 1 To d1 + d2
                        ecosts(r, t) = a(r, 8) / a(r, 6)
                    Next t
                Next r
                ' Row nrows + 1 gets the per-period total and row nrows + 2 the running total; at
                ' t = 1 it reads period 0, which is still zero.
                For t = 1 To projtime_nxtinteger
                    costSum = 0
                    For r = 1 To nrows
                        costSum = costSum + ecosts(r, t)
                    Next r
                    ecosts(nrows + 1, t) = costSum
                    ecosts(nrows + 2, t) = ecosts(nrows + 2, t - 1) + costSum
                Next t
                ' Empty activity cells are set to -9876 only after the totals are made, so the
                ' marker never enters a sum.
                For r = 1 To nrows
                    For t = 1 To projtime_nxtinteger
                        If ecosts(r, t) = 0 Then ecosts(r, t) = -9876
                    Next t
                Next r
                ' The same tables are built again from late starts, for the late schedule.
                ReDim lcosts(nrows + 4, projtime_nxtinteger)
                For r = 1 To nrows
                    d1 = a(r, icolls) : d2 = a(r, 6)
                    For t = d1 + 1 To d1 + d2
                        lcosts(r, t) = a(r, 8) / a(r, 6)
                    Next t
                Next r
                For t = 1 To projtime_nxtinteger
                    costSum = 0
                    For r = 1 To nrows
                        costSum = costSum + lcosts(r, t)
                    Next r
                    lcosts(nrows + 1, t) = costSum
                    lcosts(nrows + 2, t) = lcosts(nrows + 2, t - 1) + costSum
                Next t
                For r = 1 To nrows
                    For t = 1 To projtime_nxtinteger
                        If lcosts(r, t) = 0 Then lcosts(r, t) = -9876
                    Next t
                Next r
            End If
        End With
        ' Row 0 summarises the project, rows 1 to nrows show activities and any later row shows
        ' totals; filling stops at once if readytoload turns false.
        For rowIdx = 0 To grd.RowCount - 1
            If Not readytoload Then Exit Sub
            f = rowIdx
            If f = 0 Then
                Call ssRowCellForeColor(grd, f, 0, solClranswer)
                grd(0, rowIdx).Value = "Project"


                Call ssRowCellForeColor(grd, f, 6, solClranswer)
                grd(6, rowIdx).Value = hFrmt(pnormal)


                Call ssRowCellForeColor(grd, f, icolsd, solClranswer)
                ' The project deviation and variance come from projvar, and only when it is
                ' positive.
                If projvar > 0 Then
                    grd(icolsd, f).value = hFrmt(sqr(projvar))
                    grd(icolsd + 1, f).value = hFrmt((projvar))
                End If
                ' With Eldavex and PERT, the deviation column shows variance, matching 704.
                If Eldavex And (submodel = 2) And (projvar > 0) Then grd(icolsd, f).value = hFrmt((projvar))


                If (submodel = 3) Then
                    If Not Eldavex Then
                        Call ssRowCellForeColor(grd, f, 7, solClranswer)
                        grd(7, rowIdx).Value = hFrmt(projtime)
                    Else

                        Call ssRowCellForeColor(grd, f, 11, solClranswer)
                        grd(11, rowIdx).Value = hFrmt(krmCrashProjTime)
                    End If
                End If

            ElseIf f <= nrows Then
                grd(0, f).value = yrname(f)
                For t = 1 To icollast
                    ' An activity with zero slack has its slack cell and name cell drawn in colour
                    ' 255.
                    If t = icolsl And a(f, t) = 0 Then

                        Call ssRowCellForeColor(grd, f, t, 255)
                        Call ssRowCellForeColor(grd, f, 0, 255)
                    End If
                    grd(t, f).value = hFrmt(a(f, t))

                    ' For submodel 3, the cost columns 8, 9, 10 and 12 are shown with a dollar
                    ' sign.
                    If (t = 8 Or t = 9 Or t = 10 Or t = 12) Then
                        If (submodel = 3) Then grd(t, f).value = "$" & hFrmt(a(f, t))
                    End If

                    If t = icolsd And Eldavex And submodel = 2 Then grd(t, f).value = hFrmt(a(f, t) * a(f, t))
                    ' For submodels 2 and 6, the variance column is filled as the square of the
                    ' deviation rather than read from a.
                    If t = iColVar And Not Eldavex And (submodel = 2 Or submodel = 6) Then grd(t, f).value = hFrmt(a(f, icolsd) * a(f, icolsd))


                Next t

                If submodel = 3 And Eldavex Then
                    grd(11, f).value = hFrmt(crashanswers(minTotalIter, f))
                    grd(12, f).value = hFrmt(crashanswers(minTotalIter, f) * a(f, 10))
                End If

            Else
                If Eldavex Then
                    On Error Resume Next
                    Dim dummy_lpp As Object = f - nrows


                Else
                    ' The totals row writes columns 8 to 12 and then clears 9 to 11, leaving the
                    ' summed column 8 and the crash cost at pend in column 12.
                    grd(0, f).value = "TOTALS"
                    For t = 8 To 12
                        grd(t, f).Value = hFrmt(a(f, t))
                        If (t = 8 Or t = 9 Or t = 10 Or t = 12) Then
                            If (submodel = 3) Then grd(t, f).value = "$" & hFrmt(a(f, t))
                        End If
                    Next t
                    For t = 9 To 11
                        grd(t, f).value = ""
                    Next t

                End If
            End If
        Next rowIdx
    End Sub
End Module
