' Builds the graph window's tab strip for the current model type and draws precedence or network
' graphs as circles joined by arrows. setTabs clears the tab control and adds one tab per
' available graph through addGraphtomenu, then reduces the usable height by the tab strip.
' Draw_PrecGraph places each node in a column by its level, spreads the nodes that share a level
' vertically, and sets the drawing bounds from those positions and the zoom value. It then hands
' the same coordinate arrays to Draw_Circles and Draw_Arrows, which read shared module state such
' as a, yext and minmaxtog.
Partial Public Class graphout
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the tabs from scratch on each call, so the tab list always matches the current
    ''' yext, nrows, ncols, method and submodel values.
    ''' </summary>
    Private Sub setTabs()
        gTab.TabPages.Clear()
        ' MeHeight starts at the full form height and keeps that value when the model type has no
        ' graphs and the tab strip stays hidden.
        MeHeight = Me.Height
        Select Case yext
            Case "AGG"
                addGraphtomenu("Production", 0)
                addGraphtomenu("Cumulative Production", 1)
            Case "BAL"
                addGraphtomenu("Precedence Graph", 0)
                addGraphtomenu("Time per station", 1)
            Case "GAM"
                ' A 2x2 game gets both tabs; otherwise only the dimension equal to 2 gets a tab,
                ' and if neither is 2 no tab is added.
                If (nrows = 2) And (ncols = 2) Then
                    addGraphtomenu("Row's Graph", 0)
                    addGraphtomenu("Column's Graph", 1)
                Else
                    If (nrows = 2) Then
                        addGraphtomenu("Row's Graph", 0)
                    Else
                        If (ncols = 2) Then
                            addGraphtomenu("Column's Graph", 0)
                        End If
                    End If
                End If
            Case "PRO"
                addGraphtomenu("Precedence Graph", 0)
                addGraphtomenu("Gantt chart (Early times)", 1)
                addGraphtomenu("Gantt chart (Late times)", 2)
                addGraphtomenu("Gantt chart (Early and Late times)", 3)
                ' The budget graph is offered only for method 4, as a fifth tab.
                If method = 4 Then
                    addGraphtomenu("Budget vs. Time", 4)
                End If
            Case "QUA"
                If submodel <= 3 Then
                    addGraphtomenu("Operating Characteristic (OC) Curve", 0)
                    addGraphtomenu("Average Outgoing Quality Level (AOQL) Curve", 1)
                End If
                ' Submodel 5 reuses indices 0 and 1, so it never adds to the OC/AOQL tabs, which
                ' only submodels up to 3 add; the range chart also needs resultsOptscale to be 0.
                If submodel = 5 Then
                    If minmaxtog < 3 Then
                        addGraphtomenu("X-bar chart", 0)
                        If resultsOptscale = 0 Then
                            addGraphtomenu("Range chart", 1)
                        End If
                    End If
                End If
            Case "WAI"
                addGraphtomenu(" Probabilities", 0)
                addGraphtomenu("Cumulative Probabilities", 1)
                addGraphtomenu("Decumulative Probabilities", 2)
            ' Unknown model types hide the tab control and leave before the height adjustment
            ' below.
            Case Else
                gTab.Visible = False
                Exit Sub
        End Select
        gTab.Visible = True
        If gTab.Visible Then
            ' The tab strip's height is taken from the height left for drawing.
            MeHeight = Me.Height - gTab.Height
        End If
        On Error GoTo 11
        Exit Sub
11:
    End Sub

    ''' <summary>
    ''' nettype 0 draws one node per row of a (nodes 1 to nrows); any other value draws the node
    ''' numbers up to maxnode that node_exists marks.
    ''' </summary>
    Private Sub Draw_PrecGraph(ByVal nettype As Integer)
        Dim j
        Dim n
        Dim xmax, ymax As Object
        Dim maxatx As Object
        Dim ix, sx, sxmid, deltax, magnify As Object
        Dim ldist As Single
        Dim sc As Decimal
        If nettype = 0 Then
            n = nrows
        Else
            n = maxnode
        End If
        Dim slevel(n) As Object
        Dim ArrowLevel(n) As Object
        Dim maxw As Integer
        maxw = 100

        gxmin = 0.5
        gymin = 0
        xmax = 0
        ymax = 0
        ' Finds the deepest level (xmax) and the largest position within a level (ymax) over the
        ' nodes that will be drawn.
        For j = 0 To n
            If nettype = 0 Or node_exists(j) Then
                If xlevel(j) > xmax Then
                    xmax = xlevel(j)
                End If
                If albxy(j) > ymax Then
                    ymax = albxy(j)
                End If
            End If
        Next j
        ' xmid is the vertical centre of the tallest level; a level holding a single node is drawn
        ' on this line.
        xmid = (ymax + 1) / 2
        If ymax > 1 Then
            maxatx = 1 / (ymax - 1)
        Else
            maxatx = 1
        End If
        For j = 0 To n
            ix = xlevel(j)
            If ix < 999 Then
                sx = nlevel(ix)
                ' Spreads a level's nodes to span the full height. Example: ymax=3, so xmid=2; a
                ' level with sx=2 gives sxmid=1.5 and maxatx=2, so albxy 1 maps to 3 and albxy 2
                ' maps to 1.
                If sx > 1 Then
                    sxmid = (sx + 1) / 2
                    If ymax > 1 Then
                        maxatx = (ymax - 1) / (sx - 1)
                    Else
                        maxatx = 1
                    End If
                    deltax = sxmid - albxy(j)
                    ArrowLevel(j) = xmid + deltax * maxatx
                Else
                    ArrowLevel(j) = xmid
                End If
                If nettype = 0 Then
                    slevel(j) = a(j, 1)
                End If
            End If
            ' Vertical positions are scaled from level units to drawing units (100 per unit).
            ArrowLevel(j) = ArrowLevel(j) * maxw
        Next j
        xxmax = xmax
        yymax = ymax
        xxmin = 0
        yymin = 0.1
        ldist = 0.03
        magnify = 0.2
        gxmax = xxmax * (1 + magnify) * (1 + ldist * xmax)
        ' This second assignment replaces the first, so the width grows with the node count n, 3%
        ' per node, plus a 20% margin.
        gxmax = xxmax * (1 + magnify) * (1 + ldist * n)
        gymax = (yymax * (1 + magnify)) + 0.5
        gymin = 0.5

        gxmax = gxmax * maxw
        gymax = gymax * maxw
        ' Zoom is a percentage; at 200 the bounds are halved, and at 50 they are doubled.
        sc = grZoom.Value / 100


        gxmin = gxmin / sc
        gxmax = gxmax / sc
        gymin = gymin / sc
        gymax = gymax / sc

        Call hScale()

        ' Holds indices 0 to n, one per node.
        Dim XMargin(n)
        ' Entry 0 gets no position because the loop starts at 1.
        For j = 1 To n
            ix = xlevel(j)
            ' The horizontal spread grows with the node index so that columns fan out. Example:
            ' level 2, node 5 gives 2*100*1.15 = 230.
            XMargin(j) = xlevel(j) * maxw * (1 + ldist * j)
        Next j
        currentPen.Color = Color.Black
        Draw_Circles(nettype, n, XMargin, ArrowLevel, slevel)
        Draw_Arrows(n, XMargin, ArrowLevel, slevel, nettype)
        If yext = "BAL" Or yext = "PRO" Then
            grSubtitle = "Precedence Graph"
        Else
            grSubtitle = "Network graph"
        End If
    End Sub

    Private Sub Draw_Circles(ByVal nettype As Object, ByVal n As Object, ByVal x() As Object, ByVal Y() As Object, ByVal Value() As Object)
        Dim sw As Object
        Dim j As Object
        Dim ntext As String
        Dim twidth As Object
        Dim fwidth As Object
        Dim circleradius As Object
        Dim XMargin, YMargin As Object
        gxmin = 0
        ' The second assignment wins; the radius is 15 drawing units, which matches the arrow
        ' offset used in Draw_Arrows.
        circleradius = 0.5
        circleradius = 15
        For j = 0 To n
            ' In nettype 0 every row-based node from 1 is drawn, so node 0 appears only when
            ' node_exists marks it.
            If node_exists(j) Or (nettype = 0 And j > 0) Then
                hCircle(x(j), Y(j), circleradius)
                ntext = yrname(j)
                If nettype = 1 Then ntext = Str(j)
                twidth = hTextHeight(ntext)
                fwidth = hTextwidth(ntext)
                hCurrentY(Y(j))
                ' The label is centred on the node by backing off half its height and half its
                ' width; twidth holds the text height.
                currentPoint.Y = currentPoint.Y - twidth / 2
                hCurrentX(x(j))
                currentPoint.X = currentPoint.X - fwidth / 2
                hPrint(ntext)
                ' Row-based graphs get a second label 30 units below the node centre: the station
                ' value a(j,1) for BAL, or the activity time for PRO when minmaxtog is 1, shown
                ' without decimals when it is a whole number.
                If nettype = 0 Then
                    ntext = ""
                    If yext = "BAL" Then ntext = Trim$(Str$(a(j, 1)))
                    If yext = "PRO" And minmaxtog = 1 Then
                        sw = a(j, jTime)
                        If sw = Int(sw) Then
                            ntext = Trim$(Str$(a(j, jTime)))
                        Else
                            ntext = Format(a(j, jTime), "######.##")
                        End If
                    End If
                    twidth = hTextHeight(ntext)
                    fwidth = hTextwidth(ntext)
11:                    YMargin = Y(j) + 2
                    YMargin = Y(j) + 30
                    XMargin = x(j) - fwidth / 2
                    hCurrentY(YMargin)
                    hCurrentX(XMargin)
                    hPrint(ntext)
                End If
            End If
        Next j

    End Sub

    ''' <summary>
    ''' Draws one arrow for each ordered pair of distinct nodes whose entry in d is -2, with the
    ''' arrow pointing from node i to node j.
    ''' </summary>
    Private Sub Draw_Arrows(ByVal n As Object, ByVal x() As Object, ByVal Y() As Object, ByVal values() As Object, ByVal nettype As Object)
        Dim theta, investi, rfih, ir As Object
        Dim i, j As Object
        'New Sub for PERT with lines in red
        Dim linstring As String
        Dim twidth, fwidth, XMargin, YMargin, fx, fy, dx, dy, phi, al As Object
        Dim ArrowX, ArrowY, XMarginFW, YMarginTW, XMid, YMid As Object
        Dim length, alpha As Object
        Dim clen As Single
        Dim w As Object
        For i = 0 To n
            For j = 0 To n
                If i <> j And d(i, j) = -2 Then
                    fx = x(i) : fy = Y(i) : dx = x(j) : dy = Y(j)
                    length = 0.1 'distance in inches
                    ' theta is 45 degrees (pi/4), the half-angle between the two strokes of the
                    ' arrowhead.
                    theta = Math.Atan(1)
                    al = dy - fy
                    investi = dx - fx
                    ' Atan of the slope is only valid when the target lies to the right; otherwise
                    ' Atan2 gives the angle in the correct quadrant.
                    If investi > 0 Then
                        ir = al / investi
                        phi = Math.Atan(ir)
                    Else
                        phi = Math.Atan2(al, investi)
                    End If
12:                    alpha = phi
                    ' rfih works out to 15, the circle radius, so each line starts and ends on the
                    ' circle edges rather than at the centres.
                    rfih = length * 0.75 * 20 * 10
                    'Arrow points
                    ArrowX = fx + Math.Cos(phi) * rfih '10,15
                    ArrowY = fy + Math.Sin(phi) * rfih

                    XMargin = dx - Math.Cos(phi) * rfih
                    YMargin = dy - Math.Sin(phi) * rfih
                    icolsl = 15
                    ' When minmaxtog is 1, an arrow is drawn thick and red only when column 15 of
                    ' a is zero for both end nodes.
                    If yext = "PRO" And minmaxtog = 1 Then
                        If a(i, icolsl) = 0 And a(j, icolsl) = 0 Then
                            hdrawwidth(5)
                            hforecolor(255)
                        Else
                            hdrawwidth(1)
                            hforecolor(0)
                        End If
                    Else
                        ' When minmaxtog is 2, the style comes from the row of a whose columns 1
                        ' and 2 equal i and j, using that row's column 15.
                        If yext = "PRO" And minmaxtog = 2 Then
                            For w = 1 To nrows
                                If a(w, 1) = i And a(w, 2) = j Then
                                    If a(w, icolsl) = 0 Then
                                        hdrawwidth(5)
                                        hforecolor(255)
                                    Else
                                        hdrawwidth(1)
                                        hforecolor(0)
                                    End If
                                End If
                            Next
                        End If
                    End If
                    hline(ArrowX, ArrowY, XMargin, YMargin)
                    ' In node-numbered networks each arrow is labelled at its midpoint with the
                    ' time of the first matching row of a; without a matching row the label is
                    ' empty.
                    If nettype = 1 Then
                        linstring = ""
                        If yext = "PRO" Then
                            For w = 1 To nrows
                                If a(w, 1) = i And a(w, 2) = j Then
                                    linstring = Format(a(w, jTime), "#######.##")
                                    linstring = Trim(linstring)
                                    Exit For
                                End If
                            Next
                        End If

                        twidth = hTextHeight(linstring)
                        fwidth = hTextwidth(linstring)
                        YMid = (ArrowY + YMargin) / 2
                        XMid = (ArrowX + XMargin) / 2
                        hCurrentY(YMid)
                        hCurrentX(XMid)
                        hPrint(linstring)
                    End If
                    ' The arrowhead is two strokes 10 units long, drawn back from the tip at
                    ' phi-45 and phi+45 degrees. For a horizontal arrow (phi=0) they end about
                    ' 7.07 units behind the tip and 7.07 units above and below it.
                    clen = 10
                    'Print out the arrow
                    phi = alpha
                    phi = phi - theta
                    XMarginFW = XMargin - (Math.Cos(phi) * clen)
                    YMarginTW = YMargin - (Math.Sin(phi) * clen)
                    hline(XMargin, YMargin, XMarginFW, YMarginTW)
                    phi = alpha
                    phi = phi + theta
                    XMarginFW = XMargin - (Math.Cos(phi) * clen)
                    YMarginTW = YMargin - (Math.Sin(phi) * clen)
                    hline(XMargin, YMargin, XMarginFW, YMarginTW)
                End If

            Next j
        Next i
        ' Resets the line width so later drawing is not left with a thick pen.
        hdrawwidth(1)
    End Sub

    ''' <summary>
    ''' Appends a tab page, so graphNumber only lines up with the tab's index when calls come in the
    ''' order 0, 1, 2, and so on, as they do in setTabs.
    ''' </summary>
    Private Sub addGraphtomenu(ByVal menuitem As String, ByVal graphNumber As Integer)
        Dim sizeOfMenu As New Integer
        sizeOfMenu = gTab.TabPages.Count
        ' A graph number that already has a tab adds nothing, which prevents duplicates.
        If (graphNumber + 1) <= sizeOfMenu Then
            Exit Sub
        End If
        Dim newMenu As New Windows.Forms.TabPage
        newMenu.Text = menuitem
        newMenu.BackColor = Color.Bisque
        gTab.TabPages.Add(newMenu)
        ' Unless the user has already chosen a tab, the first tab stays selected after each
        ' addition.
        If Not tabWasSelected Then
            gTab.SelectedIndex = 0
        End If
    End Sub
End Class
