' Draws two location-analysis charts on the form: a break-even chart of straight cost lines
' against volume, and a scatter of locations with their plain and weighted centers. z_locgraph is
' the entry point and hands off to z_locBEgraph when submodel is 4. Both routines first scan
' shared arrays to set the axis limits, then call drawaxes, and only then draw lines, markers and
' labels.
Partial Public Class graphout
    Inherits System.Windows.Forms.Form

    Public Sub z_locBEgraph()
        Dim bemaxCost As Object = 0
        Dim jie, i As Object
        For jie = 1 To ABPOMQM5.beCount
            If ABPOMQM5.bePoint(jie) > bemaxCost Then bemaxCost = ABPOMQM5.bePoint(jie)
        Next
        ' With no positive break-even point, or a beCount of 0 so the loop never runs, the axis
        ' falls back to 1000. Otherwise the largest point is padded by 1/beCount, e.g. a max of
        ' 200 with 2 points gives 300.
        If bemaxCost = 0 Then
            bemaxCost = 1000
        Else
            bemaxCost = bemaxCost * (1 + (1 / ABPOMQM5.beCount))
        End If
        xxmax = bemaxCost
        yymax = 0
        Dim j As Object = 0
        yymax = 0
        Dim ny(ncols) As Object
        ' Each column is a line, cost = betot(,1) + betot(,2) times volume. ny holds its height at
        ' the right edge, which sets the y range, e.g. 500 + 2 × 300 = 1100.
        For jie = 1 To ncols
            ny(jie) = ABPOMQM5.betot(jie, 1) + ABPOMQM5.betot(jie, 2) * bemaxCost
            If ny(jie) > yymax Then yymax = ny(jie)
        Next
        If yymax = 0 Then yymax = 1000
        gxmin = 0
        gxmax = xxmax
        gymin = j
        gymax = yymax
        drawaxes("Volume", "Cost", 0.3, 0)
        For jie = 1 To ncols
            print_on_axis(0, xxmax, ny(jie), ycname(jie))
        Next
        hforecolor(solClranswer2)
        ' The guide lines use draw style 2, and the cost lines reset to style 0 below.
        hDrawStyle(2)
        hforecolor(solClranswer2)
        ' For each break-even point, a horizontal guide runs from the Cost axis to the point and a
        ' vertical one drops to the Volume axis, each labeled on its axis.
        For i = 1 To ABPOMQM5.beCount
            hline(0, beDollars(i), bePoint(i), beDollars(i))
            print_on_axis(0, 0, beDollars(i), Format(beDollars(i), "$###,###0.##"))
            hline(bePoint(i), beDollars(i), bePoint(i), 0)
            print_on_axis(0, bePoint(i), 0, Format(bePoint(i), ""))
        Next
        ' Each cost line runs from its intercept at volume 0 to ny at the right edge, so it spans
        ' the whole x range.
        For jie = 1 To ncols
            hforecolor(graph_forecolor)
            print_on_axis(0, 0, betot(jie, 1), Format(betot(jie, 1), "$###,###0.##"))
            hforecolor(solClranswer)
            Dim xx1 = 0
            Dim xx2 = bemaxCost
            Dim yy1 = betot(jie, 1)
            Dim yy2 = ny(jie)
            hDrawStyle(0)
            hdrawwidth(1)
            hforecolor(solClranswer)
            hline(xx1, yy1, xx2, yy2)
        Next
    End Sub
    Private Sub z_locgraph()
        If submodel = 4 Then z_locBEgraph() : Exit Sub

        Dim i, ix, iy, ox, oy, Y_step As Object
        ' Bounds come only from data rows 1 to nrows; the summary rows are not scanned.
        xxmax = -1.0E+30 : yymax = -1.0E+30 : xxmin = 1.0E+30 : yymin = 1.0E+30
        For i = 1 To nrows
            If a(i, 2) > xxmax Then xxmax = a(i, 2)
            If a(i, 2) < xxmin Then xxmin = a(i, 2)
            If a(i, 3) > yymax Then yymax = a(i, 3)
            If a(i, 3) < yymin Then yymin = a(i, 3)
        Next i
        drawaxes("", "", -0.2, 0)
        ' The marker radius is 1% of the x span, so it is zero when all x values are equal.
        Y_step = 0.01 * (xxmax - xxmin)
        For i = 1 To nrows + 2
            hfillstyle(1)
            ix = a(i, 2) : iy = a(i, 3)
            ' Row nrows+1 holds column sums, so dividing by nrows gives the plain center, e.g. an
            ' x sum of 30 over 3 rows gives 10.
            If i = nrows + 1 Then
                ix = ix / nrows : iy = iy / nrows
                yrname(i) = ""
            ElseIf i = nrows + 2 Then
                ' The weighted center divides the sums in columns 4 and 5 by the column-1 total of
                ' the same summary row.
                ix = a(nrows + 1, 4) / a(nrows + 1, 1) : iy = a(nrows + 1, 5) / a(nrows + 1, 1)
                yrname(i) = ""
            End If
            If i > nrows Then
                ox = ix : oy = iy
                Dim j As Object
                Dim strx As String
                If i = nrows + 1 Then
                    hforecolor(solClranswer2) : hfillstyle(0)
                    strx = "Center"
                Else
                    hforecolor(solClranswer) : hfillstyle(0) : strx = "COG (Weighted Center)"
                    For j = 2 To nrows : If a(j, 1) <> a(j - 1, 1) Then Exit For
                    Next j
                End If
                ' The X marker is shifted right by half the caption width, and the caption is
                ' printed one text height off in Y from the point.
                Dim wd = hTextwidth(strx)
                Dim ht = hTextHeight("A")
                hfillcolor(solClranswer)
                hCurrentX(ox)
                currentPoint.X = currentPoint.X + (wd / 2)
                hCurrentY(oy)
                hPrint("X")
                currentPoint.Y = currentPoint.Y - (1 * ht)
                hCurrentX(ox)
                hPrint(strx)
            Else
                ox = ix : oy = iy
                ' Location names are centered on their circle by moving left half their width.
                Dim wd = hTextwidth(yrname(i))
                Dim ht = hTextHeight("A")
                hCircle(ix, iy, Y_step)
                hCurrentY(oy)
                hCurrentX(ox)
                currentPoint.X = currentPoint.X - (wd / 2)
                hCurrentY(iy)
                currentPoint.Y = currentPoint.Y
                hPrint(yrname(i))
            End If
        Next i
    End Sub
End Class
