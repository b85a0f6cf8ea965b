' Draws the cost-versus-quantity graph for the inventory models. z_invgraph first evaluates the
' cost at qstar to set the scale, then samples 200 quantities from 0 to twice qstar. It stores the
' setup, holding, shortage and total cost of each sample in parallel arrays and draws them with
' the form's h-prefixed drawing helpers. Submodels 1 to 4 draw separate total, holding and setup
' curves. Submodel 5 adds the purchase cost from a price table in DrawDeclIOV5.a and draws only a
' rescaled total curve with marks at the price breaks.
Option Strict Off
Option Explicit On
Partial Public Class graphout
    Inherits System.Windows.Forms.Form

    '------------------------------------------
    ' GRAPH Q vs INVENTORY + SETUP COST
    '------------------------------------------
    Private Sub z_invgraph()
        ' The arrays are sized 0..i5, but only indices 1..i5 are filled and drawn.
        Dim quantity(), sincost(), intcost(), setupcost(), totcost() As Object
        Dim i, k, l, lastprice, maxquant, pen, imax, n As Object
        Dim holdcost, setcost, ordercost, qdlit, cost, bheight As Object
        Dim qmin, qmax, tcmax, x1, y1, yoffset, ycost As Object
        Dim i5 As Object = 200
        l = 1
        bheight = binvb
        ' With l = 1 the range is 0 to 2*qstar, and the bounds are also stored in the shared xxmin
        ' and xxmax.
        qmin = (1 - l) * qstar : xxmin = qmin : qmax = (1 + l) * qstar : xxmax = qmax
        ReDim quantity(i5), sincost(i5), intcost(i5), setupcost(i5), totcost(i5)
        maxquant = qstar
        ' For submodel 5, rows 6..nrows hold a low quantity, a high quantity and a price. The loop
        ' keeps the last row whose range contains the quantity and whose price is positive, so n
        ' and unitprice take that price.
        Select Case DrawDeclIOV5.submodel
            Case 5
                For k = 6 To DrawDeclIOV5.nrows
                    If DrawDeclIOV5.a(k, 1) <= maxquant And maxquant <= DrawDeclIOV5.a(k, 2) And _
                     DrawDeclIOV5.a(k, 3) > 0 Then
                        n = DrawDeclIOV5.a(k, 3)
                        unitprice = n
                        ' A negative a(3,1) is read as a percentage of the unit price: a(3,1) =
                        ' -20 with price 5 gives h = abs(-20*5/100) = 1.
                        If DrawDeclIOV5.a(3, 1) < 0 Then h = abs((DrawDeclIOV5.a(3, 1) * unitprice) / 100)
                    End If
                Next
            Case 2, 3, 4
                n = DrawDeclIOV5.a(4, 1)
            Case 1
        End Select
        ' A zero qstar leaves nothing to scale, so the routine stops before drawing.
        If maxquant = 0 Then Exit Sub
        setcost = (dem * s) / maxquant
        shortcost = 0
        ' Four holding-cost cases follow, chosen by whether n and ginvg are positive. Only the
        ' ginvg > 0 and n = 0 case adds the ginvg*binvb^2/(2Q) term.
        If (n = 0) And (ginvg = 0) Then holdcost = (h * maxquant) / 2
        If (n > 0) And (ginvg = 0) Then _
                holdcost = (h * maxquant * (n - dlittle)) / (2 * n)
        If (n = 0) And (ginvg > 0) Then holdcost = (h * (maxquant - _
             bheight) ^ 2) / (2 * maxquant) + (ginvg * binvb ^ 2) / _
             (2 * maxquant)
        If (n > 0) And (ginvg > 0) Then
            imax = (maxquant * (n - dlittle)) / n
            holdcost = (h * (imax - bheight) ^ 2) / (2 * imax)
        End If
        ' The cost at qstar becomes tcmax, the reference for the vertical scale and the final
        ' marker lines.
        cost = setcost + holdcost
        If DrawDeclIOV5.submodel = 5 Then cost = cost + dem * unitprice
        tcmax = cost
        ' Submodels 1 to 4 cap the graph at twice the optimal cost. Submodel 5 starts at 0 so the
        ' loop below can raise it to the largest sampled cost.
        yymax = 2 * tcmax
        If (DrawDeclIOV5.submodel = 5) Then yymax = 0
        yymin = 0
        ' pen is the first sample index to draw and starts at 2.
        pen = 2
        For i = 1 To i5
            ' The step is (qmax-qmin)/(i5-1): with qstar = 100 it is 200/199, about 1.005, so
            ' sample 2 is Q ≈ 1.005.
            maxquant = qmin + (((i - 1) * (qmax - qmin)) / (i5 - 1))
            quantity(i) = maxquant
            Select Case DrawDeclIOV5.submodel
                Case 5
                    For k = 6 To DrawDeclIOV5.nrows
                        If DrawDeclIOV5.a(k, 1) <= maxquant And maxquant <= _
                         DrawDeclIOV5.a(k, 2) And DrawDeclIOV5.a(k, 3) > 0 Then
                            n = DrawDeclIOV5.a(k, 3)
                            unitprice = n
                            If DrawDeclIOV5.a(3, 1) < 0 Then
                                h = abs((DrawDeclIOV5.a(3, 1) * unitprice) / 100)
                            End If
                        End If
                    Next
                Case 2, 3, 4
                    n = DrawDeclIOV5.a(4, 1)
                Case 1
            End Select
            ' At Q = 0 the formulas are skipped. The sample then stores whatever component costs
            ' were last computed, which for sample 1 are the qstar values.
            If maxquant = 0 Then GoTo setupcosts
            setcost = (dem * s) / maxquant
            shortcost = 0
            If (n = 0) And (ginvg = 0) Then _
                    holdcost = (h * maxquant) / 2
            If (n > 0) And (ginvg = 0) Then _
                    holdcost = (h * maxquant * (n - dlittle)) / (2 * n)
            If (n = 0) And (ginvg > 0) Then holdcost = (h * _
                (maxquant - bheight) ^ 2) / (2 * maxquant) + _
                (ginvg * binvb ^ 2) / (2 * maxquant)
            If (n > 0) And (ginvg > 0) Then
                imax = (maxquant * (n - dlittle)) / n
                holdcost = (h * (imax - bheight) ^ 2) / (2 * imax)
            End If
            cost = setcost + holdcost
            If DrawDeclIOV5.submodel = 5 Then _
                     cost = cost + dem * unitprice
setupcosts:
            setupcost(i) = setcost
            intcost(i) = holdcost
            sincost(i) = shortcost
            totcost(i) = cost
            ' Every sample above the current cap pushes the start index one further. Drawing then
            ' skips that many leading samples, relying on the over-cap samples being the small-Q
            ' ones where setup cost is large. In submodel 5 the cap rises with each new maximum,
            ' so pen counts new maxima instead.
            If cost > yymax Then pen = pen + 1
            If (cost > yymax) And (DrawDeclIOV5.submodel = 5) Then _
                        yymax = cost
        Next
        Call hDrawStyle(0)
        Call hdrawwidth(1)
        Select Case DrawDeclIOV5.submodel
            Case 1, 2, 3, 4
                If (DrawDeclIOV5.submodel <> 2) Then
                    Call drawaxes("Order Quantity, Q", "Cost", 0.3, 0)
                Else
                    Call drawaxes("Production Quantity, Q", "Cost", 0.3, 0)
                End If
                Call hforecolor(solClranswer)
                ' Each segment joins sample i to i+1, so the loop ends at i5-1.
                For i = pen To i5 - 1
                    x1 = quantity(i)
                    y1 = totcost(i)
                    qdlit = quantity(i + 1)
                    ordercost = totcost(i + 1)
                    Call hline(x1, y1, qdlit, ordercost)
                Next i
                ' After the loop ordercost holds the value at the last sample, so the label sits
                ' at the right end of its curve.
                Call print_on_axis(0, xxmax, ordercost, "Total Cost")
                Call hDrawStyle(0)
                Call hdrawwidth(1)
                Call hforecolor(solClranswer2)
                For i = pen To i5 - 1
                    x1 = quantity(i)
                    y1 = intcost(i)
                    qdlit = quantity(i + 1)
                    ordercost = intcost(i + 1)
                    Call hline(x1, y1, qdlit, ordercost)
                Next i
                Call print_on_axis(0, xxmax, ordercost, "Holding Cost")
                ' The setup curve is drawn in the colour still set for the holding curve.
                For i = pen To i5 - 1
                    x1 = quantity(i)
                    y1 = setupcost(i)
                    qdlit = quantity(i + 1)
                    ordercost = setupcost(i + 1)
                    Call hline(x1, y1, qdlit, ordercost)
                Next i
                Call print_on_axis(0, xxmax, ordercost, "Setup cost")
                ' Recomputes n, h, unitprice and the component costs at qstar, restoring the
                ' values the per-sample loop overwrote.
                maxquant = qstar
                Select Case DrawDeclIOV5.submodel
                    Case 5
                        For k = 6 To DrawDeclIOV5.nrows
                            If DrawDeclIOV5.a(k, 1) <= maxquant And maxquant <= _
                             DrawDeclIOV5.a(k, 2) And DrawDeclIOV5.a(k, 3) > 0 Then
                                n = DrawDeclIOV5.a(k, 3)
                                unitprice = n
                                If DrawDeclIOV5.a(3, 1) < 0 Then _
                                        h = abs((DrawDeclIOV5.a(3, 1) * unitprice) / 100)
                            End If
                        Next
                    Case 2, 3, 4
                        n = DrawDeclIOV5.a(4, 1)
                    Case 1
                End Select
                If maxquant = 0 Then Exit Sub
                setcost = (dem * s) / maxquant
                shortcost = 0
                If (n = 0) And (ginvg = 0) Then holdcost = (h * maxquant) / 2
                If (n > 0) And (ginvg = 0) Then
                    holdcost = (h * maxquant * (n - dlittle)) / (2 * n)
                End If
                If (n = 0) And (ginvg > 0) Then _
                                holdcost = (h * (maxquant - bheight) ^ 2) / (2 * maxquant) + _
                           (ginvg * binvb ^ 2) / (2 * maxquant)
                If (n > 0) And (ginvg > 0) Then
                    imax = (maxquant * (n - dlittle)) / n
                    holdcost = (h * (imax - bheight) ^ 2) / (2 * imax)
                End If
                cost = setcost + holdcost
                If DrawDeclIOV5.submodel = 5 Then _
                            cost = cost + dem * unitprice
            Case 5
                Call drawaxes("Order Quantity, Q", "Cost", 0.3, 0)
                Call hforecolor(solClranswer)
                ' lastprice starts from the first price row's price.
                lastprice = DrawDeclIOV5.a(6, 3)
                ' In submodel 5 the optimal cost tcmax is drawn at 10% of the cap instead of at
                ' its true height.
                yoffset = 0.1 * yymax
                For i = pen To i5 - 1
                    maxquant = quantity(i)
                    Select Case DrawDeclIOV5.submodel
                        Case 5
                            For k = 6 To DrawDeclIOV5.nrows
                                If DrawDeclIOV5.a(k, 1) <= maxquant And maxquant <= _
                                 DrawDeclIOV5.a(k, 2) And DrawDeclIOV5.a(k, 3) > 0 Then
                                    n = DrawDeclIOV5.a(k, 3)
                                    unitprice = n
                                    If DrawDeclIOV5.a(3, 1) < 0 Then _
                                            h = abs((DrawDeclIOV5.a(3, 1) * unitprice) / 100)
                                End If
                            Next
                        Case 2, 3, 4
                            n = DrawDeclIOV5.a(4, 1)
                        Case 1
                    End Select
                    If maxquant = 0 Then GoTo allocvalue
                    setcost = (dem * s) / maxquant
                    shortcost = 0
                    If (n = 0) And (ginvg = 0) Then _
                            holdcost = (h * maxquant) / 2
                    If (n > 0) And (ginvg = 0) Then holdcost = (h * maxquant * _
                       (n - dlittle)) / (2 * n)
                    If (n = 0) And (ginvg > 0) Then holdcost = (h * (maxquant - _
                       bheight) ^ 2) / (2 * maxquant) + (ginvg * binvb ^ 2) / (2 * maxquant)
                    If (n > 0) And (ginvg > 0) Then
                        imax = (maxquant * (n - dlittle)) / n
                        holdcost = (h * (imax - bheight) ^ 2) / (2 * imax)
                    End If
                    cost = (setcost + holdcost)
                    If DrawDeclIOV5.submodel = 5 Then _
                                cost = cost + dem * unitprice
allocvalue:
                    If unitprice <> lastprice Then lastprice = unitprice
                    x1 = quantity(i)
                    ' Maps tcmax to yoffset and yymax to yymax, stretching the part of the curve
                    ' near the optimum. With tcmax = 1000 and yymax = 1500, yoffset = 150, and a
                    ' cost of 1250 plots at 150 + 1350*250/500 = 825.
                    y1 = yoffset + ((yymax * 0.9) * (totcost(i) - tcmax)) / (yymax - tcmax)
                    ordercost = yoffset + ((yymax * 0.9) * (totcost(i + 1) - tcmax)) / _
                                (yymax - tcmax)
                    qdlit = quantity(i + 1)
                    Call hline(x1, y1, qdlit, ordercost)
                Next i
                ' Marks each price break from row 7 on, skipping row 6, at its lower quantity
                ' a(k,1) when its price is positive.
                For k = 7 To DrawDeclIOV5.nrows
                    n = DrawDeclIOV5.a(k, 3)
                    If n > 0 Then
                        maxquant = DrawDeclIOV5.a(k, 1)
                        Select Case DrawDeclIOV5.submodel
                            Case 5
                                For p As Integer = 6 To DrawDeclIOV5.nrows
                                    If DrawDeclIOV5.a(p, 1) <= maxquant And maxquant <= _
                                     DrawDeclIOV5.a(p, 2) And DrawDeclIOV5.a(p, 3) > 0 Then
                                        n = DrawDeclIOV5.a(p, 3)
                                        unitprice = n
                                        If DrawDeclIOV5.a(3, 1) < 0 Then _
                h = abs((DrawDeclIOV5.a(3, 1) * unitprice) / 100)
                                    End If
                                Next
                            Case 2, 3, 4
                                n = DrawDeclIOV5.a(4, 1)
                            Case 1
                        End Select
                        If maxquant = 0 Then GoTo drawasline
                        setcost = (dem * s) / maxquant
                        shortcost = 0
                        If (n = 0) And (ginvg = 0) Then _
                                holdcost = (h * maxquant) / 2
                        If (n > 0) And (ginvg = 0) Then
                            holdcost = (h * maxquant * (n - dlittle)) / _
                    (2 * n)
                        End If
                        If (n = 0) And (ginvg > 0) Then _
                holdcost = (h * (maxquant - bheight) ^ 2) / (2 * maxquant) + _
                 (ginvg * binvb ^ 2) / (2 * maxquant)
                        If (n > 0) And (ginvg > 0) Then
                            imax = (maxquant * (n - dlittle)) / n
                            holdcost = (h * (imax - bheight) ^ 2) / (2 * imax)
                        End If
                        cost = (setcost + holdcost)
                        If DrawDeclIOV5.submodel = 5 Then _
                        cost = cost + dem * unitprice
drawasline:
                        ' Break marks use draw style 2.
                        Call hDrawStyle(2)
                        Call hdrawwidth(1)
                        ' In submodel 5 each mark rises only to yoffset, the rescaled height of
                        ' the optimal cost.
                        If DrawDeclIOV5.submodel <> 5 Then
                            Call hline(maxquant, 0, maxquant, cost)
                        Else
                            Call hline(maxquant, 0, maxquant, yoffset)
                        End If
                        Call print_on_axis(0, maxquant, 0, hFrmt(maxquant))
                    End If
                Next k
                ' Labels the total curve at the height of its last drawn segment end.
                Call print_on_axis(0, xxmax, ordercost, "Total Cost")
        End Select
        Call hdrawwidth(1)
        Call hDrawStyle(2)
        ' ycost is the height where the optimal cost appears: tcmax on the true scale, or yoffset
        ' on the rescaled submodel 5 scale.
        ycost = tcmax
        If DrawDeclIOV5.submodel = 5 Then ycost = yoffset
        Call hline(qstar, 0, qstar, ycost)
        Call hDrawStyle(2)
        ' Together with the previous vertical line, this forms a corner marking qstar on the
        ' quantity axis and the optimal cost on the cost axis.
        Call hline(0, ycost, qstar, ycost)
        Call hforecolor(graph_forecolor)
        ' The label always shows the true optimal cost tcmax, even when the line is drawn at
        ' yoffset.
        Call print_on_axis(0, 0, ycost, Format(tcmax, "$###,###0.##"))
        Call print_on_axis(0, qstar, 0, hFrmt(qstar))
        ' Only submodel 5 includes dem*unitprice in its totals, which the subtitle reflects.
        If DrawDeclIOV5.submodel < 5 Then
            grSubtitle = "Inventory costs excluding unit costs"
        Else
            grSubtitle = "Inventory costs including unit costs"
        End If
    End Sub
End Class
