' Draws the two-variable graph for the form and, for LIN problems, fills the Problem grid. It
' scales the axes from each row's line intercepts, then collects feasible corner points by testing
' intercepts and pairwise line intersections with lpCheckFeasible. It orders those points into a
' polygon, fills it, and redraws the axes and constraint lines on top. Next it adds the isoprofit
' line, the solution marker, integer points and the legend. All work in z_lpgraph reads and writes
' form-level state such as a, cornersXY, corner, jalmetec, xxxx, xxmax, yymax and lPmult.
' Positions are multiplied by lPmult before each h* drawing call and divided back afterwards, so
' xxxx holds model units between blocks.
Partial Public Class graphout
    Inherits System.Windows.Forms.Form

    Sub z_lpgraph()
        Dim i, j, k, n
        Dim x1, y1, slope
        Dim Ystr As String
        Dim ratio, ratio2, b
        Dim zone, xx1, ddl1, xx2, yy2, dl2
        Dim xcoord, ycoord As Integer
        Dim eps, gy, LPTextHeight, improve
        Dim tmpXdata(,), tmpYdata(,)
        Dim swap
        Dim intstrn As String
        ' Columns 1 and 2 of a supply the horizontal and vertical variables, while a GOA problem
        ' reads them from columns 5 and 6 instead.
        xcoord = 1
        ycoord = 2
        If yext = "GOA" Then
            xcoord = 5
            ycoord = 6
        End If
        nnCols = ncols - 2
        n = nrows
        ' For MIX, the last row is not drawn as a line: its first two entries go to mixedtype to
        ' label the axes, so every extent and corner loop stops one row early.
        If yext = "MIX" Then
            n = nrows - 1
        End If
        ' Each extent starts at zero and grows to the largest positive intercept b / coefficient
        ' over all rows; a zero or negative coefficient does not widen that axis. For example, 2x
        ' + 4y = 20 gives 10 on x and 5 on y.
        xxmax = 0
        yymax = 0
        xxmin = 0
        yymin = 0
        For i = 1 To n
            b = a(i, nnCols + 2)
            If a(i, xcoord) > 0 Then
                If b / a(i, xcoord) > xxmax Then xxmax = b / a(i, xcoord)
            End If
            If a(i, ycoord) > 0 Then
                If b / a(i, ycoord) > yymax Then yymax = b / a(i, ycoord)
            End If
        Next i

        eps = 0.3  ' parameter murni cosmetic
        Dim Xstr As String
        Xstr = ycname(xcoord)
        Ystr = ycname(ycoord)
        If yext = "MIX" Then
            Xstr = Xstr & " (" & mixedtype(a(nrows, 1)) & ")"
            Ystr = Ystr & " (" & mixedtype(a(nrows, 2)) & ")"
        End If
        ' A largest x intercept of 8 gives lPmult 100 and xxmax 800. Only xxmax is tested, so
        ' yymax gets the same factor, and every later drawing position must be multiplied by
        ' lPmult.
        If xxmax < 100 Then lPmult = 100 Else lPmult = 1
        xxmax = xxmax * lPmult
        yymax = yymax * lPmult

        ' The axes are drawn again after the polygon fill, so the fill does not hide them.
        Call drawaxes(Xstr, Ystr, eps, 0)
        numFeasible = 0 ' jumlah titik sudut layak
        Dim num_sisi
        num_sisi = ((nend + 2) * (nend + 1)) / 2
        ' Column 3 of cornersXY flags each point: -1 for a real corner, 0 for a point placed at
        ' the far edge of the plot.
        ReDim cornersXY(num_sisi + 10, 3)
        ReDim corner(nrows + 2)

        ' Row 0 tests the origin and the top-right plot corner in model units, which bound the
        ' region when no row does.
        corner(0).x1 = 0
        corner(0).y1 = 0
        i = 0
        x1 = corner(i).x1
        y1 = corner(i).y1
        Call lpCheckFeasible(x1, y1)
        If feasible Then
            cornersXY(numFeasible, 3) = -1
        End If
        corner(0).x2 = xxmax / lPmult
        corner(0).y2 = yymax / lPmult
        i = 0
        x1 = corner(i).x2
        y1 = corner(i).y2
        Call lpCheckFeasible(x1, y1)
        If feasible Then
            cornersXY(numFeasible, 3) = 0
        End If
        nend = nrows
        If yext = "MIX" Then
            nend = nend - 1
        End If
        ' Each row falls into one case. With b = 0 its line passes through the origin and is only
        ' stored, not tested. With both coefficients nonzero, both axis intercepts are tested.
        ' With only a positive y coefficient, the line runs horizontally to the right edge. With
        ' only a positive x coefficient, it runs vertically to the top edge.
        For i = 1 To nend
            b = a(i, nnCols + 2)
            If b = 0 And a(i, ycoord) <> 0 Then
                corner(i).y1 = 0
                corner(i).x1 = 0
                corner(i).x2 = -1
                corner(i).y2 = a(i, xcoord) / a(i, ycoord)
            ElseIf a(i, ycoord) <> 0 And a(i, xcoord) <> 0 Then
                corner(i).i_con_type = 1
                corner(i).y1 = b / a(i, ycoord)
                corner(i).x1 = 0
                x1 = corner(i).x1
                y1 = corner(i).y1
                Call lpCheckFeasible(x1, y1)
                If feasible Then
                    cornersXY(numFeasible, 3) = -1
                End If
                corner(i).x2 = b / a(i, xcoord)
                corner(i).y2 = 0
                x1 = corner(i).x2
                y1 = corner(i).y2
                Call lpCheckFeasible(x1, y1)
                If feasible Then
                    cornersXY(numFeasible, 3) = -1
                End If
            ElseIf a(i, ycoord) > 0 And a(i, xcoord) = 0 Then
                corner(i).i_con_type = 2
                corner(i).y1 = b / a(i, ycoord)
                corner(i).x1 = 0
                x1 = corner(i).x1
                y1 = corner(i).y1
                Call lpCheckFeasible(x1, y1)
                If feasible Then
                    cornersXY(numFeasible, 3) = -1
                End If
                corner(i).y2 = y1
                corner(i).x2 = xxmax / lPmult
                x1 = corner(i).x2
                y1 = corner(i).y2
                Call lpCheckFeasible(x1, y1)
                If feasible Then
                    cornersXY(numFeasible, 3) = 0
                End If
            ElseIf a(i, ycoord) = 0 And a(i, xcoord) > 0 Then
                corner(i).i_con_type = 3
                corner(i).x1 = b / a(i, xcoord)
                corner(i).y1 = 0
                x1 = corner(i).x1
                y1 = corner(i).y1
                Call lpCheckFeasible(x1, y1)
                If feasible Then
                    cornersXY(numFeasible, 3) = -1
                End If
                corner(i).x2 = x1
                corner(i).y2 = yymax / lPmult
                x1 = corner(i).x2
                y1 = corner(i).y2
                Call lpCheckFeasible(x1, y1)
                If feasible Then
                    cornersXY(numFeasible, 3) = 0
                End If
            End If
        Next i

        For i = 1 To nend
            ' Lines are drawn here before the fill and again, with labels, after it so they stay
            ' visible over the polygon.
            Call lpDrawconstraint(i)
        Next i

        'cornersXY elimination
        If yext = "LIN" Or yext = "INT" Or yext = "MIX" Then
            For i = 1 To nend
                ' Every pair of rows is intersected, using a(i,1), a(i,2) and a(i,4) as the x
                ' coefficient, y coefficient and right side. For example, x + y = 4 and x + 2y = 6
                ' give y1 = (6 - 4) / (2 - 1) = 2 and x1 = -(2 - 4) = 2.
                zone = a(i, 1)
                xx1 = a(i, 2)
                ddl1 = a(i, 4)
                For j = i + 1 To n
                    ' 1.0E+30 marks "no intersection"; such points fail the range test below and
                    ' are never checked or stored.
                    y1 = 1.0E+30
                    x1 = 1.0E+30
                    xx2 = a(j, 1)
                    yy2 = a(j, 2)
                    dl2 = a(j, 4)
                    If zone <> 0 Then
                        If (yy2 - (xx2 * xx1) / zone) <> 0 Then
                            y1 = (dl2 - ((xx2 * ddl1) / zone)) / (yy2 - ((xx2 * xx1) / zone))
                            x1 = -((y1 * xx1) / zone - (ddl1 / zone))
                        End If
                    ElseIf xx2 <> 0 Then
                        If (zone * ((dl2 / xx2) - (yy2 / xx2))) + xx1 Then
                            y1 = ddl1 / ((zone * ((dl2 / xx2) - (yy2 / xx2))) + xx1)
                            x1 = -((y1 * yy2) / xx2 - (dl2 / xx2))
                        End If
                    Else
                        ' When both rows have zero in column 1, both lines are horizontal and no
                        ' single crossing exists.
                        Continue For
                    End If
                    ' This reset keeps a stale result from an earlier check from adding a skipped
                    ' point.
                    feasible = False
                    If x1 >= 0 And y1 >= 0 And x1 < 1.0E+30 And y1 < 1.0E+30 Then
                        Call lpCheckFeasible(x1, y1) 'Mendapatkan Titik Sudut Feasible Dalam Cornersxy
                    End If
                    If feasible Then
                        numFeasible = numFeasible + 1
                        cornersXY(numFeasible, 1) = x1
                        cornersXY(numFeasible, 2) = y1
                        cornersXY(numFeasible, 3) = -1
                    End If
                Next j
            Next i

            'Mendapatan Gambar Polygogal Hijau
            Dim xinit, yinit, maxx, maxy, iplink, numSR
            ' The search finds the leftmost point (lowest y on a tie) and the rightmost (highest y
            ' on a tie); the chord between them splits the points into upper and lower chains.
            xinit = 1.0E+30
            maxx = 0
            yinit = 1.0E+30
            maxy = 0
            For i = 1 To numFeasible
                If cornersXY(i, 1) < xinit Then
                    xinit = cornersXY(i, 1)
                    yinit = cornersXY(i, 2)
                ElseIf cornersXY(i, 1) = xinit AndAlso cornersXY(i, 2) < yinit Then
                    xinit = cornersXY(i, 1)
                    yinit = cornersXY(i, 2)
                End If
                If cornersXY(i, 1) > maxx Then
                    maxx = cornersXY(i, 1)
                    maxy = cornersXY(i, 2)
                ElseIf cornersXY(i, 1) = maxx AndAlso cornersXY(i, 2) > maxy Then
                    maxx = cornersXY(i, 1)
                    maxy = cornersXY(i, 2)
                End If
            Next i
            If maxx - xinit <> 0 Then
                slope = (maxy - yinit) / (maxx - xinit)
            Else
                slope = 0
            End If
            ReDim tmpXdata(numFeasible, 2)
            ReDim tmpYdata(numFeasible, 2)
            iplink = 0
            numSR = 0
            ' Points on or above the chord go to tmpXdata, those below go to tmpYdata. For
            ' example, with corners (0,0), (0,4), (2,2), (4,0) the chord is y = 0, so all four
            ' land in the upper chain.
            For i = 1 To numFeasible
                x1 = cornersXY(i, 1)
                y1 = cornersXY(i, 2)
                b = yinit + (slope * (x1 - xinit))
                If y1 >= b Then
                    iplink = iplink + 1
                    tmpXdata(iplink, 1) = x1
                    tmpXdata(iplink, 2) = y1
                Else
                    numSR = numSR + 1
                    tmpYdata(numSR, 1) = x1
                    tmpYdata(numSR, 2) = y1
                End If
            Next i

            'sorting
            For i = 1 To iplink - 1
                ' The upper chain is sorted by rising x then y and the lower chain by falling x
                ' then y, so walking upper then lower circles the region once. Example order:
                ' (0,0), (0,4), (2,2), (4,0).
                For j = i + 1 To iplink
                    If tmpXdata(i, 1) > tmpXdata(j, 1) Or (tmpXdata(i, 1) = tmpXdata(j, 1) And tmpXdata(i, 2) > tmpXdata(j, 2)) Then
                        For k = 1 To 2
                            swap = tmpXdata(i, k)
                            tmpXdata(i, k) = tmpXdata(j, k)
                            tmpXdata(j, k) = swap
                        Next k
                    End If
                Next j
            Next i
            For i = 1 To numSR - 1
                For j = i + 1 To numSR
                    If tmpYdata(i, 1) < tmpYdata(j, 1) Or (tmpYdata(i, 1) = tmpYdata(j, 1) And tmpYdata(i, 2) < tmpYdata(j, 2)) Then
                        For k = 1 To 2
                            swap = tmpYdata(i, k)
                            tmpYdata(i, k) = tmpYdata(j, k)
                            tmpYdata(j, k) = swap
                        Next k
                    End If
                Next j
            Next i
            ' The chains are joined while dropping a point equal to the one just added; k ends as
            ' the vertex count handed to hPolygon.
            ReDim jalmetec(numFeasible)
            k = 0
            For i = 1 To iplink
                If k = 0 Or (tmpXdata(i, 1) <> jalmetec(k).x) Or (tmpXdata(i, 2) <> jalmetec(k).Y) Then
                    k = k + 1
                    jalmetec(k).x = tmpXdata(i, 1)
                    jalmetec(k).Y = tmpXdata(i, 2)
                End If
            Next i
            For i = 1 To numSR
                If k = 0 Or (tmpYdata(i, 1) <> jalmetec(k).x) Or (tmpYdata(i, 2) <> jalmetec(k).Y) Then
                    k = k + 1
                    jalmetec(k).x = tmpYdata(i, 1)
                    jalmetec(k).Y = tmpYdata(i, 2)
                End If
            Next i

            ' With fewer than three feasible points there is no area to fill.
            If numFeasible >= 3 Then
                Call hPolygon(k)
                Call drawaxes(Xstr, Ystr, eps, 0)
            End If

            If yext = "LIN" Then ' Gambar Feasible region
                ' The table list keeps only points flagged -1, since the If treats 0 as False. It
                ' also skips a point equal to any point already kept, not just the previous one.
                ReDim jalmetec(numFeasible)
                k = 0
                For i = 1 To numFeasible
                    If cornersXY(i, 3) Then ' hapus dulu kalo ada duplikasi sudut
                        For j = 1 To k
                            If (jalmetec(j).x = cornersXY(i, 1)) And (jalmetec(j).Y = cornersXY(i, 2)) Then GoTo tdkgambarijolagi
                        Next j
                        k = k + 1
                        jalmetec(k).x = cornersXY(i, 1)
                        jalmetec(k).Y = cornersXY(i, 2)
                    End If
tdkgambarijolagi:
                Next i
                If yext = "LIN" And Not (sol_notfeasible) Then
                    ' The grid gets one row per kept corner, with columns named after the two
                    ' variables and Z; it is shown only when the solution is bounded.
                    grNum = k
                    ssCreate(Problem, k, 3)
                    ssColumnBackColor(Problem, 0, &HFFFFFF)
                    If Not (sol_unbounded) Then Problem.Visible = True
                    For j = 0 To 2
                        Problem.Columns(j).width = Problem.width / 3
                    Next j
                    Problem.Columns(0).Name = ycname(1)
                    Problem.Columns(1).Name = ycname(2)
                    Problem.Columns(2).Name = "Z"


                    For i = 0 To Problem.RowCount - 1
                        k = i + 1
                        Dim Value
                        ' Z = x * a(0,1) + y * a(0,2). A row is highlighted when |Z| lies within
                        ' 0.01% of |Z| from |dlp(0, var)|. For example, Z = 50 against 50.003
                        ' differs by 0.003, which is at most 0.005, so it is highlighted.
                        Value = jalmetec(k).x * a(0, 1) + jalmetec(k).Y * a(0, 2)
                        For j = 0 To 2
                            ssRowCellBackColor(Problem, i, j, System.Drawing.Color.White)
                            ssRowCellForeColor(Problem, i, j, 0)
                        Next j
                        If Abs(Abs(Value) - Abs(dlp(0, var))) <= 0.0001 * Abs(Value) Then
                            For j = 0 To 2
                                ssRowCellForeColor(Problem, i, j, solClranswer)
                                ssRowCellBackColor(Problem, i, j, System.Drawing.Color.Bisque)
                            Next j
                        End If
                        Problem(0, i).Value = jalmetec(k).x
                        Problem(1, i).Value = jalmetec(k).Y
                        Problem(2, i).Value = jalmetec(k).x * a(0, 1) + jalmetec(k).Y * a(0, 2)
                    Next i
                End If
            End If
        End If

        nend = nrows
        If yext = "MIX" Then
            nend = nend - 1
        End If
        For i = 1 To nend
            Call lplabelconstraint(i)
            Call lpDrawconstraint(i)
        Next i

        hforecolor(solClranswer2)
        If yext = "LIN" Or yext = "MIX" Or yext = "INT" Then
            If Not (sol_unbounded) And Not (sol_notfeasible) Then
                If yext = "MIX" Or yext = "INT" Then
                    ' For MIX and INT the solution point comes from variables(0, 1..2), replacing
                    ' xxxx before scaling.
                    xxxx(1) = variables(0, 1)
                    xxxx(2) = variables(0, 2)
                End If
                xxxx(1) = xxxx(1) * lPmult
                xxxx(2) = xxxx(2) * lPmult
                Call lpDrawIsoprofit()
                xxxx(1) = xxxx(1) / lPmult
                xxxx(2) = xxxx(2) / lPmult
            End If
            Call hDrawStyle(0)
        End If

        'Bagian label solution
        If Not (sol_unbounded) And Not (sol_notfeasible) Then
            ' Dashed guides run from the solution point straight down to the x axis and across to
            ' the y axis.
            Call hDrawStyle(2) ' garis putus-putus
            Me.ForeColor = graphForeGround
            If yext = "MIX" Or yext = "INT" Then
                xxxx(1) = variables(0, 1)
                xxxx(2) = variables(0, 2)
            End If
            xxxx(1) = xxxx(1) * lPmult
            xxxx(2) = xxxx(2) * lPmult
            hline(xxxx(1), 0, xxxx(1), xxxx(2))
            hline(0, xxxx(2), xxxx(1), xxxx(2))
            xxxx(1) = xxxx(1) / lPmult
            xxxx(2) = xxxx(2) / lPmult
        End If

        If Not (sol_unbounded) And Not (sol_notfeasible) Then
            ' gambar solusi kalo nilainya restriction
            Call hfillstyle(1)
            Call hforecolor(RGB(0, 128, 128))
            If yext = "MIX" Or yext = "INT" Then
                xxxx(1) = variables(0, 1)
                xxxx(2) = variables(0, 2)
            End If
            xxxx(1) = xxxx(1) * lPmult
            xxxx(2) = xxxx(2) * lPmult

            ' The radius uses the already scaled xxmax, so the marker keeps the same size relative
            ' to the axis.
            Call hCircle(xxxx(1), xxxx(2), xxmax / 30)
            xxxx(1) = xxxx(1) / lPmult
            xxxx(2) = xxxx(2) / lPmult
            ' Menulis Answer
            Dim ansTextHeight
            ansTextHeight = hTextHeight("A")
            If minmaxtog = 2 Then
                ansTextHeight = -ansTextHeight
            End If
            Ystr = Format(xxxx(1), "####0.##") & ", " & Format(xxxx(2), "####0.##")
        End If

        'Gambar titik integer kalau type problem itu INT
        If yext = "INT" Then
            If xxmax <= 8 And yymax <= 8 Then intstrn = "x" Else intstrn = "."
            intstrn = "."
            ' The integer grid is drawn only when both extents are under 41 in model units. It
            ' puts one glyph at each (j, i) from 1 upward; for example, xxmax 800 with lPmult 100
            ' gives 8 columns.
            If xxmax / lPmult < 41 And yymax / lPmult < 41 Then
                For j = 1 To xxmax / lPmult
                    For i = 1 To yymax / lPmult
                        x1 = j * lPmult
                        hCurrentX(x1)
                        x1 = i * lPmult
                        hCurrentY(x1)
                        hPrint(intstrn)
                    Next i
                Next j
            End If
        End If

        Call hforecolor(solClranswer)
        ' The legend label sits at 67% of gymax. The sample line lies two text heights lower on
        ' the zoom-scaled height and runs from 5% past xxmax to 95% of the zoomed plot width.
        gy = gymax * 0.67
        Call print_on_axis(4, 0, gy, "Constraints")

        gy = (gymax * 0.67 * grZoom.Value) / 100
        LPTextHeight = hTextHeight("A") ' constraint label
        gy = gy + 2 * LPTextHeight

        improve = 0.05
        ratio = 1 + improve
        ratio2 = 1 - improve

        Call hDrawStyle(0)
        Call hline(xxmax * ratio, gy, (gxmax * ratio2 * grZoom.Value) / 100, gy)

        Call hforecolor(solClranswer2)
        gy = ((gymax * 0.33) * grZoom.Value) / 100
        ' GOA problems get no isoprofit entry in the legend.
        If yext <> "GOA" Then
            Call print_on_axis(4, 0, gymax * 0.33, "Isoprofit Line")
            ' Gambar iso-prof line
            Call hDrawStyle(2)
            gy = gy + 2 * LPTextHeight
            Call hline(xxmax * ratio, gy, (gxmax * ratio2 * grZoom.Value) / 100, gy)
        End If

        'Buat Type Intenger Gambar Titik
        If yext = "INT" Then
            ' The integer-point legend entry sits near the bottom and shows three of the same
            ' glyph used in the grid.
            Call hforecolor(RGB(0, 128, 128))
            gy = gymax * 0.01
            Call print_on_axis(4, 0, gy, "Integer points")
            Call hDrawStyle(1)
            gy = gy + 1.5 * LPTextHeight
            Call hCurrentX(xxmax * ratio)
            Call hCurrentY(gy)
            Call hPrint(intstrn & intstrn & intstrn)
        End If
        ' The default foreground colour is restored before the grid is repainted.
        Call hforecolor(graph_forecolor)
        Problem.Refresh()
    End Sub

End Class
