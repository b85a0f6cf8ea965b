' Solves whichever inventory submodel DrawDeclIOV5.submodel selects and writes the answer into the
' output1 grid. Submodels 1–5 share the EOQ-style cost formulas: 2 and 4 add a production rate, 3
' and 4 a shortage cost, and 5 a table of price breaks. Submodel 6 ranks items for ABC, 7 and 8
' set safety stock from normal or discrete demand, 9 sizes kanbans, and 10 and 11 do marginal
' analysis. Each section first stores its results in shared ABPOMQM5 fields, and for some
' submodels back into DrawDeclIOV5.a, then builds the grid. Every path ends at Done, whose single
' row loop branches by submodel to fill the cells, so the computing section must always run before
' that loop reads its fields.
Option Strict Off
Option Explicit On
Imports System.math
Partial Module solvePOM
    ''' <summary>
    ''' Reads inputs from DrawDeclIOV5.a(row, col) and the cost fields dem, s, h, unitprice and g,
    ''' which must already be set in ABPOMQM5. Writes both the shared result fields and the cells of
    ''' ABPOMQM5.output1.Problem.
    ''' </summary>
    Public Sub slvInvOut()
        Dim discB, bestUnit, prodRate, gridSize, costhold, costshort As Single
        Dim jj, kk As Object
        Dim bestB, totcost, bestQ As Single
        Dim firstCat As Integer
        Dim totcostxx, tcn, totcostunits As Single
        Dim demVals() As Object
        Dim itemp(,) As Object
        Dim emes As String
        Dim besthgValue As Single
        Dim stdev As Object
        Dim i, sortCol, nKanRows, outCols As Integer
        Dim npts, leadtime As Object
        Dim f5 As Single
        ' Every section sizes and fills this same grid. The Done loop takes its row count from
        ' whatever ssCreate last built.
        Dim grid As DataGridView = ABPOMQM5.output1.Problem
        ' Cleared on each run so that only submodel 1 leaves a nonzero value. It is shown only in
        ' output row 11, which exists only when the grid has 11 rows.
        ABPOMQM5.reorderPoint = 0
        Dim probVals() As Object
        Dim cmq, caa As Single
        Dim estimatedsold, ymean As Object
        Dim serviceLevel, temp8 As Single
        Dim temp11, rp As Object
        Dim pp As Single
        Dim ctemp As String
        Dim costsetup As Single
        Dim tempz, fi, fa As Single
        Dim temp99, tempdd As Object
        Dim c1, dzlittle, relp As Object
        Dim qtext As String
        Dim dr As Integer
        Dim alerse As Object
        Dim j, k As Integer
        Dim bestSS As Object

        ' Submodel 6 falls past this block to ABC; 7–9 and 10 and above jump to their sections.
        ' The 10-with-Eldavex test must precede the ≥ 10 jump, since that case leaves without the
        ' output loop.
        If DrawDeclIOV5.submodel = 6 Then
            'ABC analysis is done below
        Else
            If DrawDeclIOV5.submodel = 7 Then
                GoTo Normal
            End If
            If DrawDeclIOV5.submodel = 8 Then
                GoTo Stock
            End If
            If DrawDeclIOV5.submodel = 9 Then
                GoTo Kanban
            End If
            If DrawDeclIOV5.submodel = 10 And DrawDeclIOV5.Eldavex Then
                KRMslvDecOutSinglePeriodInventory()
                Exit Sub
            End If
            If DrawDeclIOV5.submodel >= 10 Then
                GoTo Marginal
            End If
            ' Submodels 2 and 4 take a production rate from row 4. Days per year is either entered
            ' in row 5 or derived as annual demand over the daily rate in row 6. For example,
            ' demand 1000 at 4 per day gives 250 days. When row 5 is filled in, dlittle keeps
            ' whatever value ABPOMQM5 already held.
            If DrawDeclIOV5.submodel = 2 Or DrawDeclIOV5.submodel = 4 Then
                prodRate = DrawDeclIOV5.a(4, 1)
                'd(row,col)
                If DrawDeclIOV5.a(5, 1) = 0 Then
                    ABPOMQM5.dlittle = DrawDeclIOV5.a(6, 1)
                    'dlittle = days_per_day
                    ABPOMQM5.days_per_year = DrawDeclIOV5.a(1, 1) / DrawDeclIOV5.a(6, 1)
                    'days_per_year = demand / dlittle
                Else
                    ABPOMQM5.days_per_year = DrawDeclIOV5.a(5, 1)
                End If
            Else
                ' A production rate of zero tells every later formula to use the instant-receipt
                ' form, because each one tests prodRate > 0.
                prodRate = 0
            End If
            ' For submodel 1 with minmaxtog 2, whichever of days per year and daily rate is
            ' entered fixes the other. Demand 1000 over 250 days gives a daily rate of 4, and a
            ' daily rate of 4 gives 250 days.
            If DrawDeclIOV5.submodel = 1 And DrawDeclIOV5.minmaxtog = 2 Then
                'Be careful to find out which one is missing 
                If DrawDeclIOV5.a(5, 1) = 0 Then
                    'if days/year blank then compute days/year
                    ABPOMQM5.dlittle = DrawDeclIOV5.a(6, 1)
                    'dlittle = days_per_day
                    ABPOMQM5.days_per_year = DrawDeclIOV5.a(1, 1) / DrawDeclIOV5.a(6, 1)
                    'days_per_year = demand / dlittle
                Else
                    ABPOMQM5.days_per_year = DrawDeclIOV5.a(5, 1)
                    'd(row,col)
                    ABPOMQM5.dlittle = DrawDeclIOV5.a(1, 1) / DrawDeclIOV5.a(5, 1)
                    'dlittle = days_per_day
                End If
            End If

            ' Submodels 1, 2 and 5 keep this at zero, so their cost formulas take the no-shortage
            ' branches. Submodel 3 reads the shortage cost from row 4. Submodel 4 reads it from
            ' row 7, because its row 4 holds the production rate.
            ABPOMQM5.ginvg = 0 'set to zero 
            If DrawDeclIOV5.submodel = 3 Then
                ABPOMQM5.ginvg = DrawDeclIOV5.a(4, 1)
                'd(row,col)
            End If
            If DrawDeclIOV5.submodel = 4 Then
                ABPOMQM5.ginvg = DrawDeclIOV5.a(7, 1)
            End If
            ' A backorder submodel with no shortage cost is only flagged here. Because ginvg stays
            ' 0, the formulas below fall back to the no-shortage form.
            If (DrawDeclIOV5.submodel = 3 Or DrawDeclIOV5.submodel = 4) And ABPOMQM5.ginvg = 0 Then
                ABPOMQM5.multiple_solutions = True
            End If

            ' Worked example of the basic case: D = 1000, S = 10 and H = 0.5 give sqrt(40000) =
            ' 200. A production rate of 8 against a daily use of 4 multiplies this by sqrt(2),
            ' giving about 282.8. A shortage cost G multiplies by sqrt((H+G)/G).
            ABPOMQM5.qstar = ABPOMQM5.sqr((2 * ABPOMQM5.dem * ABPOMQM5.s) / ABPOMQM5.h)
            'dem = demand rate
            'Q star   EOQ= square root of (2DS/H) * Sqrt((D/D-d)) * Sqrt((H+G)/G))
            If prodRate > 0 Then
                ABPOMQM5.qstar = ABPOMQM5.qstar * ABPOMQM5.sqr(prodRate / (prodRate - ABPOMQM5.dlittle))
            End If
            If ABPOMQM5.ginvg > 0 Then
                ABPOMQM5.qstar = ABPOMQM5.qstar * ABPOMQM5.sqr((ABPOMQM5.h + ABPOMQM5.ginvg) / ABPOMQM5.ginvg)
            End If
            ' Q* is zero when demand or setup cost is zero. The message goes into emes1 and
            ' execution carries on.
            If ABPOMQM5.qstar = 0 Then
                ABPOMQM5.emes1 = "Something is wrong - Q* is zero!!"
                emes = ""
            End If

            cmq = ABPOMQM5.qstar
            'cmq = costs min q
            ABPOMQM5.binvb = 0 'first set it to zero
            ' B = Q*·H/(H+G); for example Q* = 300, H = 1 and G = 2 give B = 100. With production,
            ' B is then scaled by (p − d)/p in the same way as the maximum inventory.
            If ABPOMQM5.ginvg > 0 Then
                ABPOMQM5.binvb = (ABPOMQM5.qstar * ABPOMQM5.h) / (ABPOMQM5.h + ABPOMQM5.ginvg)
            End If
            If prodRate > 0 Then
                ABPOMQM5.binvb = (ABPOMQM5.binvb * (prodRate - ABPOMQM5.dlittle)) / prodRate
            End If

            'compute these here
            costsetup = (ABPOMQM5.dem * ABPOMQM5.s) / cmq

            ' One of four cost forms is picked from whether prodRate and ginvg are positive.
            ' costshort is a fresh local, so it stays 0 in the two no-shortage branches. Basic
            ' example: Q = 200 and H = 0.5 give holding 50, and setup is 1000·10/200 = 50, so the
            ' two are equal at the EOQ.
            ABPOMQM5.shortcost = 0
            If prodRate = 0 And ABPOMQM5.ginvg = 0 Then
                costhold = (ABPOMQM5.h * cmq) / 2
            ElseIf prodRate > 0 And ABPOMQM5.ginvg = 0 Then
                'there is no shortage here but there is holding (i-d)
                costhold = (ABPOMQM5.h * cmq * (prodRate - ABPOMQM5.dlittle)) / (2 * prodRate)
            ElseIf prodRate = 0 And ABPOMQM5.ginvg > 0 Then
                ' Holding is charged only on the (Q − B) units carried in stock. For Q = 300, B =
                ' 100, H = 1 and G = 2, holding is 40000/600 ≈ 66.67 and shortage is 2·10000/600 ≈
                ' 33.33.
                costhold = (ABPOMQM5.h * (cmq - ABPOMQM5.binvb) ^ 2) / (2 * cmq)
                costshort = (ABPOMQM5.ginvg * ABPOMQM5.binvb ^ 2) / (2 * cmq)
            ElseIf prodRate > 0 And ABPOMQM5.ginvg > 0 Then
                ' caa is the peak build-up Q(p − d)/p. It replaces Q in both backorder terms when
                ' production and shortages are combined.
                caa = (cmq * (prodRate - ABPOMQM5.dlittle)) / prodRate
                costhold = (ABPOMQM5.h * (caa - ABPOMQM5.binvb) ^ 2) / (2 * caa)
                costshort = (ABPOMQM5.ginvg * ABPOMQM5.binvb ^ 2) / (2 * caa)
            End If

            totcostxx = costsetup + costhold + costshort
            totcostunits = totcostxx + ABPOMQM5.dem * ABPOMQM5.unitprice

            ' These components are the values that the Done loop prints in output rows 5, 6 and 7.
            ABPOMQM5.setupcost = costsetup
            ABPOMQM5.holdcost = costhold
            ABPOMQM5.shortcost = costshort

            ' The reorder point is lead time (row 7) times daily demand plus the amount in row 8.
            ' Lead time 3 at 4 per day plus 10 gives 22.
            If DrawDeclIOV5.submodel = 1 Then
                ABPOMQM5.reorderPoint = DrawDeclIOV5.a(7, 1) * ABPOMQM5.dlittle + DrawDeclIOV5.a(8, 1)
            End If

            ABPOMQM5.unit = ABPOMQM5.unitprice * ABPOMQM5.dem
            ' besthg excludes the purchase cost, because row 9 adds unit back in at output time.
            ' For submodel 5 the loop below replaces both with the winning price row.
            ABPOMQM5.besthg = totcostxx 'total cost w/o adding in units
            totcost = ABPOMQM5.besthg + ABPOMQM5.unit 'add in the units; it does not change q unless discreprices

            ' Peak stock is Q* less the backorder B, reduced by (p − d)/p when units are produced
            ' while being used. Average inventory is half of that.
            ABPOMQM5.xmaxinv = ABPOMQM5.qstar - ABPOMQM5.binvb
            If DrawDeclIOV5.submodel = 2 Or DrawDeclIOV5.submodel = 4 Then  'production computation
                ABPOMQM5.xmaxinv = (ABPOMQM5.xmaxinv * (prodRate - ABPOMQM5.dlittle)) / prodRate
                'consider a part of it
            End If

            ABPOMQM5.aveinv = ABPOMQM5.xmaxinv / 2
            'begin discrete pricing here

            If DrawDeclIOV5.submodel <> 5 Then

            Else

                ' Each price row i (from row 6) gets one inv_quant row i − 5 with six columns: raw
                ' Q*, the quantity costed, setup, holding, purchase and total. totcost starts very
                ' large so the first priced row always becomes the current best.
                ReDim ABPOMQM5.inv_quant(DrawDeclIOV5.nrows, 6)
                totcost = 1099511627776.0# 'something real big here  2^40
                bestQ = 0 'assure these
                bestB = 0
                ABPOMQM5.besthg = 1099511627776.0# 'place all to be sure

                ' At least one price row must carry a positive price. Otherwise the message is
                ' shown and control goes straight to Done without building an output grid.
                For i = 6 To DrawDeclIOV5.nrows
                    If DrawDeclIOV5.a(i, 3) > 0 Then
                        GoTo five
                    End If
                Next i
                ABPOMQM5.emes1 = "All prices are $0 - fix them"
                MsgBox(ABPOMQM5.emes1) 'have it show up somewhere
                GoTo Done
five:
                ' Every row starts with the sentinel, so rows later skipped through five1 keep it
                ' in all six columns.
                For i = 6 To DrawDeclIOV5.nrows 'reset all to give
                    ABPOMQM5.inv_quant(i - 5, 1) = -9876 'easy to data check
                    ABPOMQM5.inv_quant(i - 5, 2) = -9876 'easy to data check

                    ABPOMQM5.inv_quant(i - 5, 3) = -9876 'easy to data check

                    ABPOMQM5.inv_quant(i - 5, 4) = -9876 'easy to data check

                    ABPOMQM5.inv_quant(i - 5, 5) = -9876 'easy to data check

                    ABPOMQM5.inv_quant(i - 5, 6) = -9876 'easy to data check

                    ' Each range must end one unit before the next priced range starts; 1–999
                    ' followed by 1000–1999 passes. A failure only sets emes1, and the row is
                    ' still costed.
                    If i < DrawDeclIOV5.nrows And DrawDeclIOV5.a(i, 2) <> DrawDeclIOV5.a(i + 1, 1) - 1 And DrawDeclIOV5.a(i + 1, 3) > 0 Then
                        ABPOMQM5.emes1 = "Something is inconsistent with your price ranges"
                    End If

                    ' The price must not rise from one row to the next. The i < 8 term applies
                    ' this check to the first two rows even when their price is zero.
                    If i < DrawDeclIOV5.nrows And DrawDeclIOV5.a(i, 3) < DrawDeclIOV5.a(i + 1, 3) And (DrawDeclIOV5.a(i, 3) > 0 Or i < 8) Then
                        ABPOMQM5.emes1 = "Something is inconsistent with your price ranges"
                        emes = "Your prices are INCREASING!!!"
                    End If

                    ' A negative row 3 means holding is a percentage of price and is recomputed
                    ' for each price row. For example, −20 at price 5 gives h = 1, so cheaper rows
                    ' get a cheaper holding cost and a larger Q*.
                    ABPOMQM5.unitprice = DrawDeclIOV5.a(i, 3)
                    '    a(row,col)

                    If DrawDeclIOV5.a(3, 1) < 0 Then ABPOMQM5.h = ABPOMQM5.abs(DrawDeclIOV5.a(3, 1) * ABPOMQM5.unitprice / 100) 'h is in %age

                    ' Rows with a zero price are not candidates and keep their sentinel values.
                    If ABPOMQM5.unitprice = 0 Then
                        GoTo five1
                    End If
                    If ABPOMQM5.h = 0 Then
                        ABPOMQM5.emes1 = "Holding cost is percent of price"
                        emes = "but price is 0"
                    End If

                    ' ginvg was left at zero for submodel 5, so only the basic and production
                    ' factors can change Q* in this loop.
                    ABPOMQM5.qstar = ABPOMQM5.sqr((2 * ABPOMQM5.dem * ABPOMQM5.s) / ABPOMQM5.h)

                    If prodRate > 0 Then
                        ABPOMQM5.qstar = ABPOMQM5.qstar * ABPOMQM5.sqr(prodRate / (prodRate - ABPOMQM5.dlittle))
                    End If

                    If ABPOMQM5.ginvg > 0 Then
                        ABPOMQM5.qstar = ABPOMQM5.qstar * ABPOMQM5.sqr(ABPOMQM5.g / (ABPOMQM5.g + ABPOMQM5.h))
                    End If

                    If ABPOMQM5.qstar = 0 Then
                        ABPOMQM5.emes1 = "Something is wrong - Q* is zero!!"
                        emes = ""
                    End If

                    ' Column 1 records the unadjusted Q* even for a row that is skipped just
                    ' below.
                    ABPOMQM5.inv_quant(i - 5, 1) = ABPOMQM5.qstar

                    ' If Q* exceeds this range's upper limit, the row is passed over whenever a
                    ' later priced row exists. For the last priced row, the message is set and Q*
                    ' is costed as it stands.
                    If ABPOMQM5.qstar > DrawDeclIOV5.a(i, 2) Then
                        If i < DrawDeclIOV5.nrows And DrawDeclIOV5.a(i + 1, 3) > 0 Then
                            GoTo five1
                        Else
                            ABPOMQM5.emes1 = "Something is inconsistent with your price ranges"
                            emes = "Upper limit on last price range is less than Q*"
                        End If
                    End If
                    ABPOMQM5.inv_quant(i - 5, 1) = ABPOMQM5.qstar
                    'A possibility is Q* is between off quantities
                    If ABPOMQM5.qstar < DrawDeclIOV5.a(i, 1) Then
                        ABPOMQM5.qstar = DrawDeclIOV5.a(i, 1)
                        'there was a chance that q* is less than inv_quant but
                        'its cost is lowest - so they would want a quantity which is optimal
                    End If
                    ' All cost terms for this row use the adjusted quantity, so column 2 can
                    ' differ from column 1.
                    cmq = ABPOMQM5.qstar 'costs min q

                    ABPOMQM5.binvb = 0 'first set it to zero

                    If ABPOMQM5.ginvg > 0 Then
                        ABPOMQM5.binvb = (ABPOMQM5.qstar * ABPOMQM5.h) / (ABPOMQM5.h + ABPOMQM5.g)
                    End If

                    If prodRate > 0 Then
                        ABPOMQM5.binvb = (ABPOMQM5.binvb * (prodRate - ABPOMQM5.dlittle)) / prodRate

                    End If

                    costsetup = (ABPOMQM5.dem * ABPOMQM5.s) / cmq

                    ABPOMQM5.shortcost = 0
                    If prodRate = 0 And ABPOMQM5.ginvg = 0 Then
                        costhold = (ABPOMQM5.h * cmq) / 2
                    ElseIf prodRate > 0 And ABPOMQM5.ginvg = 0 Then
                        'there is no shortage here but there is holding (i-d)
                        costhold = (ABPOMQM5.h * cmq * (prodRate - ABPOMQM5.dlittle)) / (2 * prodRate)
                    ElseIf prodRate = 0 And ABPOMQM5.ginvg > 0 Then
                        costhold = (ABPOMQM5.h * (cmq - ABPOMQM5.binvb) ^ 2) / (2 * cmq)
                        costshort = (ABPOMQM5.ginvg * ABPOMQM5.binvb ^ 2) / (2 * cmq)
                    ElseIf prodRate > 0 And ABPOMQM5.ginvg > 0 Then
                        caa = (cmq * (prodRate - ABPOMQM5.dlittle)) / prodRate
                        costhold = (ABPOMQM5.h * (caa - ABPOMQM5.binvb) ^ 2) / (2 * caa)
                        costshort = (ABPOMQM5.ginvg * ABPOMQM5.binvb ^ 2) / (2 * caa)
                    End If

                    totcostxx = costsetup + costhold + costshort
                    totcostunits = totcostxx + ABPOMQM5.dem * ABPOMQM5.unitprice
                    ABPOMQM5.unitprice = DrawDeclIOV5.a(i, 3)
                    '   a(row,col)
                    'recall that unitprice must change

                    ABPOMQM5.unit = ABPOMQM5.unitprice * ABPOMQM5.dem

                    ' tcn is the row's full annual cost: ordering, holding and D times this row's
                    ' price. Columns 3–6 keep its parts for display.
                    tcn = totcostxx + ABPOMQM5.unit
                    ABPOMQM5.inv_quant(i - 5, 2) = cmq
                    ABPOMQM5.inv_quant(i - 5, 3) = costsetup
                    ABPOMQM5.inv_quant(i - 5, 4) = costhold
                    ABPOMQM5.inv_quant(i - 5, 5) = ABPOMQM5.unit
                    ABPOMQM5.inv_quant(i - 5, 6) = tcn

                    ' A strict comparison means that on a tie the earlier price row stays best.
                    ' All output fields are copied from the winner only.
                    If tcn < totcost Then 'if total cost of new is less than old
                        totcost = tcn 'switch everything
                        bestQ = ABPOMQM5.qstar
                        bestB = discB
                        bestUnit = ABPOMQM5.unit
                        ABPOMQM5.besthg = totcostxx

                        ABPOMQM5.xmaxinv = ABPOMQM5.qstar - ABPOMQM5.binvb
                        If DrawDeclIOV5.submodel = 2 Or DrawDeclIOV5.submodel = 4 Then  'production computation
                            ABPOMQM5.xmaxinv = (ABPOMQM5.xmaxinv * (prodRate - ABPOMQM5.dlittle)) / prodRate
                            'consider a part of it
                        End If

                        ABPOMQM5.aveinv = ABPOMQM5.xmaxinv / 2
                        ABPOMQM5.setupcost = costsetup
                        ABPOMQM5.holdcost = costhold
                        ABPOMQM5.shortcost = costshort
                    End If
five1:
                Next i 'transfer over those variables
                ' Copying the winner back is required because the Done loop prints qstar, binvb,
                ' unit and besthg, not inv_quant.
                ABPOMQM5.qstar = bestQ
                ABPOMQM5.binvb = bestB
                ABPOMQM5.unit = bestUnit
                besthgValue = ABPOMQM5.besthg
            End If

            ' The default layout has 8 result rows, with answers starting in column 3. Columns 0–1
            ' echo the inputs and column 2 is a spacer. The grid gets one row more than
            ' inv_numrowsout, so output rows run 1 to 9.
            ABPOMQM5.inv_numrowsout = 8
            ABPOMQM5.numstart = 3
            outCols = 5
            gridSize = 1.0#

            ' Two more rows make room for output row 11, the reorder point.
            If DrawDeclIOV5.submodel = 1 And DrawDeclIOV5.minmaxtog = 2 Then
                ABPOMQM5.inv_numrowsout = 10
            End If
            ' Submodel 5 needs as many rows as its price table, with at least 8. Answers move to
            ' column 5 because columns 1–3 carry From, To and Price.
            If DrawDeclIOV5.submodel = 5 Then
                ABPOMQM5.inv_numrowsout = DrawDeclIOV5.nrows - 1
                ' must read this carefully - total is nrows = 1
                ' first one should be heading - second one is quantity - 
                ' that leaves total nrows -2 but Q is sort of a header
                If ABPOMQM5.inv_numrowsout < 8 Then ABPOMQM5.inv_numrowsout = 8
                ABPOMQM5.numstart = 5
                outCols = 7
                gridSize = 0.8
            End If

            ' A positive value1 adds a comparison column costed at that quantity. ginvg is zero
            ' for submodels 1 and 2, so only the first two cost branches apply. For D = 1000, S =
            ' 10 and H = 0.5, Q = 100 gives setup 100 and holding 25, a total of 125 against 100
            ' at the EOQ.
            If DrawDeclIOV5.submodel <= 2 And DrawDeclIOV5.value1 > 0 Then
                ' Only do it for EOQ and if they enter something.
                outCols = outCols + 1
                cmq = DrawDeclIOV5.value1
                'compute these here
                costsetup = (ABPOMQM5.dem * ABPOMQM5.s) / cmq

                ABPOMQM5.shortcost = 0
                If prodRate = 0 And ABPOMQM5.ginvg = 0 Then
                    costhold = (ABPOMQM5.h * cmq) / 2
                ElseIf prodRate > 0 And ABPOMQM5.ginvg = 0 Then
                    'there is no shortage here but there is holding (i-d)
                    costhold = (ABPOMQM5.h * cmq * (prodRate - ABPOMQM5.dlittle)) / (2 * prodRate)
                ElseIf prodRate = 0 And ABPOMQM5.ginvg > 0 Then
                    costhold = (ABPOMQM5.h * (cmq - ABPOMQM5.binvb) ^ 2) / (2 * cmq)
                    costshort = (ABPOMQM5.ginvg * ABPOMQM5.binvb ^ 2) / (2 * cmq)
                ElseIf prodRate > 0 And ABPOMQM5.ginvg > 0 Then
                    caa = (cmq * (prodRate - ABPOMQM5.dlittle)) / prodRate
                    costhold = (ABPOMQM5.h * (caa - ABPOMQM5.binvb) ^ 2) / (2 * caa)
                    costshort = (ABPOMQM5.ginvg * ABPOMQM5.binvb ^ 2) / (2 * caa)
                End If

                totcostxx = costsetup + costhold + costshort
                totcostunits = totcostxx + ABPOMQM5.dem * ABPOMQM5.unitprice

                ABPOMQM5.setupcost2 = costsetup
                ABPOMQM5.holdcost2 = costhold

                temp8 = costshort
                tempz = ABPOMQM5.unitprice * ABPOMQM5.dem

                ABPOMQM5.totalcost2 = totcostxx
                totcost = ABPOMQM5.besthg + ABPOMQM5.unit 'add in the units; it does not change q unless discreprices

                ' With no backorder term, peak stock for the chosen quantity is the quantity
                ' itself, scaled for production. Average stock is half of it.
                ABPOMQM5.xmaxinv2 = cmq
                If DrawDeclIOV5.submodel = 2 Or DrawDeclIOV5.submodel = 4 Then  'production computation
                    ABPOMQM5.xmaxinv2 = (ABPOMQM5.xmaxinv2 * (prodRate - ABPOMQM5.dlittle)) / prodRate
                    'consider a part of it
                End If

                ABPOMQM5.aveinv2 = ABPOMQM5.xmaxinv2 / 2

            End If

            ' Creates inv_numrowsout + 1 rows by outCols columns. Row dr of the Done loop shows
            ' output row dr + 1.
            ABPOMQM5.ssCreate(grid, ABPOMQM5.inv_numrowsout + 1, outCols)

            ' The column just before the answers is the spacer between the input echo and the
            ' results.
            ABPOMQM5.ssColumnBackColor(grid, ABPOMQM5.numstart - 1, 0)

            grid.Columns(0).Name = DrawDeclIOV5.ycname(0)
            grid.Columns(1).Name = DrawDeclIOV5.ycname(1)
            grid.Columns(ABPOMQM5.numstart).Name = DrawDeclIOV5.ycname(0)
            grid.Columns(ABPOMQM5.numstart + 1).Name = DrawDeclIOV5.ycname(1)
            ' With a comparison column, column numstart + 1 holds the EOQ results and numstart + 2
            ' holds the results for value1.
            If DrawDeclIOV5.submodel <= 2 And DrawDeclIOV5.value1 > 0 Then
                grid.Columns(ABPOMQM5.numstart + 1).Name = "Results using EOQ"
                grid.Columns(ABPOMQM5.numstart + 2).Name = "Results using" & Str(DrawDeclIOV5.value1)
            End If

            ABPOMQM5.ssSetGridSizes(grid, gridSize, 0.0#, 0)
            ABPOMQM5.ssAllowInput(grid, 0)

            ABPOMQM5.ssColumnforeColor(grid, ABPOMQM5.numstart, ABPOMQM5.solClranswer) 'make it fit
            ABPOMQM5.ssColumnforeColor(grid, ABPOMQM5.numstart + 1, ABPOMQM5.solClranswer) ' Another one
            ' Put out a title or not
            ABPOMQM5.output1.lblTitle.Text = DrawDeclIOV5.yptitle + " Solution"

            ' Halving the spacer and widening the label column both depend on the widths set by
            ' ssSetGridSizes just above.
            grid.Columns(ABPOMQM5.numstart - 1).Width = grid.Columns(1).Width / 2
            grid.Columns(ABPOMQM5.numstart).Width = grid.Columns(0).Width * 1.1 'make it fit

            ' routname is indexed by output row. Row 3 is relabelled in the Done loop when there
            ' is no shortage, and row 7 is replaced here for submodels 1 and 2.
            ABPOMQM5.routname(1) = "Optimal order quantity (Q*)"
            If DrawDeclIOV5.submodel = 2 Then
                ABPOMQM5.routname(1) = "Optimal production quantity (Q*)"
            End If
            ABPOMQM5.routname(2) = "Maximum Inventory Level (Imax)"
            ABPOMQM5.routname(3) = "Maximum Inventory Shortage (B)"
            ABPOMQM5.routname(4) = "Orders per period (N)"
            If DrawDeclIOV5.submodel = 2 Then ABPOMQM5.routname(4) = "Production runs per period (year)"
            ABPOMQM5.routname(5) = "Annual Setup cost"
            ABPOMQM5.routname(6) = "Annual Holding cost"
            ABPOMQM5.routname(7) = "Annual Shortage cost"
            If DrawDeclIOV5.submodel <= 2 Then ABPOMQM5.routname(7) = "Total Inventory (Holding + Setup) Cost"
            ABPOMQM5.routname(8) = "Unit costs (PD)"
            ABPOMQM5.routname(9) = "Total Cost (including units)"
            ABPOMQM5.capgraph = "Inventory graph"

            grid.Refresh()

            ' The jump is needed because the ABC code that follows sits outside the If and would
            ' otherwise run next.
            GoTo Done
        End If

        'ABC analysis
        ReDim ABPOMQM5.ainv(DrawDeclIOV5.nrows, 10), ABPOMQM5.category(DrawDeclIOV5.nrows)
        ' ainv has 10 columns. Inputs fill columns 1 and 2 (demand and price); columns 3 to 6 are
        ' derived below.
        For i = 1 To DrawDeclIOV5.nrows
            For j = 1 To DrawDeclIOV5.ncols
                ABPOMQM5.ainv(i, j) = DrawDeclIOV5.a(i, j)
            Next j
        Next i

        ' t takes the item names in row order, so the sort can move a name together with its row.
        ReDim itemp(DrawDeclIOV5.nrows, 2), ABPOMQM5.t(DrawDeclIOV5.nrows)
        For i = 1 To DrawDeclIOV5.nrows
            For j = 1 To 2
                itemp(i, j) = ABPOMQM5.ainv(i, j)
                ABPOMQM5.t(i) = DrawDeclIOV5.yrname(i)
            Next j
        Next i

        For i = 1 To DrawDeclIOV5.nrows
            For j = 1 To 2
                ABPOMQM5.ainv(i, j) = itemp(i, j)
            Next j
        Next i

        ABPOMQM5.totdol = 0
        ABPOMQM5.totvol = 0
        ' Column 3 is the dollar volume, for example 100 units × 5 = 500. The totals become the
        ' denominators of the shares below and appear in the TOTAL row.
        For i = 1 To DrawDeclIOV5.nrows
            ABPOMQM5.ainv(i, 3) = ABPOMQM5.ainv(i, 1) * ABPOMQM5.ainv(i, 2)
            ABPOMQM5.totdol = ABPOMQM5.totdol + ABPOMQM5.ainv(i, 3)
            ABPOMQM5.totvol = ABPOMQM5.totvol + ABPOMQM5.ainv(i, 1)
        Next i

        ' sort according to dollar volume

        sortCol = 3
        ' An exchange sort puts dollar volume in descending order. Only columns 1–3 and the names
        ' move, because the shares are computed afterwards from the sorted order.
        For i = 1 To DrawDeclIOV5.nrows - 1
            For k = i + 1 To DrawDeclIOV5.nrows
                If ABPOMQM5.ainv(i, sortCol) < ABPOMQM5.ainv(k, sortCol) Then
                    For j = 1 To 3
                        pp = ABPOMQM5.ainv(i, j)
                        ABPOMQM5.ainv(i, j) = ABPOMQM5.ainv(k, j)
                        ABPOMQM5.ainv(k, j) = pp
                        ctemp = ABPOMQM5.t(i)
                        ABPOMQM5.t(i) = ABPOMQM5.t(k)
                        ABPOMQM5.t(k) = ctemp
                    Next j

                End If

            Next k
        Next i

        ' Row 0 seeds the running sum so that row 1's cumulative share can read row i − 1. Volumes
        ' 500, 300 and 200 give cumulative shares 0.5, 0.8 and 1.0.
        ABPOMQM5.ainv(0, 6) = 0
        For i = 1 To DrawDeclIOV5.nrows
            ABPOMQM5.ainv(i, 4) = ABPOMQM5.ainv(i, 1) / ABPOMQM5.totvol
            ABPOMQM5.ainv(i, 5) = ABPOMQM5.ainv(i, 3) / ABPOMQM5.totdol
            ABPOMQM5.ainv(i, 6) = ABPOMQM5.ainv(i - 1, 6) + ABPOMQM5.ainv(i, 5)
        Next i

        'loop over each row and find out how many are in each category

        If DrawDeclIOV5.Eldavex Then
            ' The Eldavex rule ranks by item position, not by dollars: item i sits at i/n × 100
            ' percent and is A up to value1, B up to value1 + value2, and C beyond. With 10 items,
            ' value1 20 and value2 30, items 1–2 are A, 3–5 are B and 6–10 are C.
            firstCat = 1 'always start with one
            ABPOMQM5.category(1) = firstCat
            fa = DrawDeclIOV5.nrows
            For i = 1 To DrawDeclIOV5.nrows
                fi = i
                f5 = fi / fa * 100
                If f5 > DrawDeclIOV5.value1 + DrawDeclIOV5.value2 Then
                    ABPOMQM5.category(i) = 3
                ElseIf f5 > DrawDeclIOV5.value1 Then
                    ABPOMQM5.category(i) = 2
                Else
                    ABPOMQM5.category(i) = 1
                End If
            Next i
        Else
            ' Each item's class follows from the previous item's class and the cumulative share up
            ' to that previous item, and the first item is always A. With value1 50, value2 30 and
            ' cumulative shares 0.5, 0.8 and 1.0, item 2 is A because 0.5 ≤ 0.5, and item 3 is B.
            ' The class can therefore rise by at most one step per item.
            firstCat = 1 'always start with one
            ABPOMQM5.category(1) = firstCat
            fa = DrawDeclIOV5.nrows
            For i = 2 To DrawDeclIOV5.nrows
                Select Case ABPOMQM5.category(i - 1)
                    Case 1
                        If ABPOMQM5.ainv(i - 1, 6) <= DrawDeclIOV5.value1 / 100 Then
                            ABPOMQM5.category(i) = 1
                        Else
                            ABPOMQM5.category(i) = 2
                        End If
                    Case 2
                        If ABPOMQM5.ainv(i - 1, 6) <= (DrawDeclIOV5.value1 + DrawDeclIOV5.value2) / 100 Then
                            ABPOMQM5.category(i) = 2
                        Else
                            ABPOMQM5.category(i) = 3
                        End If
                    Case 3

                        ABPOMQM5.category(i) = 3
                    Case Else

                End Select

            Next i
        End If
        ' One extra row beyond the items holds the TOTAL line.
        ABPOMQM5.ssCreate(grid, DrawDeclIOV5.nrows + 1, 8)
        For i = 3 To 7
            ABPOMQM5.ssColumnforeColor(grid, i, ABPOMQM5.solClranswer)
        Next i

        DrawDeclIOV5.ycname(0) = "Item name" 'assures that ycname(1) can be overwritten later
        DrawDeclIOV5.ycname(1) = "Demand"
        DrawDeclIOV5.ycname(2) = "Price"
        DrawDeclIOV5.ycname(3) = "Dollar Volume"
        DrawDeclIOV5.ycname(4) = "Percent of Units"
        ' Column 4, the unit share, is still written in the Done loop but stays hidden.
        grid.Columns(4).Visible = False

        DrawDeclIOV5.ycname(5) = "Percent of $-Vol"
        DrawDeclIOV5.ycname(6) = "Cumultv $-vol %"
        DrawDeclIOV5.ycname(7) = "Category"

        For i = 0 To 7
            grid.Columns(i).Name = DrawDeclIOV5.ycname(i)
        Next i

        ABPOMQM5.ssSetGridSizes(grid, 0.9, 1.5, 0)
        ABPOMQM5.ssAllowInput(grid, 0)

        ' lock in category
        ABPOMQM5.ssColumnforeColor(grid, 4, ABPOMQM5.solClranswer)
        grid.Refresh()

        DrawDeclIOV5.ycname(1) = "Demand"
        DrawDeclIOV5.ycname(2) = "Price"
        GoTo Done
Normal:
        'model 7 - safety stock with normally distributed demand

        ABPOMQM5.qstar = 1 'just to keep from an error
        ' Row 3 is the service level, turned into a z value. Rows 1 and 2 are the mean and
        ' standard deviation of daily demand. Rows 4 and 5 are the lead time and its standard
        ' deviation.
        serviceLevel = DrawDeclIOV5.a(3, 1)
        ABPOMQM5.invZval = INVnormaldist(serviceLevel)
        ' The forced lead time is written back into the input array, so it is also what the grid
        ' echoes for row 4.
        If DrawDeclIOV5.a(4, 1) = 0 And DrawDeclIOV5.a(5, 1) = 0 Then
            DrawDeclIOV5.a(4, 1) = 1 'lead time is 1
            MsgBox("We have set the lead time to 1 for computational purposed. It can not be 0")
        End If
        ABPOMQM5.invEDDL = DrawDeclIOV5.a(1, 1) * DrawDeclIOV5.a(4, 1)
        ABPOMQM5.invSS = ABPOMQM5.invZval * DrawDeclIOV5.a(2, 1) * ABPOMQM5.sqr(DrawDeclIOV5.a(4, 1))
        ' The combined form z·sqrt(σd²·L + d²·σL²) replaces the value just computed. It reduces to
        ' that value when row 5 is zero. For z = 1.65, σd = 5, L = 4, d = 20 and σL = 0, safety
        ' stock is 16.5 and the reorder point is 80 + 16.5.
        ABPOMQM5.invSS = ABPOMQM5.invZval * ABPOMQM5.sqr(
            DrawDeclIOV5.a(2, 1) * DrawDeclIOV5.a(2, 1) * DrawDeclIOV5.a(4, 1) + DrawDeclIOV5.a(1, 1) * DrawDeclIOV5.a(1, 1) * DrawDeclIOV5.a(5, 1) * DrawDeclIOV5.a(5, 1))
        ABPOMQM5.invROP = ABPOMQM5.invEDDL + ABPOMQM5.invSS

        ' Only a one-period lead time with no variation drops the fifth row. Otherwise row 5 is
        ' added so the lead-time deviation input is echoed.
        If DrawDeclIOV5.a(4, 1) = 1 And DrawDeclIOV5.a(5, 1) = 0 Then
            ABPOMQM5.ssCreate(grid, 4, 5)
            ABPOMQM5.routname(1) = "Z value"
            ABPOMQM5.routname(2) = "Expected demand during lead time"
            ABPOMQM5.routname(3) = "Safety Stock"
            ABPOMQM5.routname(4) = "Reorder point"
        Else
            ABPOMQM5.ssCreate(grid, 5, 5)
            ABPOMQM5.routname(1) = "Z value"
            ABPOMQM5.routname(2) = "Expected demand during lead time"
            ABPOMQM5.routname(3) = "Safety Stock"
            ABPOMQM5.routname(4) = "Reorder point"
        End If
        grid.Columns(0).Name = DrawDeclIOV5.ycname(1)
        grid.Columns(3).Name = DrawDeclIOV5.ycname(0)
        grid.Columns(4).Name = DrawDeclIOV5.ycname(1)

        ABPOMQM5.ssSetGridSizes(grid, gridSize, 0.0#, 0)

        ABPOMQM5.ssAllowInput(grid, 0)
        grid.Columns(3).Width = grid.Columns(0).Width * 1.1 'make it fit

        ABPOMQM5.ssColumnforeColor(grid, 3, ABPOMQM5.solClranswer)
        ABPOMQM5.ssColumnforeColor(grid, 4, ABPOMQM5.solClranswer)
        ABPOMQM5.output1.lblTitle.Text = DrawDeclIOV5.yptitle + " Solution"
        grid.Columns(2).Width = grid.Columns(1).Width / 2
        ABPOMQM5.ssColumnBackColor(grid, 2, 0)
        GoTo Done
Stock:
        'model 8 - safety stock from a discrete demand distribution

        ymean = DrawDeclIOV5.a(1, 1)
        'a(row,col)
        stdev = DrawDeclIOV5.a(2, 1)

        'a(row,col)
        rp = DrawDeclIOV5.a(3, 1)
        'a(row,col)
        leadtime = DrawDeclIOV5.a(4, 1)

        ' estimatedsold is row 3 times row 4. The stockout term charges it per expected unit
        ' short. Demand levels and their probabilities start at row 7, columns 1 and 2.
        estimatedsold = DrawDeclIOV5.a(3, 1) * leadtime
        npts = (DrawDeclIOV5.nrows - 6)

        ReDim demVals(npts), probVals(npts)
        For i = 1 To npts
            demVals(i) = DrawDeclIOV5.a(i + 6, 1)
            probVals(i) = DrawDeclIOV5.a(i + 6, 2)
        Next i

        ' Under book 3 the baseline is the first listed demand level. Otherwise it is the mean in
        ' row 1.
        If DrawDeclIOV5.booknumber = 3 Then
            ymean = demVals(1)
        End If

        ReDim ABPOMQM5.invSSoutput(npts, 4)
        ABPOMQM5.invSScount = 0 'assure = 0
        ' Each demand level at or above the baseline is a candidate. Outside book 3, holding is
        ' the extra stock times row 2, and stockout sums probability × units short ×
        ' estimatedsold. With a baseline of 50, levels 50/60/70 with probabilities .5/.3/.2, row 2
        ' = 2 and estimatedsold 10, the totals are 70, 40 and 40.
        For i = 1 To npts
            temp11 = demVals(i) - ymean
            If temp11 >= 0 Then
                ABPOMQM5.invSScount = ABPOMQM5.invSScount + 1
                If DrawDeclIOV5.booknumber <> 3 Then
                    ABPOMQM5.invSSoutput(ABPOMQM5.invSScount, 1) = temp11
                Else
                    ABPOMQM5.invSSoutput(ABPOMQM5.invSScount, 1) = temp11 + ymean
                End If

                ABPOMQM5.invSSoutput(ABPOMQM5.invSScount, 2) = temp11 * stdev
                tempdd = 0
                temp99 = 0
                ' Under book 3 holding is the expected leftover: probability × (reorder point −
                ' demand) × row 2, summed over demands below the candidate.
                If DrawDeclIOV5.booknumber = 3 Then
                    For jj = 1 To npts
                        If demVals(jj) > ymean + temp11 Then
                            tempdd = tempdd + probVals(jj) * (demVals(jj) - (ymean + temp11)) * estimatedsold

                        ElseIf demVals(jj) < ymean + temp11 Then
                            temp99 = temp99 + probVals(jj) * (demVals(jj) - (ymean + temp11)) * stdev * (-1)
                        End If
                    Next jj
                Else
                    temp99 = temp11 * stdev
                    For kk = 1 To npts
                        If demVals(kk) > ymean + temp11 Then
                            tempdd = tempdd + probVals(kk) * (demVals(kk) - (ymean + temp11)) * estimatedsold
                        End If
                    Next kk
                End If
                ABPOMQM5.invSSoutput(ABPOMQM5.invSScount, 3) = tempdd
                ABPOMQM5.invSSoutput(ABPOMQM5.invSScount, 2) = temp99
                ABPOMQM5.invSSoutput(ABPOMQM5.invSScount, 4) = temp99 + ABPOMQM5.invSSoutput(ABPOMQM5.invSScount, 3)
            End If
        Next i

        ' The strict comparison keeps the first minimum, so in the example above a safety stock of
        ' 10 beats 20 at the same cost of 40.
        ABPOMQM5.invSSoptimal = 0
        ABPOMQM5.invSSoptimalCost = 1.0E+32
        For i = 1 To ABPOMQM5.invSScount
            If ABPOMQM5.invSSoutput(i, 4) < ABPOMQM5.invSSoptimalCost Then
                ABPOMQM5.invSSoptimal = ABPOMQM5.invSSoutput(i, 1)
                ABPOMQM5.invSSoptimalCost = ABPOMQM5.invSSoutput(i, 4)
            End If
        Next i

        ' Rows 1 to invSScount hold the table, the next row stays blank, and the last four hold
        ' the summary lines written in stock1.
        ABPOMQM5.ssCreate(grid, ABPOMQM5.invSScount + 5, 4)

        If DrawDeclIOV5.booknumber <> 3 Then
            grid.Columns(0).Name = "Safety stock"
            grid.Columns(1).Name = "Additional Holding cost"
            grid.Columns(2).Name = "Stockout cost"
            grid.Columns(3).Name = "Total cost"
        Else
            grid.Columns(0).Name = "Reorder Point"
            grid.Columns(1).Name = "Expected Holding cost"
            grid.Columns(2).Name = "Expected Stockout cost"
            grid.Columns(3).Name = "EMV (Total)"

        End If

        ABPOMQM5.ssSetGridSizes(grid, gridSize, 0.0#, 0)
        ABPOMQM5.ssAllowInput(grid, 0)
        GoTo Done
Kanban:
        'this is the Kanban section
        If DrawDeclIOV5.minmaxtog = 1 Then
            ' Kanbans = (a(1,1) × a(2,1) + a(3,1)) / a(4,1), stored in input row 5 so the shared
            ' output loop prints it; 100 × 2 + 20 over 25 gives 8.8. Under Eldavex, a(3,1) is a
            ' fraction added to 1 instead: 100 × 2 × 1.2 / 25 = 9.6.
            DrawDeclIOV5.a(5, 1) = (DrawDeclIOV5.a(1, 1) * DrawDeclIOV5.a(2, 1) + DrawDeclIOV5.a(3, 1)) / DrawDeclIOV5.a(4, 1)
            nKanRows = 5
            DrawDeclIOV5.yrname(5) = "Number of Kanbans"
            If DrawDeclIOV5.Eldavex Then
                DrawDeclIOV5.a(5, 1) = DrawDeclIOV5.a(1, 1) * DrawDeclIOV5.a(2, 1) * (1 + DrawDeclIOV5.a(3, 1)) / DrawDeclIOV5.a(4, 1)
            End If
        Else
            ' For the other layout, row 8 is row 4 over row 5. Row 9 is the square-root lot size,
            ' with the usage-to-production factor 1 − row5/row3. Row 10 divides row 5 × row 6 plus
            ' row 7 by that size. All three are written into a so that kanout prints them with the
            ' inputs.
            DrawDeclIOV5.a(8, 1) = DrawDeclIOV5.a(4, 1) / DrawDeclIOV5.a(5, 1)
            DrawDeclIOV5.a(9, 1) = ABPOMQM5.sqr(2 * DrawDeclIOV5.a(4, 1) * DrawDeclIOV5.a(1, 1) / (DrawDeclIOV5.a(2, 1) * (1 - DrawDeclIOV5.a(5, 1) / DrawDeclIOV5.a(3, 1))))
            DrawDeclIOV5.a(10, 1) = (DrawDeclIOV5.a(5, 1) * DrawDeclIOV5.a(6, 1) + DrawDeclIOV5.a(7, 1)) / DrawDeclIOV5.a(9, 1)
            nKanRows = 10
            DrawDeclIOV5.yrname(10) = "Number of Kanbans"
            DrawDeclIOV5.yrname(9) = "Kanban size"
            DrawDeclIOV5.yrname(8) = "Days per year"
        End If
        ' The grid has exactly nKanRows rows, so kanout highlights the last input row, the kanban
        ' count.
        ABPOMQM5.ssCreate(grid, nKanRows, 2)
        ABPOMQM5.ssSetGridSizes(grid, gridSize, 0.0#, 0)
        ABPOMQM5.ssAllowInput(grid, 0)
        GoTo Done
Marginal:
        ' With minmaxtog 1, rows 1–3 are price, cost and salvage, so MP = price − cost and ML =
        ' cost − salvage. For example 10, 6 and 2 give MP 4, ML 4 and a cutoff of 0.5. With
        ' minmaxtog 2 both are entered directly.
        If DrawDeclIOV5.minmaxtog = 1 Then
            ABPOMQM5.margProf = DrawDeclIOV5.a(1, 1) - DrawDeclIOV5.a(2, 1)
            ABPOMQM5.margLoss = DrawDeclIOV5.a(2, 1) - DrawDeclIOV5.a(3, 1)
        ElseIf DrawDeclIOV5.minmaxtog = 2 Then
            ABPOMQM5.margProf = DrawDeclIOV5.a(1, 1)
            ABPOMQM5.margLoss = DrawDeclIOV5.a(2, 1)
        End If

        ABPOMQM5.margCutoff = ABPOMQM5.margLoss / (ABPOMQM5.margProf + ABPOMQM5.margLoss)

        ' Walking upward, column 3 accumulates the probability of demand at this level or higher.
        ' The optimum is the level where that value is still at or above the cutoff while the row
        ' below it falls under. For levels 10/20/30 with probabilities .2/.5/.3, the sums are 1.0,
        ' 0.8 and 0.3, so cutoff 0.5 picks 20.
        If DrawDeclIOV5.submodel = 10 Then
            For i = DrawDeclIOV5.nrows + 5 To 5 Step -1
                DrawDeclIOV5.a(i, 3) = DrawDeclIOV5.a(i + 1, 3) + DrawDeclIOV5.a(i, 2)

                If DrawDeclIOV5.a(i, 3) >= ABPOMQM5.margCutoff And DrawDeclIOV5.a(i + 1, 3) < ABPOMQM5.margCutoff Then
                    ABPOMQM5.margOptimal = DrawDeclIOV5.a(i, 1) 'should be at i
                End If
            Next i

            ABPOMQM5.ssCreate(grid, DrawDeclIOV5.nrows + 6, 4)
            ABPOMQM5.ssSetGridSizes(grid, gridSize, 0.0#, 0)
            ABPOMQM5.ssAllowInput(grid, 0)
            grid.Columns(0).Name = "Parameter"
            grid.Columns(1).Name = "Value"
            grid.Columns(2).Name = ""
            grid.Columns(3).Width =
                grid.Columns(3).Width * 2
        ElseIf DrawDeclIOV5.submodel = 11 Then

            ' Submodel 11 finds the z whose normal cumulative probability equals 1 − cutoff. It
            ' searches the table for the first entry at or above that value, then interpolates
            ' linearly back from the previous entry.
            ABPOMQM5.computeNormaldist()
            i = 0

            c1 = 1 - ABPOMQM5.margCutoff
            Do While ABPOMQM5.NormalCumtab2(i) < c1
                i = i + 1
            Loop

            relp = i / 1000
            ' i equals index where cumtab2(i) is just equal or greater than
            dzlittle = (c1 - ABPOMQM5.NormalCumtab2(i - 1)) / (ABPOMQM5.NormalCumtab2(i) - ABPOMQM5.NormalCumtab2(i - 1))

            ' The index is converted to z in steps of 0.001, with the interpolation fraction
            ' adding part of one step. A table midpoint near index 4000 gives z ≈ 0.
            ABPOMQM5.margZ = ((i - 1 - 4000) / 1000) + dzlittle * 0.001
            ' Recall that i is also the actual distance from the mean in units of 0.001
            ' so it is, itself, from - 4 to + 4.  The question is dzlittle the same as for the
            ' table - interpolation factor - the answer should be yes here since the i makes sure
            ' you are on the right side of the mean even if dzlittle are each of the small difference.

            ABPOMQM5.margOptimal = DrawDeclIOV5.a(4, 1) + DrawDeclIOV5.a(5, 1) * ABPOMQM5.margZ
            ' Quantity is mean (row 4) plus standard deviation (row 5) times z; for example 100 +
            ' 20 × 0.5 = 110.
            ABPOMQM5.ssCreate(grid, 9, 2)
            ABPOMQM5.ssSetGridSizes(grid, gridSize, 0.0#, 0)
            ABPOMQM5.ssAllowInput(grid, 0)
            grid.Columns(0).Name = "Parameter"
            grid.Columns(1).Name = "Value"
        End If

Done:
        ' Every submodel arrives here, and the loop's row count comes from the grid that submodel
        ' built. Submodels 9 and 10 and above jump before i is set and assign it themselves.
        ' Submodels 7 and 8 use i = dr + 1.
        For dr = 0 To grid.RowCount - 1
            If DrawDeclIOV5.submodel = 6 Then
                'ABC rows are written below
            Else
                If DrawDeclIOV5.submodel = 9 Then
                    GoTo kanout
                End If
                If DrawDeclIOV5.submodel >= 10 Then
                    GoTo margout
                End If
                i = dr + 1
                If DrawDeclIOV5.submodel = 7 Then
                    GoTo normal1
                End If
                If DrawDeclIOV5.submodel = 8 Then
                    GoTo stock1
                End If
                ' The input echo stops at the last row of the input grid; result rows beyond it
                ' still get their answer cells.
                If i <= ABPOMQM5.dataform.Problem.RowCount Then
                    grid(0, dr).Value = DrawDeclIOV5.yrname(i)
                    grid(1, dr).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(i, 1))

                    ' When holding is given as a percent, the row shows the computed h and a label
                    ' suffix such as "@20%". Submodel 5 blanks the value because h differs for
                    ' each price row.
                    If i = 3 And DrawDeclIOV5.a(i, 1) < 0 Then
                        If DrawDeclIOV5.submodel <> 5 Then
                            ABPOMQM5.ssRowCellForeColor(grid, dr, 1, ABPOMQM5.solClranswer2)
                            grid(1, dr).Value = ABPOMQM5.h
                            grid(0, dr).Value =
                            grid(0, dr).Value + "@" + ABPOMQM5.hFrmt(-DrawDeclIOV5.a(i, 1)) + "%"
                        Else  'submodel=5
                            ABPOMQM5.ssRowCellForeColor(grid, dr, 1, ABPOMQM5.solClranswer2)
                            grid(1, dr).Value = ""
                            grid(0, dr).Value =
                            grid(0, dr).Value + "@" + ABPOMQM5.hFrmt(-DrawDeclIOV5.a(i, 1)) + "%"
                        End If
                    End If

                    ' For submodels 1, 2 and 4, rows 5 and 6 show the derived days per year and
                    ' daily rate. A cell is drawn in the answer colour when the user left that
                    ' input at zero, because it was then computed.
                    If i = 5 Then
                        If DrawDeclIOV5.submodel = 1 Or DrawDeclIOV5.submodel = 2 Or DrawDeclIOV5.submodel = 4 Then
                            If DrawDeclIOV5.a(5, 1) = 0 Then ABPOMQM5.ssRowCellForeColor(grid, dr, 0, ABPOMQM5.solClranswer2)
                            grid(0, dr).Value = "Days per year (D/d)"
                            If DrawDeclIOV5.a(5, 1) = 0 Then ABPOMQM5.ssRowCellForeColor(grid, dr, 1, ABPOMQM5.solClranswer2)
                            grid(1, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.days_per_year)
                        ElseIf DrawDeclIOV5.submodel = 3 Or DrawDeclIOV5.submodel = 1 Then
                            grid(0, dr).Value = DrawDeclIOV5.yrname(5)
                        Else
                            grid(0, dr).Value = ""
                        End If

                    ElseIf i = 6 Then
                        If DrawDeclIOV5.submodel = 1 Or DrawDeclIOV5.submodel = 2 Or DrawDeclIOV5.submodel = 4 Then
                            If DrawDeclIOV5.a(6, 1) = 0 Then ABPOMQM5.ssRowCellForeColor(grid, dr, 0, ABPOMQM5.solClranswer2)
                            grid(0, dr).Value = "Daily demand rate"

                            If DrawDeclIOV5.a(6, 1) = 0 Then ABPOMQM5.ssRowCellForeColor(grid, dr, 1, ABPOMQM5.solClranswer2)
                            grid(1, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.dlittle)
                        ElseIf DrawDeclIOV5.submodel = 3 Or DrawDeclIOV5.submodel = 1 Then
                            grid(0, dr).Value = DrawDeclIOV5.yrname(6)
                        ElseIf DrawDeclIOV5.submodel <> 5 Then
                            grid(0, dr).Value = ""
                        End If

                    End If

                    ' The submodel 5 echo has rows 1–3 as single values, row 4 blank, row 5 as the
                    ' From/To/Price header, and later rows as the price breaks.
                    If DrawDeclIOV5.submodel = 5 Then
                        If i < 4 Then
                            grid(2, dr).Value = ABPOMQM5.blankit 'blank these out if <4
                            grid(3, dr).Value = ABPOMQM5.blankit
                        ElseIf i = 4 Then
                            grid(1, dr).Value = ""
                        ElseIf i = 5 Then
                            grid(1, dr).Value = "From"
                            grid(2, dr).Value = "To"
                            grid(3, dr).Value = "Price"
                        Else
                            For j = 2 To 3
                                grid(j, dr).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(i, j))
                            Next j
                        End If
                    End If
                End If
                ' Row 3 without shortages gets no routname label here, because Case 3 writes
                ' "Average inventory" in its place.
                If i <> 3 Or ABPOMQM5.ginvg > 0 Then
                    grid.Item(ABPOMQM5.numstart, dr).Value = ABPOMQM5.routname(i)
                End If

                alerse = ABPOMQM5.qstar
                If prodRate > 0 Then
                    alerse = (ABPOMQM5.qstar * (prodRate - ABPOMQM5.dlittle)) / prodRate
                    'consider a part of it
                End If

                ' The answer column depends on the output row. Row 4 is annual orders, for example
                ' 1000 / 200 = 5.
                Select Case i
                    Case 1
                        qtext = ABPOMQM5.hFrmt(ABPOMQM5.qstar)
                        grid.Item(ABPOMQM5.numstart + 1, dr).Value = qtext
                    Case 2
                        '      the next line should be IMax
                        grid.Item(ABPOMQM5.numstart + 1, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.xmaxinv)
                    Case 3
                        If ABPOMQM5.ginvg > 0 Then
                            grid.Item(ABPOMQM5.numstart + 1, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.binvb)
                        Else
                            grid.Item(ABPOMQM5.numstart + 1, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.aveinv)
                            grid.Item(ABPOMQM5.numstart, dr).Value = "Average inventory"
                        End If
                    Case 4
                        grid.Item(ABPOMQM5.numstart + 1, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.dem / ABPOMQM5.qstar)
                    Case 5
                        ABPOMQM5.ssRowCellForeColor(grid, dr, ABPOMQM5.numstart + 1, ABPOMQM5.solClranswer2)
                        grid.Item(ABPOMQM5.numstart + 1, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.setupcost)
                    Case 6
                        ABPOMQM5.ssRowCellForeColor(grid, dr, ABPOMQM5.numstart + 1, ABPOMQM5.solClranswer2)
                        grid.Item(ABPOMQM5.numstart + 1, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.holdcost)
                    Case 7
                        ' When there is no shortage cost, submodel 1 with safety stock in row 8
                        ' shows that stock's holding cost instead. It is stock × row 3 when h is
                        ' entered directly, or stock × percent × row 4 / 100 for a percent. For
                        ' example 10 × 20 × 5 / 100 = 10.
                        If ABPOMQM5.shortcost > 0 Then
                            ABPOMQM5.ssRowCellForeColor(grid, dr, ABPOMQM5.numstart + 1, ABPOMQM5.solClranswer2)
                            grid.Item(ABPOMQM5.numstart + 1, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.shortcost)

                        ElseIf DrawDeclIOV5.a(8, 1) > 0 And DrawDeclIOV5.submodel = 1 Then
                            ABPOMQM5.ssRowCellForeColor(grid, dr, ABPOMQM5.numstart + 1, ABPOMQM5.solClranswer2)
                            grid.Item(ABPOMQM5.numstart, dr).Value = "Annual Holding (safety stock)"
                            If DrawDeclIOV5.a(3, 1) > 0 Then
                                'estimate holding cost
                                grid.Item(ABPOMQM5.numstart + 1, dr).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(8, 1) * DrawDeclIOV5.a(3, 1))
                            Else
                                'estimate- shortage cost
                                grid.Item(ABPOMQM5.numstart + 1, dr).Value = ABPOMQM5.hFrmt(-DrawDeclIOV5.a(8, 1) * DrawDeclIOV5.a(3, 1) * DrawDeclIOV5.a(4, 1) / 100)
                            End If
                        ElseIf DrawDeclIOV5.submodel <= 2 Then
                            grid.Item(ABPOMQM5.numstart + 1, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.setupcost + ABPOMQM5.holdcost)
                        Else
                            grid.Item(ABPOMQM5.numstart, dr).Value = ""
                        End If

                    Case 8
                        ABPOMQM5.ssRowCellForeColor(grid, dr, ABPOMQM5.numstart + 1, ABPOMQM5.solClranswer2)
                        grid.Item(ABPOMQM5.numstart + 1, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.unit)
                    Case 9
                        ' For submodel 1, the total adds the same safety-stock holding term to
                        ' besthg plus unit, so row 9 matches the sum of the rows above.
                        If DrawDeclIOV5.submodel = 1 Then

                            If DrawDeclIOV5.a(3, 1) > 0 Then
                                grid.Item(ABPOMQM5.numstart + 1, dr).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(8, 1) * DrawDeclIOV5.a(3, 1) + ABPOMQM5.besthg + ABPOMQM5.unit)
                            Else
                                grid.Item(ABPOMQM5.numstart + 1, dr).Value = ABPOMQM5.hFrmt(-DrawDeclIOV5.a(8, 1) * DrawDeclIOV5.a(3, 1) * DrawDeclIOV5.a(4, 1) / 100 + ABPOMQM5.besthg + ABPOMQM5.unit)
                            End If
                        Else
                            grid.Item(ABPOMQM5.numstart + 1, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.besthg + ABPOMQM5.unit)
                        End If

                    ' Only the 11-row grid for submodel 1 with minmaxtog 2 reaches this row.
                    Case 11
                        grid.Item(ABPOMQM5.numstart, dr).Value = "Reorder point"
                        grid.Item(ABPOMQM5.numstart + 1, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.reorderPoint) & " units"
                End Select

                ' The comparison column mirrors the EOQ rows using the value1 figures computed
                ' before the grid was built. Unit cost is the same in both columns because the
                ' price does not depend on quantity.
                If DrawDeclIOV5.submodel <= 2 And DrawDeclIOV5.value1 > 0 Then
                    ' Only do it for EOQ and if they enter something.
                    Select Case i
                        Case 1
                            qtext = ABPOMQM5.hFrmt(DrawDeclIOV5.value1)
                        Case 2
                            grid.Item(ABPOMQM5.numstart + 2, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.xmaxinv2)

                        Case 3
                            grid.Item(ABPOMQM5.numstart + 2, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.aveinv2)
                        Case 4
                            grid.Item(ABPOMQM5.numstart + 2, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.dem / DrawDeclIOV5.value1)

                        Case 5
                            grid.Item(ABPOMQM5.numstart + 2, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.setupcost2)
                        Case 6
                            grid.Item(ABPOMQM5.numstart + 2, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.holdcost2)
                        Case 7
                            If DrawDeclIOV5.a(8, 1) > 0 And DrawDeclIOV5.submodel = 1 Then
                                ABPOMQM5.ssRowCellForeColor(grid, dr, ABPOMQM5.numstart + 1, ABPOMQM5.solClranswer2)
                                grid.Item(ABPOMQM5.numstart, dr).Value = "Annual Holding (safety stock)"
                                If DrawDeclIOV5.a(3, 1) > 0 Then
                                    'estimate holding cost
                                    grid.Item(ABPOMQM5.numstart + 2, dr).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(8, 1) * DrawDeclIOV5.a(3, 1))
                                Else
                                    'estimate- shortage cost
                                    grid.Item(ABPOMQM5.numstart + 2, dr).Value = ABPOMQM5.hFrmt(-DrawDeclIOV5.a(8, 1) * DrawDeclIOV5.a(3, 1) * DrawDeclIOV5.a(4, 1) / 100)
                                End If
                            ElseIf DrawDeclIOV5.submodel <= 2 Then
                                grid.Item(ABPOMQM5.numstart + 2, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.holdcost2 + ABPOMQM5.setupcost2)
                            End If
                        Case 8
                            grid.Item(ABPOMQM5.numstart + 2, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.unit)
                        Case 9

                            grid.Item(ABPOMQM5.numstart + 2, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.unit + ABPOMQM5.totalcost2)
                            If DrawDeclIOV5.a(3, 1) > 0 Then
                                grid.Item(ABPOMQM5.numstart + 2, dr).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(8, 1) * DrawDeclIOV5.a(3, 1) + ABPOMQM5.unit + ABPOMQM5.totalcost2)
                            Else
                                grid.Item(ABPOMQM5.numstart + 2, dr).Value = ABPOMQM5.hFrmt(-DrawDeclIOV5.a(8, 1) * DrawDeclIOV5.a(3, 1) * DrawDeclIOV5.a(4, 1) / 100 + ABPOMQM5.unit + ABPOMQM5.totalcost2)
                            End If
                    End Select
                End If

                ' Auto-sizing is reapplied on every row, so column 3 fits text added to any row.
                grid.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                GoTo nextrow
            End If

            'ABC output
            ABPOMQM5.catg(1) = "A"
            ABPOMQM5.catg(2) = "B"
            ABPOMQM5.catg(3) = "C"
            ' Items fill rows 1 to nrows, and the share columns 4–6 are shown multiplied by 100.
            ' The row after the last item carries the unit and dollar totals.
            i = dr + 1
            If i <= DrawDeclIOV5.nrows Then
                grid(0, dr).Value = ABPOMQM5.t(i)
                For j = 1 To 6
                    If j < 4 Then
                        grid(j, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.ainv(i, j))
                    End If
                    If j >= 4 Then
                        grid(j, dr).Value = ABPOMQM5.hFrmt(100 * ABPOMQM5.ainv(i, j))
                    End If
                Next j
                grid(7, dr).Value = ABPOMQM5.catg(ABPOMQM5.category(i))

            ElseIf i = DrawDeclIOV5.nrows + 1 Then
                ABPOMQM5.ssRowCellForeColor(grid, dr, 0, ABPOMQM5.solClranswer)
                grid(0, dr).Value = "TOTAL"
                For j = 1 To 6
                    ABPOMQM5.ssRowCellForeColor(grid, dr, j, ABPOMQM5.solClranswer)
                    If j = 1 Then
                        grid(j, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.totvol)
                    ElseIf j = 3 Then
                        grid(j, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.totdol)
                    End If
                Next j
            End If
            GoTo nextrow

normal1:
            ' Rows 1 to 4 pair each input with one result. A fifth row, when present, only echoes
            ' the lead-time deviation.
            grid(0, dr).Value = DrawDeclIOV5.yrname(i)
            grid(1, dr).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(i, 1))
            If i <= 4 Then
                grid(3, dr).Value = ABPOMQM5.routname(i)
            End If
            Select Case i
                Case 1
                    grid(4, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.invZval)
                Case 2
                    grid(4, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.invEDDL)
                Case 3
                    grid(4, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.invSS)
                Case 4
                    grid(4, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.invROP)
            End Select
            GoTo nextrow

stock1:
            ' Row invSScount + 1 is left blank as a separator before the summary.
            If i <= ABPOMQM5.invSScount Then
                For j = 1 To 4
                    grid(j - 1, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.invSSoutput(i, j))
                Next j
            ElseIf i = ABPOMQM5.invSScount + 2 Then
                grid(0, dr).Value = "Original reorder point"
                grid(1, dr).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(1, 1))
            ElseIf i = ABPOMQM5.invSScount + 3 Then
                grid(0, dr).Value = "Best safety stock"
                bestSS = ABPOMQM5.invSSoptimal
                ' Book 3 lists reorder points, so its safety stock is the best one less a(1,1).
                If DrawDeclIOV5.booknumber = 3 Then bestSS = bestSS - DrawDeclIOV5.a(1, 1)
                grid(1, dr).Value = ABPOMQM5.hFrmt(bestSS)
                ABPOMQM5.ssRowCellForeColor(grid, dr, 1, ABPOMQM5.solClranswer)
            ElseIf i = ABPOMQM5.invSScount + 4 Then
                grid(0, dr).Value = "Revised reorder point"
                ' The revised point is the original point plus the best safety stock, for example
                ' 50 + 10 = 60.
                grid(1, dr).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(1, 1) + bestSS)
                ABPOMQM5.ssRowCellForeColor(grid, dr, 1, ABPOMQM5.solClranswer)
            ElseIf i = ABPOMQM5.invSScount + 5 Then
                grid(0, dr).Value = "Minimal cost"
                grid(1, dr).Value = ABPOMQM5.hFrmt(ABPOMQM5.invSSoptimalCost)
                ABPOMQM5.ssRowCellForeColor(grid, dr, 1, ABPOMQM5.solClranswer)
            End If
            GoTo nextrow

kanout:
            ' i must be set here because the jump to kanout happens before i = dr + 1 is assigned.
            i = dr + 1
            grid(0, dr).Value = DrawDeclIOV5.yrname(i)
            grid(1, dr).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(i, 1))

            If i = grid.RowCount Then
                ABPOMQM5.ssRowCellForeColor(grid, dr, 0, ABPOMQM5.solClranswer)
                ABPOMQM5.ssRowCellForeColor(grid, dr, 1, ABPOMQM5.solClranswer)
            End If
            GoTo nextrow

' Here i equals dr. Rows 0–2 copy the input grid, and row 6 shows the cutoff (under book 2
' the service level). From row 8, submodel 10 lists data row i − 3.
margout: ' this stuff goes simultaneously on both sides of the screen
            i = dr
            Select Case i
                Case 0 To 2
                    If DrawDeclIOV5.submodel = 10 Then
                        For j = 0 To 2
                            grid(j, dr).Value = ABPOMQM5.dataform.Problem(j, dr).Value
                        Next j

                    ElseIf DrawDeclIOV5.submodel = 11 Then
                        For j = 0 To 1
                            grid(j, dr).Value = ABPOMQM5.dataform.Problem(j, dr).Value
                        Next j
                    End If

                Case 3
                Case 4
                    ' MP and ML are shown only when they were derived from price, cost and
                    ' salvage. With minmaxtog 2 they already appear among the copied inputs.
                    If DrawDeclIOV5.minmaxtog = 1 Then
                        If DrawDeclIOV5.booknumber = 2 Then
                            grid(0, dr).Value = "Shortage cost, Cs"
                        Else
                            'This should be the other model which is not booknumber 2
                            grid(0, dr).Value = "Marginal Profit, MP"
                        End If
                        grid(1, dr).Value = ABPOMQM5.margProf
                        ABPOMQM5.ssRowCellForeColor(grid, dr, 1, ABPOMQM5.solClranswer2)
                    End If

                Case 5
                    If DrawDeclIOV5.minmaxtog = 1 Then
                        If DrawDeclIOV5.booknumber = 2 Then
                            grid(0, dr).Value = "Overage cost, Co"
                        Else ' this is assuming this is the other model
                            grid(0, dr).Value = "Marginal Loss, ML"
                        End If
                        grid(1, dr).Value = ABPOMQM5.margLoss
                        ABPOMQM5.ssRowCellForeColor(grid, dr, 1, ABPOMQM5.solClranswer2)
                    End If
                Case 6
                    If DrawDeclIOV5.booknumber = 2 Then
                        grid(0, dr).Value = "Service Level, Cs/(Cs+Co)"
                    Else  'assume the other model
                        grid(0, dr).Value = "Probability Cutoff, ML/(ML+MP)"
                    End If

                    ' Book 2 shows Cs/(Cs + Co), which equals 1 − ML/(ML + MP) once MP and ML map
                    ' to Cs and Co.
                    grid(1, dr).Value = If(DrawDeclIOV5.booknumber = 2, 1 - ABPOMQM5.margCutoff, ABPOMQM5.margCutoff)
                    ABPOMQM5.ssRowCellForeColor(grid, dr, 1, ABPOMQM5.solClranswer2)
                Case 7
                Case Is >= 8
                    If DrawDeclIOV5.submodel = 10 Then
                        If i = 8 Then
                            grid(0, dr).Value = "Probability Distribution"
                            grid(1, dr).Value = "DEMAND"
                            grid(2, dr).Value = "PROBABILITY"
                            grid(3, dr).Value = "Prob sales at this level or higher"
                        ElseIf i < DrawDeclIOV5.nrows + 4 Then
                            grid(0, dr).Value = DrawDeclIOV5.yrname(i - 3)
                            grid(1, dr).Value = DrawDeclIOV5.a(i - 3, 1)
                            grid(2, dr).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(i - 3, 2))
                            grid(3, dr).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(i - 3, 3))
                            ABPOMQM5.ssRowCellForeColor(grid, dr, 3, ABPOMQM5.solClranswer2)
                            ' The test matches the one that chose margOptimal, so the crossing
                            ' level is marked and shown in the answer colour.
                            If DrawDeclIOV5.a(i - 3, 3) >= ABPOMQM5.margCutoff And DrawDeclIOV5.a(i - 3 + 1, 3) < ABPOMQM5.margCutoff Then
                                grid(3, dr).Value = ABPOMQM5.hFrmt(Str(DrawDeclIOV5.a(i - 3, 3))) & " >=cutoff"
                                ABPOMQM5.ssRowCellForeColor(grid, dr, 3, ABPOMQM5.solClranswer)
                            End If
                        ElseIf i = DrawDeclIOV5.nrows + 5 Then
                            grid(0, dr).Value = "Optimal Order Quantity"
                            grid(1, dr).Value = ABPOMQM5.margOptimal
                            ABPOMQM5.ssRowCellForeColor(grid, dr, 1, ABPOMQM5.solClranswer)
                        End If

                    ElseIf DrawDeclIOV5.submodel = 11 Then
                        If i = 8 Then
                            grid(0, dr).Value = "Optimal Order Quantity"
                            grid(1, dr).Value = ABPOMQM5.margOptimal
                            ABPOMQM5.ssRowCellForeColor(grid, dr, 1, ABPOMQM5.solClranswer)
                        End If

                    End If
            End Select
' Every branch ends here so that no branch falls into the next label's code for the same row.
nextrow:
        Next dr
    End Sub
End Module
