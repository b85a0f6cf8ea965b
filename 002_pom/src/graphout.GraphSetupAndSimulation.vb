' Redraws the model's results graph on this form. graphsetup stops early unless a redraw makes
' sense, then resets fonts, pens and scale. When drawing to the screen it also rebuilds the
' Graphics object and picks the colours. It then syncs the model's spin controls, hands off to the
' drawing routine chosen by the three-letter model code in yext, and finally prints the axis
' title. graphScale is set here before the hand-off, and z_simgraph multiplies every coordinate by
' it, so the two must stay in step.
Option Strict Off
Option Explicit On
Partial Public Class graphout
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Exits silently when the form is minimized, the data isn't ready, the program is still
    ''' loading or the results form is hidden, so callers may request redraws at any time.
    ''' </summary>
    Public Sub graphsetup()
        If WindowState = Windows.Forms.FormWindowState.Minimized Then Exit Sub
        If readytoload = False Then Exit Sub
        If atProgramLoad Then Exit Sub

        If results.Visible = False Then Exit Sub

        ' Any runtime error jumps to errortrap, which just exits, so a partly drawn graph stays on
        ' screen without a message.
        On Error GoTo errortrap
        setExtraFrame()
        currentFont = New System.Drawing.Font(graphFontName, 8.25!, FontStyle.Regular)
        currentPen = New Pen(Brushes.Black)
        grSubtitle = "" 'no subtitle


        ' The Graphics object is rebuilt and colours are resolved only for on-screen drawing. When
        ' printing, gr and the colours are kept as they were set before this call.
        If grprintnow = False Then
            If gr IsNot Nothing Then gr.Dispose()
            gr = Nothing
            gr = CreateGraphics()

            ' An all-zero RGB setting means no colour was chosen. The background then falls back
            ' to Bisque, graph_backcolor becomes 1 and Button2 is disabled.
            If (colorBackGraphR) + (colorBackGraphG) + (colorBackGraphB) = 0 Then
                graphBackground = Color.Bisque
                graph_backcolor = 1
                Button2.Enabled = False
            Else
                graphBackground = ColorTranslator.FromOle(RGB(colorBackGraphR, colorBackGraphG, colorBackGraphB))
                graph_backcolor = RGB(colorBackGraphR, colorBackGraphG, colorBackGraphB)
                Button2.Enabled = True
            End If
            ' With no foreground colour chosen, the pen is black and graph_forecolor keeps
            ' whatever value it already held.
            If (colorForeGraphR) + (colorForeGraphG) + (colorForeGraphB) = 0 Then
                graphForeGround = Color.Black
                Button3.Enabled = False
            Else
                graphForeGround = ColorTranslator.FromOle(RGB(colorForeGraphR, colorForeGraphG, colorForeGraphB))
                graph_forecolor = RGB(colorForeGraphR, colorForeGraphG, colorForeGraphB)
                Button3.Enabled = True
            End If

            gr.Clear(graphBackground)
            hforecolor(graph_forecolor)
            If graph_backcolor = 0 Then hforecolor(16777215)

        End If

        setTabs()
        hDrawStyle(0)

        ' Scale 1 is the default. SIM and STA switch to 100 just before drawing, so their
        ' coordinates are multiplied by 100.
        graphScale = 1
        currentPen.Color = System.Drawing.Color.Black
        currentBrush.Color = System.Drawing.Color.Black

        currentPen.Color = graphForeGround
        currentBrush.Color = graphForeGround
        results.toolbarEnable32(6)

        previous = 0

        ' LIN, GOA and MIX share one routine. A code that matches no case draws no graph, but the
        ' axis title below is still printed.
        Select Case yext
            Case "LIN"
                z_lpgraph()
            Case "GOA"
                z_lpgraph()
            Case "MIX"
                z_lpgraph()
            Case "BAL"
                z_albgraph()
            Case "BRE"
                z_bkgraph()
            Case "GAM"
                z_gamegraph()
            Case "QUA"
                ' For submodels 1 and 3 the stored sqc_c2 and sqc_n2 become the working values,
                ' and the spin controls are moved to match before drawing.
                If (submodel = 1) Or (submodel = 3) Then
                    cInteger = sqc_c2
                    sqc_n = sqc_n2
                    hscrollOC0.Value = sqc_n
                    hScrollOC1.Value = cInteger
                End If
                z_quagraph()
            Case "LOC"
                z_locgraph()
            Case "FOR"
                ' Method 1 uses the spinner as n in 1..nrows-1. value1 is applied only inside that
                ' range; otherwise the control keeps its current value.
                If submodel = 1 And method = 1 Then
                    LabelFore.Text = "n"
                    hScrollFore.Minimum = 1
                    hScrollFore.Maximum = nrows - 1

                    If value1 >= 1 And value1 <= hScrollFore.Maximum Then hScrollFore.Value = value1
                    hScrollFore.Increment = 1
                    hScrollFore.DecimalPlaces = 0
                ElseIf submodel = 1 And method = 3 Then
                    LabelFore.Text = "Alpha"
                    hScrollFore.Minimum = 0
                    hScrollFore.Maximum = 1
                    hScrollFore.Value = value1
                    hScrollFore.Increment = 0.01
                    hScrollFore.DecimalPlaces = 2
                End If
                If submodel = 1 And method = 5 Then
                    LabelFore.Text = "intercept"
                    Dim hs As NumericUpDown
                    hs = hScrollTrendInt
                    ' The spinner's range, step and decimals are chosen from the size of the
                    ' intercept. For example, |aa| = 37.5 falls in the <=100 band, giving
                    ' -1000..1000, step 0.01 and 2 decimals. Each range is ten times its band
                    ' limit, so aa always fits.
                    Select Case abs(aa)
                        Case Is <= 1.0!
                            hs.Minimum = -10 : hs.Maximum = 10 : hs.Increment = 0.0001 : hs.DecimalPlaces = 4
                        Case Is <= 10.0!
                            hs.Minimum = -100 : hs.Maximum = 100 : hs.Increment = 0.001 : hs.DecimalPlaces = 3
                        Case Is <= 100.0!
                            hs.Minimum = -1000 : hs.Maximum = 1000 : hs.Increment = 0.01 : hs.DecimalPlaces = 2
                        Case Is <= 1000.0!
                            hs.Minimum = -10000 : hs.Maximum = 10000 : hs.Increment = 0.1 : hs.DecimalPlaces = 1
                        Case Is <= 10000.0!
                            hs.Minimum = -100000 : hs.Maximum = 100000 : hs.Increment = 1 : hs.DecimalPlaces = 0
                        Case Else
                            hs.Minimum = -1000000 : hs.Maximum = 1000000 : hs.Increment = 10 : hs.DecimalPlaces = 0
                    End Select

                    hScrollTrendInt.Value = aa
                    Labeltrendint.Text = "Intercept"
                    hs = hScrollTrendSlope
                    ' The slope spinner uses the same banding on |bbf|.
                    Select Case abs(bbf)
                        Case Is <= 1.0!
                            hs.Minimum = -10 : hs.Maximum = 10 : hs.Increment = 0.0001 : hs.DecimalPlaces = 4
                        Case Is <= 10.0!
                            hs.Minimum = -100 : hs.Maximum = 100 : hs.Increment = 0.001 : hs.DecimalPlaces = 3
                        Case Is <= 100.0!
                            hs.Minimum = -1000 : hs.Maximum = 1000 : hs.Increment = 0.01 : hs.DecimalPlaces = 2
                        Case Is <= 1000.0!
                            hs.Minimum = -10000 : hs.Maximum = 10000 : hs.Increment = 0.1 : hs.DecimalPlaces = 1
                        Case Is <= 10000.0!
                            hs.Minimum = -100000 : hs.Maximum = 100000 : hs.Increment = 1 : hs.DecimalPlaces = 0
                        Case Else
                            hs.Minimum = -1000000 : hs.Maximum = 1000000 : hs.Increment = 10 : hs.DecimalPlaces = 0
                    End Select
                    hScrollTrendSlope.Value = bbf
                    LabelTrendSlope.Text = "Slope"
                    ' Str$ puts a leading space before positive numbers, so the label reads like
                    ' "Slope = 2.5".
                    LabelTrendAns.Text = "Results:" & vbCrLf & "Slope =" & Str$(bbf) & vbCrLf & "Intercept =" & Str$(aa) & ""
                End If
                z_foregraph()

            Case "INV"
                z_invgraph()
            Case "LEA"
                ' The learning coefficient is pushed into its spinner only when resetLearnCoef is
                ' set; otherwise the user's spinner value stands.
                If resetLearnCoef Then hScrollLearn.Value = coef
                z_lrngraph2()
            Case "AGG"
                z_agggraph()
            Case "JOB"
                z_jobgraphV5()

            Case "SIM"
                graphScale = 100
                z_simgraph()
            Case "PRO"
                z_cpmgraph()
            Case "WAI"
                z_waitgraph()
            Case "STA"
                graphScale = 100
                z_statGraph()
        End Select

        hforecolor(solClranswer)
        hforecolor(graph_forecolor)
        ' The title is printed after the model routine has run, so that routine can set yptitle
        ' first.
        print_on_axis(1, gxmax, gymax, yptitle)
        hforecolor(graph_forecolor)
        hDrawStyle(0)
        hdrawwidth(1)

        Exit Sub
errortrap:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Draws, for each row, a bar from column 3 of a beside a bar from column 7, labels each bar
    ''' with its unscaled value, puts the row label from column 1 underneath, and finishes with a
    ''' two-line legend.
    ''' </summary>
    Private Sub z_simgraph()
        Dim xx, yy As Object
        Dim xxend, yybase, yytop As Object
        ' Arrays run 0..nrows, but only indices 1..nrows are used, because rows are 1-based.
        Dim yyvalA(nrows) As Object
        Dim yyvalP(nrows) As Object
        Dim yyvalO(nrows) As Object
        Dim i As Object, yyvalI As Object
        Dim yyvalV As String
        Dim hx As String

        xxmin = 0
        xxmax = nrows
        yymin = 0
        yymax = 0

        ' yymax becomes the larger of the two columns' maximums. Because it starts at 0, negative
        ' values never lower it.
        For i = 1 To nrows
            yyvalA(i) = a(i, 3)
            yyvalO(i) = a(i, 7)

            If yyvalA(i) > yymax Then yymax = yyvalA(i)
            If yyvalO(i) > yymax Then yymax = yyvalO(i)

        Next i

        ' Axis limits are scaled the same way as the bars, so both are expressed in the same
        ' units.
        xxmax = graphScale * xxmax
        yymax = graphScale * yymax
        drawaxes("Value", "", 0.3, 0)

        Dim xyptitle As String
        xyptitle = "Percent" & vbCr & "of" & vbCr & "Total"
        print_on_axis(5, 0, 0, xyptitle)
        LabelAxes(1)

        hDrawStyle(0)
        hdrawwidth(1)
        hforecolor(solClranswer)
        yy = hTextHeight("A")
        ' Fewer decimals are shown as rows increase. For example, nrows = 5 gives "#.0##".
        hx = "#.0###"
        If nrows >= 4 Then hx = "#.0##"
        If nrows >= 8 Then hx = "#.0#"
        ' With the 0.25 offset, row i's first bar spans i-0.5..i-0.25 and its second bar spans
        ' i-0.25..i. At scale 100 and i = 2, that is 150..175 and 175..200.
        yyvalI = 0.25
        For i = 1 To nrows
            xx = i - 0.25 - yyvalI
            yytop = yyvalA(i)
            xxend = i - yyvalI
            yybase = 0
            xx = graphScale * xx
            yybase = graphScale * yybase
            xxend = graphScale * xxend
            yytop = graphScale * yytop

            hbar(xx, yybase, xxend, yytop, solClranswer, True, 2)
            yy = hTextHeight("A")

            ' The label divides by graphScale to show the original value. It is right-aligned to
            ' end at x = i and raised 1.2125 text heights above the bar top.
            yyvalV = Format(yytop / graphScale, hx)
            hCurrentX(graphScale * (i))
            currentPoint.X = currentPoint.X - hTextwidth(yyvalV)
            hCurrentY(yytop)
            currentPoint.Y = currentPoint.Y - (1.2125 * yy)
            hforecolor(graph_forecolor)
            yyvalV = Format(yytop / graphScale, hx)

            hPrint(yyvalV)

            hCurrentX(graphScale * i)
            yyvalV = hFrmt(a(i, 1))
            ' The row label from a(i,1) is right-aligned at i-0.125 on the zero line.
            hCurrentX(graphScale * (i - yyvalI / 2))
            currentPoint.X = currentPoint.X - hTextwidth(yyvalV)
            hCurrentY(0)
            hPrint(yyvalV)

            xx = i - yyvalI
            yytop = yyvalO(i)
            xxend = i + 0.25 - yyvalI
            yybase = 0

            xx = graphScale * xx
            yybase = graphScale * yybase
            xxend = graphScale * xxend
            yytop = graphScale * yytop

            ' The second bar uses draw and fill style 4 with the filled flag False, and its value
            ' label is centred on x = i.
            hDrawStyle(4)
            hfillstyle(4)
            hbar(xx, yybase, xxend, yytop, solClranswer2, False, 3)
            yy = hTextHeight("A")
            yyvalV = Format(yytop / graphScale, hx)
            hCurrentX(i * graphScale)
            currentPoint.X = currentPoint.X - hTextwidth(yyvalV) / 2
            hCurrentY(yytop)
            currentPoint.Y = currentPoint.Y - (1 * yy)
            hforecolor(graph_forecolor)

            hPrint(yyvalV)

        Next i

        hforecolor(solClranswer)
        Dim yptext
        ' Legend text goes at the unzoomed 67% height, while its line goes at the zoomed height
        ' plus one text height. With gymax 1000 and zoom 100, the text sits at 670 and the line at
        ' 670+yy.
        yptext = gymax * 0.67
        print_on_axis(4, (0), yptext, "Frequency")
        yptext = (gymax * 0.67 * grZoom.Value) / 100

        yy = hTextHeight("A")
        yptext = yptext + yy
        Dim xbuffA As Double = 0.05
        Dim xbuffB As Double

        xbuffB = 1 + xbuffA
        yyvalI = 1 - xbuffA
        ' Each legend line runs from 5% past the data's xxmax to 95% of gxmax, scaled by the zoom
        ' percentage.
        hline((xxmax * xbuffB), yptext, (gxmax * yyvalI * grZoom.Value) / 100, yptext)

        ' The Observed legend takes the second bar's colour, matching how Frequency takes the
        ' first bar's colour.
        hforecolor(solClranswer2)
        yptext = gymax * 0.33
        print_on_axis(4, (0), yptext, "Observed")
        yptext = (yptext * grZoom.Value) / 100
        hDrawStyle(2)
        yptext = yptext + yy
        hline((xxmax * xbuffB), yptext, (gxmax * yyvalI * grZoom.Value) / 100, yptext)

        hforecolor(graph_forecolor)

    End Sub

End Class
