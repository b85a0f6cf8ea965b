' Draws a normal-distribution chart on the form over a fixed range of ±3.5 standard units, scaled
' by graphScale and shrunk by the zoom control. The curve is filled with vertical strokes, colored
' red outside the two cut points and green between them. It then labels the mean, the cut values
' and the tail and center probabilities, and sets a subtitle giving the mean, standard deviation
' and variance. Each label is placed by setting the current point, nudging currentPoint, then
' calling hPrint.
Partial Public Class graphout
    Inherits System.Windows.Forms.Form

    Sub z_statNormGraph()
        graphScale = 100
        Dim yratio, gxmin2, gxmax2, gymax2, textheight, textwidth, xmean, z As Object
        Dim teststr As String
        Dim xstep As Object
        Dim cnt As Integer

        'standard normal
        z = statNormZL
        yratio = statNormSD
        gymax2 = statNormZR
        gxmin2 = statNormValueL
        gxmax2 = statNormValueR
        xmean = statNormMean

        hDrawStyle(0)
        gxmax = 3.5 * graphScale
        gxmin = -3.5 * graphScale
        gymax = 1.25 * graphScale
        gymin = -0.3 * graphScale

        ' For example, a zoom of 200 gives setzoom 2, so gxmax falls from 350 to 175 and the
        ' visible range narrows.
        Dim setzoom As Decimal = grZoom.Value / 100
        gxmin /= setzoom
        gxmax /= setzoom
        gymin /= setzoom
        gymax /= setzoom

        hScale()

        ' draw shaded probability areas
        xstep = 8
        If grprintnow Then xstep = 2
        hTextwidth("A")
        ' cnt is in thousandths of a standard unit, so cnt/10 gives graph units at graphScale 100;
        ' cnt = -1000 draws at x = -100, one SD left. NormalHgt2 is indexed with a 4000 offset.
        For cnt = -3000 To 2990 Step xstep
            If Not grprintnow Then
                If cnt / 1000 < z Then
                    hforecolor(RGB(255, 153, 153))
                ElseIf cnt / 1000 > gymax2 Then
                    hforecolor(RGB(255, 153, 153))
                Else
                    hforecolor(RGB(153, 255, 153))
                End If
                hline(cnt / 10, 0, (cnt + xstep) / 10, 100 * NormalHgt2(4000 + cnt + xstep))
            End If
        Next cnt

        'black box
        hforecolor(0)
        hline(-3.5 * graphScale, 0 * graphScale, 3.5 * graphScale, 0 * graphScale)

        'black bar
        hDrawStyle(2)
        hline(0, 0, 0, 1 * graphScale)

        'center line, mean
        teststr = Str(xmean)
        textwidth = hTextwidth(teststr)
        textheight = hTextHeight(teststr)

        hCurrentY(0)
        hCurrentX(-textwidth / 2)
        hPrint(hFrmt(xmean))


        ' Cut labels are drawn only inside ±3, where the curve is shaded.
        If z > -3 And z < 3 Then
            teststr = Format(gxmin2, "####.####")
            textwidth = hTextwidth(teststr)
            hCurrentY(0)
            hCurrentX(z * graphScale)
            currentPoint.X -= textwidth / 2
            hPrint(teststr)

            teststr = prob_left
            hCurrentY(NormalHgt2(4000 + z * 1000) * graphScale)
            ' The tail probability is offset two text heights from the curve at the cut and
            ' shifted fully left of it.
            currentPoint.Y -= 2 * textheight
            textwidth = hTextwidth(teststr)
            hCurrentX(z * graphScale)
            currentPoint.X -= textwidth
            hPrint(teststr)
        End If

        If gymax2 > -3 And gymax2 < 3 Then
            textheight = hTextHeight("Q")
            teststr = Format(gxmax2, "####.####")
            textwidth = hTextwidth(teststr)
            hCurrentY(0)
            hCurrentX(gymax2 * graphScale)
            currentPoint.X -= textwidth / 2
            hPrint(teststr)

            teststr = prob_right
            hCurrentY(NormalHgt2(4000 + gymax2 * 1000) * graphScale)
            currentPoint.Y += 2 * textheight
            textwidth = hTextwidth(teststr)
            hCurrentX(gymax2 * graphScale)
            hPrint(teststr)
        End If

        If prob_center <> "" Then
            teststr = prob_center
            hCurrentY(0.5 * graphScale)
            textwidth = hTextwidth(teststr)
            ' If the left cut lies beyond -3, the label centers between -3 and the right cut; z =
            ' -4, gymax2 = 1 gives x = -100.
            If z < -3 And gymax2 < 3 Then
                hCurrentX((-3 + gymax2) / 2 * graphScale)
                currentPoint.X -= textwidth / 2
            ElseIf gymax2 > 3 And z > -3 Then
                hCurrentX((3 + z) / 2 * graphScale)
                currentPoint.X -= textwidth / 2
            ElseIf z > -3 And gymax2 < 3 Then
                hCurrentX((z + gymax2) * graphScale / 2)
                currentPoint.X -= textwidth / 2
            End If
            hPrint(teststr)
        End If

        teststr = "Given: Mean =" & hFrmt(xmean)
        ' If building the rest fails, teststr keeps only the mean part.
        On Error Resume Next
        teststr = teststr & ": Standard deviation = " & hFrmt(yratio) & ": (Variance =" & hFrmt(yratio * yratio) & ")"
        grSubtitle = teststr

    End Sub

End Class
