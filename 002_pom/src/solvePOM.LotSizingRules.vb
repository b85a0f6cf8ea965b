' Computes a lot-sizing plan for periods 1 to nrows by one of six rules chosen by method, then
' prices it into row method of xLotCosts. Each rule reads initial inventory from a(0, 0) and
' per-period demand from a(i, 1), and writes lot quantities into qlot at offset qlotConstant. Rule
' 1 indexes qlot by receipt period; the others index it by release period, i minus lead_time. A
' shared costing pass turns qlot into orderRelease and orderReceipt and builds the running balance
' cumtab. It charges s per setup, h per unit held and g per unit short. Rule 4 sums lotB, which
' this routine writes only under rule 1, so it uses whatever lotB holds when called.
Partial Module solvePOM

    Public Sub lotSolveit(ByVal method)

        Dim rest, ipoq, oq, cumvar, revised, net, tempsum, cost, besti, totcost, oqty, perPeriodDemand
        Dim tpr, c, i, j, k, l, m, jj, rj, dd, lasti As Integer

        Dim C1(99), TC(99), ptr(99)

        Select Case method
            Case 1  'LTC
                ' Nets initial inventory against demand period by period, so lotB(i) becomes the
                ' unmet part; e.g. inventory 25 against demands 10, 20 gives lotB 0, 5.
                rest = a(0, 0) 'rest = one current inventory
                For i = 1 To nrows
                    If rest = 0 Then Exit For
                    If rest >= a(i, 1) Then '1 is the demand
                        rest = rest - a(i, 1)
                        lotB(i) = 0
                    Else
                        lotB(i) = a(i, 1) - rest
                        rest = 0
                    End If
                Next i
                revised = s / h
                ' c is one past the horizon, so C1(c) and ptr(c) end up describing the whole plan.
                c = nrows + 1

                For i = 1 To nrows
                    TC(i) = 0
                Next

                ' Leading periods with no net requirement get zero cost and point to the period
                ' before, so the backtrack passes through them with zero lots. If no period has a
                ' requirement, the loop ends with i = nrows + 1 and the message is set.
                For i = 1 To nrows
                    C1(i) = 0
                    ptr(i) = i - 1
                    If lotB(i) > 0 Then
                        GoTo pnt10 'lotB is net requirement by period
                    End If
                    lotB(i) = 0
                Next i
                emes1 = "There are no demands (greater than initial inventory)"
pnt10:
                j = i

' Dynamic program: C1(i) is the least cost of covering the periods before i, and ptr(i) is where
' the last lot of that plan starts. Only the first demand period j is seeded, with cost s for a
' lot at j.
pnt20:          ptr(j + 1) = j
                C1(j + 1) = TC(j)
                ' When the first requirement is in the last period, the whole plan is that single
                ' lot.
                If j = nrows Then
                    For i = 1 To nrows - 1

                        qlot(qlotConstant + i) = 0

                    Next

                    qlot(qlotConstant + nrows) = lotB(nrows)
                Else
                    TC(j) = s
                    C1(j + 1) = TC(j)
                    j = j + 2
                    If j <= c Then

                        ' For each later period k, every candidate start m from ptr(k) to k is
                        ' extended: a lot at m carries k's requirement for k - m periods, and m =
                        ' k opens a new lot costing s. The cheapest C1(m) + TC(m) wins, ties going
                        ' to the later m.
                        For i = j To c
                            k = i - 1
                            ' A period with no requirement inherits its predecessor's plan and is
                            ' priced so no lot can start there.
                            If lotB(k) <= 0.0# Then
                                ptr(i) = ptr(k)
                                C1(i) = C1(k)
                                TC(k) = 10000000000.0 'infinity
                            Else
                                ' Example with s = 50, h = 1 and lotB = 10, 20, 30: period 2 gives
                                ' C1(3) = 70 with one lot at 1. Period 3 then costs 130 from m =
                                ' 1, 130 from m = 2 and 120 from m = 3, so ptr(4) = 3 and C1(4) =
                                ' 120.
                                l = ptr(k)
                                cost = 10000000000.0 'infinity
                                For m = l To k

                                    If m <> k Then
                                        TC(m) = TC(m) + (k - m) * h * lotB(k)
                                    Else
                                        TC(m) = TC(m) + s
                                    End If
                                    tempsum = C1(m) + TC(m)
                                    If tempsum <= cost Then
                                        cost = tempsum
                                        besti = m
                                    End If
                                Next m
                                ptr(i) = besti
                                C1(i) = cost
                            End If
                        Next i
                    End If
por100:
                    ' Walks the ptr chain back from the horizon. When dd reaches a lot start, that
                    ' lot sums lotB from dd up to the period before the next lot; other periods
                    ' get zero. The example yields 30 in period 1 and 30 in period 3.
                    lasti = ptr(c)
                    'attaching release
                    rj = nrows
                    For jj = 2 To c
                        dd = c - jj + 1
                        If lasti >= dd Then
                            totcost = 0
                            For k = lasti To rj
                                totcost = totcost + lotB(k)
                            Next k
                            qlot(qlotConstant + dd) = totcost
                            rj = lasti - 1
                            lasti = ptr(dd)
                        Else
                            qlot(qlotConstant + dd) = 0
                        End If

                    Next jj
                End If
                multiple_solutions = False

            Case 2 'ONE C LOT
                ' Lot-for-lot: each period's demand, less any initial inventory left, is released
                ' lead_time periods earlier.
                rest = a(0, 0) 'rest = one net requirement
                For i = 1 To nrows
                    net = a(i, 1)

                    If rest > 0 Then
                        If rest > net Then
                            rest = rest - net
                            net = 0
                        Else
                            net = net - rest
                            rest = 0
                        End If
                    End If
                    qlot(qlotConstant + i - lead_time) = net
                Next i
            Case 3, 4 'MOQ, EOQ
                totDem = 0

                For i = 1 To nrows
                    totDem = totDem + a(i, 1)
                Next i

                ' Example: demand 20 a period, s = 100 and h = 1 give sqrt(4000), about 63.2,
                ' rounded to 63; that covers 3.15 periods, so lot_ipoq = 3.
                perPeriodDemand = totDem / nrows
                eoq = sqr(2 * perPeriodDemand * s / h)

                oqty = 0


                ' Assigning to the Integer l only tests whether eoq is already whole; if not, it
                ' is rounded half up.
                If eoq < 32000 Then
                    l = eoq
                    If l <> eoq Then eoq = Int(eoq + 0.5)
                End If
                If eoq < 1 Then eoq = 1

                ipoq = eoq / perPeriodDemand
                If (ipoq < 1) Then
                    ipoq = 1
                End If
                lot_ipoq = Int(ipoq + 0.5)

                ' oqty is the projected balance. While it is negative, whole eoq lots are added to
                ' that period's release; e.g. balance 10, demand 150 and eoq 63 add three lots
                ' (189), leaving 49.
                If (method = 3) Then
                    oqty = a(0, 0)
                    For i = 1 To nrows
                        qlot(qlotConstant + i - lead_time) = 0

                        oqty = oqty - a(i, 1)
                        Do While oqty < 0
                            oqty = oqty + eoq
                            qlot(qlotConstant + i - lead_time) = qlot(qlotConstant + i - lead_time) + eoq

                        Loop
                    Next i
                Else 'MOQ
                    ' When the balance goes negative, one lot covers lotB for lot_ipoq periods
                    ' from i, cut at nrows, and the balance rises by that lot.
                    oqty = a(0, 0)
                    For i = 1 To nrows
                        qlot(qlotConstant + i - lead_time) = 0
                        oqty = oqty - a(i, 1)
                        If oqty < 0 Then 'ippt
                            jj = i + lot_ipoq - 1
                            If jj > nrows Then jj = nrows
                            For l = i To jj
                                qlot(qlotConstant + i - lead_time) = qlot(qlotConstant + i - lead_time) + lotB(l)
                            Next l
                            oqty = oqty + qlot(qlotConstant + i - lead_time)
                        End If
                    Next i
                End If

            Case Is = 5  ' POQ
                ' oq = s / h is the part-period target: a lot keeps taking later demand while
                ' demand times periods carried stays below it.
                oq = s / h
                ' This rule writes only the periods that start a lot, so the lots an earlier rule
                ' left in qlot are cleared first.
                Array.Clear(qlot, 0, qlot.Length)
                k = 1
                j = 1 'j = period counter

                rest = a(0, 0) ' rest = one net requirement
' Remaining initial inventory is used up first; a fully covered period j is skipped through pnt2.
pnt4:           cumvar = 0
                net = a(j, 1)

                If rest > 0 Then 'rest > initial inv.
                    If rest > net Then  'greater than current net
                        rest = rest - net ' net chg
                        net = 0 'no current net
                    Else 'rest less net
                        net = net - rest '
                        rest = 0 'all of rest used up
                    End If
                End If
                If net = 0 Then GoTo pnt2 'no current net
                qlot(qlotConstant + j - lead_time) = net
                k = j 'j period last order placed
pnt5:
                k = k + 1
                If (k > nrows) Then
                    ' Running past nrows ends the rule and goes straight to the costing at pnt50.
                    GoTo pnt50
                End If
                net = a(k, 1)
                If net = 0 Then GoTo pnt5

pnt6:
                If k > nrows Then GoTo pnt3 '

temp:
                tempsum = cumvar
                ' cumvar adds period k's demand times the k - j periods it would be carried.
                cumvar = cumvar + net * (k - j)
                'less whole period
                If (cumvar >= oq) Then GoTo pnt8 'greater than eoq whole
                'less one period of demand
                qlot(qlotConstant + j - lead_time) = qlot(qlotConstant + j - lead_time) + a(k, 1) 'lotsize*demand period for lot
                GoTo pnt5 'other periods demand for this lot

pnt8:

                Select Case tpr
                    Case 2 'propagate change for splitting periods
                        j = k
                    Case Else
                        ' Period k joins the lot only if that leaves cumvar nearer oq than
                        ' stopping before it; a tie starts a new lot at k. Example: s = 50, h = 1,
                        ' demands 10, 20, 30 give cumvar 20 and then 80, both 30 from 50, so
                        ' period 3 starts its own lot.
                        If (Abs(tempsum - oq) <= Abs(cumvar - oq)) Then
                            j = k 'new lot begins with this period
                        Else
                            qlot(qlotConstant + j - lead_time) = qlot(qlotConstant + j - lead_time) + a(k, 1)
                            j = k + 1 '(i.e., beginning of a new period)
                            If j > nrows Then GoTo pnt3
                        End If
                End Select
                GoTo pnt4 'now go to next j
pnt2:
                j = j + 1
                If j <= nrows Then GoTo pnt4
                Exit Select
pnt3:

                'determine last lot size for end of cycle
                If k > nrows Then
                    qlot(qlotConstant + j - lead_time) = qlot(qlotConstant + j - lead_time) + a(k, 1)
                End If
            Case 6 'FOQ
                For i = 1 To nrows
                    ' Fixed quantities are taken as given from column 2 of a, one per release
                    ' period.
                    qlot(qlotConstant + i - lead_time) = a(i, 2)

                Next i
        End Select
        ReDim cumtab(nrows)
pnt50:

        'consolidated costing
        If method <> 1 Then


            ' Other methods hold qlot by release period, so receipt is lead_time later.
            ' orderRelease starts at period 0, so earlier releases are not kept, but their receipts
            ' count.
            For i = 1 - lead_time To nrows - lead_time
                If i >= 0 Then orderRelease(i) = qlot(qlotConstant + i)
                j = i + lead_time
                orderReceipt(j) = qlot(qlotConstant + i)
            Next
        Else
            ' Rule 1 holds qlot by receipt period, so each release is placed lead_time earlier and
            ' dropped if that falls before period 0.
            For i = 1 To nrows
                If i >= lead_time Then orderRelease(i - lead_time) = qlot(qlotConstant + i)
                orderReceipt(i) = qlot(qlotConstant + i)
            Next
        End If
        lotwarn = False
        cumtab(0) = a(0, 0)
        setuptotal = 0
        totalhold = 0
        xtot = 0
        totDem = 0
        totmade = 0
        totalShort = 0
        For i = 1 To nrows

            totDem = totDem + a(i, 1)
            totmade = totmade + orderReceipt(i)
            ' Ending balance is the previous balance plus receipts less demand. E.g. receipts 30,
            ' 0, 30 against demands 10, 20, 30 from zero give 20, 0, 0, so holding is 20 at h = 1.
            cumtab(i) = cumtab(i - 1) + orderReceipt(i) - a(i, 1)
            xtot = xtot + cumtab(i)
            If (cumtab(i) > 0) Then
                totalhold = totalhold + cumtab(i) * h
            ElseIf (cumtab(i) < 0) Then
                lotwarn = True
                multiple_solutions = True
                totalShort = totalShort - cumtab(i) * g
            End If
            If (cumtab(i) < 0) Then
                k = 1 'shortage exists
            End If
            ' One setup is charged per period with any receipt, however many eoq lots it holds;
            ' the example's 2 setups at s = 50 give a total of 120.
            If (orderReceipt(i) > 0) Then setuptotal = setuptotal + s


        Next
        'end of consolidated cost for all method

        xLotCosts(method, 1) = setuptotal 'setup total costs
        xLotCosts(method, 2) = totalhold
        xLotCosts(method, 3) = totalShort
        xLotCosts(method, 4) = setuptotal + totalhold + totalShort
    End Sub


End Module
