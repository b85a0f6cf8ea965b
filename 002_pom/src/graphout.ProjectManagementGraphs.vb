' Draws the project-scheduling chart selected by currentGraphNumber onto the graph form, using
' shared plotting state (xxmin/xxmax, yymin/yymax, xScale, yScale) and drawing helpers such as
' drawaxes, hbar, hline and print_on_axis. Graph 0 delegates to Draw_PrecGraph, graphs 1 to 3 draw
' one horizontal bar per activity row from the table a, and graph 4 (only when method is 4) plots
' two cost curves over time. The axis ranges must be set before drawaxes is called, because the
' helpers map later coordinates through them.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class graphout
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared with the rest of the class. It is reset to 10 on every call, so row and bar positions
    ''' are in tenths of the y range.
    ''' </summary>
    Dim yScale As Object
    Private Sub z_cpmgraph()
        Dim c_end_y As Object
        Dim c_start_y As Object
        Dim c_end_x As Object
        Dim c_start_x As Object
        Dim j As Object
        Dim hpw As Integer
        Dim sc2 As Object
        Dim sc1 As Object
        Dim barh As Single
        Dim i As Integer
        Dim xcolor As Long
        Dim ecolumn As Integer
        Dim icolumn As Integer
        Dim j1 As Integer
        icolumn = 0
        ecolumn = 0
        xScale = 10
        yScale = 10
        ' Graph 0 passes minmaxtog - 1 to Draw_PrecGraph and skips all bar drawing.
        If currentGraphNumber = 0 Then
            Draw_PrecGraph((minmaxtog - 1))
        ElseIf currentGraphNumber = 1 Or currentGraphNumber = 2 Or currentGraphNumber = 3 Then
            yymin = 0
            ' Each row gets one y unit, scaled by yScale, so with nrows = 5 the y range is 0 to
            ' 50.
            yymax = (nrows * yScale)
            xxmin = 0
            xxmax = (projtime * xScale)
            drawaxes("Time", "", 0.3, 0)
            hDrawStyle(0)
            hdrawwidth(1)
            For i = 1 To nrows
                ' Rows are drawn in reverse so that row 1 sits at the top. With nrows = 5, row 1
                ' gets j1 = 5.
                j1 = ((nrows + 1) - i)
                barh = 0.25
                If currentGraphNumber = 1 Then
                    icolumn = icoles
                    ecolumn = icolef
                End If
                If currentGraphNumber = 2 Then
                    icolumn = icolls
                    ecolumn = icollf
                End If
                If currentGraphNumber = 3 Then
                    icolumn = icoles
                    ecolumn = icolef
                    barh = (barh / 2)
                End If
                ' Centres the bar in its row band. For j1 = 5 and barh = 0.25 the bar spans 4.25
                ' to 4.75, which becomes 42.5 to 47.5 after scaling.
                c_start_y = ((j1 - barh) - 0.5)
                c_end_y = ((j1 + barh) - 0.5)
                c_start_x = (a(i, icolumn))
                c_end_x = (a(i, ecolumn))
                c_start_y = (c_start_y * yScale)
                c_end_y = (c_end_y * yScale)
                c_start_x = (c_start_x * xScale)
                c_end_x = (c_end_x * xScale)
                ' The bar height in scaled units is truncated to an integer. Here 47.5 - 42.5
                ' gives 5. The legend bars below reuse this value.
                hpw = (c_end_y - c_start_y)
                xcolor = solClranswer
                If currentGraphNumber = 2 Then
                    xcolor = solClranswer2
                End If
                ' A row whose slack column is within 0.00001 of zero is drawn in colour &HFF&, the
                ' same colour as the "Critical" legend entry. The tolerance absorbs floating-point
                ' error.
                If (abs(a(i, icolsl)) < 0.00001) Then
                    xcolor = &HFF&
                End If
                If (abs(a(i, icolsl)) < 0.00001) Then
                    hbar(c_start_x, c_end_y, c_end_x, c_start_y, xcolor, True, 2)
                ElseIf currentGraphNumber = 2 Then
                    hbar(c_start_x, c_end_y, c_end_x, c_start_y, xcolor, False, 6)
                Else
                    hbar(c_start_x, c_end_y, c_end_x, c_start_y, xcolor, False, 4)
                End If
                hCurrentY((c_end_y + ((2 * barh) * yScale)))
                hCurrentX(c_start_x)
                Dim s As String
                s = Str(a(i, icolumn))
                ' Moves the pen left by the label width so the start value ends at the bar's left
                ' edge. The label is printed only when the start is past zero, which keeps it from
                ' running off the axis.
                currentPoint.X = (currentPoint.X - hTextwidth(s))
                If (c_start_x > 0) Then hPrint(s)
                hCurrentX(c_end_x)
                hCurrentY((c_end_y + ((2 * barh) * yScale)))
                hPrint(Str(a(i, ecolumn)))
                'print late start bars
                If currentGraphNumber = 3 Then
                    icolumn = icolls
                    ecolumn = icollf
                    c_start_y = ((j1 - (3 * barh)))
                    c_start_x = (a(i, icolumn))
                    c_end_y = ((j1 - (5 * barh)))
                    c_end_x = (a(i, ecolumn))
                    c_start_y = (c_start_y * yScale)
                    c_end_y = (c_end_y * yScale)
                    c_start_x = (c_start_x * yScale)
                    c_end_x = (c_end_x * yScale)
                    xcolor = solClranswer2
                    If (a(i, icolsl) = 0) Then
                        xcolor = &HFF&
                    End If
                    If (abs(a(i, icolsl)) < 0.00001) Then
                        hbar(c_start_x, c_end_y, c_end_x, c_start_y, xcolor, True, 2)
                    Else
                        hbar(c_start_x, c_end_y, c_end_x, c_start_y, xcolor, False, 5)
                        hCurrentX(c_end_x)
                        hCurrentY((c_end_y + (barh * yScale)))
                        hPrint(Str(a(i, ecolumn)))
                    End If
                End If
                ' Writes the row name yrname(i) on the y axis at the row's scaled height.
                sc1 = j1
                print_on_axis(0, 0, (sc1 * yScale), yrname(i))
            Next i
            LabelAxes(-projtime)
            For i = 0 To gTab.TabPages.Count - 1
                If (currentGraphNumber = i) Then
                End If
            Next i
            sc2 = hTextHeight("A")
            sc1 = 0.05
            Dim r As Object
            Dim c As Object
            ' r = 1.05 and c = 0.95 place each legend bar between 5% past the data range and 5%
            ' short of the full graph width.
            r = (1 + sc1)
            c = (1 - sc1)
            'draw the critical lines
            If currentGraphNumber = 1 Or currentGraphNumber = 3 Then
                hforecolor(solClranswer)
                j = (gymax * 0.67)
                print_on_axis(4, 0, j, "ES      EF")
                ' The legend text is placed at the unscaled height, but the sample bar's height is
                ' multiplied by the zoom percentage so that it tracks the zoomed drawing.
                j = (((gymax * 0.67) * grZoom.Value) / 100)
                j = j
                hbar((xxmax * r), (j + (hpw / 2)), (gxmax * c), (j - (hpw / 2)), solClranswer, False, 3)
            End If
            If currentGraphNumber = 2 Or currentGraphNumber = 3 Then
                hforecolor(solClranswer2)
                j = (gymax * 0.33)
                print_on_axis(4, 0, j, "LS      LF")
                j = (((gymax * 0.33) * grZoom.Value) / 100)
                j = j
                hbar((xxmax * r), (j + (hpw / 2)), (gxmax * c), (j - (hpw / 2)), solClranswer2, False, 6)
            End If
            hforecolor(&HFF&)
            j = (gymax * 0)
            print_on_axis(4, 0, j, "Critical")
            ' The critical legend bar sits near the bottom, offset by 1 because 0 times the zoom
            ' is still 0.
            j = (1 + (((gymax * 0) * grZoom.Value) / 100))
            hbar((xxmax * r), (j + (hpw / 2)), (gxmax * c), (j - (hpw / 2)), &HFF&, True, 2)
        ElseIf method = 4 AndAlso (currentGraphNumber = 4) Then
            yymin = 0
            ' The y range runs up to the late-cost total at projtime, taken from row nrows + 2 of
            ' lcosts.
            yymax = lcosts((nrows + 2), projtime)
            xxmin = 0
            xxmax = projtime
            drawaxes("Time", "Budget", 0.3, 0)
            hDrawStyle(0)
            hdrawwidth(1)
            ' Each step draws a segment from time i - 1 to time i, so both cost rows must be
            ' filled for indices 0 through projtime. Early costs are drawn in a solid style and
            ' late costs in dash style 2.
            For i = 1 To projtime
                hforecolor(solClranswer)
                hDrawStyle(0)
                c_start_x = ((i - 1))
                c_end_x = (i)
                c_start_y = ecosts((nrows + 2), (i - 1))
                c_end_y = ecosts((nrows + 2), (i))
                hline(c_start_x, c_start_y, c_end_x, c_end_y)
                hforecolor(solClranswer2)
                hDrawStyle(2)
                c_start_x = ((i - 1))
                c_end_x = (i)
                c_start_y = lcosts((nrows + 2), (i - 1))
                c_end_y = lcosts((nrows + 2), (i))
                hline(c_start_x, c_start_y, c_end_x, c_end_y)
            Next i
            LabelAxes(-projtime)
            ' Draws a horizontal reference line at the top of the y range and prints its value on
            ' the axis.
            hline(0, yymax, projtime, yymax)
            print_on_axis(0, 0, yymax, Str(yymax))
            hforecolor(solClranswer)
            j = (gymax * 0.67)
            print_on_axis(4, 0, j, "Early Start")
            j = ((j * grZoom.Value) / 100)
            sc2 = hTextHeight("A")
            ' Lifts the legend line by one text height so that it sits level with its label.
            j = (j + sc2)
            sc1 = 0.05
            Dim r As Object
            Dim c As Object
            r = (1 + sc1)
            c = (1 - sc1)
            hline((xxmax * r), j, (gxmax * c), j)
            hforecolor(solClranswer2)
            j = (gymax * 0.33)
            print_on_axis(4, 0, j, "Late Start")
            j = ((j * grZoom.Value) / 100)
            hDrawStyle(2)
            j = (j + sc2)
            hline((xxmax * r), j, (gxmax * c), j)
            ' Restores the default foreground colour so later drawing does not inherit the
            ' late-start colour.
            hforecolor(graph_forecolor)
        End If
    End Sub
End Class
