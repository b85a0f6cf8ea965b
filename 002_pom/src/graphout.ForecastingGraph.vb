' Draws the forecasting chart on this form from the table a: it builds x positions and the data,
' forecast and optional smoothed series, widens the axis extents to cover them, then draws and
' labels the axes. It then plots the data as "x" markers, the forecasts as "o" markers, and an
' overlay for some methods (moving average, exponential smoothing, trend line, or smoothed data
' plus trend), and ends with a legend to the right of the plot. The extents
' xxmin/xxmax/yymin/yymax are all gathered before drawaxes is called. currentpoint is the shared
' pen position that every centred marker adjusts.
Option Strict Off
Option Explicit On
Partial Public Class graphout
    Inherits System.Windows.Forms.Form

	Private Sub z_foregraph()
		Dim i As Object
		Dim maxmin As Integer
		Dim bb, gap As Object
		Dim x, y As Object
		Dim xstr As Object
		Dim ystr As Object
		Dim temp As String
		Dim htext As Object
		Dim j As Object
		Dim xnewreg, yslope As Object
		Dim xx() As Object
		Dim yy() As Object
		Dim yyf() As Object
		Dim ycalc() As Object
		Dim ysmooth() As Object
		Dim xmap As Single
		Dim xi As Object
		Dim expoalpha As Object
		Dim actualstart As Object
		Dim lastrow As Object
		' Each array runs to nrows + 1, so slot nrows + 1 holds the one-period-ahead point past
		' the last data row. The extents start at 0, so yymin never rises above 0 and yymax never
		' falls below it.
		xScale = gReScaleFactorx
		ReDim ycalc(nrows + 1)
		ReDim xx(nrows + 1)
		ReDim yy(nrows + 1)
		ReDim yyf(nrows + 1)
		ReDim ysmooth(nrows + 1)
		xxmax = 0
		yymax = 0
		xxmin = 0
		yymin = 0
    'x and y simply represent x and y coordinates in the array
    'xx() and yy() are the same thing but scaled within the limits of graph space.
    For i = 1 To nrows + 1
        ' And binds tighter than Or, so the test is (submodel 1 with method 5 or 6) Or submodel 2.
        ' Those cases take x from column jTime, and the rest use the row number. For the extra
        ' period, x repeats the last time step: times 10 and 12 give 14.
        If i <= nrows Then
            If (submodel = 1) And (method >= 5) And (method < 7) Or (submodel = 2) Then
                xx(i) = a(i, jTime)
            Else
                xx(i) = i
            End If
        ElseIf (submodel = 1) And (method >= 5) And (method < 7) Then
            xx(i) = a(nrows, jTime) + a(nrows, jTime) - a(nrows - 1, jTime)
        Else
            xx(i) = nrows + 1
        End If
        ' For submodels other than 1, xxmax covers only the data rows, not the extra period.
        If (i <= nrows) Or (submodel = 1) Then
            If xx(i) > xxmax Then xxmax = xx(i)
        End If


        If (i <= nrows) Then
            yy(i) = a(i, jdata)
            If yy(i) > yymax Then yymax = yy(i)
            If yy(i) < yymin Then yymin = yy(i)
        End If
        ' The forecast is read for every row, including nrows + 1. For methods from 5 up to below
        ' 9, the extra-period value is replaced by forenext.
        yyf(i) = a(i, jfore)
        If (i = nrows + 1 And method >= 5 And method < 9) Then
            yyf(i) = forenext
            If method >= 7 Then
                yyf(i) = forenext
            End If
        End If

        If yyf(i) > yymax Then yymax = yyf(i)
        If yyf(i) < yymin Then yymin = yyf(i)


        ' The smoothed series exists only for submodel 1 with method from 7 up to below 9, and it
        ' also widens the y range.
        If (method >= 7 And method < 9) And (i <= nrows) And (submodel = 1) Then
            ysmooth(i) = a(i, jsmooth)
            If ysmooth(i) > yymax Then yymax = ysmooth(i)
            If ysmooth(i) < yymin Then yymin = ysmooth(i)
        End If

    Next i

        maxmin = 0

        If submodel = 1 And method = 6 Then
            ' Val("Automatic") is 0, so a box left on Automatic keeps the computed extent and then
            ' shows that number. A typed 0 cannot override an extent.
            If Val(textAxes0.Text) <> 0 Then xxmin = Val(textAxes0.Text)
            If Val(textAxes1.Text) <> 0 Then xxmax = Val(textAxes1.Text)
            If Val(textAxes2.Text) <> 0 Then yymin = Val(textAxes2.Text)
            If Val(textAxes3.Text) <> 0 Then yymax = Val(textAxes3.Text)
            If Me.textAxes0.Text = "Automatic" Then Me.textAxes0.Text = CStr(xxmin)
            If Me.textAxes1.Text = "Automatic" Then Me.textAxes1.Text = CStr(xxmax)
            If Me.textAxes2.Text = "Automatic" Then Me.textAxes2.Text = CStr(yymin)
            If Me.textAxes3.Text = "Automatic" Then Me.textAxes3.Text = CStr(yymax)
        End If

    ' A negative plotted value sets maxmin to -1 before it is passed to drawaxes.
    If yymin < 0 Then maxmin = -1

    If (ycname(2) = "") And (submodel = 1) Then ycname(2) = "Time"
    drawaxes(ycname(2), ycname(1), -0.4, maxmin)
    LabelAxes(1)
    If submodel = 1 And (method <= 5 Or method >= 7) Then
      ' nrows is raised by one and that row's name blanked so LabelAxes(2) labels one extra,
      ' nameless tick for the forecast period. Both are restored straight after.
      nrows = nrows + 1
      temp = yrname(nrows)
      yrname(nrows) = ""
      LabelAxes(2)
      yrname(nrows) = temp
      nrows = nrows - 1
    Else
      LabelAxes(-xxmax)
    End If

		hDrawStyle(0)
		hdrawwidth(1)
        hforecolor(graph_forecolor)

    ' Each pass joins point i to point i+1 and marks both ends, so interior points are printed
    ' twice at the same spot. Connecting lines are drawn only for submodel 1 with methods other
    ' than 6.
    For i = 1 To nrows - 1
        xstr = xx(i)
        ystr = yy(i)
        xnewreg = xx(i + 1)
        yslope = yy(i + 1)
        If method <> 6 And submodel = 1 Then
            hline(xstr, ystr, xnewreg, yslope)
        End If
        bb = hTextwidth("x")
        gap = hTextHeight("x")
        hCurrentX(xstr)
        ' hCurrentX/hCurrentY set the pen at the data point, and shifting it back by half the
        ' character's width and height centres the marker there.
        currentpoint.X = currentpoint.X - bb / 2
        hCurrentY(ystr)
        currentpoint.Y = currentpoint.Y - gap / 2
        hPrint("x")
        hCurrentX(xnewreg)
        currentpoint.X = currentpoint.X - bb / 2
        hCurrentY(yslope)
        currentpoint.Y = currentpoint.Y - gap / 2
        hPrint("x")

    Next i
    If method = 7 And krmFore = 0 Then Exit Sub
    ' Method 7 ends here, with no forecasts, overlays or legend.
    If method = 7 Then Exit Sub
        hDrawStyle(2)
		hdrawwidth(1)
        hforecolor(solClranswer)


    Dim rafor As Object
    ' Segment i runs to i+1, so rafor = nrows reaches the extra period. Methods 6, 9 and 10 stop
    ' one row sooner.
    rafor = nrows
    If method = 6 Or method = 9 Or method = 10 Then rafor = nrows - 1
    For i = row_start_errorcomp To rafor
        ' Methods 1 and 3 skip this series because they draw their own curve below. Other
        ' submodels skip any segment that would end at the extra period.
        If (submodel = 1 Or i < nrows) And (method <> 1) And (method <> 3) Then
            xstr = xx(i)
            ystr = yyf(i)
            xnewreg = xx(i + 1)
            yslope = yyf(i + 1)
            If method <> 6 Then hline(xstr, ystr, xnewreg, yslope)
            bb = hTextwidth("o")
            gap = hTextHeight("o")
            hCurrentX(xstr)
            currentpoint.X = currentpoint.X - bb / 2
            hCurrentY(ystr)
            currentpoint.Y = currentpoint.Y - gap / 2
            hPrint("o")
            hCurrentX(xnewreg)
            currentpoint.X = currentpoint.X - bb / 2
            hCurrentY(yslope)
            currentpoint.Y = currentpoint.Y - gap / 2
            hPrint("o")

        End If
    Next

    If (submodel = 1) And (method = 1) Then
            ' The window length comes from the scroll bar, and ycalc(i) averages column 1 over the
            ' lastrow rows before i. For example, lastrow 3 and i 4 give (a(3,1)+a(2,1)+a(1,1))/3.
            ' The loop runs to nrows + 1 to include the next-period forecast.
            lastrow = hScrollFore.Value
            For i = lastrow + 1 To nrows + 1
                Dim Sum As Object
                Sum = 0
                For j = 1 To lastrow
                    Sum = Sum + a(i - j, 1)
                Next j
                ycalc(i) = Sum / lastrow 'average
            Next i
            'now print the moving average graph
            hforecolor(solClranswer)

            For i = lastrow + 1 To nrows
                ' This curve and the trend curve below use the row number as x, not xx.
                xstr = i
                ystr = ycalc(i)
                xnewreg = i + 1
                yslope = ycalc(i + 1)
                hline(xstr, ystr, xnewreg, yslope)
                bb = hTextwidth("o")
                gap = hTextHeight("o")
                hCurrentX(xstr)
                currentpoint.X = currentpoint.X - bb / 2
                hCurrentY(ystr)
                currentpoint.Y = currentpoint.Y - gap / 2
                hPrint("o")
                hCurrentX(xnewreg)
                currentpoint.X = currentpoint.X - bb / 2
                hCurrentY(yslope)
                currentpoint.Y = currentpoint.Y - gap / 2
                hPrint("o")

            Next i

            grSubtitle = "Method: Moving averages - # periods to average =" & Str(lastrow)
        End If
        If (submodel = 1) And (method = 3) Then
            expoalpha = hScrollFore.Value

            ' The start value comes from column 3 at expoalpha_row, or the first data value if
            ' that is 0. With expoalpha_row 0, smoothing starts at row 1 with the first data
            ' value.
            ycalc(expoalpha_row) = a(expoalpha_row, 3)
            If ycalc(expoalpha_row) = 0 Then ycalc(expoalpha_row) = a(1, 1)
            lastrow = expoalpha_row
            If expoalpha_row = 0 Then
                lastrow = 1
                ycalc(1) = a(1, 1)
            End If
            For i = lastrow + 1 To nrows + 1
                ' Each forecast moves from the previous forecast toward the previous actual by
                ' expoalpha of the gap. With expoalpha 1, every forecast equals the previous
                ' actual.
                ycalc(i) = ycalc(i - 1) + expoalpha * (a(i - 1, 1) - ycalc(i - 1))
            Next i

            'now print the exponential smoothing graph

            hforecolor(solClranswer)
            For i = lastrow To nrows
                xstr = i
                ystr = ycalc(i)
                xnewreg = i + 1
                yslope = ycalc(i + 1)
                hline(xstr, ystr, xnewreg, yslope)
                bb = hTextwidth("o")
                gap = hTextHeight("o")
                hCurrentX(xstr)
                currentpoint.X = currentpoint.X - bb / 2
                hCurrentY(ystr)
                currentpoint.Y = currentpoint.Y - gap / 2
                hPrint("o")
                hCurrentX(xnewreg)
                currentpoint.X = currentpoint.X - bb / 2
                hCurrentY(yslope)
                currentpoint.Y = currentpoint.Y - gap / 2
                hPrint("o")

            Next i

            grSubtitle = "Method: Exponential smoothing - alpha =" & Str(expoalpha)
        End If


        If (submodel = 1) And (method = 5) Then
            xmap = hScrollTrendInt.Value
            xi = hScrollTrendSlope.Value
            ' Both scroll values are compared with aa and bbf as relative differences. For
            ' example, aa 100 and an intercept of 100 give 0, below 0.01, so with the slope also
            ' within 1% the line is not drawn.
            If Abs((aa - xmap) / aa) < 0.01 And Abs((bbf - xi) / bbf) < 0.01 Then
                'threshold to avoid crash drawing small numbers
            Else
                For i = 1 To nrows + 1
                    ' The line is intercept + slope × row, taken out to nrows + 1.
                    ycalc(i) = xmap + xi * i
                Next i

                hforecolor(solClranswer2)
                For i = 1 To nrows
                    xstr = i
                    ystr = ycalc(i)
                    xnewreg = i + 1
                    yslope = ycalc(i + 1)
                    hline(xstr, ystr, xnewreg, yslope)
                    bb = hTextwidth("o")
                    gap = hTextHeight("o")
                    hCurrentX(xstr)
                    currentpoint.X = currentpoint.X - bb / 2
                    hCurrentY(ystr)
                    currentpoint.Y = currentpoint.Y - gap / 2
                    hPrint("o")
                    hCurrentX(xnewreg)
                    currentpoint.X = currentpoint.X - bb / 2
                    hCurrentY(yslope)
                    currentpoint.Y = currentpoint.Y - gap / 2
                    hPrint("o")

                Next i
                actualstart = gymax * 0.25
                ' The equation is printed at a quarter of gymax.
                print_on_axis(4, 0, actualstart, ("y=" & hFrmt(xmap) & "+" & hFrmt(xi) & "x"))
            End If

            grSubtitle = "Method: Trend analysis - slope =" & Str(xi) & "; intercept = " & Str(xmap)
		End If


        ' Every case except submodel 1 with method 1 or 3 replaces the subtitle with grCaption,
        ' including the trend subtitle just set.
        If submodel = 1 And (method = 1 Or method = 3) Then
        Else
            grSubtitle = grCaption
        End If

        If method > 7 And method < 9 And submodel = 1 Then
            hDrawStyle(0) ' change style to solid
            hdrawwidth(1)
            hforecolor(solClranswer2)

            ' The smoothed series is drawn solid in the second answer colour.
            For i = 1 To nrows - 1
                xstr = xx(i)
                ystr = ysmooth(i)
                xnewreg = xx(i + 1)
                yslope = ysmooth(i + 1)
                hline(xstr, ystr, xnewreg, yslope)
            Next i

            hforecolor(255)
            hDrawStyle(0) ' change style to solid
            xstr = 1
            xnewreg = nrows + 1
            ' The trend line runs from x = 1 to nrows + 1 as aa + bbf × x and is drawn as one
            ' straight segment.
            ystr = aa + bbf * 1
            yslope = aa + bbf * (nrows + 1)
            hline(xstr, ystr, xnewreg, yslope)

        End If

		hDrawStyle(0)
        hforecolor(graph_forecolor)

        ' The legend labels sit at 0.75, 0.5, 0.25 and 0 of gymax. Each sample line's y is scaled
        ' by the zoom percentage and dropped one text height below its label.
        actualstart = gymax * 0.75
        print_on_axis(4, 0, actualstart, "Data")
        actualstart = actualstart * grZoom.Value / 100
        htext = hTextHeight("A")
        actualstart = actualstart + htext
        Dim xthreshfact, ythreshfact As Object
        xthreshfact = 1.1
        ythreshfact = 0.9
        ' The sample line spans from 1.1 × xxmax to 0.9 × gxmax, the latter scaled by zoom, and is
        ' left out for method 6, matching the plot.
        If method <> 6 Then hline(xxmax * xthreshfact, actualstart, gxmax * ythreshfact * grZoom.Value / 100, actualstart)

        ' The sample marker is centred midway along the sample line.
        x = (xxmax * xthreshfact + gxmax * ythreshfact * grZoom.Value / 100) / 2
        y = actualstart
        bb = hTextwidth("x")
        gap = hTextHeight("x")
        hCurrentX(x)
        currentpoint.X = currentpoint.X - bb / 2
        hCurrentY(y)
        currentpoint.Y = currentpoint.Y - gap / 2
        hPrint("x")

        hforecolor(solClranswer)
        actualstart = gymax * 0.5
        print_on_axis(4, 0, actualstart, "Forecasts")
        actualstart = actualstart * grZoom.Value / 100

        hDrawStyle(2)  ' change style to dashed

        actualstart = actualstart + htext ' space between lines
        ' This forecast sample line is drawn after the dashed style is set, so it matches the
        ' forecast series.
        If method <> 6 Then hline(xxmax * xthreshfact, actualstart, gxmax * ythreshfact * grZoom.Value / 100, actualstart)

        x = (xxmax * xthreshfact + gxmax * ythreshfact * grZoom.Value / 100) / 2
        y = actualstart
        bb = hTextwidth("o")
        gap = hTextHeight("o")

        hCurrentX(x)
        currentpoint.X = currentpoint.X - bb / 2
        hCurrentY(y)
        currentpoint.Y = currentpoint.Y - gap / 2
        hPrint("o")


        If method > 7 And method < 9 And submodel = 1 Then
            'amount of smoothing
            hforecolor(solClranswer2)


            actualstart = gymax * 0.25
            print_on_axis(4, 0, actualstart, "Smoothed data")
            actualstart = actualstart * grZoom.Value / 100

            hDrawStyle(0) ' solid
            actualstart = actualstart + htext ' space between lines
            ' The smoothed and trend sample lines end at 0.9 × gxmax without the zoom scaling.
            hline(xxmax * xthreshfact, actualstart, gxmax * ythreshfact, actualstart)

            'trend
            hforecolor(255)
            actualstart = gymax * 0
            print_on_axis(4, 0, actualstart, "Trend line")
            actualstart = actualstart * grZoom.Value / 100

            hDrawStyle(2)  ' change style to dashed

            actualstart = actualstart + htext ' space between lines
            hline(xxmax * xthreshfact, actualstart, gxmax * ythreshfact, actualstart)
        End If

        ' The default foreground colour is restored for whatever draws next.
        hforecolor(graph_forecolor)

    End Sub
End Class
