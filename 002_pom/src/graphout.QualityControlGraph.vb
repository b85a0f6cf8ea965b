' Draws one of two kinds of quality-control graph on the form, using the form's plotting helpers
' and shared state such as submodel, currentGraphNumber and the sqc_ limits. For submodels 1 and 3
' it samples Prob_ACCEPT at 61 incoming defect fractions, then draws either the operating
' characteristic curve or, when currentGraphNumber is 1, the average outgoing quality curve.
' Dashed guides mark AQL and LTPD, or the peak of the quality curve. Otherwise it draws a control
' chart: three labelled limit lines, then one X per sample from the a array, joined by lines and
' coloured 255 when outside the limits.
Partial Public Class graphout
    Inherits System.Windows.Forms.Form

    Private Sub z_quagraph()
        Dim ppx, ppp, abc, pd, mmm, sFormat, x0, Y0
        Dim j As Double
        Dim cl, lcl, UCL, axisMargin, py
        Dim prob As Double
        Dim sss, s1, s3 As String
        Dim x1, x2, px, lclFrac
        Dim pp As String
        Dim y1, y2
        Dim s5, qq As String
        Dim pts(,) As Object
        Dim y, i
        If (submodel = 3 Or submodel = 1) Then
            '  title - average outgoing quality "AQL" on the vertical axis vs. "Incoming fraction defective"
            'on the horizontal axis

            xlast = 2 * xaql
            ' The x range is twice the larger of AQL and LTPD, capped at 1; for example AQL 0.02
            ' and LTPD 0.08 give 0.16.
            If xltpd > xaql Then xlast = 2 * xltpd
            If xlast > 1 Then xlast = 1
            xxmax = xlast
            yymax = 1
            ' Row 0 is the curve's starting point, and rows 1 to 61 hold fractions from 0 to xlast
            ' in steps of xlast/60, which is 0.0026667 for 0.16.
            ReDim pts(61, 2)
            pts(0, 1) = 0
            pts(0, 2) = 1

            For y = 1 To 61
                j = (y - 1) * xlast / 60
                prob = Prob_ACCEPT(j, sqc_n, cInteger)
                px = j
                ' prob*j is the outgoing quality at fraction j; the running maximum ppp and its
                ' fraction abc locate the curve's peak for the guide lines.
                ppx = prob * j
                If ppx > ppp Then
                    ppp = ppx
                    abc = j
                End If
                pts(y, 1) = j
                pts(y, 2) = prob
                If currentGraphNumber = 1 Then pts(y, 2) = ppx
            Next y
            qq = "Probability of acceptance"
            pp = "Percent Defective"
            sss = "Operating Characteristic Curve"
            ' For the outgoing quality curve the vertical axis runs up to the peak and the curve
            ' starts at the origin instead of (0,1).
            If currentGraphNumber = 1 Then
                yymax = ppp
                qq = ""
                pp = "(Incoming) Percent Defective"
                pts(0, 1) = 0
                pts(0, 2) = 0
                sss = "Average Outgoing Quality Curve"
            End If
            grSubtitle = sss + ": n=" + Str(sqc_n) + _
            ", c=" + Str(cInteger)
            xxmin = 0
            yymin = 0
            If xxmax = 0 Then xxmax = 1
            If yymax = 0 Then yymax = 1
            gxmax = xxmax
            gymax = yymax
            gxmin = xxmin
            gymin = yymin
            If xxmax = 0 Then xxmax = 1
            If yymax = 0 Then yymax = 1
            drawaxes(pp, qq, 0.3, -1)
            If currentGraphNumber = 1 Then
                s5 = "Average" + vbCr + "Outgoing" + vbCr + "Quality"
                print_on_axis(5, 0, 0, s5)
            End If

            print_on_axis(0, xaql, 0, "AQL = " + Format$(xaql, ""))
            s1 = "AQL"

            print_on_axis(0, xltpd, 0, "LTPD = " + Format$(xltpd, ""))
            ppx = 0
            'main line
            hforecolor(solClranswer)

            ' Each pass joins rows y-1 and y, so the 61 segments run from row 0 through row 61.
            For y = 1 To 61
                x1 = pts(y - 1, 1)
                x2 = pts(y, 1)
                y1 = pts(y - 1, 2)
                y2 = pts(y, 2)
                hline(x1, y1, x2, y2)
            Next y
            'second line
            hforecolor(solClranswer2)
            ' Guides are dashed, and the style is set back to 0 after them so later lines are
            ' solid.
            hDrawStyle(2)
            ' For the operating characteristic curve, guides drop from the curve at AQL and at
            ' LTPD to both axes, labelled with their acceptance probabilities.
            If currentGraphNumber = 0 Then
                j = xaql
                prob = Prob_ACCEPT(j, sqc_n, cInteger)
                px = prob
                hline(xaql, 0, xaql, px)
                hline(0, px, xaql, px)
                py = prob
                print_on_axis(0, 0, py, Format$(prob, ".####"))

                j = xltpd
                prob = Prob_ACCEPT(j, sqc_n, cInteger)
                px = prob
                hline(xltpd, 0, xltpd, px)
                hline(0, px, xltpd, px)
                py = prob
                print_on_axis(0, 0, py, Format$(prob, ".####"))
            Else
                hline(abc, ppp, abc, 0)
                hline(0, ppp, abc, ppp)
                py = ppp
                print_on_axis(0, 0, py, Format$(ppp, ".####"))
            End If
            hDrawStyle(0)
            Exit Sub
        End If
        ' the rest of this Subroutine handles the control charts
        xxmax = nrows
        yymax = 1.5 * sqc_z

        xxmin = 0
        yymin = 0
        axisMargin = 0.3
        s3 = "Fraction Defective"

        UCL = sqc_z
        cl = pbar
        lcl = sqc_aaa

        ' minmaxtog 3 forces the mean chart for submodel 5.
        If submodel = 5 And minmaxtog = 3 Then currentGraphNumber = 0
        If submodel = 5 Then
            If currentGraphNumber = 0 Then
                s3 = "Value"
                yymin = pbar - 3 * (pbar - sqc_aaa)
                yymin = -0.1
                yymax = pbar + 3 * (sqc_z - pbar)
            Else
                'Range
                yymax = 2 * xtop
                s3 = "Range"
                yymin = xmid - 3 * (xmid - xbot)
                yymin = -0.1
                yymax = xmid + 3 * (xtop - xmid)
                ' This keeps the space below zero on the range chart no larger than the space
                ' above it.
                If abs(yymin) > abs(yymax) Then yymin = -yymax
                UCL = xtop
                cl = xmid
                lcl = xbot
            End If
        End If
        If submodel = 6 Then
            s3 = "Number of defects"
        End If


        drawaxes("Sample", s3, axisMargin, 0)
        sFormat = ".####"
        If submodel = 5 And minmaxtog = 3 Then currentGraphNumber = 0
        ' On the mean chart the limit lines are drawn at scaled heights. lclFrac is the farthest
        ' any sample mean lies beyond a limit, as a fraction of the limit width, clamped to 0.1 to
        ' 0.4. For example, limits 8 and 12 with pbar 10 give yymax 16. A mean of 13 makes lclFrac
        ' 0.25, so UCL 12, LCL 3, centre 7.5.
        If submodel = 5 And currentGraphNumber = 0 Then
            lclFrac = 0.1
            mmm = 0
            For i = 1 To nrows
                If a(i, jMean) - sqc_z > mmm Then mmm = a(i, jMean) - sqc_z
                If sqc_aaa - a(i, jMean) > mmm Then mmm = sqc_aaa - a(i, jMean)
            Next i

            ' Widening a zero-width band avoids division by zero here and in the rescaling at 213.
            If sqc_z - sqc_aaa = 0 Then sqc_z = sqc_aaa + 0.00001
            lclFrac = mmm / (sqc_z - sqc_aaa)
            If lclFrac < 0.1 Then lclFrac = 0.1
            If lclFrac > 0.4 Then lclFrac = 0.4

            UCL = (1 - lclFrac) * yymax
            lcl = lclFrac * sqc_z
            cl = (UCL + lcl) / 2
        End If

        ' The labels print the true limit values beside each line, whatever height it is drawn at.
        If submodel <> 5 Or currentGraphNumber = 0 Then
            print_on_axis(0, 0, UCL, Format$(sqc_z, sFormat))
            If value2 = 0 Or submodel = 5 Then
                print_on_axis(0, 0, cl, Format$(pbar, sFormat))
            Else
                print_on_axis(0, 0, cl, Format$(value2, sFormat))
            End If
            ' A zero lower limit is printed as a plain 0.
            If sqc_aaa = 0 Then sFormat = "0"
            print_on_axis(0, 0, lcl, Format$(sqc_aaa, sFormat))
            hline(0, UCL, xxmax, UCL)
            hline(0, cl, xxmax, cl)
            hline(0, lcl, xxmax, lcl)
        Else
            print_on_axis(0, 0, UCL, Format$(xtop, sFormat))
            print_on_axis(0, 0, cl, Format$(xmid, sFormat))
            If xbot = 0 Then sFormat = "0"
            print_on_axis(0, 0, lcl, Format$(xbot, sFormat))
            hline(0, UCL, xxmax, UCL)
            hline(0, cl, xxmax, cl)
            hline(0, lcl, xxmax, lcl)
        End If


        print_on_axis(4, xxmax, UCL, "UCL")
        If value2 = 0 Then print_on_axis(4, xxmax, cl, "Mean") Else print_on_axis(4, xxmax, cl, "Center line")
        print_on_axis(4, xxmax, lcl, "LCL")
        LabelAxes(3)
        grSubtitle = results.Combo1.Items(method - 1) + " Control Chart"
        ' With one sample or none there is no data line, so control jumps to the colour reset.
        If nrows <= 1 Then GoTo 6666    ' doesn't make sense to draw the data line if there is only one sample in the chart.  Draw only limit
        For i = 1 To nrows
            hforecolor(solClranswer)
            Select Case submodel
                Case 4
                    ' Submodels 4 and 6 divide the first column by value1 and plot it unscaled
                    ' against the limits.
                    pd = a(i, 1) / value1
                    If (pd > sqc_z Or pd < sqc_aaa) Then hforecolor(255)
                Case 5
                    If currentGraphNumber = 0 Then
                        pd = a(i, jMean)
                        If pd > sqc_z Or pd < sqc_aaa Then hforecolor(255)
                        ' This maps sqc_aaa to lcl and sqc_z to UCL, so points line up with the
                        ' scaled limit lines; in the example above a mean of 13 plots at 14.25.
                        pd = lcl + (UCL - lcl) * (pd - sqc_aaa) / (sqc_z - sqc_aaa)
                    Else
                        pd = a(i, jMean + 1)
                        If pd > xtop Or pd < xbot Then hforecolor(255)
                        ' Here UCL and lcl equal xtop and xbot, so the mapping leaves range values
                        ' unchanged.
                        pd = lcl + (UCL - lcl) * (pd - xbot) / (xtop - xbot)
                    End If


                Case 6
                    pd = a(i, 1) / value1
                    If (pd > sqc_z Or pd < sqc_aaa) Then hforecolor(255)
            End Select


            x1 = i
            hCurrentX(x1)
            ' The X is centred on its point by shifting half a character left and, at 233, half a
            ' character up.
            currentPoint.X = currentPoint.X - hTextwidth("H") / 2
            If pd > gymin And pd < gymax Then
                hCurrentY(pd + hTextHeight("H") / 2)
                hCurrentY(pd)
                currentPoint.Y = currentPoint.Y - hTextHeight("H") / 2
                hPrint("X")
                ' x0 and Y0 change only for points drawn on the chart, so the line bridges over
                ' off-chart samples.
                If i > 1 Then hline(x0, Y0, x1, pd)
                Y0 = pd
                x0 = x1
            Else
                ' Off-chart values are clamped inside the plot, marked with &&, and a warning is
                ' printed below the axis.
                If pd < gymin Then pd = gymin + 3 * hTextHeight("H")
                If pd > gymax Then pd = gymax - hTextHeight("H")
                hCurrentY(pd)
                hPrint("&&")
                hCurrentY(gymin - hTextHeight("H"))
                hCurrentX(0)
                hPrint("&& Data is off the chart!!!")

            End If
        Next i
6666:
        ' Restoring the normal colour stops an out-of-limit colour from carrying into later
        ' drawing.
        hforecolor(solClranswer)
    End Sub

End Class
