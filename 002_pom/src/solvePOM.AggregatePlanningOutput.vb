' Produces aggregate production-planning results, either by building and solving a transportation
' cost matrix or by filling a per-period plan table and showing it in a grid. slvAggOut is the
' entry point. For submodel 2, or submodel 1 with method 7, it hands off to AggSetUpTrans and
' stops. Otherwise it derives a quantity for each period by the chosen method, passes it to
' aggFillRow, then totals and costs aggans and writes it to output1.Problem. Both routines read
' the shared array a: columns 1 to 4 hold per-period demand and capacities, and column 7 holds
' unit costs in rows 1 to 7 and initial inventory in row 8.
Partial Module solvePOM

    ''' <summary>
    ''' Builds aggTrans with one supply row per period and source plus an optional initial-inventory
    ''' row, one column per demand period, an optional extra column, a supply column and a final
    ''' demand row; it then calls aggSlvTrans and reduces xtrans into the module-level totals.
    ''' </summary>
    Sub AggSetUpTrans()

        'This routine sets up the trans matrix for aggregate models

        Dim k, numregdz, minmaxtogsave As Integer
        Dim i As Object
        Dim t As Integer

        'first find number of actual columns for aggregation

        Dim ic As Integer


        ' Counts the sources per period: regular time always, plus overtime and subcontracting
        ' only when some period has a positive capacity in column 3 or 4, so two to three sources
        ' give two or three rows per period.
        numregdz = 1    'number of time columns for regular
        Dim coltwoUsed As Boolean
        coltwoUsed = False
        Dim coltreeUsed As Boolean
        coltreeUsed = False

        'uses col 3
        For ic = 1 To nrows
            If (a(ic, 3) > 0) Then
                coltwoUsed = True
                numregdz = numregdz + 1
                Exit For
            End If
        Next ic

        'uses col 4
        For ic = 1 To nrows
            If (a(ic, 4) > 0) Then
                coltreeUsed = True
                numregdz = numregdz + 1
                Exit For
            End If
        Next ic

        '------------------------------------
        'Calculate total rows/columns needed for aggregate trans matrix

        'TRN rows
        aggTRnRowsOut = nrows * numregdz


        ' The initial-inventory row is added only after supply is sized, so supply covers the
        ' period rows alone.
        ReDim supply(aggTRnRowsOut)

        If a(8, 7) > 0 Then
            aggTRnRowsOut = aggTRnRowsOut + 1 'for status row
        End If

        '-------------    
        'TRN columns
        aggTRnColsOut = nrows
        ' The extra column exists only for book 5 with a positive cost in a(6,7), and it then sits
        ' at index nrows+1, just before the supply column.
        If booknumber = 5 And a(6, 7) > 0 Then
            aggTRnColsOut = aggTRnColsOut + 1 'Shortage column.
        End If

        'Redim first dimension names and second dimension cost data
        ReDim aTRName(aggTRnRowsOut + 1)
        ' The extra row and column hold the demand row and the supply column, which are not
        ' counted in aggTRnRowsOut or aggTRnColsOut.
        ReDim aggTrans(aggTRnRowsOut + 1, aggTRnColsOut + 1)

        i = 0
        Dim ktot, ktot2 As Object
        Dim ktotdem As Object
        ktot = 0
        ktot2 = 0
        Const UB1 As Object = 1

        'initial inventory row

        If a(8, 7) > 0 Then
            i = i + UB1
            aTRName(i) = "Init Inventory"
            For t = 1 To nrows
                ' Inventory already on hand pays one holding cost a(4,7) for each period it waits;
                ' for example, 3 units used in period 4 cost 3 times a(4,7) per unit.
                aggTrans(i, t) = a(4, 7) * (t - 1)
            Next
            aggTrans(i, aggTRnColsOut + 1) = a(8, 7)  'supply col
            ' ktot gathers every unit of supply, including initial inventory, while ktot2 gathers
            ' regular-time capacity alone.
            ktot = a(8, 7)
        End If

        For k = 1 To nrows

            'Regular Time
            i = i + UB1
            aTRName(i) = yrname(k) + " RegTime"
            For t = 1 To nrows
                ' Producing in period k for an earlier period t is a backorder: with minmaxtog = 1
                ' it is blocked by a 9999 cost, otherwise it costs a(5,7) per period late.
                ' Producing early costs a(4,7) per period held; for example, a(1,7)=10, a(4,7)=2,
                ' k=2, t=4 gives 10+2*2=14.
                If (k > t) Then
                    If (minmaxtog = 1) Then
                        aggTrans(i, t) = 9999    'MAX k>t
                    Else
                        aggTrans(i, t) = a(1, 7) + a(5, 7) * (k - t)
                    End If
                Else 'k<=t
                    aggTrans(i, t) = a(1, 7) + a(4, 7) * (t - k)
                End If
                ' Only regular-time rows get the extra column's cost a(6,7); overtime and
                ' subcontract rows leave it at zero.
                If (booknumber = 5 And a(6, 7) > 0) Then
                    aggTrans(i, nrows + 1) = a(6, 7)
                End If
            Next

            aggTrans(i, aggTRnColsOut + 1) = a(k, 2) 'supply col

            ktot2 = ktot2 + a(k, 2)
            ktot = ktot + a(k, 2)

            'Overtime    
            If coltwoUsed Then
                ' Overtime and subcontract rows follow the same early/late cost rule as regular
                ' time, with base costs a(2,7) and a(3,7) and supplies from columns 3 and 4.
                i = i + UB1
                aTRName(i) = yrname(k) + " Overtime"
                For t = 1 To nrows
                    If k > t Then
                        If minmaxtog = 1 Then
                            aggTrans(i, t) = 9999
                        Else
                            aggTrans(i, t) = a(2, 7) + a(5, 7) * (k - t)
                        End If
                    Else  'k =< t
                        aggTrans(i, t) = a(2, 7) + a(4, 7) * (t - k)
                    End If

                Next
                aggTrans(i, aggTRnColsOut + 1) = a(k, 3) 'supply col
                ktot = ktot + a(k, 3)

            End If

            'Subcontract

            If (coltreeUsed) Then
                i = i + UB1
                aTRName(i) = yrname(k) + " Subcontract"
                For t = 1 To nrows
                    If k > t Then
                        If minmaxtog = 1 Then
                            aggTrans(i, t) = 9999
                        Else
                            aggTrans(i, t) = a(3, 7) + a(5, 7) * (k - t)
                        End If
                    Else  'k <=t
                        aggTrans(i, t) = a(3, 7) + a(4, 7) * (t - k)
                    End If
                Next
                aggTrans(i, aggTRnColsOut + 1) = a(k, 4) 'supply col
                ktot = ktot + a(k, 4)
            End If
        Next

        'demands
        i = i + UB1
        aTRName(i) = "Demand"
        ktotdem = 0
        For t = 1 To nrows
            aggTrans(i, t) = a(t, 1) 'demands for the PD
            ktotdem = ktotdem + a(t, 1)
        Next
        If (booknumber = 5 And a(6, 7) > 0) Then
            ' The extra column's demand is total supply minus total demand, which balances the
            ' matrix; it goes negative if demand exceeds supply.
            aggTrans(i, aggTRnColsOut) = ktot - ktotdem 'bk 5 Shortage extraData col
        End If

        ' minmaxtog is saved and restored so that whatever aggSlvTrans does to it cannot change
        ' later reads of the setting.
        minmaxtogsave = minmaxtog
        aggSlvTrans()
        minmaxtog = minmaxtogsave

        'totals from the solution
        Dim rowKind, rowPd, numSupplyRows, numPds As Integer
        Dim rowSum As Object
        Dim ir, jc As Integer

        totalRegTime = 0
        totalOvertime = 0
        totalSub = 0
        totalHeld = 0
        totalShort = 0
        totalInventory = 0

        numPds = nrows
        numSupplyRows = numPds * numregdz
        ' rowKind follows the row layout: 0 for the initial-inventory row, then 1 to numregdz
        ' within each period, in the order regular, overtime, subcontract.
        rowKind = 1
        If a(8, 7) > 0 Then
            numSupplyRows = numPds * numregdz + 1
            rowKind = 0
        End If

        For ir = 1 To numSupplyRows
            rowSum = 0
            ' Only the demand-period columns are summed, so units sent to the extra column are not
            ' counted as production.
            For jc = 1 To numPds
                If xtrans(ir, jc) > 0 Then
                    rowSum = rowSum + xtrans(ir, jc)
                End If
            Next
            If rowKind = 0 Then
                totalInventory = rowSum
            End If
            If rowKind = 1 Then
                totalRegTime = totalRegTime + rowSum
            End If
            ' Kind 2 is subcontracting when overtime is unused, because the subcontract rows then
            ' come right after regular time.
            If rowKind = 2 Then
                If coltwoUsed Then
                    totalOvertime = totalOvertime + rowSum
                Else
                    totalSub = totalSub + rowSum
                End If
            End If
            If rowKind = 3 Then
                totalSub = totalSub + rowSum
            End If
            If rowKind < numregdz Then
                rowKind = rowKind + 1
            Else
                rowKind = 1
            End If
        Next

        ' Idle regular time is regular capacity minus the regular-time units shipped to demand
        ' periods.
        totalRTIdle = ktot2 - totalRegTime

        'units short and units held, weighted by number of periods
        totalShort = 0
        totalHeld = 0
        ' Each shipment is weighted by how many periods it is early or late. rowPd maps a row to
        ' its period: with inventory and numregdz=2, rows 2 and 3 map to period 1 and rows 4 and 5
        ' to period 2; the inventory row counts as period 1.
        For ir = 1 To 1 + numPds * numregdz
            If ir = 1 Then
                rowPd = 1
            ElseIf a(8, 7) > 0 Then
                rowPd = 1 + (ir - 2) \ numregdz
            Else
                rowPd = 1 + (ir - 1) \ numregdz
            End If
            For jc = 1 To numPds
                If xtrans(ir, jc) > 0 Then
                    ' Shipping to an earlier period adds to the shortage total and shipping to a
                    ' later period adds to the held total, each times the gap in periods;
                    ' same-period units add to neither.
                    If jc < rowPd Then
                        totalShort = totalShort + xtrans(ir, jc) * (rowPd - jc)
                    ElseIf jc > rowPd Then
                        totalHeld = totalHeld + xtrans(ir, jc) * (jc - rowPd)
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Computes the non-transportation plan into aggans, with rows 1 to nrows for periods, nrows+1
    ''' for totals and nrows+2 for costs, then fills the output grid.
    ''' </summary>
    Sub slvAggOut()

        Dim rash As Single
        Dim deminum As Single
        Dim ic, iro, j, jco, r, c, s As Integer
        Dim newvar As Single

        Dim rFc, rFc2 As Single

        'Set up array ans for output
        ReDim aggans(nrows + 2, 11)

        If submodel = 2 Then
            AggSetUpTrans()
            Exit Sub
        End If

        If (submodel = 1 And method = 7) Then
            AggSetUpTrans()
            Exit Sub
        End If


        Dim avgdm, dblRowQty, [rem] As Single
        Dim regoverMax, subconMax As Integer
        Dim iicol As Integer


        'Set parameters
        Dim n2 As Integer   'cost row
        Dim trow1 As Integer

        ' Row nrows+1 of a and yrname is overwritten with column totals for demand and the three
        ' capacities, so any earlier contents of that row are lost.
        iro = nrows + 1
        yrname(iro) = "Total(units)"

        For c = 1 To 4
            a(iro, c) = 0
            For r = 1 To nrows
                a(iro, c) += a(r, c)
            Next
        Next
        gross_demand = a(iro, 1)
        ' Net demand subtracts initial inventory and can be negative.
        net_demand = gross_demand - a(8, 7)

        ' regoverMax and subconMax are always the pair 1 and 2 in some order: 2 and 1 when
        ' overtime costs more than subcontracting, otherwise 1 and 2.
        regoverMax = 1
        If a(2, 7) > a(3, 7) Then regoverMax = 2
        subconMax = 3 - regoverMax

        ' Row 0, column 8 holds initial inventory as the ending inventory of period 0, which
        ' methods 3 and 5 read for period 1.
        aggans(0, 8) = a(8, 7)

        jco = nrows + 1
        trow1 = jco + 1

        Select Case method

            Case 1, 2

                If method = 1 Then
                    deminum = gross_demand
                Else
                    deminum = net_demand
                End If

                ' Level plan: each period gets the integer average, and the remainder goes one
                ' unit each to the earliest periods; 1000 units over 6 periods gives avgdm 166 and
                ' remainder 4, so periods 1 to 4 get 167 and periods 5 and 6 get 166.
                avgdm = Int(deminum / nrows)
                rash = avgdm * nrows
                [rem] = deminum - rash
                ' When net demand is negative the plan falls to zero in every period.
                If avgdm < 0 Then
                    avgdm = 0
                    [rem] = 0
                End If
                For ic = 1 To nrows
                    dblRowQty = avgdm
                    If ic <= [rem] Then dblRowQty = dblRowQty + 1
                    aggFillRow(ic, regoverMax, subconMax, jco, trow1, dblRowQty, 1)
                Next ic

            Case 3, 4

                If method = 4 Then
                    ' Method 4 lags demand by one period, using a(9,7) for period 1.
                    rFc = a(9, 7)
                    ic = 1
                    aggFillRow(ic, regoverMax, subconMax, jco, trow1, rFc, 1)


                    For ic = 2 To nrows
                        rFc = a(ic - 1, 1)
                        aggFillRow(ic, regoverMax, subconMax, jco, trow1, rFc, 1)
                    Next ic


                Else
                    For ic = 1 To nrows
                        ' Chase plan: produce period demand less the previous period's ending
                        ' inventory, never below zero. This depends on aggFillRow having written
                        ' aggans(ic-1,8) on the previous pass.
                        rFc = a(ic, 1) - aggans(ic - 1, 8)  'demand - init inv
                        If rFc < 0 Then rFc = 0
                        aggFillRow(ic, regoverMax, subconMax, jco, trow1, rFc, 1)

                    Next ic
                End If

            Case 5
                ' Method 5 never plans below period 1's regular capacity a(1,2); when minmaxtog is
                ' 1 it also adds back the previous period's column 9 amount.
                rFc2 = a(1, 2)
                For ic = 1 To nrows
                    rFc = a(ic, 1) - aggans(ic - 1, 8)   'demand minus inv
                    If minmaxtog = 1 Then
                        rFc = rFc + aggans(ic - 1, 9)  'add back min qty  
                    End If
                    If rFc < rFc2 Then rFc = rFc2

                    aggFillRow(ic, regoverMax, subconMax, jco, trow1, rFc, 1)

                Next ic

            Case 6

                For ic = 1 To nrows

                    ' Method 6 takes the user's own regular, overtime and subcontract quantities
                    ' as the plan (columns 5 to 7) and calls aggFillRow in mode 2 instead of mode
                    ' 1.
                    For j = 2 To 4
                        aggans(ic, j + 3) = a(ic, j)
                    Next j

                    aggFillRow(ic, regoverMax, subconMax, jco, trow1, rFc, 2)


                Next ic
                rFc2 = 1

        End Select

        ' Input columns 1 to 4 are copied into aggans for every method after the plan is filled.
        For ic = 1 To nrows

            'Fill in row data
            For j = 1 To 4
                aggans(ic, j) = a(ic, j)
            Next j

        Next ic


        ' Row nrows+1 sums each result column over the periods.
        For j = 5 To 11
            newvar = 0
            For ic = 1 To nrows
                newvar += aggans(ic, j)
            Next ic
            aggans(nrows + 1, j) = newvar
        Next

        ' Row nrows+2 prices each total at its unit cost in a(1..7,7), and totalcost adds these
        ' seven subtotals.
        n2 = nrows + 2
        aggans(n2, 5) = aggans(iro, 5) * a(1, 7)
        aggans(n2, 6) = aggans(iro, 6) * a(2, 7)
        aggans(n2, 7) = aggans(iro, 7) * a(3, 7)
        aggans(n2, 8) = aggans(iro, 8) * a(4, 7)
        aggans(n2, 9) = aggans(iro, 9) * a(5, 7)
        aggans(n2, 10) = aggans(iro, 10) * a(6, 7)
        aggans(n2, 11) = aggans(iro, 11) * a(7, 7)

        totalcost = 0
        For j = 5 To 11

            totalcost += aggans(n2, j)

        Next


        Dim spt2 As DataGridView
        spt2 = output1.Problem
        ' The grid has a label column 0, eleven data columns and nrows+5 rows: initial inventory,
        ' periods, totals, unit costs, subtotals and total cost.
        ssCreate(spt2, nrows + 5, 12)

        'hide columns whose total is 0
        iicol = 11
        ' Capacity columns and result columns whose totals are zero are hidden, and iicol counts
        ' the data columns still visible.
        For c = 3 To 4

            If a(iro, c) = 0 Then
                spt2.Columns(c).Visible = False
                iicol -= 1
            End If

        Next c
        For c = 5 To 11

            If aggans(iro, c) = 0 Then
                spt2.Columns(c).Visible = False
                iicol -= 1
            End If

        Next c

        rash = 1

        ' Column widths shrink to fit about eight columns; with all 11 visible the scale is 8/11.
        If iicol > 8 Then
            rash = 8 / iicol
        End If
        ssSetGridSizes(spt2, rash, 0, 0)

        output1.lblTitle.Text = yptitle

        For c = 5 To 11

            ssColumnforeColor(spt2, c, solClranswer)

        Next c
        ssAllowInput(spt2, 0)

        For c = 1 To 4

            spt2.Columns(c).Name = ycname(c)

        Next

        spt2.Columns(5).Name = "Regular time production"
        spt2.Columns(6).Name = "Overtime production"
        spt2.Columns(7).Name = "Subcontracting"
        spt2.Columns(8).Name = "Inventory (end PD)"
        spt2.Columns(9).Name = "Shortage (end PD)"
        spt2.Columns(10).Name = "Units increase"
        spt2.Columns(11).Name = "Units decrease"


        spt2.Visible = True

        Dim tmpc1 As Int64
        For s = 0 To spt2.RowCount - 1

            c = s

            ' Rows past the periods are coloured: the totals row uses solClranswer2, the unit-cost
            ' row uses 0, and the subtotal and total rows use solClranswer.
            If c > nrows Then

                tmpc1 = solClranswer
                If c < (nrows + 3) Then
                    tmpc1 = solClranswer2
                End If
                If c = (nrows + 2) Then
                    tmpc1 = 0
                End If

                For r = 0 To spt2.ColumnCount - 1
                    ssRowCellForeColor(spt2, s, r, tmpc1)
                Next

            End If

            Select Case c

                Case 0
                    spt2.Item(0, s).Value = "Initial Inventory"
                    spt2.Item(8, s).Value = hFrmt(a(8, 7))

                    ssRowCellForeColor(spt2, s, 8, 0) 'black, not Blue - a hard coded input 
                    If ((method = 3) Or (method = 4)) Then
                        spt2.Item(0, s).Value = "Initial Inventory = " + hFrmt(a(8, 7))
                    End If

                ' This case covers the period rows and the totals row together.
                Case 1 To nrows + 1
                    spt2.Item(0, s).Value = yrname(c)
                    For j = 1 To 4

                        spt2.Item(j, s).Value = hFrmt(a(c, j))

                    Next j

                    ' Without regular-time capacity, column 2 shows "unlimited" in period 1 and is
                    ' blank in every other row, including the totals row.
                    If (noRegTimeCapacity) Then
                        If (c = 1) Then
                            spt2.Item(2, s).Value = "unlimited"
                        Else
                            spt2.Item(2, s).Value = ""
                        End If
                    End If


                    For j = 5 To 11
                        spt2.Item(j, s).Value = hFrmt(aggans(c, j))
                    Next j

                ' The unit-cost row labels each result column with its price, matching the
                ' multipliers used for the subtotals.
                Case (nrows + 2)  ' unit costs
                    spt2.Item(5, s).Value = "@$" + hFrmt(a(1, 7)) + " /unit"
                    spt2.Item(6, s).Value = "@$" + hFrmt(a(2, 7)) + " /unit"
                    spt2.Item(7, s).Value = "@$" + hFrmt(a(3, 7)) + " /unit"
                    spt2.Item(8, s).Value = "@$" + hFrmt(a(4, 7)) + " /unit"
                    spt2.Item(9, s).Value = "@$" + hFrmt(a(5, 7)) + " /unit"
                    spt2.Item(10, s).Value = "@$" + hFrmt(a(6, 7)) + " /unit"
                    spt2.Item(11, s).Value = "@$" + hFrmt(a(7, 7)) + " /unit"

                Case nrows + 3
                    spt2.Item(0, s).Value = "Subtotal Costs"
                    For j = 5 To 11

                        ssRowCellForeColor(spt2, s, j, solClranswer)
                        spt2.Item(j, s).Value = "$" + hFrmt(aggans(nrows + 2, j))

                    Next j

                ' The grand total is shown in column 1, not under the cost columns.
                Case nrows + 4
                    spt2.Item(0, s).Value = "Total Cost"
                    spt2.Item(1, s).Value = "$" + hFrmt(totalcost)

            End Select

        Next s
    End Sub



End Module
