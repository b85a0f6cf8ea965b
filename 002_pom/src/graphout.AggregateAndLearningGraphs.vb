' Draws aggregate-planning and learning-curve charts on the form through its scaled drawing
' helpers such as hline, hbar, hPrint and print_on_axis. The aggregate chart reads demand from
' column 1 of a, and regular-time, overtime and subcontract amounts from columns 5, 6 and 7 of
' aggans, for periods 1 to nrows. Each chart sets xxmin, xxmax, yymin and yymax before calling
' drawaxes, so later coordinates are in those axis units. A currentGraphNumber of 1 gives
' cumulative lines, and any other value gives grouped bars per period. The learning chart builds a
' power curve from hScrollLearn and marks two reference units on it.
Partial Public Class graphout
    Inherits System.Windows.Forms.Form

    Private Sub z_agggraph()
        Dim i, denom, factor
        i = nrows
        ' These arrays run from 0 to nrows, and index 0 keeps its default value, so the running
        ' totals at period 1 start from zero.
        Dim dem(i), agrt(i)
        Dim ot(i), ItExp(i), DelqExp(i)
        Dim PrintThisText(3) As String
        Dim IsSmall(3) As Integer
        Dim nBars
        ' A value of -1 means the series is positive in at least one period, and each such series
        ' adds one bar to every period group.
        Dim flagOT, flagDelq As Integer
        Dim x
        Dim xx, yy, xxx, yyy
        'compute some things to plot

        flagOT = 0
        flagDelq = 0
        xxmin = 0
        xxmax = i
        yymin = 0
        If currentGraphNumber = 1 Then  ' if graph 1 is being redrawn
            grSubtitle = "Cumulative production quantities over time"
            For x = 1 To i
                dem(x) = a(x, 1) + dem(x - 1)
                agrt(x) = aggans(x, 5) + agrt(x - 1)
                ot(x) = aggans(x, 6) + ot(x - 1)
                If ot(x) > 0 Then flagOT = -1
                DelqExp(x) = aggans(x, 7) + DelqExp(x - 1)
                If DelqExp(x) > 0 Then flagDelq = -1
            Next x
            ' The y range covers only cumulative demand and regular-time production, taken at the
            ' last period where the running totals end.
            yymax = dem(i)
            If agrt(i) > yymax Then yymax = agrt(i)
            drawaxes("Time", "Cumulative Production ", 0.3, 0)
            hDrawStyle(0)
            hdrawwidth(1)

            ' Each segment joins period x to x+1. Demand is drawn dashed in graph_forecolor and
            ' regular time solid in solClranswer.
            For x = 0 To i - 1
                hDrawStyle(2)
                hdrawwidth(1)
                hforecolor(graph_forecolor)
                xx = x
                yy = dem(x)
                xxx = x + 1
                yyy = dem(x + 1)
                hline(xx, yy, xxx, yyy)
                hDrawStyle(0)
                hdrawwidth(1)
                hforecolor(solClranswer)
                xx = x
                yy = agrt(x)
                xxx = x + 1
                yyy = agrt(x + 1)
                hline(xx, yy, xxx, yyy)
            Next x
            LabelAxes(2)

            hforecolor(solClranswer)

            'for cum graph, make second line Cum Production.
            factor = gymax * 0.67
            print_on_axis(4, 0, factor, "Production")

            ' The legend label sits at two thirds of gymax, but its sample line needs that height
            ' scaled by the zoom percentage and then shifted by one text height.
            factor = gymax * 0.67 * grZoom.Value / 100
            denom = hTextHeight("A")
            factor = factor + denom

            Dim delt, xLeft, xRight
            delt = 0.05
            ' delt gives a 5% margin, so the sample line starts just past xxmax and stops 5% short
            ' of the zoomed gxmax.
            xLeft = 1 + delt
            xRight = 1 - delt
            hline(xxmax * xLeft, factor, gxmax * xRight * grZoom.Value / 100, factor)
            hforecolor(graph_forecolor)

            factor = gymax * 0.33
            print_on_axis(4, 0, factor, "Demand")

            factor = factor * grZoom.Value / 100
            hDrawStyle(2)
            factor = factor + denom
            hline(xxmax * xLeft, factor, gxmax * xRight * grZoom.Value / 100, factor)
            hforecolor(graph_forecolor)
            Exit Sub
        End If
        ' Per-period mode: yymax becomes the largest single-period demand or regular-time value.
        yymax = 0
        For x = 1 To i
            dem(x) = a(x, 1)
            If dem(x) > yymax Then yymax = dem(x)
            agrt(x) = aggans(x, 5)
            If agrt(x) > yymax Then yymax = agrt(x)
            ot(x) = aggans(x, 6)
            If ot(x) > 0 Then flagOT = -1

            DelqExp(x) = aggans(x, 7)
            If DelqExp(x) > 0 Then flagDelq = -1

        Next x
        ' Demand and regular time are always drawn, and overtime and subcontract each add a bar
        ' only when flagged.
        nBars = 2
        If flagOT <> 0 Then nBars = 3
        If flagDelq <> 0 Then nBars = nBars + 1
        'graph settings
        Dim max As Integer = 10

        ' Each period gets a slot of max (10) x-units, and the bars in a group share 80% of it, so
        ' a group is always 8 units wide.
        xxmax = max * i
        Dim width As Object
        width = max * (0.8 / nBars)
        drawaxes("Time", "Production ", 0.3, 0)
        print_on_axis(0, 0, yymax, Str(yymax))
        hDrawStyle(0)
        hdrawwidth(1)
        hforecolor(solClranswer)
        For x = 1 To i
            hforecolor(solClranswer)
            ' For example, with nBars=2 and width=4, xx = x-0.4, and scaling by 10 gives 10x-4.
            ' The bars then span 10x-4 to 10x and 10x to 10x+4, centred on 10x. With four bars,
            ' width is 2 and the group covers the same span.
            xx = x - ((nBars * width) / (2 * max))
            yy = dem(x)
            yyy = 0
            xx = (max * xx)
            xxx = xx + width
            hbar(xx, yyy, xxx, yy, solClranswer, True, 4)

            ''draw label
            hCurrentX(xx)
            hCurrentY(yy)
            ' The label is moved one character height from the bar's top so it does not print over
            ' the bar.
            currentPoint.Y = currentPoint.Y - hTextHeight("0")
            hforecolor(0)
            hPrint("Dem")


            hforecolor(solClranswer2)
            ' Each next bar starts where the previous one ended.
            xx = xxx
            yy = agrt(x)
            xxx = xx + width
            yyy = 0
            hbar(xx, yyy, xxx, yy, solClranswer2, True, 5)

            ''draw label
            hCurrentX(xx)
            hCurrentY(yy)
            currentPoint.Y = currentPoint.Y - hTextHeight("0")
            hforecolor(0)
            hPrint(" RT")

            If flagOT <> 0 Then
                xx = xxx
                yy = ot(x)
                xxx = xx + width
                yyy = 0
                hbar(xx, yyy, xxx, yy, RGB(128, 128, 0), True, 3)

                ''draw label
                hCurrentX(xx)
                hCurrentY(yy)
                currentPoint.Y = currentPoint.Y - hTextHeight("0")
                hforecolor(0)
                hPrint(" OT")

            End If

            If flagDelq <> 0 Then
                xx = xxx
                yy = DelqExp(x)
                xxx = xx + width
                yyy = 0
                hbar(xx, yyy, xxx, yy, RGB(0, 128, 0), True, 2)

                ''draw label
                hCurrentX(xx)
                hCurrentY(yy)
                currentPoint.Y = currentPoint.Y - hTextHeight("0")
                hforecolor(0)
                hPrint(" Sub")

            End If

            hforecolor(0)
        Next x
        LabelAxes(12)

        grSubtitle = "Demand and Production quantities per period"

    End Sub

    Public Sub hfillcolor(ByVal c)
    End Sub

    Private Sub hCircle(ByVal x, ByVal y, ByVal radius)
        Dim cir As Pen
        If scaled = False Then scaleMe()

        ' Set cirpen to the defined parameters
        cir = New Pen(currentPen.Color, gReScaleFactorx)
        ' All three variables are Integer, so the centre and radius are rounded before drawing.
        Dim ax, adx, ady As Integer
        ' Draw the circle
        If scaled = False Then scaleMe()
        ax = x
        ady = y
        adx = radius
        If adx = 0 Then adx = 1 ' make sure that even the smallest segment shows up in the graph
        ' DrawEllipse takes a bounding box, so its corner is the centre minus the radius and its
        ' side is twice the radius.
        gr.DrawEllipse(cir, ax - adx, ady - adx, 2 * adx, 2 * adx)
        cir.Dispose()

    End Sub

    Private Sub z_lrngraph2()
        Dim i, e, b, LearnExp(), xp(), yp(), nsmall, ysmall
        Dim astate_array() As String
        Dim x, y, LearnCeil, LearnFlr, xNext, yNext, Count
        Dim oldRows
        i = xlast
        ReDim xp(i), yp(i), astate_array(2)
        Dim Value(2) As Integer
        ReDim LearnExp(i)
        xp(1) = 1
        yp(1) = learn_time1
        e = hScrollLearn.Value
        For Count = 2 To i
            nsmall = Int(Count)
            ' b = log2(e), so learn_time1*n^b multiplies the time by e each time the unit number
            ' doubles. For example, unit 2 takes e*learn_time1 and unit 4 takes e²*learn_time1. b
            ' is computed only when e is positive.
            If (e > 0) Then b = Math.Log(e) / Math.Log(2)
            ysmall = learn_time1 * nsmall ^ b
            xp(Count) = nsmall
            yp(Count) = ysmall
            x = Count
        Next Count
        yymax = learn_time1
        yymin = 0
        xxmin = 0
        xxmax = i
        drawaxes("Unit Number", "Time", 0.3, 0)

        hDrawStyle(0)
        hdrawwidth(1)
        hforecolor(solClranswer)
        For Count = 1 To i - 1
            x = xp(Count)
            y = yp(Count)
            xNext = xp(Count + 1)
            yNext = yp(Count + 1)
            hLine(x, y, xNext, yNext)
        Next Count
        ' Dashed reference lines mark the last unit, using xNext and yNext left over from the
        ' final loop pass.
        hDrawStyle(2)
        hforecolor(solClranswer2)
        hLine(0, yNext, xNext, yNext)
        print_on_axis(0, 0, yNext, Format(yNext, "###,###0.##"))
        hLine(xNext, 0, xNext, yNext)
        print_on_axis(0, xNext, 0, Format(xNext, "###,###0"))

        LearnCeil = learn_n1
        ' The second reference reads the time at unit learn_n1 from yp, so learn_n1 must lie
        ' between 1 and xlast.
        LearnFlr = yp(LearnCeil)
        hLine(0, LearnFlr, LearnCeil, LearnFlr)
        print_on_axis(0, 0, LearnFlr, Format(LearnFlr, "###,###0.##"))
        hLine(LearnCeil, 0, LearnCeil, LearnFlr)
        print_on_axis(0, LearnCeil, 0, Format(LearnCeil, "###,###0"))
        hDrawStyle(0)
        ' nrows is set to the unit count only for the LabelAxes call, then restored so the period
        ' count used elsewhere is unchanged.
        oldRows = nrows
        nrows = i
        LabelAxes(3)
        nrows = oldRows
        grSubtitle = "Learning curve coefficient =" & Str(e)
    End Sub

End Class
