' Draws two graphs on the form's shared Graphics object gr: the two-variable linear program graph
' and the cost break-even graph. lpCheckFeasible tests candidate points against every constraint
' row and appends each point that passes to cornersXY. The constraint, label and polygon routines
' multiply stored data coordinates by lPmult before drawing. z_bkgraph sets the extents xxmax and
' yymax and the world bounds before drawing anything. Every drawing helper works through the
' shared currentPen, currentBrush and currentPoint, and the text helpers unscale the Graphics
' first when scaled is set.
#Region "Imports"

Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System


#End Region

Partial Public Class graphout
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' World bounds for the pixel mapping in hCurrentX and hCurrentY; z_bkgraph sets them from
    ''' xxmax and yymax before drawing the axes.
    ''' </summary>
    Dim gxmin, gxmax, gymin, gymax As Object
    Dim MeWidth, xxmax As Object
    Dim yymax, MeHeight As Object
    Dim gReScaleFactorx As Object
    ''' <summary>
    ''' Sets feasible and, on success, increments numFeasible and stores the point in cornersXY at
    ''' that index. Each row keeps its coefficients in columns 1 and 2, its type in column nnCols+1
    ''' (0 or 1 is &lt;=, 2 is =, 3 is &gt;=) and its right-hand side in nnCols+2.
    ''' </summary>
    Public Sub lpCheckFeasible(ByVal x As Object, ByVal y As Object)
        Dim conadd As Single
        Dim ii As Integer
        Dim epsln As Single
        Dim lValue2 As Boolean

        feasible = False
        ' Points with a negative coordinate are rejected before any row is tested.
        If x < 0 Or y < 0 Then Exit Sub
        For ii = 1 To nend
            conadd = x * a(ii, 1) + y * a(ii, 2)
            lValue2 = False
            Dim conright As Single = a(ii, nnCols + 2)

            ' Each test passes on either an absolute or a relative margin, with a wider absolute
            ' margin when the right-hand side is zero. Example: with a right-hand side of 10, a <=
            ' row accepts a sum up to 10.00001 (absolute) or 10.0001 (relative).
            epsln = 0.00001
            If conright = 0 Then epsln = 0.002
            Select Case a(ii, nnCols + 1)
                Case 0, 1
                    If conadd <= conright + epsln Then lValue2 = True
                    If conadd <= conright * (1 + epsln) Then lValue2 = True
                Case 2
                    If abs(conadd - conright) <= epsln Then lValue2 = True
                    If conadd >= conright * (1 - epsln) And conadd <= conright * (1 + epsln) Then lValue2 = True
                Case 3
                    If conadd >= conright - epsln Then lValue2 = True
                    If conadd >= conright * (1 - epsln) Then lValue2 = True
            End Select
            ' The first row that fails ends the check and leaves feasible False.
            If Not lValue2 Then Exit Sub
        Next ii

        feasible = True
        numFeasible = numFeasible + 1

        cornersXY(numFeasible, 1) = x
        cornersXY(numFeasible, 2) = y

    End Sub
    ''' <summary>
    ''' Draws constraint i from its two stored endpoints, extending or clipping lines with a
    ''' negative coordinate to the right edge xxmax/lPmult. Example for a negative y1: x2=4, y1=-8
    ''' and y2=0 give dx=2, and a right edge of 10 gives y1=12; a top of 10 then clips this to y1=10
    ''' and x1=9.
    ''' </summary>
    Private Sub lpDrawconstraint(ByVal i As Object)
        Dim dx As Object
        Dim x1, y1, x2, y2 As Object
        x1 = corner(i).x1
        y1 = corner(i).y1
        x2 = corner(i).x2
        y2 = corner(i).y2

        If x2 < 0 And y2 < 0 Then

            dx = (y2 - y1) / (x2 - x1)
            y2 = y1 + dx * xxmax / lPmult
            x2 = xxmax / lPmult

        ElseIf x2 < 0 Then

            ' Here the slope is taken as y1 over -x2, and the line is carried from the first
            ' endpoint to the right edge.
            dx = y1 / (-x2)
            y2 = y1 + dx * xxmax / lPmult
            x2 = xxmax / lPmult

        ElseIf y1 < 0 Then

            dx = -y1 / x2
            x1 = xxmax / lPmult
            y1 = y2 + dx * (xxmax / lPmult - x2)

            If y1 > yymax / lPmult Then
                y1 = yymax / lPmult
                x1 = x2 + (y1 - y2) / dx
            End If

        End If

        hDrawStyle(0)
        hline(x1 * lPmult, y1 * lPmult, x2 * lPmult, y2 * lPmult)

    End Sub
    ''' <summary>
    ''' Fills the polygon made of jalmetec(1..Number) in aqua, scaled by lPmult; nothing is drawn
    ''' when grprintnow is set.
    ''' </summary>
    Private Sub hPolygon(ByVal Number As Integer)

        Dim corners(Number) As System.Drawing.PointF
        scaleMe()

        If grprintnow Then

        Else
            Dim ii As Object

            ' Resizes the array to exactly Number zero-based points, because jalmetec is indexed
            ' from 1.
            ReDim corners(Number - 1)
            For ii = 1 To Number
                corners(ii - 1).X = jalmetec(ii).x * lPmult
                corners(ii - 1).Y = jalmetec(ii).Y * lPmult
            Next ii

            Dim myBrush As New System.Drawing.SolidBrush(Color.Aqua)
            gr.FillPolygon(myBrush, corners)
            myBrush.Dispose()

        End If
    End Sub
    ''' <summary>
    ''' Labels the endpoints of the constraint that fall on an axis with their unscaled value: y on
    ''' the vertical axis, x on the horizontal axis.
    ''' </summary>
    Private Sub lplabelconstraint(ByVal cnstr As Integer)

        Dim th As Object
        Dim x, y As Object
        For th = 1 To 2
            If th = 1 Then
                x = corner(cnstr).x1 * lPmult
                y = corner(cnstr).y1 * lPmult
            Else
                x = corner(cnstr).x2 * lPmult
                y = corner(cnstr).y2 * lPmult
            End If

            If y > 0 And x = 0 Then
                print_on_axis(0, x, y, hFrmt(y / lPmult))
            ElseIf x > 0 And y = 0 Then
                print_on_axis(0, x, y, hFrmt(x / lPmult))
            End If
        Next th

    End Sub
    ''' <summary>
    ''' Draws the dotted objective line through the point (xxxx(1), xxxx(2)) out to both axes and
    ''' stores its ends in corner(nrows+1). Example: coefficients 3 and 2 give slope -1.5, and the
    ''' point (2,4) gives the ends (0,7) and (4.667,0), before clipping at yymax or xxmax.
    ''' </summary>
    Public Sub lpDrawIsoprofit()
        hDrawStyle(2)

        ' A zero coefficient would make the slope zero or divide by zero, so no line is drawn in
        ' that case.
        If a(0, 2) <> 0 And a(0, 1) <> 0 Then

            Dim slope As Single = -a(0, 1) / a(0, 2)
            Dim x2 As Single = 0

            Dim y2 As Single = xxxx(2) - slope * xxxx(1)
            If y2 > yymax Then
                y2 = yymax
                x2 = xxxx(1) + (y2 - xxxx(2)) / slope
            End If

            hline(xxxx(1), xxxx(2), x2, y2)
            corner(nrows + 1).y1 = y2
            corner(nrows + 1).x1 = x2

            Dim x1 = xxxx(1) - xxxx(2) / slope
            Dim y1 As Single = 0
            If x1 > xxmax Then
                x1 = xxmax
                y1 = xxxx(2) + slope * (xxmax - xxxx(1))
            End If

            hline(xxxx(1), xxxx(2), x1, y1)
            corner(nrows + 1).x2 = x1
            corner(nrows + 1).y2 = y1

        End If
    End Sub
    Private Sub hCurrentX(ByVal value As Object)
        If scaled Then unscaleMe()
        currentPoint.X = (value - gxmin) / gReScaleFactorx
        ' Maps x linearly onto 0..MeWidth pixels.
        currentPoint.X = MeWidth * (value - gxmin) / (gxmax - gxmin)
    End Sub

    Private Sub hCurrentY(ByVal value As Object)
        If scaled Then unscaleMe()
        ' Flips the axis because pixel y grows downward: gymax maps to 0 and gymin maps to
        ' MeHeight.
        currentPoint.Y = MeHeight * (gymax - value) / (gymax - gymin)
    End Sub

    ''' <summary>
    ''' Draws the break-even graph: one straight cost line per column, fixed cost betot(k,1) plus
    ''' unit cost betot(k,2) times volume, with dotted guides at each break-even point.
    ''' </summary>
    Public Sub z_bkgraph()
        Dim xy As Object
        Dim th As Integer
        Dim j As Object
        Dim th2 As Integer
        Dim x, y, y0, y2 As Object
        Dim be As Object
        Dim deep, xlabel As Object
        Dim newFont As New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        Dim size As SizeF = gr.MeasureString("Hello", currentFont)
        Dim y1(ncols) As Object
        Dim y3 As Object

        scaled = False

        '****Calculate xmax and initial breakeven point 

        xy = 0
        For j = 1 To beCount

            If bePoint(j) > xy Then xy = bePoint(j)

        Next j

        If xy = 0 Then
            xy = 1000
        Else
            ' Adds margin past the largest break-even point. Example: points 200 and 300 with
            ' beCount=2 give 300*1.5=450.
            xy = xy * (1 + 1 / beCount)
        End If
        xxmax = xy


        yymax = 0
        y3 = 0

        '   *****Calculate yymax

        yymax = 0
        ReDim y1(ncols)
        For th = 2 To ncols
            ' The height of each cost line at the right edge, which also sets yymax.
            y1(th) = betot(th - 1, 1) + betot(th - 1, 2) * xy
            If y1(th) > yymax Then
                yymax = y1(th)
            End If
        Next th

        If yymax = 0 Then
            yymax = 1000
        End If

        gxmin = 0
        gxmax = xxmax
        gymin = y3
        gymax = yymax
        drawaxes("Volume", "Cost", 0.3, 0)

        For th2 = 2 To ncols
            print_on_axis(0, xxmax, y1(th2), ycname(th2))
        Next th2

        hforecolor(solClranswer2)

        hDrawStyle(2)

        xlabel = 0

        '   ********draw veritcal lines for break even points and label dollars
        For be = 1 To beCount

            ' A label that would start before the previous label ends is moved down one text
            ' height.
            deep = 0

            ' Draws a dotted horizontal guide from the cost axis to the break-even point, then a
            ' vertical guide down to the volume axis.
            hline(0, beDollars(be), bePoint(be), beDollars(be))
            print_on_axis(0, 0, beDollars(be), Format(beDollars(be), "$###,###0.##"))
            hline(bePoint(be), beDollars(be), bePoint(be), 0)

            If bePoint(be) < xlabel Then

                If deep = 0 Then
                    deep = -hTextHeight("x")
                Else
                    deep = 0
                End If

            Else

                deep = 0

            End If

            ' Thousands separators are used only when there is a single break-even point.
            If beCount = 1 Then

                print_on_axis(0, bePoint(be), deep, Format(bePoint(be), "####,###"))
                xlabel = bePoint(be) + hTextwidth(Format(bePoint(be), "####,###"))

            Else

                print_on_axis(0, bePoint(be), deep, Format(bePoint(be), "####"))
                xlabel = bePoint(be) + hTextwidth(Format(bePoint(be), "####"))

            End If

        Next be

        ' ******Label origin and draw each cost line

        For th = 2 To ncols


            hforecolor(Graph_forecolor)
            ' The fixed cost is labelled at the origin side, where its line starts.
            print_on_axis(0, 0, betot(th - 1, 1), Format(betot(th - 1, 1), "$###,###0.##"))
            hforecolor(solClranswer)

            y = 0
            x = xy
            y0 = betot(th - 1, 1)
            y2 = y1(th)
            hDrawStyle(0)
            hdrawwidth(1)
            hforecolor(solClranswer)
            hline(y, y0, x, y2)

        Next th
        newFont.Dispose()
    End Sub
    ' Text is measured in pixels, as hPrint draws it; under Mono a font measured through the
    ' graph's scale is built at that scale and fails.
    Private Function hTextHeight(ByVal s As String) As Object
        If scaled Then unscaleMe()
        StringSize = gr.MeasureString(s, currentFont)
        hTextHeight = StringSize.Height
        hTextHeight = Math.Abs(hTextHeight)
    End Function

    Private Function hTextwidth(ByVal s As String) As Object
        If scaled Then unscaleMe()
        StringSize = gr.MeasureString(s, currentFont)
        hTextwidth = StringSize.Width
        hTextwidth = Math.Abs(hTextwidth)
    End Function


    ''' <summary>
    ''' Converts an OLE colour and replaces both the pen and the fill brush; hPrint draws text with
    ''' that brush. The new pen is solid with width 1, so callers set the colour before hDrawStyle
    ''' or hdrawwidth.
    ''' </summary>
    Private Sub hforecolor(ByVal c As Long)
        Dim x As Object
        Dim newColor As System.Drawing.Color

        x = currentPen.DashStyle

        currentPen.Dispose()
        currentPen = Nothing

        newColor = ColorTranslator.FromOle(CInt(c))
        currentPen = New System.Drawing.Pen(Color.Black)

        'set current brush for filling
        If currentBrush IsNot Nothing Then currentBrush.Dispose()
        currentBrush = Brushes.Black
        currentBrush = New System.Drawing.SolidBrush(Color.Black)

        currentPen.Color = newColor
        currentBrush.Color = newColor
    End Sub
    ''' <summary>
    ''' Rebuilds the pen with width 1 and the same colour; index 0 (DashStyle.Solid) gives a solid
    ''' line and any other value gives a dotted line.
    ''' </summary>
    Private Sub hDrawStyle(ByVal index As Object)
        Dim c1 As Color

        c1 = currentPen.Color
        currentPen.Dispose()

        currentPen = New Pen(Color.Green)

        currentPen.Width = 1


        currentPen.Color = c1

        If index = 0 Then

            currentPen.DashStyle = index

        Else

            currentPen.DashStyle = Drawing2D.DashStyle.Dot

        End If
    End Sub
    ''' <summary>
    ''' Keeps the colour but builds a new pen, so the dash style goes back to solid.
    ''' </summary>
    Private Sub hdrawwidth(ByVal iSize As Object)
        Dim c1 As Color
        c1 = currentPen.Color
        currentPen.Dispose()
        currentPen = New Pen(Color.Black, CSng(iSize))
        currentPen.Color = c1

    End Sub
    ''' <summary>
    ''' Draws at currentPoint in pixel space, which hCurrentX and hCurrentY set beforehand.
    ''' </summary>
    Public Sub hPrint(ByVal s As String)

        If scaled Then unscaleMe()
        gr.DrawString(s, currentFont, currentBrush, currentPoint)

    End Sub
End Class
