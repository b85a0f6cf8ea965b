' graphout.vb
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class graphout
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws a statistics bar chart on the graph surface for one of three data layouts chosen by
    ''' minmaxtog, or hands off to z_statNormGraph when submodel is 2. Layouts 1 and 2 give either a
    ''' per-row bar chart or, for layout 1 with the frequency box checked, a histogram of column 1
    ''' grouped into bins of a user-set width. Layout 3 plots column 2 as bars labelled underneath
    ''' with column 1. Per-row charts multiply both coordinates by graphScale before drawing and
    ''' divide by it again for printed labels. Shared axis ranges (xxmin, xxmax, yymin, yymax) are
    ''' set before drawaxes is called in every branch.
    ''' </summary>
    Sub z_statGraph()
        Dim dw As Boolean = True
        If submodel = 2 Then
            z_statNormGraph()
            Return
        End If
        graphScale = 100
        Dim j As Integer
        Dim iorder() As Object
        Dim value, interval, Range, binWidth As Object
        Dim text As String
        Dim ii, jj As Integer
        Dim x1, x2, y1, y2 As Object
        Dim freqFake As Boolean
        ' The histogram is offered only for layout 1; for other layouts the checkbox is disabled.
        ' Checking it also forces the connecting line on, and freqFake decides whether the
        ' bin-width controls are shown.
        If minmaxtog <> 1 Then
            Me.CheckStatFreqChart.Enabled = False
            freqFake = False
        ElseIf Me.CheckStatFreqChart.Checked Then
            freqFake = True
            Me.CheckStatLineOnBar.Checked = True
        End If
        Me.Label7.Visible = freqFake
        Me.text3.Visible = freqFake
        Me.Label10.Visible = freqFake
        Me.Label8.Visible = False
        Dim deltax As Object = 0.4

        Select Case minmaxtog
            Case 1, 2 ' ungrouped, grouped
                Select Case freqFake
                    Case False 'probability chart
                        If minmaxtog = 1 Then
                            ' For ungrouped data the top of the axis is statSort(nrows), which the
                            ' code treats as the largest value.
                            yymin = 0 : yymax = statSort(nrows) : xxmin = 0 : xxmax = nrows
                            yymax = yymax * graphScale : xxmax = xxmax * graphScale
                            drawaxes("", "Value", 0.3, 0) ' a vertical value or frequency axis
                            print_on_axis(0, 0, yymax, Str(yymax / graphScale))
                            Call hDrawStyle(0) : Call hdrawwidth(1) : Call hforecolor(solClranswer)
                            deltax = 0.4
                        Else
                            ' The statSort value is overwritten at once; the loop then finds the
                            ' largest column-2 value from -9999 upward.
                            yymin = 0 : yymax = statSort(nrows) : yymax = -9999
                            For ii = 1 To nrows
                                If a(ii, 2) > yymax Then yymax = a(ii, 2)
                            Next
                            xxmin = 0 : xxmax = nrows
                            yymax = yymax * graphScale : xxmax = xxmax * graphScale
                            drawaxes("", "Value", 0.3, 0) ' a vertical value or frequency axis
                            print_on_axis(0, 0, yymax, Str(yymax / graphScale))
                            Call hDrawStyle(0) : Call hdrawwidth(1) : Call hforecolor(solClranswer)
                            deltax = 0.4
                        End If
                        If Me.CheckStatBar.Checked Then

                            ' Each bar is centred on its row number with width deltax. For
                            ' example, row 3 with a(3,1) = 2.5 spans x 280 to 320 and rises to 250
                            ' after scaling, and is labelled "2.5" above its top.
                            For ii = 1 To nrows
                                Call hforecolor(solClranswer)
                                If minmaxtog = 1 Then
                                    x1 = ii - deltax / 2 : y2 = a(ii, 1) : x2 = ii + deltax / 2 : y1 = 0
                                    x1 = graphScale * x1 : x2 = graphScale * x2 : y2 = graphScale * y2 : y1 = graphScale * y1
                                Else
                                    x1 = ii - deltax / 2 : y2 = a(ii, 2) : x2 = ii + deltax / 2 : y1 = 0
                                    x1 = graphScale * x1 : x2 = graphScale * x2 : y2 = graphScale * y2 : y1 = graphScale * y1
                                End If
                                hbar(x1, y1, x2, y2, solClranswer, True, 2)
                                Call hCurrentX((x1 + x2) / 2)
                                ' Shifting by half the text width centres the label over the bar,
                                ' and moving up one text height places it just above the bar top.
                                currentPoint.X = currentPoint.X - hTextwidth(hFrmt(y2 / graphScale)) / 2
                                hCurrentY(y2)
                                currentPoint.Y = currentPoint.Y - hTextHeight("A")

                                hPrint(hFrmt(y2 / graphScale))
                            Next
                        End If
                        If Me.CheckStatLineOnBar.Checked Then
                            For ii = 2 To nrows
                                ' Column minmaxtog is the same column the bars use in each layout,
                                ' so the line joins the bar tops of neighbouring rows.
                                x1 = ii - 1 : y2 = a(ii - 1, minmaxtog) : x2 = ii : y1 = a(ii, minmaxtog)
                                x1 = graphScale * x1 : x2 = graphScale * x2 : y2 = graphScale * y2 : y1 = graphScale * y1
                                Call hline(x1, y2, x2, y1)
                            Next
                        End If
                        LabelAxes(2)
                        grSubtitle = "Bar Graph"
                    Case Is = dw 'frequency chart
                        ' An empty or zero width box is filled with a default of a tenth of the
                        ' range, or 1 if that would not exceed 1; widths under 1 are raised to 1.
                        If Val(text3.Text) = 0 Then
                            If statRange / 10 > 1 Then
                                text3.Text = Str(statRange / 10)
                            Else
                                text3.Text = "1"
                            End If
                        End If
                        binWidth = Val(text3.Text)
                        If binWidth < 1 Then binWidth = 1
                        ' Whole part of the division, plus one so the top value still gets a bin. For
                        ' example, a range of 45 with width 10 gives 4 + 1 = 5 intervals, covering
                        ' a span of 50.
                        interval = Int(statRange / binWidth) + 1
                        Label10.Text = "This creates" & Str(interval) & " intervals"
                        Range = interval * binWidth
                        ' Extra span from rounding up the interval count is split evenly on both
                        ' sides of the data, and the start is stored in an Integer, so it is
                        ' rounded. With statmin 3, range 45 and width 10, the span is 50 and the
                        ' start becomes 3 - 2.5, rounded to a whole number.
                        j = statmin - (Range - statRange) / 2
                        ReDim iorder(interval)    'index no. for frequencytable.
                        For ii = 1 To nrows
                            For jj = 1 To interval
                                ' Bins are half-open, lower edge included and upper edge excluded,
                                ' and each value is counted in the first bin that holds it; a
                                ' value outside every bin is not counted.
                                If a(ii, 1) >= j + (jj - 1) * binWidth And a(ii, 1) < j + jj * binWidth Then
                                    iorder(jj) = iorder(jj) + 1
                                    Exit For
                                End If
                            Next
                        Next
                        ' The tallest bin count becomes the top of the frequency axis.
                        yymax = -1.0E+30
                        For jj = 1 To interval
                            If iorder(jj) > yymax Then yymax = iorder(jj)
                        Next
                        ' Unlike the bar charts, the histogram works in unscaled data units, so
                        ' xxmax is simply the right edge of the last bin.
                        yymin = 0 : xxmin = 0 : xxmax = j + Range
                        drawaxes("Value", "Frequency", -0.3, 0) ' a vertical value or frequency axis
                        print_on_axis(0, 0, yymax, hFrmt(yymax))
                        ' Each bin is drawn from its lower edge to its upper edge at its count,
                        ' with the count printed centred above it even when bars are switched off.
                        For jj = 1 To interval
                            value = j + (jj - 1) * binWidth
                            y1 = 0 : x2 = value + binWidth : y2 = iorder(jj)
                            If CheckStatBar.Checked Then
                                hbar(value, y1, x2, y2, solClranswer, False, 3)
                            End If
                            Call hCurrentX((value + x2) / 2)
                            currentPoint.X = currentPoint.X - hTextwidth(hFrmt(y2)) / 2
                            hCurrentY(y2)
                            currentPoint.Y = currentPoint.Y - hTextHeight("A")
                            hPrint(hFrmt(y2))
                        Next

                        Call hCurrentX(0)
                        ' The lower edge of each bin is printed along the horizontal axis, centred
                        ' on that edge.
                        For jj = 1 To interval
                            value = j + (jj - 1) * binWidth
                            hCurrentY(0)
                            hCurrentX(value - hTextwidth(Trim(value)) / 2)
                            hPrint(hFrmt(value))
                        Next

                        If CheckStatLineOnBar.Checked Then
                            For jj = 2 To interval
                                ' Subtracting half a width from bin jj's lower edge gives the
                                ' midpoint of bin jj-1, so each segment runs from one bin's
                                ' midpoint and count to the next.
                                value = j + (jj - 1) * binWidth - binWidth / 2
                                y1 = iorder(jj - 1)
                                x2 = value + binWidth : y2 = iorder(jj)
                                Call hline(value, y1, x2, y2)
                            Next
                        End If
                End Select

            Case 3
                yymin = 0 : yymax = -1.0E+30
                For ii = 1 To nrows
                    ' The maximum is taken after scaling, so yymax is already in plotting units
                    ' here.
                    If a(ii, 2) * graphScale > yymax Then yymax = a(ii, 2) * graphScale
                Next
                xxmin = 0 : xxmax = nrows * graphScale
                If minmaxtog = 2 Then
                    drawaxes("Value or midpoint", "Frequency", 0.3, 0) ' a vertical value or frequency axis
                Else
                    drawaxes("Value", "Probability", 0.3, 0)
                End If
                print_on_axis(0, 0, yymax, hFrmt(yymax / graphScale))

                Call hDrawStyle(0) : Call hdrawwidth(1) : Call hforecolor(solClranswer)
                deltax = 0.4
                If CheckStatBar.Checked Then

                    ' As in the per-row bar chart, each bar is centred on its row number; its
                    ' scaled column-2 value is printed above, and its column-1 value is printed at
                    ' the baseline as the category label.
                    For ii = 1 To nrows
                        Call hforecolor(solClranswer)
                        x1 = ii - deltax / 2 : y2 = a(ii, 2) : x2 = ii + deltax / 2 : y1 = 0
                        x1 = graphScale * x1 : x2 = graphScale * x2 : y2 = graphScale * y2 : y1 = graphScale * y1
                        hbar(x1, y1, x2, y2, solClranswer, True, 4)
                        Call hCurrentX((x1 + x2) / 2)
                        currentPoint.X = currentPoint.X - hTextwidth(hFrmt(y2 / graphScale)) / 2
                        hCurrentY(y2)
                        currentPoint.Y = currentPoint.Y - hTextHeight("A")
                        hPrint(hFrmt(y2 / graphScale))
                        text = hFrmt(a(ii, 1))
                        Call hCurrentX((x1 + x2) / 2)
                        currentPoint.X = currentPoint.X - hTextwidth(text) / 2
                        hCurrentY(0)
                        hPrint(text)

                    Next
                End If
                If CheckStatLineOnBar.Checked Then
                    For ii = 2 To nrows
                        x1 = ii - 1 : y2 = a(ii - 1, 2) : x2 = ii : y1 = a(ii, 2)
                        x1 = graphScale * x1 : x2 = graphScale * x2 : y2 = graphScale * y2 : y1 = graphScale * y1
                        Call hline(x1, y2, x2, y1)
                    Next
                End If
                grSubtitle = "Bar Graph"

        End Select
        ' The y-axis title is printed at the top of the graph in the answer colour, after which
        ' colour and line style go back to their defaults for later drawing.
        Call hforecolor(solClranswer)
        print_on_axis(1, gxmax, gymax, yptitle)
        Call hforecolor(graph_forecolor)
        Call hDrawStyle(0) : Call hdrawwidth(1)
    End Sub

End Class
